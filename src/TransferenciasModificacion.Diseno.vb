Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TransferenciasModificacion))
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cmdNuevo = New System.Windows.Forms.Button
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.cmdModificar = New System.Windows.Forms.Button
        Me.cmdEliminar = New System.Windows.Forms.Button
        Me.cmdPrimero = New System.Windows.Forms.Button
        Me.cmdBuscar = New System.Windows.Forms.Button
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.cmdUltimo = New System.Windows.Forms.Button
        Me.cmdSiguiente = New System.Windows.Forms.Button
        Me.cmdAnterior = New System.Windows.Forms.Button
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Fecha1 = New Fecha.Fecha
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label11 = New System.Windows.Forms.Label
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.dgDetalle = New System.Windows.Forms.DataGrid
        Me.Volcar1 = New System.Windows.Forms.PictureBox
        Me.Borrar1 = New System.Windows.Forms.PictureBox
        Me.Volcar2 = New System.Windows.Forms.PictureBox
        Me.Borrar2 = New System.Windows.Forms.PictureBox
        Me.Linea5 = New System.Windows.Forms.Label
        Me.Linea3 = New System.Windows.Forms.Label
        Me.Linea4 = New System.Windows.Forms.Label
        Me.Linea6 = New System.Windows.Forms.Label
        Me.Linea1 = New System.Windows.Forms.Label
        Me.Linea2 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label18 = New System.Windows.Forms.Label
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label19 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.txtFocus = New System.Windows.Forms.TextBox
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
        Me.CodigoLinea = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.dgActual = New System.Windows.Forms.DataGrid
        Me.cmddisponible = New System.Windows.Forms.Button
        Me.pbEliminarTarjetas = New System.Windows.Forms.PictureBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.cmdCancelarTarjeta = New System.Windows.Forms.Button
        Me.cmdAceptarTarjeta = New System.Windows.Forms.Button
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.dgTarjeta = New System.Windows.Forms.DataGrid
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.dgTpy = New System.Windows.Forms.DataGrid
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.cmdMostrarDetalles = New System.Windows.Forms.Button
        Me.cmdSalirRango = New System.Windows.Forms.Button
        Me.dgRangosGenerados = New System.Windows.Forms.DataGrid
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.dgEquipoActual = New System.Windows.Forms.DataGrid
        Me.pbEliminarDsn = New System.Windows.Forms.PictureBox
        Me.pbAgregarDsn = New System.Windows.Forms.PictureBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label54 = New System.Windows.Forms.Label
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.dgDsn = New System.Windows.Forms.DataGrid
        Me.cmdEquipoDisponible = New System.Windows.Forms.Button
        Me.cmdMostrarTPY = New System.Windows.Forms.Button
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.cmdAceptarTpy = New System.Windows.Forms.Button
        Me.dgRangoTpy = New System.Windows.Forms.DataGrid
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.pbEliminarSimcard = New System.Windows.Forms.PictureBox
        Me.pbAgregarSimcard = New System.Windows.Forms.PictureBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Label56 = New System.Windows.Forms.Label
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.dgSimcard = New System.Windows.Forms.DataGrid
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CmdMostrarESN = New System.Windows.Forms.Button
        Me.cmdMostrarSimcard = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.TextBox41 = New System.Windows.Forms.TextBox
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.FlatCheckBox1 = New vbWindowsUI.FlatCheckBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Panel2.SuspendLayout()
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.dgActual, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgTarjeta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.dgTpy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.dgRangosGenerados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        CType(Me.dgEquipoActual, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDsn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.dgRangoTpy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.dgSimcard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.cmdNuevo)
        Me.Panel2.Controls.Add(Me.cmdGrabar)
        Me.Panel2.Controls.Add(Me.cmdModificar)
        Me.Panel2.Controls.Add(Me.cmdEliminar)
        Me.Panel2.Controls.Add(Me.cmdPrimero)
        Me.Panel2.Controls.Add(Me.cmdBuscar)
        Me.Panel2.Controls.Add(Me.cmdCancelar)
        Me.Panel2.Controls.Add(Me.cmdUltimo)
        Me.Panel2.Controls.Add(Me.cmdSiguiente)
        Me.Panel2.Controls.Add(Me.cmdAnterior)
        Me.Panel2.Location = New System.Drawing.Point(731, 8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(72, 171)
        Me.Panel2.TabIndex = 12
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
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.Ivory
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 2
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.DarkSeaGreen
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BottomRightColor.Location = New System.Drawing.Point(799, 466)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 1
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Location = New System.Drawing.Point(192, 16)
        Me.TextBox1.MaxLength = 5
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(104, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "TEXTBOX1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(304, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(288, 23)
        Me.Label2.TabIndex = 484
        Me.Label2.Text = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(304, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(288, 23)
        Me.Label3.TabIndex = 487
        Me.Label3.Text = "Label3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(192, 40)
        Me.TextBox2.MaxLength = 5
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(104, 20)
        Me.TextBox2.TabIndex = 1
        Me.TextBox2.Text = "TEXTBOX2"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(8, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(176, 23)
        Me.Label4.TabIndex = 485
        Me.Label4.Text = "Label4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(304, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(288, 23)
        Me.Label5.TabIndex = 490
        Me.Label5.Text = "Label5"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Location = New System.Drawing.Point(192, 64)
        Me.TextBox3.MaxLength = 5
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(104, 20)
        Me.TextBox3.TabIndex = 2
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(8, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(176, 23)
        Me.Label6.TabIndex = 488
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(8, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(176, 23)
        Me.Label7.TabIndex = 494
        Me.Label7.Text = "numero"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(312, 91)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(136, 23)
        Me.Label8.TabIndex = 496
        Me.Label8.Text = "Label8"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(456, 92)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.TabIndex = 4
        Me.Fecha1.Text = "Fecha1"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(304, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(288, 23)
        Me.Label9.TabIndex = 500
        Me.Label9.Text = "Label9"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox5.Location = New System.Drawing.Point(192, 120)
        Me.TextBox5.MaxLength = 5
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(104, 20)
        Me.TextBox5.TabIndex = 5
        Me.TextBox5.Text = "TEXTBOX5"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(8, 120)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(176, 23)
        Me.Label10.TabIndex = 498
        Me.Label10.Text = "Label10"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(192, 144)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(104, 20)
        Me.TxtMoneda1.TabIndex = 6
        Me.TxtMoneda1.Text = "TxtMoneda1"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(8, 144)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(176, 23)
        Me.Label11.TabIndex = 502
        Me.Label11.Text = "Label11"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.Location = New System.Drawing.Point(304, 144)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(104, 20)
        Me.TxtMoneda2.TabIndex = 7
        Me.TxtMoneda2.Text = "TxtMoneda2"
        Me.TxtMoneda2.TxtMonedaBase = "0"
        Me.TxtMoneda2.TxtMonedaDecimales = Nothing
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(667, 183)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(88, 23)
        Me.Label13.TabIndex = 509
        Me.Label13.Text = "Total"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(579, 183)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 23)
        Me.Label14.TabIndex = 508
        Me.Label14.Text = "Costo"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(507, 183)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(73, 23)
        Me.Label15.TabIndex = 507
        Me.Label15.Text = "cantidad"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(104, 183)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(113, 23)
        Me.Label16.TabIndex = 506
        Me.Label16.Text = "descripcion"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(8, 183)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 23)
        Me.Label17.TabIndex = 505
        Me.Label17.Text = "codigo"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgDetalle
        '
        Me.dgDetalle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDetalle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgDetalle.DataMember = ""
        Me.dgDetalle.FlatMode = True
        Me.dgDetalle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgDetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDetalle.Location = New System.Drawing.Point(8, 207)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(755, 182)
        Me.dgDetalle.TabIndex = 510
        '
        'Volcar1
        '
        Me.Volcar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar1.Image = CType(resources.GetObject("Volcar1.Image"), System.Drawing.Image)
        Me.Volcar1.Location = New System.Drawing.Point(762, 207)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(25, 25)
        Me.Volcar1.TabIndex = 511
        Me.Volcar1.TabStop = False
        '
        'Borrar1
        '
        Me.Borrar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Borrar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar1.Image = CType(resources.GetObject("Borrar1.Image"), System.Drawing.Image)
        Me.Borrar1.Location = New System.Drawing.Point(762, 231)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(25, 25)
        Me.Borrar1.TabIndex = 513
        Me.Borrar1.TabStop = False
        '
        'Volcar2
        '
        Me.Volcar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar2.Image = CType(resources.GetObject("Volcar2.Image"), System.Drawing.Image)
        Me.Volcar2.Location = New System.Drawing.Point(762, 207)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(25, 25)
        Me.Volcar2.TabIndex = 512
        Me.Volcar2.TabStop = False
        '
        'Borrar2
        '
        Me.Borrar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Borrar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar2.Image = CType(resources.GetObject("Borrar2.Image"), System.Drawing.Image)
        Me.Borrar2.Location = New System.Drawing.Point(762, 231)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(25, 25)
        Me.Borrar2.TabIndex = 514
        Me.Borrar2.TabStop = False
        '
        'Linea5
        '
        Me.Linea5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea5.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea5.Location = New System.Drawing.Point(547, 261)
        Me.Linea5.Name = "Linea5"
        Me.Linea5.Size = New System.Drawing.Size(43, 42)
        Me.Linea5.TabIndex = 519
        Me.Linea5.Visible = False
        '
        'Linea3
        '
        Me.Linea3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea3.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea3.Location = New System.Drawing.Point(387, 261)
        Me.Linea3.Name = "Linea3"
        Me.Linea3.Size = New System.Drawing.Size(43, 42)
        Me.Linea3.TabIndex = 518
        Me.Linea3.Visible = False
        '
        'Linea4
        '
        Me.Linea4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea4.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea4.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.Linea4.Location = New System.Drawing.Point(467, 261)
        Me.Linea4.Name = "Linea4"
        Me.Linea4.Size = New System.Drawing.Size(43, 42)
        Me.Linea4.TabIndex = 517
        '
        'Linea6
        '
        Me.Linea6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea6.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea6.Location = New System.Drawing.Point(427, 261)
        Me.Linea6.Name = "Linea6"
        Me.Linea6.Size = New System.Drawing.Size(43, 42)
        Me.Linea6.TabIndex = 516
        Me.Linea6.Visible = False
        '
        'Linea1
        '
        Me.Linea1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea1.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea1.Location = New System.Drawing.Point(507, 261)
        Me.Linea1.Name = "Linea1"
        Me.Linea1.Size = New System.Drawing.Size(43, 42)
        Me.Linea1.TabIndex = 515
        Me.Linea1.Visible = False
        '
        'Linea2
        '
        Me.Linea2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea2.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea2.Location = New System.Drawing.Point(347, 261)
        Me.Linea2.Name = "Linea2"
        Me.Linea2.Size = New System.Drawing.Size(43, 42)
        Me.Linea2.TabIndex = 520
        Me.Linea2.Visible = False
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Location = New System.Drawing.Point(8, 207)
        Me.TextBox6.MaxLength = 25
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(96, 20)
        Me.TextBox6.TabIndex = 8
        Me.TextBox6.Text = "TEXTBOX6"
        '
        'TextBox7
        '
        Me.TextBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(104, 207)
        Me.TextBox7.MaxLength = 25
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.Size = New System.Drawing.Size(403, 20)
        Me.TextBox7.TabIndex = 12
        Me.TextBox7.Text = "TEXTBOX7"
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda3.Location = New System.Drawing.Point(507, 207)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(72, 20)
        Me.TxtMoneda3.TabIndex = 9
        Me.TxtMoneda3.Text = "TxtMoneda3"
        Me.TxtMoneda3.TxtMonedaBase = "0"
        Me.TxtMoneda3.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda4.Location = New System.Drawing.Point(579, 207)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda4.TabIndex = 10
        Me.TxtMoneda4.Text = "TxtMoneda4"
        Me.TxtMoneda4.TxtMonedaBase = "0"
        Me.TxtMoneda4.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda5.Location = New System.Drawing.Point(667, 207)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda5.TabIndex = 11
        Me.TxtMoneda5.Text = "TxtMoneda5"
        Me.TxtMoneda5.TxtMonedaBase = "0"
        Me.TxtMoneda5.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda6.Location = New System.Drawing.Point(645, 397)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.ReadOnly = True
        Me.TxtMoneda6.Size = New System.Drawing.Size(118, 20)
        Me.TxtMoneda6.TabIndex = 17
        Me.TxtMoneda6.Text = "TxtMoneda6"
        Me.TxtMoneda6.TxtMonedaBase = "0"
        Me.TxtMoneda6.TxtMonedaDecimales = Nothing
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(467, 397)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(168, 23)
        Me.Label18.TabIndex = 527
        Me.Label18.Text = "label18"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda7.Location = New System.Drawing.Point(339, 397)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.ReadOnly = True
        Me.TxtMoneda7.Size = New System.Drawing.Size(118, 20)
        Me.TxtMoneda7.TabIndex = 16
        Me.TxtMoneda7.Text = "TxtMoneda7"
        Me.TxtMoneda7.TxtMonedaBase = "0"
        Me.TxtMoneda7.TxtMonedaDecimales = Nothing
        '
        'Label19
        '
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(139, 397)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(192, 23)
        Me.Label19.TabIndex = 529
        Me.Label19.Text = "label19"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox8
        '
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox8.Location = New System.Drawing.Point(416, 152)
        Me.TextBox8.MaxLength = 5
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(104, 20)
        Me.TextBox8.TabIndex = 530
        Me.TextBox8.Text = "TEXTBOX8"
        '
        'txtFocus
        '
        Me.txtFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFocus.Location = New System.Drawing.Point(488, 340)
        Me.txtFocus.Name = "txtFocus"
        Me.txtFocus.Size = New System.Drawing.Size(152, 20)
        Me.txtFocus.TabIndex = 531
        Me.txtFocus.Text = "txtFocus"
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda15.Location = New System.Drawing.Point(304, 178)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(104, 20)
        Me.TxtMoneda15.TabIndex = 532
        Me.TxtMoneda15.Text = "TxtMoneda15"
        Me.TxtMoneda15.TxtMonedaBase = "0"
        Me.TxtMoneda15.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda18
        '
        Me.TxtMoneda18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda18.Location = New System.Drawing.Point(408, 178)
        Me.TxtMoneda18.Name = "TxtMoneda18"
        Me.TxtMoneda18.Size = New System.Drawing.Size(78, 20)
        Me.TxtMoneda18.TabIndex = 533
        Me.TxtMoneda18.Text = "TxtMoneda18"
        Me.TxtMoneda18.TxtMonedaBase = "0"
        Me.TxtMoneda18.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda8
        '
        Me.TxtMoneda8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda8.Location = New System.Drawing.Point(488, 178)
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda8.TabIndex = 534
        Me.TxtMoneda8.Text = "TxtMoneda8"
        Me.TxtMoneda8.TxtMonedaBase = "0"
        Me.TxtMoneda8.TxtMonedaDecimales = Nothing
        '
        'CodigoLinea
        '
        Me.CodigoLinea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CodigoLinea.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CodigoLinea.Location = New System.Drawing.Point(506, 229)
        Me.CodigoLinea.MaxLength = 5
        Me.CodigoLinea.Name = "CodigoLinea"
        Me.CodigoLinea.Size = New System.Drawing.Size(136, 20)
        Me.CodigoLinea.TabIndex = 535
        Me.CodigoLinea.Text = "CODIGOLINEA"
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.dgActual)
        Me.Panel1.Controls.Add(Me.cmddisponible)
        Me.Panel1.Controls.Add(Me.pbEliminarTarjetas)
        Me.Panel1.Controls.Add(Me.Label52)
        Me.Panel1.Controls.Add(Me.cmdCancelarTarjeta)
        Me.Panel1.Controls.Add(Me.cmdAceptarTarjeta)
        Me.Panel1.Controls.Add(Me.TextBox20)
        Me.Panel1.Controls.Add(Me.TextBox9)
        Me.Panel1.Controls.Add(Me.Label51)
        Me.Panel1.Controls.Add(Me.Label50)
        Me.Panel1.Controls.Add(Me.dgTarjeta)
        Me.Panel1.Location = New System.Drawing.Point(148, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(576, 464)
        Me.Panel1.TabIndex = 536
        Me.Panel1.Visible = False
        '
        'dgActual
        '
        Me.dgActual.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgActual.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.dgActual.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgActual.CaptionBackColor = System.Drawing.Color.White
        Me.dgActual.CaptionText = "Rango Actual"
        Me.dgActual.DataMember = ""
        Me.dgActual.FlatMode = True
        Me.dgActual.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgActual.Location = New System.Drawing.Point(7, 118)
        Me.dgActual.Name = "dgActual"
        Me.dgActual.RowHeadersVisible = False
        Me.dgActual.Size = New System.Drawing.Size(561, 122)
        Me.dgActual.TabIndex = 437
        '
        'cmddisponible
        '
        Me.cmddisponible.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmddisponible.BackColor = System.Drawing.Color.Transparent
        Me.cmddisponible.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmddisponible.Location = New System.Drawing.Point(8, 88)
        Me.cmddisponible.Name = "cmddisponible"
        Me.cmddisponible.Size = New System.Drawing.Size(112, 23)
        Me.cmddisponible.TabIndex = 436
        Me.cmddisponible.Text = "Cargar Disponibles"
        '
        'pbEliminarTarjetas
        '
        Me.pbEliminarTarjetas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbEliminarTarjetas.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarTarjetas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarTarjetas.Image = CType(resources.GetObject("pbEliminarTarjetas.Image"), System.Drawing.Image)
        Me.pbEliminarTarjetas.Location = New System.Drawing.Point(544, 88)
        Me.pbEliminarTarjetas.Name = "pbEliminarTarjetas"
        Me.pbEliminarTarjetas.Size = New System.Drawing.Size(25, 25)
        Me.pbEliminarTarjetas.TabIndex = 435
        Me.pbEliminarTarjetas.TabStop = False
        '
        'Label52
        '
        Me.Label52.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(8, 8)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(560, 23)
        Me.Label52.TabIndex = 425
        Me.Label52.Text = "Generación de Codigos de Tarjetas"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCancelarTarjeta
        '
        Me.cmdCancelarTarjeta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelarTarjeta.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelarTarjeta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelarTarjeta.Location = New System.Drawing.Point(456, 88)
        Me.cmdCancelarTarjeta.Name = "cmdCancelarTarjeta"
        Me.cmdCancelarTarjeta.Size = New System.Drawing.Size(80, 23)
        Me.cmdCancelarTarjeta.TabIndex = 424
        Me.cmdCancelarTarjeta.Text = "Cancelar"
        '
        'cmdAceptarTarjeta
        '
        Me.cmdAceptarTarjeta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAceptarTarjeta.BackColor = System.Drawing.Color.Transparent
        Me.cmdAceptarTarjeta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAceptarTarjeta.Location = New System.Drawing.Point(368, 88)
        Me.cmdAceptarTarjeta.Name = "cmdAceptarTarjeta"
        Me.cmdAceptarTarjeta.Size = New System.Drawing.Size(81, 23)
        Me.cmdAceptarTarjeta.TabIndex = 423
        Me.cmdAceptarTarjeta.Text = "Aceptar"
        '
        'TextBox20
        '
        Me.TextBox20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox20.Location = New System.Drawing.Point(112, 56)
        Me.TextBox20.MaxLength = 11
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(424, 20)
        Me.TextBox20.TabIndex = 422
        Me.TextBox20.Text = "Textbox20"
        '
        'TextBox9
        '
        Me.TextBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.Location = New System.Drawing.Point(112, 32)
        Me.TextBox9.MaxLength = 11
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(424, 20)
        Me.TextBox9.TabIndex = 421
        Me.TextBox9.Text = "Textbox9"
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(8, 56)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(104, 23)
        Me.Label51.TabIndex = 21
        Me.Label51.Text = "Ultimo Número :"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(8, 32)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(104, 23)
        Me.Label50.TabIndex = 20
        Me.Label50.Text = "Primer Número :"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgTarjeta
        '
        Me.dgTarjeta.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgTarjeta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgTarjeta.CaptionText = "Rango de TPY"
        Me.dgTarjeta.DataMember = ""
        Me.dgTarjeta.FlatMode = True
        Me.dgTarjeta.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgTarjeta.Location = New System.Drawing.Point(8, 248)
        Me.dgTarjeta.Name = "dgTarjeta"
        Me.dgTarjeta.RowHeadersVisible = False
        Me.dgTarjeta.Size = New System.Drawing.Size(560, 200)
        Me.dgTarjeta.TabIndex = 6
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.dgTpy)
        Me.Panel3.Location = New System.Drawing.Point(208, 104)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(571, 222)
        Me.Panel3.TabIndex = 537
        '
        'dgTpy
        '
        Me.dgTpy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgTpy.CaptionText = "Rango de TPY"
        Me.dgTpy.DataMember = ""
        Me.dgTpy.FlatMode = True
        Me.dgTpy.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgTpy.Location = New System.Drawing.Point(16, 16)
        Me.dgTpy.Name = "dgTpy"
        Me.dgTpy.RowHeadersVisible = False
        Me.dgTpy.Size = New System.Drawing.Size(440, 232)
        Me.dgTpy.TabIndex = 7
        '
        'Panel4
        '
        Me.Panel4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.cmdMostrarDetalles)
        Me.Panel4.Controls.Add(Me.cmdSalirRango)
        Me.Panel4.Controls.Add(Me.dgRangosGenerados)
        Me.Panel4.Location = New System.Drawing.Point(76, 120)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(559, 247)
        Me.Panel4.TabIndex = 540
        '
        'cmdMostrarDetalles
        '
        Me.cmdMostrarDetalles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdMostrarDetalles.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrarDetalles.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrarDetalles.Location = New System.Drawing.Point(12, 198)
        Me.cmdMostrarDetalles.Name = "cmdMostrarDetalles"
        Me.cmdMostrarDetalles.Size = New System.Drawing.Size(112, 23)
        Me.cmdMostrarDetalles.TabIndex = 17
        Me.cmdMostrarDetalles.Text = "Mostrar Detalles"
        '
        'cmdSalirRango
        '
        Me.cmdSalirRango.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSalirRango.BackColor = System.Drawing.Color.Transparent
        Me.cmdSalirRango.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSalirRango.Location = New System.Drawing.Point(466, 198)
        Me.cmdSalirRango.Name = "cmdSalirRango"
        Me.cmdSalirRango.Size = New System.Drawing.Size(81, 23)
        Me.cmdSalirRango.TabIndex = 16
        Me.cmdSalirRango.Text = "Aceptar"
        '
        'dgRangosGenerados
        '
        Me.dgRangosGenerados.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgRangosGenerados.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgRangosGenerados.CaptionText = "Rangos Generados"
        Me.dgRangosGenerados.DataMember = ""
        Me.dgRangosGenerados.FlatMode = True
        Me.dgRangosGenerados.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgRangosGenerados.Location = New System.Drawing.Point(16, 8)
        Me.dgRangosGenerados.Name = "dgRangosGenerados"
        Me.dgRangosGenerados.RowHeadersVisible = False
        Me.dgRangosGenerados.Size = New System.Drawing.Size(535, 182)
        Me.dgRangosGenerados.TabIndex = 5
        '
        'Panel7
        '
        Me.Panel7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel7.BackColor = System.Drawing.Color.Transparent
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.dgEquipoActual)
        Me.Panel7.Controls.Add(Me.pbEliminarDsn)
        Me.Panel7.Controls.Add(Me.pbAgregarDsn)
        Me.Panel7.Controls.Add(Me.Label53)
        Me.Panel7.Controls.Add(Me.Button5)
        Me.Panel7.Controls.Add(Me.Button4)
        Me.Panel7.Controls.Add(Me.Label54)
        Me.Panel7.Controls.Add(Me.TextBox21)
        Me.Panel7.Controls.Add(Me.dgDsn)
        Me.Panel7.Controls.Add(Me.cmdEquipoDisponible)
        Me.Panel7.Location = New System.Drawing.Point(128, 24)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(472, 448)
        Me.Panel7.TabIndex = 545
        '
        'dgEquipoActual
        '
        Me.dgEquipoActual.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgEquipoActual.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.dgEquipoActual.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgEquipoActual.CaptionBackColor = System.Drawing.Color.White
        Me.dgEquipoActual.CaptionText = "Equipos Actuales"
        Me.dgEquipoActual.DataMember = ""
        Me.dgEquipoActual.FlatMode = True
        Me.dgEquipoActual.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgEquipoActual.Location = New System.Drawing.Point(16, 72)
        Me.dgEquipoActual.Name = "dgEquipoActual"
        Me.dgEquipoActual.RowHeadersVisible = False
        Me.dgEquipoActual.Size = New System.Drawing.Size(448, 144)
        Me.dgEquipoActual.TabIndex = 438
        '
        'pbEliminarDsn
        '
        Me.pbEliminarDsn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbEliminarDsn.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarDsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarDsn.Image = CType(resources.GetObject("pbEliminarDsn.Image"), System.Drawing.Image)
        Me.pbEliminarDsn.Location = New System.Drawing.Point(441, 48)
        Me.pbEliminarDsn.Name = "pbEliminarDsn"
        Me.pbEliminarDsn.Size = New System.Drawing.Size(25, 24)
        Me.pbEliminarDsn.TabIndex = 434
        Me.pbEliminarDsn.TabStop = False
        '
        'pbAgregarDsn
        '
        Me.pbAgregarDsn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbAgregarDsn.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbAgregarDsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbAgregarDsn.Image = CType(resources.GetObject("pbAgregarDsn.Image"), System.Drawing.Image)
        Me.pbAgregarDsn.Location = New System.Drawing.Point(416, 48)
        Me.pbAgregarDsn.Name = "pbAgregarDsn"
        Me.pbAgregarDsn.Size = New System.Drawing.Size(25, 24)
        Me.pbAgregarDsn.TabIndex = 433
        Me.pbAgregarDsn.TabStop = False
        '
        'Label53
        '
        Me.Label53.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(0, 16)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(475, 23)
        Me.Label53.TabIndex = 432
        Me.Label53.Text = "Carga de ESN"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button5
        '
        Me.Button5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button5.BackColor = System.Drawing.Color.Transparent
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button5.Location = New System.Drawing.Point(328, 408)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(136, 23)
        Me.Button5.TabIndex = 431
        Me.Button5.Text = "Cancelar"
        '
        'Button4
        '
        Me.Button4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button4.BackColor = System.Drawing.Color.Transparent
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.Location = New System.Drawing.Point(172, 408)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(136, 23)
        Me.Button4.TabIndex = 430
        Me.Button4.Text = "Aceptar"
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(0, 48)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(104, 20)
        Me.Label54.TabIndex = 429
        Me.Label54.Text = "Número ESN :"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox21
        '
        Me.TextBox21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox21.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox21.Location = New System.Drawing.Point(104, 48)
        Me.TextBox21.MaxLength = 15
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(296, 20)
        Me.TextBox21.TabIndex = 428
        Me.TextBox21.Text = "TEXTBOX21"
        '
        'dgDsn
        '
        Me.dgDsn.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgDsn.CaptionText = "Equipos Ingresados"
        Me.dgDsn.DataMember = ""
        Me.dgDsn.FlatMode = True
        Me.dgDsn.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDsn.Location = New System.Drawing.Point(16, 224)
        Me.dgDsn.Name = "dgDsn"
        Me.dgDsn.RowHeadersVisible = False
        Me.dgDsn.Size = New System.Drawing.Size(448, 176)
        Me.dgDsn.TabIndex = 427
        '
        'cmdEquipoDisponible
        '
        Me.cmdEquipoDisponible.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEquipoDisponible.BackColor = System.Drawing.Color.Transparent
        Me.cmdEquipoDisponible.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEquipoDisponible.Location = New System.Drawing.Point(16, 408)
        Me.cmdEquipoDisponible.Name = "cmdEquipoDisponible"
        Me.cmdEquipoDisponible.Size = New System.Drawing.Size(136, 23)
        Me.cmdEquipoDisponible.TabIndex = 438
        Me.cmdEquipoDisponible.Text = "Cargar Disponibles"
        '
        'cmdMostrarTPY
        '
        Me.cmdMostrarTPY.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdMostrarTPY.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrarTPY.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrarTPY.Location = New System.Drawing.Point(69, 425)
        Me.cmdMostrarTPY.Name = "cmdMostrarTPY"
        Me.cmdMostrarTPY.Size = New System.Drawing.Size(128, 23)
        Me.cmdMostrarTPY.TabIndex = 541
        Me.cmdMostrarTPY.Text = "Ver TPY Generado (F2)"
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Label21)
        Me.Panel5.Controls.Add(Me.Label20)
        Me.Panel5.Controls.Add(Me.cmdAceptarTpy)
        Me.Panel5.Controls.Add(Me.dgRangoTpy)
        Me.Panel5.Location = New System.Drawing.Point(40, 8)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(336, 423)
        Me.Panel5.TabIndex = 542
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(64, 390)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(152, 23)
        Me.Label21.TabIndex = 23
        Me.Label21.Text = "Label21"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(8, 390)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(56, 23)
        Me.Label20.TabIndex = 22
        Me.Label20.Text = "TOTAL :"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdAceptarTpy
        '
        Me.cmdAceptarTpy.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAceptarTpy.BackColor = System.Drawing.Color.Transparent
        Me.cmdAceptarTpy.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAceptarTpy.Location = New System.Drawing.Point(109, 382)
        Me.cmdAceptarTpy.Name = "cmdAceptarTpy"
        Me.cmdAceptarTpy.Size = New System.Drawing.Size(104, 23)
        Me.cmdAceptarTpy.TabIndex = 17
        Me.cmdAceptarTpy.Text = "Aceptar"
        '
        'dgRangoTpy
        '
        Me.dgRangoTpy.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgRangoTpy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgRangoTpy.CaptionText = "Rango de TPY"
        Me.dgRangoTpy.DataMember = ""
        Me.dgRangoTpy.FlatMode = True
        Me.dgRangoTpy.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgRangoTpy.Location = New System.Drawing.Point(8, 8)
        Me.dgRangoTpy.Name = "dgRangoTpy"
        Me.dgRangoTpy.RowHeadersVisible = False
        Me.dgRangoTpy.Size = New System.Drawing.Size(323, 342)
        Me.dgRangoTpy.TabIndex = 7
        '
        'Panel8
        '
        Me.Panel8.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel8.BackColor = System.Drawing.Color.Transparent
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.pbEliminarSimcard)
        Me.Panel8.Controls.Add(Me.pbAgregarSimcard)
        Me.Panel8.Controls.Add(Me.Label55)
        Me.Panel8.Controls.Add(Me.Button3)
        Me.Panel8.Controls.Add(Me.Button6)
        Me.Panel8.Controls.Add(Me.Label56)
        Me.Panel8.Controls.Add(Me.TextBox22)
        Me.Panel8.Controls.Add(Me.dgSimcard)
        Me.Panel8.Location = New System.Drawing.Point(280, 32)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(408, 415)
        Me.Panel8.TabIndex = 546
        '
        'pbEliminarSimcard
        '
        Me.pbEliminarSimcard.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbEliminarSimcard.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarSimcard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarSimcard.Image = CType(resources.GetObject("pbEliminarSimcard.Image"), System.Drawing.Image)
        Me.pbEliminarSimcard.Location = New System.Drawing.Point(377, 72)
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
        Me.pbAgregarSimcard.Location = New System.Drawing.Point(377, 48)
        Me.pbAgregarSimcard.Name = "pbAgregarSimcard"
        Me.pbAgregarSimcard.Size = New System.Drawing.Size(25, 25)
        Me.pbAgregarSimcard.TabIndex = 433
        Me.pbAgregarSimcard.TabStop = False
        '
        'Label55
        '
        Me.Label55.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(0, 16)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(411, 23)
        Me.Label55.TabIndex = 432
        Me.Label55.Text = "Carga de SIMCARD"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button3
        '
        Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button3.BackColor = System.Drawing.Color.Transparent
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Location = New System.Drawing.Point(225, 374)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(81, 23)
        Me.Button3.TabIndex = 431
        Me.Button3.Text = "Cancelar"
        '
        'Button6
        '
        Me.Button6.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button6.BackColor = System.Drawing.Color.Transparent
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button6.Location = New System.Drawing.Point(113, 374)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(81, 23)
        Me.Button6.TabIndex = 430
        Me.Button6.Text = "Aceptar"
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(0, 48)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(104, 20)
        Me.Label56.TabIndex = 429
        Me.Label56.Text = "Número SIMCARD:"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox22
        '
        Me.TextBox22.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox22.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox22.Location = New System.Drawing.Point(104, 48)
        Me.TextBox22.MaxLength = 11
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(275, 20)
        Me.TextBox22.TabIndex = 428
        Me.TextBox22.Text = "TEXTBOX22"
        '
        'dgSimcard
        '
        Me.dgSimcard.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSimcard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgSimcard.DataMember = ""
        Me.dgSimcard.FlatMode = True
        Me.dgSimcard.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSimcard.Location = New System.Drawing.Point(16, 48)
        Me.dgSimcard.Name = "dgSimcard"
        Me.dgSimcard.RowHeadersVisible = False
        Me.dgSimcard.Size = New System.Drawing.Size(363, 318)
        Me.dgSimcard.TabIndex = 427
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'CmdMostrarESN
        '
        Me.CmdMostrarESN.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.CmdMostrarESN.BackColor = System.Drawing.Color.Transparent
        Me.CmdMostrarESN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdMostrarESN.Location = New System.Drawing.Point(197, 425)
        Me.CmdMostrarESN.Name = "CmdMostrarESN"
        Me.CmdMostrarESN.Size = New System.Drawing.Size(128, 23)
        Me.CmdMostrarESN.TabIndex = 543
        Me.CmdMostrarESN.Text = "Ver ESN  (F3)"
        '
        'cmdMostrarSimcard
        '
        Me.cmdMostrarSimcard.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdMostrarSimcard.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrarSimcard.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrarSimcard.Location = New System.Drawing.Point(325, 425)
        Me.cmdMostrarSimcard.Name = "cmdMostrarSimcard"
        Me.cmdMostrarSimcard.Size = New System.Drawing.Size(128, 23)
        Me.cmdMostrarSimcard.TabIndex = 544
        Me.cmdMostrarSimcard.Text = "Ver SIMCARD  (F4)"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(564, 427)
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 547
        Me.Button1.Text = "Button1"
        Me.Button1.Visible = False
        '
        'TxtMoneda9
        '
        Me.TxtMoneda9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda9.Location = New System.Drawing.Point(8, 391)
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.Size = New System.Drawing.Size(208, 20)
        Me.TxtMoneda9.TabIndex = 548
        Me.TxtMoneda9.Text = "TxtMoneda9 - CantidadMaximaSucursal"
        Me.TxtMoneda9.TxtMonedaBase = "0"
        Me.TxtMoneda9.TxtMonedaDecimales = Nothing
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.ForeColor = System.Drawing.Color.IndianRed
        Me.TextBox4.Location = New System.Drawing.Point(192, 88)
        Me.TextBox4.MaxLength = 13
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(216, 26)
        Me.TextBox4.TabIndex = 3
        Me.TextBox4.Text = "TEXTBOX4"
        '
        'CheckBox1
        '
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox1.Location = New System.Drawing.Point(416, 144)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(184, 24)
        Me.CheckBox1.TabIndex = 550
        Me.CheckBox1.Text = "CheckBox1"
        '
        'TextBox41
        '
        Me.TextBox41.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox41.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox41.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox41.ForeColor = System.Drawing.Color.Blue
        Me.TextBox41.Location = New System.Drawing.Point(523, 425)
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(239, 24)
        Me.TextBox41.TabIndex = 582
        Me.TextBox41.Text = "TextBox41"
        Me.TextBox41.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(576, 360)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 583
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'FlatCheckBox1
        '
        Me.FlatCheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FlatCheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.FlatCheckBox1.Location = New System.Drawing.Point(8, 391)
        Me.FlatCheckBox1.Name = "FlatCheckBox1"
        Me.FlatCheckBox1.Size = New System.Drawing.Size(112, 23)
        Me.FlatCheckBox1.TabIndex = 584
        Me.FlatCheckBox1.Text = "Anulado"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(536, 360)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.TabIndex = 585
        Me.TextBox10.Text = "TextBox10"
        '
        'TextBox11
        '
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox11.Location = New System.Drawing.Point(192, 168)
        Me.TextBox11.MaxLength = 200
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(496, 20)
        Me.TextBox11.TabIndex = 587
        Me.TextBox11.Text = "TEXTBOX11"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(8, 164)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(176, 23)
        Me.Label12.TabIndex = 588
        Me.Label12.Text = "Referencia"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TransferenciasModificacion
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(810, 479)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.FlatCheckBox1)
        Me.Controls.Add(Me.TextBox41)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TxtMoneda9)
        Me.Controls.Add(Me.TxtMoneda7)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.TxtMoneda5)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.TxtMoneda3)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TxtMoneda8)
        Me.Controls.Add(Me.TxtMoneda18)
        Me.Controls.Add(Me.TxtMoneda15)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdMostrarSimcard)
        Me.Controls.Add(Me.CmdMostrarESN)
        Me.Controls.Add(Me.cmdMostrarTPY)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Linea5)
        Me.Controls.Add(Me.Linea3)
        Me.Controls.Add(Me.Linea4)
        Me.Controls.Add(Me.Linea6)
        Me.Controls.Add(Me.Linea1)
        Me.Controls.Add(Me.Linea2)
        Me.Controls.Add(Me.Volcar1)
        Me.Controls.Add(Me.Borrar1)
        Me.Controls.Add(Me.Volcar2)
        Me.Controls.Add(Me.Borrar2)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dgDetalle)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtFocus)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.CodigoLinea)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "TransferenciasModificacion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Transferencias"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgActual, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgTarjeta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.dgTpy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        CType(Me.dgRangosGenerados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        CType(Me.dgEquipoActual, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDsn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        CType(Me.dgRangoTpy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        CType(Me.dgSimcard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
