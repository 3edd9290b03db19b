Imports System.Data.SqlClient
Imports WinPopup.WinPopup
Imports System.Windows.Forms.Form
Imports Funcion.Funciones
Imports LaMarvin.Windows
Imports SentProducto.CProducto


Partial Public Class DevolucionCompra
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DevolucionCompra))
        Me.Label7 = New System.Windows.Forms.Label
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.dgDetalle = New System.Windows.Forms.DataGrid
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.TxtMoneda24 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda14 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda21 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda20 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda17 = New TxtMoneda.TxtMoneda(Me.components)
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cmdEliminar = New System.Windows.Forms.Button
        Me.cmdNuevo = New System.Windows.Forms.Button
        Me.cmdPrimero = New System.Windows.Forms.Button
        Me.cmdBuscar = New System.Windows.Forms.Button
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.cmdModificar = New System.Windows.Forms.Button
        Me.cmdUltimo = New System.Windows.Forms.Button
        Me.cmdSiguiente = New System.Windows.Forms.Button
        Me.cmdAnterior = New System.Windows.Forms.Button
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.TxtMoneda22 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda23 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda11 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda10 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Volcar1 = New System.Windows.Forms.PictureBox
        Me.Volcar2 = New System.Windows.Forms.PictureBox
        Me.Fecha1 = New Fecha.Fecha
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.txtFocus = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Borrar1 = New System.Windows.Forms.PictureBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Borrar2 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.ColorPicker1 = New LaMarvin.Windows.Forms.ColorPicker
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.pbEliminarSimcard = New System.Windows.Forms.PictureBox
        Me.pbAgregarSimcard = New System.Windows.Forms.PictureBox
        Me.Label67 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Label68 = New System.Windows.Forms.Label
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.dgSimcard = New System.Windows.Forms.DataGrid
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.dgRangoTpy = New System.Windows.Forms.DataGrid
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.cmdAceptarTpy = New System.Windows.Forms.Button
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.dgTpy = New System.Windows.Forms.DataGrid
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.pbEliminarDsn = New System.Windows.Forms.PictureBox
        Me.pbAgregarDsn = New System.Windows.Forms.PictureBox
        Me.Label65 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label66 = New System.Windows.Forms.Label
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.dgDsn = New System.Windows.Forms.DataGrid
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.pbEliminarTarjetas = New System.Windows.Forms.PictureBox
        Me.Label62 = New System.Windows.Forms.Label
        Me.cmdCancelarTarjeta = New System.Windows.Forms.Button
        Me.cmdAceptarTarjeta = New System.Windows.Forms.Button
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.dgtarjetas = New System.Windows.Forms.DataGrid
        Me.CodigoLinea = New System.Windows.Forms.TextBox
        Me.cmdMostrarSimcard = New System.Windows.Forms.Button
        Me.cmdMostrarTPY = New System.Windows.Forms.Button
        Me.CmdMostrarESN = New System.Windows.Forms.Button
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.cmdMostrarDetalles = New System.Windows.Forms.Button
        Me.cmdSalirRango = New System.Windows.Forms.Button
        Me.dgRangosGenerados = New System.Windows.Forms.DataGrid
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.TextBox45 = New System.Windows.Forms.TextBox
        Me.Fecha3 = New Fecha.Fecha
        Me.Label21 = New System.Windows.Forms.Label
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        CType(Me.pbEliminarSimcard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAgregarSimcard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSimcard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        CType(Me.dgRangoTpy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.dgTpy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.pbEliminarDsn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAgregarDsn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDsn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.pbEliminarTarjetas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgtarjetas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        CType(Me.dgRangosGenerados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(478, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(328, 23)
        Me.Label7.TabIndex = 722
        Me.Label7.Text = "Usuario"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(647, 464)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 721
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'dgDetalle
        '
        Me.dgDetalle.AlternatingBackColor = System.Drawing.Color.OldLace
        Me.dgDetalle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDetalle.BackColor = System.Drawing.Color.OldLace
        Me.dgDetalle.BackgroundColor = System.Drawing.Color.Tan
        Me.dgDetalle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgDetalle.CaptionBackColor = System.Drawing.Color.LightCoral
        Me.dgDetalle.CaptionForeColor = System.Drawing.Color.OldLace
        Me.dgDetalle.CaptionText = "Detalle"
        Me.dgDetalle.DataMember = ""
        Me.dgDetalle.FlatMode = True
        Me.dgDetalle.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.dgDetalle.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.dgDetalle.GridLineColor = System.Drawing.Color.AntiqueWhite
        Me.dgDetalle.HeaderBackColor = System.Drawing.Color.PapayaWhip
        Me.dgDetalle.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.dgDetalle.HeaderForeColor = System.Drawing.Color.SaddleBrown
        Me.dgDetalle.LinkColor = System.Drawing.Color.DarkSlateBlue
        Me.dgDetalle.Location = New System.Drawing.Point(23, 264)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.ParentRowsBackColor = System.Drawing.Color.OldLace
        Me.dgDetalle.ParentRowsForeColor = System.Drawing.Color.DarkSlateGray
        Me.dgDetalle.SelectionBackColor = System.Drawing.Color.LightCoral
        Me.dgDetalle.SelectionForeColor = System.Drawing.Color.White
        Me.dgDetalle.Size = New System.Drawing.Size(829, 176)
        Me.dgDetalle.TabIndex = 682
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda15.Location = New System.Drawing.Point(191, 336)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(160, 20)
        Me.TxtMoneda15.TabIndex = 692
        Me.TxtMoneda15.Text = "TxtMoneda15"
        Me.TxtMoneda15.TxtMonedaBase = "0"
        Me.TxtMoneda15.TxtMonedaDecimales = Nothing
        '
        'TextBox16
        '
        Me.TextBox16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox16.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox16.Location = New System.Drawing.Point(23, 384)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(160, 20)
        Me.TextBox16.TabIndex = 717
        Me.TextBox16.Text = "TEXTBOX16"
        '
        'TxtMoneda24
        '
        Me.TxtMoneda24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda24.Location = New System.Drawing.Point(359, 408)
        Me.TxtMoneda24.Name = "TxtMoneda24"
        Me.TxtMoneda24.Size = New System.Drawing.Size(160, 20)
        Me.TxtMoneda24.TabIndex = 718
        Me.TxtMoneda24.Text = "TxtMoneda24"
        Me.TxtMoneda24.TxtMonedaBase = "0"
        Me.TxtMoneda24.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda14
        '
        Me.TxtMoneda14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda14.Location = New System.Drawing.Point(191, 312)
        Me.TxtMoneda14.Name = "TxtMoneda14"
        Me.TxtMoneda14.Size = New System.Drawing.Size(160, 20)
        Me.TxtMoneda14.TabIndex = 720
        Me.TxtMoneda14.Text = "TxtMoneda14"
        Me.TxtMoneda14.TxtMonedaBase = "0"
        Me.TxtMoneda14.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda21
        '
        Me.TxtMoneda21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda21.Location = New System.Drawing.Point(359, 336)
        Me.TxtMoneda21.Name = "TxtMoneda21"
        Me.TxtMoneda21.Size = New System.Drawing.Size(160, 20)
        Me.TxtMoneda21.TabIndex = 711
        Me.TxtMoneda21.Text = "TxtMoneda21"
        Me.TxtMoneda21.TxtMonedaBase = "0"
        Me.TxtMoneda21.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda20
        '
        Me.TxtMoneda20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda20.Location = New System.Drawing.Point(359, 312)
        Me.TxtMoneda20.Name = "TxtMoneda20"
        Me.TxtMoneda20.Size = New System.Drawing.Size(160, 20)
        Me.TxtMoneda20.TabIndex = 710
        Me.TxtMoneda20.Text = "TxtMoneda20"
        Me.TxtMoneda20.TxtMonedaBase = "0"
        Me.TxtMoneda20.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda19
        '
        Me.TxtMoneda19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda19.Location = New System.Drawing.Point(191, 408)
        Me.TxtMoneda19.Name = "TxtMoneda19"
        Me.TxtMoneda19.Size = New System.Drawing.Size(160, 20)
        Me.TxtMoneda19.TabIndex = 709
        Me.TxtMoneda19.Text = "TxtMoneda19"
        Me.TxtMoneda19.TxtMonedaBase = "0"
        Me.TxtMoneda19.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda18
        '
        Me.TxtMoneda18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda18.Location = New System.Drawing.Point(191, 384)
        Me.TxtMoneda18.Name = "TxtMoneda18"
        Me.TxtMoneda18.Size = New System.Drawing.Size(160, 20)
        Me.TxtMoneda18.TabIndex = 708
        Me.TxtMoneda18.Text = "TxtMoneda18"
        Me.TxtMoneda18.TxtMonedaBase = "0"
        Me.TxtMoneda18.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda17
        '
        Me.TxtMoneda17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda17.Location = New System.Drawing.Point(191, 360)
        Me.TxtMoneda17.Name = "TxtMoneda17"
        Me.TxtMoneda17.Size = New System.Drawing.Size(160, 20)
        Me.TxtMoneda17.TabIndex = 704
        Me.TxtMoneda17.Text = "TxtMoneda17"
        Me.TxtMoneda17.TxtMonedaBase = "0"
        Me.TxtMoneda17.TxtMonedaDecimales = Nothing
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BottomRightColor.Location = New System.Drawing.Point(889, 586)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 656
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.cmdEliminar)
        Me.Panel2.Controls.Add(Me.cmdNuevo)
        Me.Panel2.Controls.Add(Me.cmdPrimero)
        Me.Panel2.Controls.Add(Me.cmdBuscar)
        Me.Panel2.Controls.Add(Me.cmdCancelar)
        Me.Panel2.Controls.Add(Me.cmdGrabar)
        Me.Panel2.Controls.Add(Me.cmdModificar)
        Me.Panel2.Controls.Add(Me.cmdUltimo)
        Me.Panel2.Controls.Add(Me.cmdSiguiente)
        Me.Panel2.Controls.Add(Me.cmdAnterior)
        Me.Panel2.Location = New System.Drawing.Point(810, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(72, 171)
        Me.Panel2.TabIndex = 655
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.Image = CType(resources.GetObject("cmdEliminar.Image"), System.Drawing.Image)
        Me.cmdEliminar.Location = New System.Drawing.Point(3, 132)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(35, 35)
        Me.cmdEliminar.TabIndex = 4
        Me.cmdEliminar.UseVisualStyleBackColor = False
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNuevo.BackColor = System.Drawing.Color.Transparent
        Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNuevo.Image = CType(resources.GetObject("cmdNuevo.Image"), System.Drawing.Image)
        Me.cmdNuevo.Location = New System.Drawing.Point(3, 4)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(35, 35)
        Me.cmdNuevo.TabIndex = 0
        Me.cmdNuevo.UseVisualStyleBackColor = False
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrimero.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrimero.Location = New System.Drawing.Point(35, 4)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(35, 35)
        Me.cmdPrimero.TabIndex = 5
        Me.cmdPrimero.Text = "<<"
        Me.cmdPrimero.UseVisualStyleBackColor = False
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBuscar.Image = CType(resources.GetObject("cmdBuscar.Image"), System.Drawing.Image)
        Me.cmdBuscar.Location = New System.Drawing.Point(35, 132)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(35, 35)
        Me.cmdBuscar.TabIndex = 9
        Me.cmdBuscar.UseVisualStyleBackColor = False
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelar.Image = CType(resources.GetObject("cmdCancelar.Image"), System.Drawing.Image)
        Me.cmdCancelar.Location = New System.Drawing.Point(3, 100)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(35, 35)
        Me.cmdCancelar.TabIndex = 3
        Me.cmdCancelar.UseVisualStyleBackColor = False
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
        Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGrabar.Image = CType(resources.GetObject("cmdGrabar.Image"), System.Drawing.Image)
        Me.cmdGrabar.Location = New System.Drawing.Point(3, 68)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(35, 35)
        Me.cmdGrabar.TabIndex = 2
        Me.cmdGrabar.Tag = ""
        Me.cmdGrabar.UseVisualStyleBackColor = False
        '
        'cmdModificar
        '
        Me.cmdModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
        Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdModificar.Image = CType(resources.GetObject("cmdModificar.Image"), System.Drawing.Image)
        Me.cmdModificar.Location = New System.Drawing.Point(3, 36)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(35, 35)
        Me.cmdModificar.TabIndex = 1
        Me.cmdModificar.UseVisualStyleBackColor = False
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUltimo.BackColor = System.Drawing.Color.Transparent
        Me.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUltimo.Location = New System.Drawing.Point(35, 100)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(35, 35)
        Me.cmdUltimo.TabIndex = 8
        Me.cmdUltimo.Text = ">>"
        Me.cmdUltimo.UseVisualStyleBackColor = False
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSiguiente.BackColor = System.Drawing.Color.Transparent
        Me.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSiguiente.Location = New System.Drawing.Point(35, 68)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(35, 35)
        Me.cmdSiguiente.TabIndex = 7
        Me.cmdSiguiente.Text = ">"
        Me.cmdSiguiente.UseVisualStyleBackColor = False
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnterior.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnterior.Location = New System.Drawing.Point(35, 36)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(35, 35)
        Me.cmdAnterior.TabIndex = 6
        Me.cmdAnterior.Text = "<"
        Me.cmdAnterior.UseVisualStyleBackColor = False
        '
        'TextBox14
        '
        Me.TextBox14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox14.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox14.Location = New System.Drawing.Point(23, 336)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(160, 20)
        Me.TextBox14.TabIndex = 714
        Me.TextBox14.Text = "TEXTBOX14"
        '
        'TextBox15
        '
        Me.TextBox15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox15.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox15.Location = New System.Drawing.Point(23, 360)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(160, 20)
        Me.TextBox15.TabIndex = 715
        Me.TextBox15.Text = "TEXTBOX15"
        '
        'TxtMoneda22
        '
        Me.TxtMoneda22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda22.Location = New System.Drawing.Point(359, 360)
        Me.TxtMoneda22.Name = "TxtMoneda22"
        Me.TxtMoneda22.Size = New System.Drawing.Size(160, 20)
        Me.TxtMoneda22.TabIndex = 713
        Me.TxtMoneda22.Text = "TxtMoneda22"
        Me.TxtMoneda22.TxtMonedaBase = "0"
        Me.TxtMoneda22.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda23
        '
        Me.TxtMoneda23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda23.Location = New System.Drawing.Point(359, 384)
        Me.TxtMoneda23.Name = "TxtMoneda23"
        Me.TxtMoneda23.Size = New System.Drawing.Size(160, 20)
        Me.TxtMoneda23.TabIndex = 712
        Me.TxtMoneda23.Text = "TxtMoneda23"
        Me.TxtMoneda23.TxtMonedaBase = "0"
        Me.TxtMoneda23.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda11
        '
        Me.TxtMoneda11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda11.Location = New System.Drawing.Point(707, 497)
        Me.TxtMoneda11.Name = "TxtMoneda11"
        Me.TxtMoneda11.ReadOnly = True
        Me.TxtMoneda11.Size = New System.Drawing.Size(147, 20)
        Me.TxtMoneda11.TabIndex = 695
        Me.TxtMoneda11.Text = "TxtMoneda11"
        Me.TxtMoneda11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda11.TxtMonedaBase = "0"
        Me.TxtMoneda11.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda10
        '
        Me.TxtMoneda10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda10.Location = New System.Drawing.Point(707, 522)
        Me.TxtMoneda10.Name = "TxtMoneda10"
        Me.TxtMoneda10.ReadOnly = True
        Me.TxtMoneda10.Size = New System.Drawing.Size(147, 20)
        Me.TxtMoneda10.TabIndex = 694
        Me.TxtMoneda10.Text = "TxtMoneda10"
        Me.TxtMoneda10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda10.TxtMonedaBase = "0"
        Me.TxtMoneda10.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda9
        '
        Me.TxtMoneda9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda9.Location = New System.Drawing.Point(707, 472)
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.ReadOnly = True
        Me.TxtMoneda9.Size = New System.Drawing.Size(147, 20)
        Me.TxtMoneda9.TabIndex = 693
        Me.TxtMoneda9.Text = "TxtMoneda9"
        Me.TxtMoneda9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda9.TxtMonedaBase = "0"
        Me.TxtMoneda9.TxtMonedaDecimales = Nothing
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(564, 547)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(136, 24)
        Me.Label18.TabIndex = 703
        Me.Label18.Text = "total devolucion"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(564, 498)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(136, 23)
        Me.Label17.TabIndex = 702
        Me.Label17.Text = "Total Iva"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(564, 523)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(136, 21)
        Me.Label16.TabIndex = 701
        Me.Label16.Text = "Total Descuento"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda12
        '
        Me.TxtMoneda12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda12.Location = New System.Drawing.Point(707, 547)
        Me.TxtMoneda12.Name = "TxtMoneda12"
        Me.TxtMoneda12.ReadOnly = True
        Me.TxtMoneda12.Size = New System.Drawing.Size(147, 20)
        Me.TxtMoneda12.TabIndex = 697
        Me.TxtMoneda12.Text = "TxtMoneda12"
        Me.TxtMoneda12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda12.TxtMonedaBase = "0"
        Me.TxtMoneda12.TxtMonedaDecimales = Nothing
        '
        'Volcar1
        '
        Me.Volcar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar1.Image = CType(resources.GetObject("Volcar1.Image"), System.Drawing.Image)
        Me.Volcar1.Location = New System.Drawing.Point(852, 264)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(25, 25)
        Me.Volcar1.TabIndex = 678
        Me.Volcar1.TabStop = False
        '
        'Volcar2
        '
        Me.Volcar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar2.Image = CType(resources.GetObject("Volcar2.Image"), System.Drawing.Image)
        Me.Volcar2.Location = New System.Drawing.Point(852, 264)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(25, 25)
        Me.Volcar2.TabIndex = 679
        Me.Volcar2.TabStop = False
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(144, 114)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(104, 20)
        Me.Fecha1.TabIndex = 661
        Me.Fecha1.Text = "Fecha1"
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.Location = New System.Drawing.Point(23, 408)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(160, 20)
        Me.TxtMoneda2.TabIndex = 687
        Me.TxtMoneda2.Text = "TxtMoneda2"
        Me.TxtMoneda2.TxtMonedaBase = "0"
        Me.TxtMoneda2.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(702, 60)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(104, 20)
        Me.TxtMoneda1.TabIndex = 670
        Me.TxtMoneda1.Text = "TxtMoneda1"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        '
        'Label23
        '
        Me.Label23.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(255, 138)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(532, 22)
        Me.Label23.TabIndex = 699
        Me.Label23.Text = "Label23"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(-40, 136)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(176, 23)
        Me.Label24.TabIndex = 696
        Me.Label24.Text = "tipo comprobante"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox8
        '
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox8.Location = New System.Drawing.Point(144, 138)
        Me.TextBox8.MaxLength = 5
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(104, 20)
        Me.TextBox8.TabIndex = 664
        Me.TextBox8.Text = "TEXTBOX8"
        '
        'TxtMoneda8
        '
        Me.TxtMoneda8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda8.Location = New System.Drawing.Point(707, 447)
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.ReadOnly = True
        Me.TxtMoneda8.Size = New System.Drawing.Size(147, 20)
        Me.TxtMoneda8.TabIndex = 691
        Me.TxtMoneda8.Text = "TxtMoneda8"
        Me.TxtMoneda8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda8.TxtMonedaBase = "0"
        Me.TxtMoneda8.TxtMonedaDecimales = Nothing
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(-40, 160)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(176, 23)
        Me.Label22.TabIndex = 698
        Me.Label22.Text = "numero"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(-40, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(176, 23)
        Me.Label3.TabIndex = 719
        Me.Label3.Text = "numero"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.White
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.ForeColor = System.Drawing.Color.IndianRed
        Me.TextBox4.Location = New System.Drawing.Point(144, 83)
        Me.TextBox4.MaxLength = 13
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(208, 26)
        Me.TextBox4.TabIndex = 716
        Me.TextBox4.Text = "TextBox4"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(-40, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(176, 23)
        Me.Label2.TabIndex = 657
        Me.Label2.Text = "tipo comprobante"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Location = New System.Drawing.Point(144, 59)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(104, 20)
        Me.TextBox3.TabIndex = 660
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(48, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 23)
        Me.Label4.TabIndex = 663
        Me.Label4.Text = "fecha"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(608, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 23)
        Me.Label5.TabIndex = 667
        Me.Label5.Text = "moneda"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox6
        '
        Me.TextBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Location = New System.Drawing.Point(702, 36)
        Me.TextBox6.MaxLength = 5
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(104, 20)
        Me.TextBox6.TabIndex = 668
        Me.TextBox6.Text = "TEXTBOX6"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(608, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 23)
        Me.Label6.TabIndex = 669
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda7.Location = New System.Drawing.Point(562, 447)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.ReadOnly = True
        Me.TxtMoneda7.Size = New System.Drawing.Size(147, 20)
        Me.TxtMoneda7.TabIndex = 690
        Me.TxtMoneda7.Text = "TxtMoneda7"
        Me.TxtMoneda7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda7.TxtMonedaBase = "0"
        Me.TxtMoneda7.TxtMonedaDecimales = Nothing
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(413, 192)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(103, 23)
        Me.Label11.TabIndex = 707
        Me.Label11.Text = "Costo"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Location = New System.Drawing.Point(255, 14)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(341, 23)
        Me.Label30.TabIndex = 706
        Me.Label30.Text = "Label30"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(-40, 9)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(176, 23)
        Me.Label31.TabIndex = 705
        Me.Label31.Text = "sucursal"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox11
        '
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox11.Location = New System.Drawing.Point(144, 11)
        Me.TextBox11.MaxLength = 5
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(104, 20)
        Me.TextBox11.TabIndex = 658
        Me.TextBox11.Text = "TEXTBOX11"
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(415, 447)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(144, 23)
        Me.Label14.TabIndex = 674
        Me.Label14.Text = "Total Exenta/Gravada"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda6.Location = New System.Drawing.Point(705, 216)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.ReadOnly = True
        Me.TxtMoneda6.Size = New System.Drawing.Size(147, 20)
        Me.TxtMoneda6.TabIndex = 689
        Me.TxtMoneda6.Text = "TxtMoneda6"
        Me.TxtMoneda6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda6.TxtMonedaBase = "0"
        Me.TxtMoneda6.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda5.Location = New System.Drawing.Point(559, 216)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.ReadOnly = True
        Me.TxtMoneda5.Size = New System.Drawing.Size(147, 20)
        Me.TxtMoneda5.TabIndex = 688
        Me.TxtMoneda5.Text = "TxtMoneda5"
        Me.TxtMoneda5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda5.TxtMonedaBase = "0"
        Me.TxtMoneda5.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda4.Location = New System.Drawing.Point(413, 216)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(147, 20)
        Me.TxtMoneda4.TabIndex = 673
        Me.TxtMoneda4.Text = "TxtMoneda4"
        Me.TxtMoneda4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda4.TxtMonedaBase = "0"
        Me.TxtMoneda4.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda3.Location = New System.Drawing.Point(326, 216)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda3.TabIndex = 672
        Me.TxtMoneda3.Text = "TxtMoneda3"
        Me.TxtMoneda3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda3.TxtMonedaBase = "0"
        Me.TxtMoneda3.TxtMonedaDecimales = Nothing
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(144, 162)
        Me.TextBox7.MaxLength = 25
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(208, 20)
        Me.TextBox7.TabIndex = 666
        Me.TextBox7.Text = "TEXTBOX7"
        '
        'TextBox10
        '
        Me.TextBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox10.Location = New System.Drawing.Point(23, 240)
        Me.TextBox10.MaxLength = 0
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Size = New System.Drawing.Size(828, 20)
        Me.TextBox10.TabIndex = 665
        Me.TextBox10.Text = "TEXTBOX10"
        '
        'TextBox9
        '
        Me.TextBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox9.Location = New System.Drawing.Point(24, 216)
        Me.TextBox9.MaxLength = 25
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(167, 20)
        Me.TextBox9.TabIndex = 671
        Me.TextBox9.Text = "TEXTBOX9"
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(144, 35)
        Me.TextBox2.MaxLength = 10
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(104, 20)
        Me.TextBox2.TabIndex = 662
        Me.TextBox2.Text = "TEXTBOX2"
        '
        'txtFocus
        '
        Me.txtFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFocus.Location = New System.Drawing.Point(23, 312)
        Me.txtFocus.Name = "txtFocus"
        Me.txtFocus.Size = New System.Drawing.Size(160, 20)
        Me.txtFocus.TabIndex = 677
        Me.txtFocus.Text = "txtFocus"
        '
        'Label19
        '
        Me.Label19.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(255, 38)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(333, 23)
        Me.Label19.TabIndex = 675
        Me.Label19.Text = "Label19"
        '
        'Label20
        '
        Me.Label20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(255, 62)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(333, 23)
        Me.Label20.TabIndex = 676
        Me.Label20.Text = "Label20"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(564, 472)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(136, 23)
        Me.Label15.TabIndex = 700
        Me.Label15.Text = "Sub Total"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Borrar1
        '
        Me.Borrar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Borrar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar1.Image = CType(resources.GetObject("Borrar1.Image"), System.Drawing.Image)
        Me.Borrar1.Location = New System.Drawing.Point(852, 288)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(25, 25)
        Me.Borrar1.TabIndex = 680
        Me.Borrar1.TabStop = False
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(326, 192)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 23)
        Me.Label10.TabIndex = 684
        Me.Label10.Text = "cantidad"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(24, 192)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(167, 23)
        Me.Label8.TabIndex = 683
        Me.Label8.Text = "codigo"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Location = New System.Drawing.Point(622, 7)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(96, 20)
        Me.TextBox1.TabIndex = 654
        Me.TextBox1.Text = "TextBox1"
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(557, 192)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(103, 23)
        Me.Label12.TabIndex = 685
        Me.Label12.Text = "exenta"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(708, 192)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(103, 23)
        Me.Label13.TabIndex = 686
        Me.Label13.Text = "gravada"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Borrar2
        '
        Me.Borrar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Borrar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar2.Image = CType(resources.GetObject("Borrar2.Image"), System.Drawing.Image)
        Me.Borrar2.Location = New System.Drawing.Point(852, 288)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(25, 25)
        Me.Borrar2.TabIndex = 681
        Me.Borrar2.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(-40, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 23)
        Me.Label1.TabIndex = 659
        Me.Label1.Text = "Proveedor"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.Moccasin
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 723
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'ColorPicker1
        '
        Me.ColorPicker1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColorPicker1.Color = System.Drawing.Color.LightCoral
        Me.ColorPicker1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ColorPicker1.ForeColor = System.Drawing.Color.Cyan
        Me.ColorPicker1.Location = New System.Drawing.Point(872, 577)
        Me.ColorPicker1.Name = "ColorPicker1"
        Me.ColorPicker1.Size = New System.Drawing.Size(12, 12)
        Me.ColorPicker1.TabIndex = 724
        Me.ColorPicker1.Text = "ColorPicker1"
        Me.ColorPicker1.TextDisplayed = False
        '
        'Panel9
        '
        Me.Panel9.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel9.BackColor = System.Drawing.Color.Transparent
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.pbEliminarSimcard)
        Me.Panel9.Controls.Add(Me.pbAgregarSimcard)
        Me.Panel9.Controls.Add(Me.Label67)
        Me.Panel9.Controls.Add(Me.Button3)
        Me.Panel9.Controls.Add(Me.Button6)
        Me.Panel9.Controls.Add(Me.Label68)
        Me.Panel9.Controls.Add(Me.TextBox19)
        Me.Panel9.Controls.Add(Me.dgSimcard)
        Me.Panel9.Location = New System.Drawing.Point(154, 120)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(536, 424)
        Me.Panel9.TabIndex = 725
        '
        'pbEliminarSimcard
        '
        Me.pbEliminarSimcard.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbEliminarSimcard.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarSimcard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarSimcard.Image = CType(resources.GetObject("pbEliminarSimcard.Image"), System.Drawing.Image)
        Me.pbEliminarSimcard.Location = New System.Drawing.Point(503, 72)
        Me.pbEliminarSimcard.Name = "pbEliminarSimcard"
        Me.pbEliminarSimcard.Size = New System.Drawing.Size(25, 25)
        Me.pbEliminarSimcard.TabIndex = 434
        Me.pbEliminarSimcard.TabStop = False
        '
        'pbAgregarSimcard
        '
        Me.pbAgregarSimcard.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbAgregarSimcard.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbAgregarSimcard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbAgregarSimcard.Image = CType(resources.GetObject("pbAgregarSimcard.Image"), System.Drawing.Image)
        Me.pbAgregarSimcard.Location = New System.Drawing.Point(503, 48)
        Me.pbAgregarSimcard.Name = "pbAgregarSimcard"
        Me.pbAgregarSimcard.Size = New System.Drawing.Size(25, 25)
        Me.pbAgregarSimcard.TabIndex = 433
        Me.pbAgregarSimcard.TabStop = False
        '
        'Label67
        '
        Me.Label67.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(0, 16)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(536, 23)
        Me.Label67.TabIndex = 432
        Me.Label67.Text = "Carga de SIMCARD"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button3
        '
        Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button3.BackColor = System.Drawing.Color.Transparent
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Location = New System.Drawing.Point(283, 376)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(81, 23)
        Me.Button3.TabIndex = 431
        Me.Button3.Text = "Cancelar"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button6.BackColor = System.Drawing.Color.Transparent
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button6.Location = New System.Drawing.Point(171, 376)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(81, 23)
        Me.Button6.TabIndex = 430
        Me.Button6.Text = "Aceptar"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(7, 48)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(104, 20)
        Me.Label68.TabIndex = 429
        Me.Label68.Text = "Número SIMCARD:"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox19
        '
        Me.TextBox19.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox19.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox19.Location = New System.Drawing.Point(111, 48)
        Me.TextBox19.MaxLength = 25
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(393, 20)
        Me.TextBox19.TabIndex = 428
        Me.TextBox19.Text = "TEXTBOX19"
        '
        'dgSimcard
        '
        Me.dgSimcard.AlternatingBackColor = System.Drawing.Color.OldLace
        Me.dgSimcard.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSimcard.BackColor = System.Drawing.Color.OldLace
        Me.dgSimcard.BackgroundColor = System.Drawing.Color.Tan
        Me.dgSimcard.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgSimcard.CaptionBackColor = System.Drawing.Color.LightCoral
        Me.dgSimcard.CaptionForeColor = System.Drawing.Color.OldLace
        Me.dgSimcard.DataMember = ""
        Me.dgSimcard.FlatMode = True
        Me.dgSimcard.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.dgSimcard.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.dgSimcard.GridLineColor = System.Drawing.Color.Tan
        Me.dgSimcard.HeaderBackColor = System.Drawing.Color.Wheat
        Me.dgSimcard.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.dgSimcard.HeaderForeColor = System.Drawing.Color.SaddleBrown
        Me.dgSimcard.LinkColor = System.Drawing.Color.DarkSlateBlue
        Me.dgSimcard.Location = New System.Drawing.Point(17, 75)
        Me.dgSimcard.Name = "dgSimcard"
        Me.dgSimcard.ParentRowsBackColor = System.Drawing.Color.OldLace
        Me.dgSimcard.ParentRowsForeColor = System.Drawing.Color.DarkSlateGray
        Me.dgSimcard.RowHeadersVisible = False
        Me.dgSimcard.SelectionBackColor = System.Drawing.Color.LightCoral
        Me.dgSimcard.SelectionForeColor = System.Drawing.Color.White
        Me.dgSimcard.Size = New System.Drawing.Size(488, 295)
        Me.dgSimcard.TabIndex = 427
        '
        'Panel7
        '
        Me.Panel7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel7.BackColor = System.Drawing.Color.Transparent
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.dgRangoTpy)
        Me.Panel7.Controls.Add(Me.Label75)
        Me.Panel7.Controls.Add(Me.Label76)
        Me.Panel7.Controls.Add(Me.cmdAceptarTpy)
        Me.Panel7.Location = New System.Drawing.Point(494, 56)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(316, 519)
        Me.Panel7.TabIndex = 735
        '
        'dgRangoTpy
        '
        Me.dgRangoTpy.AlternatingBackColor = System.Drawing.Color.OldLace
        Me.dgRangoTpy.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgRangoTpy.BackColor = System.Drawing.Color.OldLace
        Me.dgRangoTpy.BackgroundColor = System.Drawing.Color.Tan
        Me.dgRangoTpy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgRangoTpy.CaptionBackColor = System.Drawing.Color.LightCoral
        Me.dgRangoTpy.CaptionForeColor = System.Drawing.Color.OldLace
        Me.dgRangoTpy.CaptionText = "Rango de TPY"
        Me.dgRangoTpy.DataMember = ""
        Me.dgRangoTpy.FlatMode = True
        Me.dgRangoTpy.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.dgRangoTpy.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.dgRangoTpy.GridLineColor = System.Drawing.Color.Tan
        Me.dgRangoTpy.HeaderBackColor = System.Drawing.Color.Wheat
        Me.dgRangoTpy.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.dgRangoTpy.HeaderForeColor = System.Drawing.Color.SaddleBrown
        Me.dgRangoTpy.LinkColor = System.Drawing.Color.DarkSlateBlue
        Me.dgRangoTpy.Location = New System.Drawing.Point(8, 8)
        Me.dgRangoTpy.Name = "dgRangoTpy"
        Me.dgRangoTpy.ParentRowsBackColor = System.Drawing.Color.OldLace
        Me.dgRangoTpy.ParentRowsForeColor = System.Drawing.Color.DarkSlateGray
        Me.dgRangoTpy.RowHeadersVisible = False
        Me.dgRangoTpy.SelectionBackColor = System.Drawing.Color.LightCoral
        Me.dgRangoTpy.SelectionForeColor = System.Drawing.Color.White
        Me.dgRangoTpy.Size = New System.Drawing.Size(300, 439)
        Me.dgRangoTpy.TabIndex = 7
        '
        'Label75
        '
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.Blue
        Me.Label75.Location = New System.Drawing.Point(67, 400)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(152, 23)
        Me.Label75.TabIndex = 25
        Me.Label75.Text = "Label75"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label76
        '
        Me.Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.Location = New System.Drawing.Point(11, 400)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(56, 23)
        Me.Label76.TabIndex = 24
        Me.Label76.Text = "TOTAL :"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdAceptarTpy
        '
        Me.cmdAceptarTpy.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAceptarTpy.BackColor = System.Drawing.Color.Transparent
        Me.cmdAceptarTpy.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAceptarTpy.Location = New System.Drawing.Point(98, 487)
        Me.cmdAceptarTpy.Name = "cmdAceptarTpy"
        Me.cmdAceptarTpy.Size = New System.Drawing.Size(104, 23)
        Me.cmdAceptarTpy.TabIndex = 17
        Me.cmdAceptarTpy.Text = "Aceptar"
        Me.cmdAceptarTpy.UseVisualStyleBackColor = False
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.dgTpy)
        Me.Panel5.Location = New System.Drawing.Point(32, 217)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(548, 269)
        Me.Panel5.TabIndex = 737
        '
        'dgTpy
        '
        Me.dgTpy.AlternatingBackColor = System.Drawing.Color.OldLace
        Me.dgTpy.BackColor = System.Drawing.Color.OldLace
        Me.dgTpy.BackgroundColor = System.Drawing.Color.Tan
        Me.dgTpy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgTpy.CaptionBackColor = System.Drawing.Color.LightCoral
        Me.dgTpy.CaptionForeColor = System.Drawing.Color.OldLace
        Me.dgTpy.CaptionText = "Rango de TPY"
        Me.dgTpy.DataMember = ""
        Me.dgTpy.FlatMode = True
        Me.dgTpy.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.dgTpy.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.dgTpy.GridLineColor = System.Drawing.Color.Tan
        Me.dgTpy.HeaderBackColor = System.Drawing.Color.Wheat
        Me.dgTpy.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.dgTpy.HeaderForeColor = System.Drawing.Color.SaddleBrown
        Me.dgTpy.LinkColor = System.Drawing.Color.DarkSlateBlue
        Me.dgTpy.Location = New System.Drawing.Point(13, 20)
        Me.dgTpy.Name = "dgTpy"
        Me.dgTpy.ParentRowsBackColor = System.Drawing.Color.OldLace
        Me.dgTpy.ParentRowsForeColor = System.Drawing.Color.DarkSlateGray
        Me.dgTpy.RowHeadersVisible = False
        Me.dgTpy.SelectionBackColor = System.Drawing.Color.LightCoral
        Me.dgTpy.SelectionForeColor = System.Drawing.Color.White
        Me.dgTpy.Size = New System.Drawing.Size(440, 232)
        Me.dgTpy.TabIndex = 7
        '
        'Panel8
        '
        Me.Panel8.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel8.BackColor = System.Drawing.Color.Transparent
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.pbEliminarDsn)
        Me.Panel8.Controls.Add(Me.pbAgregarDsn)
        Me.Panel8.Controls.Add(Me.Label65)
        Me.Panel8.Controls.Add(Me.Button5)
        Me.Panel8.Controls.Add(Me.Button4)
        Me.Panel8.Controls.Add(Me.Label66)
        Me.Panel8.Controls.Add(Me.TextBox21)
        Me.Panel8.Controls.Add(Me.dgDsn)
        Me.Panel8.Location = New System.Drawing.Point(178, 147)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(536, 424)
        Me.Panel8.TabIndex = 733
        '
        'pbEliminarDsn
        '
        Me.pbEliminarDsn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbEliminarDsn.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarDsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarDsn.Image = CType(resources.GetObject("pbEliminarDsn.Image"), System.Drawing.Image)
        Me.pbEliminarDsn.Location = New System.Drawing.Point(504, 72)
        Me.pbEliminarDsn.Name = "pbEliminarDsn"
        Me.pbEliminarDsn.Size = New System.Drawing.Size(25, 25)
        Me.pbEliminarDsn.TabIndex = 434
        Me.pbEliminarDsn.TabStop = False
        '
        'pbAgregarDsn
        '
        Me.pbAgregarDsn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbAgregarDsn.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbAgregarDsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbAgregarDsn.Image = CType(resources.GetObject("pbAgregarDsn.Image"), System.Drawing.Image)
        Me.pbAgregarDsn.Location = New System.Drawing.Point(504, 48)
        Me.pbAgregarDsn.Name = "pbAgregarDsn"
        Me.pbAgregarDsn.Size = New System.Drawing.Size(25, 25)
        Me.pbAgregarDsn.TabIndex = 433
        Me.pbAgregarDsn.TabStop = False
        '
        'Label65
        '
        Me.Label65.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(0, 16)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(536, 23)
        Me.Label65.TabIndex = 432
        Me.Label65.Text = "Carga de ESN"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button5
        '
        Me.Button5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button5.BackColor = System.Drawing.Color.Transparent
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button5.Location = New System.Drawing.Point(288, 376)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(81, 23)
        Me.Button5.TabIndex = 431
        Me.Button5.Text = "Cancelar"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button4.BackColor = System.Drawing.Color.Transparent
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.Location = New System.Drawing.Point(176, 376)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(81, 23)
        Me.Button4.TabIndex = 430
        Me.Button4.Text = "Aceptar"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(0, 48)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(104, 20)
        Me.Label66.TabIndex = 429
        Me.Label66.Text = "Número ESN :"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox21
        '
        Me.TextBox21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox21.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox21.Location = New System.Drawing.Point(104, 48)
        Me.TextBox21.MaxLength = 25
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(408, 20)
        Me.TextBox21.TabIndex = 428
        Me.TextBox21.Text = "TEXTBOX21"
        '
        'dgDsn
        '
        Me.dgDsn.AlternatingBackColor = System.Drawing.Color.OldLace
        Me.dgDsn.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDsn.BackColor = System.Drawing.Color.OldLace
        Me.dgDsn.BackgroundColor = System.Drawing.Color.Tan
        Me.dgDsn.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgDsn.CaptionBackColor = System.Drawing.Color.LightCoral
        Me.dgDsn.CaptionForeColor = System.Drawing.Color.OldLace
        Me.dgDsn.DataMember = ""
        Me.dgDsn.FlatMode = True
        Me.dgDsn.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.dgDsn.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.dgDsn.GridLineColor = System.Drawing.Color.Tan
        Me.dgDsn.HeaderBackColor = System.Drawing.Color.Wheat
        Me.dgDsn.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.dgDsn.HeaderForeColor = System.Drawing.Color.SaddleBrown
        Me.dgDsn.LinkColor = System.Drawing.Color.DarkSlateBlue
        Me.dgDsn.Location = New System.Drawing.Point(18, 48)
        Me.dgDsn.Name = "dgDsn"
        Me.dgDsn.ParentRowsBackColor = System.Drawing.Color.OldLace
        Me.dgDsn.ParentRowsForeColor = System.Drawing.Color.DarkSlateGray
        Me.dgDsn.RowHeadersVisible = False
        Me.dgDsn.SelectionBackColor = System.Drawing.Color.LightCoral
        Me.dgDsn.SelectionForeColor = System.Drawing.Color.White
        Me.dgDsn.Size = New System.Drawing.Size(488, 320)
        Me.dgDsn.TabIndex = 427
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.pbEliminarTarjetas)
        Me.Panel4.Controls.Add(Me.Label62)
        Me.Panel4.Controls.Add(Me.cmdCancelarTarjeta)
        Me.Panel4.Controls.Add(Me.cmdAceptarTarjeta)
        Me.Panel4.Controls.Add(Me.TextBox20)
        Me.Panel4.Controls.Add(Me.TextBox5)
        Me.Panel4.Controls.Add(Me.Label63)
        Me.Panel4.Controls.Add(Me.Label64)
        Me.Panel4.Controls.Add(Me.dgtarjetas)
        Me.Panel4.Location = New System.Drawing.Point(152, 96)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(508, 455)
        Me.Panel4.TabIndex = 736
        Me.Panel4.Visible = False
        '
        'pbEliminarTarjetas
        '
        Me.pbEliminarTarjetas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbEliminarTarjetas.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarTarjetas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarTarjetas.Image = CType(resources.GetObject("pbEliminarTarjetas.Image"), System.Drawing.Image)
        Me.pbEliminarTarjetas.Location = New System.Drawing.Point(476, 88)
        Me.pbEliminarTarjetas.Name = "pbEliminarTarjetas"
        Me.pbEliminarTarjetas.Size = New System.Drawing.Size(25, 25)
        Me.pbEliminarTarjetas.TabIndex = 435
        Me.pbEliminarTarjetas.TabStop = False
        '
        'Label62
        '
        Me.Label62.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(8, 8)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(492, 23)
        Me.Label62.TabIndex = 425
        Me.Label62.Text = "Generación de Codigos de Tarjetas"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCancelarTarjeta
        '
        Me.cmdCancelarTarjeta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelarTarjeta.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelarTarjeta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelarTarjeta.Location = New System.Drawing.Point(327, 88)
        Me.cmdCancelarTarjeta.Name = "cmdCancelarTarjeta"
        Me.cmdCancelarTarjeta.Size = New System.Drawing.Size(80, 23)
        Me.cmdCancelarTarjeta.TabIndex = 424
        Me.cmdCancelarTarjeta.Text = "Cancelar"
        Me.cmdCancelarTarjeta.UseVisualStyleBackColor = False
        '
        'cmdAceptarTarjeta
        '
        Me.cmdAceptarTarjeta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAceptarTarjeta.BackColor = System.Drawing.Color.Transparent
        Me.cmdAceptarTarjeta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAceptarTarjeta.Location = New System.Drawing.Point(244, 88)
        Me.cmdAceptarTarjeta.Name = "cmdAceptarTarjeta"
        Me.cmdAceptarTarjeta.Size = New System.Drawing.Size(81, 23)
        Me.cmdAceptarTarjeta.TabIndex = 423
        Me.cmdAceptarTarjeta.Text = "Aceptar"
        Me.cmdAceptarTarjeta.UseVisualStyleBackColor = False
        '
        'TextBox20
        '
        Me.TextBox20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox20.Location = New System.Drawing.Point(112, 57)
        Me.TextBox20.MaxLength = 25
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(356, 20)
        Me.TextBox20.TabIndex = 422
        Me.TextBox20.Text = "Textbox20"
        '
        'TextBox5
        '
        Me.TextBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.Location = New System.Drawing.Point(112, 33)
        Me.TextBox5.MaxLength = 25
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(356, 20)
        Me.TextBox5.TabIndex = 421
        Me.TextBox5.Text = "Textbox5"
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(8, 56)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(104, 23)
        Me.Label63.TabIndex = 21
        Me.Label63.Text = "Ultimo Número :"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(8, 32)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(104, 23)
        Me.Label64.TabIndex = 20
        Me.Label64.Text = "Primer Número :"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgtarjetas
        '
        Me.dgtarjetas.AlternatingBackColor = System.Drawing.Color.OldLace
        Me.dgtarjetas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgtarjetas.BackColor = System.Drawing.Color.OldLace
        Me.dgtarjetas.BackgroundColor = System.Drawing.Color.Tan
        Me.dgtarjetas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgtarjetas.CaptionBackColor = System.Drawing.Color.LightCoral
        Me.dgtarjetas.CaptionForeColor = System.Drawing.Color.OldLace
        Me.dgtarjetas.CaptionText = "Rango de TPY"
        Me.dgtarjetas.DataMember = ""
        Me.dgtarjetas.FlatMode = True
        Me.dgtarjetas.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.dgtarjetas.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.dgtarjetas.GridLineColor = System.Drawing.Color.Tan
        Me.dgtarjetas.HeaderBackColor = System.Drawing.Color.Wheat
        Me.dgtarjetas.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.dgtarjetas.HeaderForeColor = System.Drawing.Color.SaddleBrown
        Me.dgtarjetas.LinkColor = System.Drawing.Color.DarkSlateBlue
        Me.dgtarjetas.Location = New System.Drawing.Point(8, 120)
        Me.dgtarjetas.Name = "dgtarjetas"
        Me.dgtarjetas.ParentRowsBackColor = System.Drawing.Color.OldLace
        Me.dgtarjetas.ParentRowsForeColor = System.Drawing.Color.DarkSlateGray
        Me.dgtarjetas.RowHeadersVisible = False
        Me.dgtarjetas.SelectionBackColor = System.Drawing.Color.LightCoral
        Me.dgtarjetas.SelectionForeColor = System.Drawing.Color.White
        Me.dgtarjetas.Size = New System.Drawing.Size(492, 319)
        Me.dgtarjetas.TabIndex = 6
        '
        'CodigoLinea
        '
        Me.CodigoLinea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CodigoLinea.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CodigoLinea.Location = New System.Drawing.Point(24, 408)
        Me.CodigoLinea.MaxLength = 5
        Me.CodigoLinea.Name = "CodigoLinea"
        Me.CodigoLinea.Size = New System.Drawing.Size(225, 20)
        Me.CodigoLinea.TabIndex = 726
        Me.CodigoLinea.TabStop = False
        Me.CodigoLinea.Text = "CODIGOLINEA"
        '
        'cmdMostrarSimcard
        '
        Me.cmdMostrarSimcard.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdMostrarSimcard.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrarSimcard.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrarSimcard.Location = New System.Drawing.Point(331, 555)
        Me.cmdMostrarSimcard.Name = "cmdMostrarSimcard"
        Me.cmdMostrarSimcard.Size = New System.Drawing.Size(134, 23)
        Me.cmdMostrarSimcard.TabIndex = 730
        Me.cmdMostrarSimcard.TabStop = False
        Me.cmdMostrarSimcard.Text = "Ver SIMCARD  (F4)"
        Me.cmdMostrarSimcard.UseVisualStyleBackColor = False
        '
        'cmdMostrarTPY
        '
        Me.cmdMostrarTPY.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdMostrarTPY.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrarTPY.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrarTPY.Location = New System.Drawing.Point(66, 555)
        Me.cmdMostrarTPY.Name = "cmdMostrarTPY"
        Me.cmdMostrarTPY.Size = New System.Drawing.Size(134, 23)
        Me.cmdMostrarTPY.TabIndex = 728
        Me.cmdMostrarTPY.TabStop = False
        Me.cmdMostrarTPY.Text = "Ver TPY Generado (F2)"
        Me.cmdMostrarTPY.UseVisualStyleBackColor = False
        '
        'CmdMostrarESN
        '
        Me.CmdMostrarESN.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.CmdMostrarESN.BackColor = System.Drawing.Color.Transparent
        Me.CmdMostrarESN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdMostrarESN.Location = New System.Drawing.Point(199, 555)
        Me.CmdMostrarESN.Name = "CmdMostrarESN"
        Me.CmdMostrarESN.Size = New System.Drawing.Size(134, 23)
        Me.CmdMostrarESN.TabIndex = 732
        Me.CmdMostrarESN.TabStop = False
        Me.CmdMostrarESN.Text = "Ver ESN  (F3)"
        Me.CmdMostrarESN.UseVisualStyleBackColor = False
        '
        'Panel6
        '
        Me.Panel6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel6.BackColor = System.Drawing.Color.Transparent
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.cmdMostrarDetalles)
        Me.Panel6.Controls.Add(Me.cmdSalirRango)
        Me.Panel6.Controls.Add(Me.dgRangosGenerados)
        Me.Panel6.Location = New System.Drawing.Point(114, 176)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(613, 351)
        Me.Panel6.TabIndex = 734
        '
        'cmdMostrarDetalles
        '
        Me.cmdMostrarDetalles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdMostrarDetalles.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrarDetalles.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrarDetalles.Location = New System.Drawing.Point(12, 311)
        Me.cmdMostrarDetalles.Name = "cmdMostrarDetalles"
        Me.cmdMostrarDetalles.Size = New System.Drawing.Size(112, 23)
        Me.cmdMostrarDetalles.TabIndex = 17
        Me.cmdMostrarDetalles.Text = "Mostrar Detalles"
        Me.cmdMostrarDetalles.UseVisualStyleBackColor = False
        '
        'cmdSalirRango
        '
        Me.cmdSalirRango.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSalirRango.BackColor = System.Drawing.Color.Transparent
        Me.cmdSalirRango.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSalirRango.Location = New System.Drawing.Point(486, 311)
        Me.cmdSalirRango.Name = "cmdSalirRango"
        Me.cmdSalirRango.Size = New System.Drawing.Size(112, 23)
        Me.cmdSalirRango.TabIndex = 16
        Me.cmdSalirRango.Text = "Aceptar"
        Me.cmdSalirRango.UseVisualStyleBackColor = False
        '
        'dgRangosGenerados
        '
        Me.dgRangosGenerados.AlternatingBackColor = System.Drawing.Color.OldLace
        Me.dgRangosGenerados.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgRangosGenerados.BackColor = System.Drawing.Color.OldLace
        Me.dgRangosGenerados.BackgroundColor = System.Drawing.Color.Tan
        Me.dgRangosGenerados.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgRangosGenerados.CaptionBackColor = System.Drawing.Color.LightCoral
        Me.dgRangosGenerados.CaptionForeColor = System.Drawing.Color.OldLace
        Me.dgRangosGenerados.CaptionText = "Rangos Devueltos"
        Me.dgRangosGenerados.DataMember = ""
        Me.dgRangosGenerados.FlatMode = True
        Me.dgRangosGenerados.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.dgRangosGenerados.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.dgRangosGenerados.GridLineColor = System.Drawing.Color.Tan
        Me.dgRangosGenerados.HeaderBackColor = System.Drawing.Color.Wheat
        Me.dgRangosGenerados.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.dgRangosGenerados.HeaderForeColor = System.Drawing.Color.SaddleBrown
        Me.dgRangosGenerados.LinkColor = System.Drawing.Color.DarkSlateBlue
        Me.dgRangosGenerados.Location = New System.Drawing.Point(12, 16)
        Me.dgRangosGenerados.Name = "dgRangosGenerados"
        Me.dgRangosGenerados.ParentRowsBackColor = System.Drawing.Color.OldLace
        Me.dgRangosGenerados.ParentRowsForeColor = System.Drawing.Color.DarkSlateGray
        Me.dgRangosGenerados.RowHeadersVisible = False
        Me.dgRangosGenerados.SelectionBackColor = System.Drawing.Color.LightCoral
        Me.dgRangosGenerados.SelectionForeColor = System.Drawing.Color.White
        Me.dgRangosGenerados.Size = New System.Drawing.Size(586, 280)
        Me.dgRangosGenerados.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(372, 88)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 23)
        Me.Label9.TabIndex = 738
        Me.Label9.Text = "Label9"
        '
        'TextBox12
        '
        Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox12.Location = New System.Drawing.Point(464, 88)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(100, 20)
        Me.TextBox12.TabIndex = 739
        Me.TextBox12.Text = "TextBox12"
        '
        'Label34
        '
        Me.Label34.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Location = New System.Drawing.Point(261, 193)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(62, 23)
        Me.Label34.TabIndex = 742
        Me.Label34.Text = "Lote"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox45
        '
        Me.TextBox45.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox45.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox45.Location = New System.Drawing.Point(261, 216)
        Me.TextBox45.MaxLength = 20
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Size = New System.Drawing.Size(72, 20)
        Me.TextBox45.TabIndex = 743
        Me.TextBox45.TabStop = False
        Me.TextBox45.Text = "TEXTBOX45"
        '
        'Fecha3
        '
        Me.Fecha3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Fecha3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha3.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha3.Location = New System.Drawing.Point(189, 216)
        Me.Fecha3.MaxLength = 10
        Me.Fecha3.Name = "Fecha3"
        Me.Fecha3.Size = New System.Drawing.Size(73, 20)
        Me.Fecha3.TabIndex = 741
        Me.Fecha3.Text = "Fecha3"
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(191, 194)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(70, 23)
        Me.Label21.TabIndex = 740
        Me.Label21.Text = "Vencimiento"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DevolucionCompra
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(884, 589)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.TextBox45)
        Me.Controls.Add(Me.Fecha3)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TxtMoneda15)
        Me.Controls.Add(Me.TxtMoneda24)
        Me.Controls.Add(Me.TxtMoneda14)
        Me.Controls.Add(Me.TxtMoneda21)
        Me.Controls.Add(Me.TxtMoneda20)
        Me.Controls.Add(Me.TxtMoneda19)
        Me.Controls.Add(Me.TxtMoneda18)
        Me.Controls.Add(Me.TxtMoneda17)
        Me.Controls.Add(Me.TxtMoneda22)
        Me.Controls.Add(Me.TxtMoneda23)
        Me.Controls.Add(Me.TxtMoneda11)
        Me.Controls.Add(Me.TxtMoneda10)
        Me.Controls.Add(Me.TxtMoneda9)
        Me.Controls.Add(Me.TxtMoneda12)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TxtMoneda8)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TxtMoneda7)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.TxtMoneda5)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.TxtMoneda3)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.CmdMostrarESN)
        Me.Controls.Add(Me.cmdMostrarSimcard)
        Me.Controls.Add(Me.cmdMostrarTPY)
        Me.Controls.Add(Me.ColorPicker1)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.dgDetalle)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Volcar1)
        Me.Controls.Add(Me.Volcar2)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Borrar1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Borrar2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFocus)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.CodigoLinea)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel9)
        Me.KeyPreview = True
        Me.Name = "DevolucionCompra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Devolución de Compras"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.pbEliminarSimcard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAgregarSimcard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSimcard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        CType(Me.dgRangoTpy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        CType(Me.dgTpy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.pbEliminarDsn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAgregarDsn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDsn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.pbEliminarTarjetas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgtarjetas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        CType(Me.dgRangosGenerados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
