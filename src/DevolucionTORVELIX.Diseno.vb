Imports System.Data.SqlClient
Imports Stock.BD

Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Devolucion))
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.TxtMoneda24 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.TxtMoneda14 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label28 = New System.Windows.Forms.Label
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.TxtMoneda26 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda21 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda20 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.TxtMoneda17 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Volcar2 = New System.Windows.Forms.PictureBox
        Me.Nuevo1 = New System.Windows.Forms.PictureBox
        Me.Nuevo2 = New System.Windows.Forms.PictureBox
        Me.Volcar1 = New System.Windows.Forms.PictureBox
        Me.Copiar2 = New System.Windows.Forms.PictureBox
        Me.Zoom2 = New System.Windows.Forms.PictureBox
        Me.Copiar1 = New System.Windows.Forms.PictureBox
        Me.Zoom1 = New System.Windows.Forms.PictureBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Borrar2 = New System.Windows.Forms.PictureBox
        Me.Borrar1 = New System.Windows.Forms.PictureBox
        Me.dgDetalle = New System.Windows.Forms.DataGrid
        Me.txtFocus = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.Label
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.rbCotizacion1Venta = New System.Windows.Forms.RadioButton
        Me.rbCotizacion1Compra = New System.Windows.Forms.RadioButton
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.rbCotizacion2Venta = New System.Windows.Forms.RadioButton
        Me.rbCotizacion2Compra = New System.Windows.Forms.RadioButton
        Me.TxtMonedaTemp3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMonedaTemp2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMonedaTemp = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda23 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.TxtMoneda22 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label25 = New System.Windows.Forms.Label
        Me.TxtMoneda13 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda11 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda10 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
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
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Fecha1 = New Fecha.Fecha
        Me.Linea5 = New System.Windows.Forms.Label
        Me.Linea3 = New System.Windows.Forms.Label
        Me.Linea4 = New System.Windows.Forms.Label
        Me.Linea6 = New System.Windows.Forms.Label
        Me.Linea1 = New System.Windows.Forms.Label
        Me.Linea2 = New System.Windows.Forms.Label
        Me.CodigoLinea = New System.Windows.Forms.TextBox
        Me.cmdMostrarSimcard = New System.Windows.Forms.Button
        Me.CmdMostrarESN = New System.Windows.Forms.Button
        Me.cmdMostrarTPY = New System.Windows.Forms.Button
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.pbEliminarDsn = New System.Windows.Forms.PictureBox
        Me.pbAgregarDsn = New System.Windows.Forms.PictureBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.dgDsn = New System.Windows.Forms.DataGrid
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.pbEliminarSimcard = New System.Windows.Forms.PictureBox
        Me.pbAgregarSimcard = New System.Windows.Forms.PictureBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Label56 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.dgSimcard = New System.Windows.Forms.DataGrid
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pbEliminarTpy = New System.Windows.Forms.PictureBox
        Me.pbAgregarTpy = New System.Windows.Forms.PictureBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.cmdCancelarTpy = New System.Windows.Forms.Button
        Me.cmdAceptarTpy = New System.Windows.Forms.Button
        Me.Label27 = New System.Windows.Forms.Label
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.dgTarjeta = New System.Windows.Forms.DataGrid
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.Label61 = New System.Windows.Forms.Label
        Me.CheckBox1 = New vbWindowsUI.FlatCheckBox
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.TextBox20 = New System.Windows.Forms.TextBox
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.dgDsn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        CType(Me.dgSimcard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.dgTarjeta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(-40, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 23)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "cliente"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Location = New System.Drawing.Point(591, 289)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(96, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "TextBox1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(-40, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(176, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "tipo comprobante"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Location = New System.Drawing.Point(144, 64)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(112, 20)
        Me.TextBox3.TabIndex = 2
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(264, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 23)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "fecha"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(-40, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(176, 23)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "moneda"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Location = New System.Drawing.Point(144, 144)
        Me.TextBox6.MaxLength = 5
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(112, 20)
        Me.TextBox6.TabIndex = 5
        Me.TextBox6.Text = "TEXTBOX6"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(16, 440)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 23)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(16, 464)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 23)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Label7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Visible = False
        '
        'TextBox16
        '
        Me.TextBox16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox16.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox16.Location = New System.Drawing.Point(591, 337)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(96, 20)
        Me.TextBox16.TabIndex = 506
        Me.TextBox16.Text = "TEXTBOX16"
        '
        'TxtMoneda24
        '
        Me.TxtMoneda24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda24.Location = New System.Drawing.Point(591, 369)
        Me.TxtMoneda24.Name = "TxtMoneda24"
        Me.TxtMoneda24.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda24.TabIndex = 507
        Me.TxtMoneda24.Text = "TxtMoneda24"
        Me.TxtMoneda24.TxtMonedaBase = "0"
        Me.TxtMoneda24.TxtMonedaDecimales = Nothing
        '
        'TextBox19
        '
        Me.TextBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox19.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox19.Location = New System.Drawing.Point(409, 325)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(96, 20)
        Me.TextBox19.TabIndex = 514
        Me.TextBox19.Text = "TEXTBOX19"
        '
        'TxtMoneda14
        '
        Me.TxtMoneda14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda14.Location = New System.Drawing.Point(591, 305)
        Me.TxtMoneda14.Name = "TxtMoneda14"
        Me.TxtMoneda14.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda14.TabIndex = 513
        Me.TxtMoneda14.Text = "TxtMoneda14"
        Me.TxtMoneda14.TxtMonedaBase = "0"
        Me.TxtMoneda14.TxtMonedaDecimales = Nothing
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(-40, 88)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(176, 23)
        Me.Label28.TabIndex = 511
        Me.Label28.Text = "vendedor"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox13
        '
        Me.TextBox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox13.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox13.Location = New System.Drawing.Point(144, 88)
        Me.TextBox13.MaxLength = 5
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(112, 20)
        Me.TextBox13.TabIndex = 510
        Me.TextBox13.Text = "TEXTBOX13"
        '
        'Label29
        '
        Me.Label29.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Location = New System.Drawing.Point(264, 91)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(384, 13)
        Me.Label29.TabIndex = 512
        Me.Label29.Text = "Label29"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Location = New System.Drawing.Point(240, 440)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(112, 23)
        Me.Label33.TabIndex = 509
        Me.Label33.Text = "Total Cantidad"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda26
        '
        Me.TxtMoneda26.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda26.Location = New System.Drawing.Point(360, 440)
        Me.TxtMoneda26.Name = "TxtMoneda26"
        Me.TxtMoneda26.ReadOnly = True
        Me.TxtMoneda26.Size = New System.Drawing.Size(64, 20)
        Me.TxtMoneda26.TabIndex = 508
        Me.TxtMoneda26.Text = "TxtMoneda26"
        Me.TxtMoneda26.TxtMonedaBase = "0"
        Me.TxtMoneda26.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda21
        '
        Me.TxtMoneda21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda21.Location = New System.Drawing.Point(409, 381)
        Me.TxtMoneda21.Name = "TxtMoneda21"
        Me.TxtMoneda21.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda21.TabIndex = 493
        Me.TxtMoneda21.Text = "TxtMoneda21"
        Me.TxtMoneda21.TxtMonedaBase = "0"
        Me.TxtMoneda21.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda20
        '
        Me.TxtMoneda20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda20.Location = New System.Drawing.Point(409, 363)
        Me.TxtMoneda20.Name = "TxtMoneda20"
        Me.TxtMoneda20.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda20.TabIndex = 492
        Me.TxtMoneda20.Text = "TxtMoneda20"
        Me.TxtMoneda20.TxtMonedaBase = "0"
        Me.TxtMoneda20.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda19
        '
        Me.TxtMoneda19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda19.Location = New System.Drawing.Point(591, 353)
        Me.TxtMoneda19.Name = "TxtMoneda19"
        Me.TxtMoneda19.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda19.TabIndex = 491
        Me.TxtMoneda19.Text = "TxtMoneda19"
        Me.TxtMoneda19.TxtMonedaBase = "0"
        Me.TxtMoneda19.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda18
        '
        Me.TxtMoneda18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda18.Location = New System.Drawing.Point(591, 321)
        Me.TxtMoneda18.Name = "TxtMoneda18"
        Me.TxtMoneda18.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda18.TabIndex = 490
        Me.TxtMoneda18.Text = "TxtMoneda18"
        Me.TxtMoneda18.TxtMonedaBase = "0"
        Me.TxtMoneda18.TxtMonedaDecimales = Nothing
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(437, 224)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 23)
        Me.Label11.TabIndex = 489
        Me.Label11.Text = "precio"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Location = New System.Drawing.Point(264, 19)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(384, 23)
        Me.Label30.TabIndex = 487
        Me.Label30.Text = "Label30"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(-40, 16)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(176, 23)
        Me.Label31.TabIndex = 486
        Me.Label31.Text = "sucursal"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox11
        '
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox11.Location = New System.Drawing.Point(144, 16)
        Me.TextBox11.MaxLength = 5
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(112, 20)
        Me.TextBox11.TabIndex = 485
        Me.TextBox11.Text = "TEXTBOX11"
        '
        'TxtMoneda17
        '
        Me.TxtMoneda17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda17.Location = New System.Drawing.Point(409, 309)
        Me.TxtMoneda17.Name = "TxtMoneda17"
        Me.TxtMoneda17.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda17.TabIndex = 482
        Me.TxtMoneda17.Text = "TxtMoneda17"
        Me.TxtMoneda17.TxtMonedaBase = "0"
        Me.TxtMoneda17.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda15.Location = New System.Drawing.Point(591, 273)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda15.TabIndex = 456
        Me.TxtMoneda15.Text = "TxtMoneda15"
        Me.TxtMoneda15.TxtMonedaBase = "0"
        Me.TxtMoneda15.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda8
        '
        Me.TxtMoneda8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda8.Location = New System.Drawing.Point(608, 440)
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.ReadOnly = True
        Me.TxtMoneda8.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda8.TabIndex = 455
        Me.TxtMoneda8.Text = "TxtMoneda8"
        Me.TxtMoneda8.TxtMonedaBase = "0"
        Me.TxtMoneda8.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda7.Location = New System.Drawing.Point(512, 440)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.ReadOnly = True
        Me.TxtMoneda7.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda7.TabIndex = 454
        Me.TxtMoneda7.Text = "TxtMoneda7"
        Me.TxtMoneda7.TxtMonedaBase = "0"
        Me.TxtMoneda7.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda6.Location = New System.Drawing.Point(609, 248)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.ReadOnly = True
        Me.TxtMoneda6.Size = New System.Drawing.Size(87, 20)
        Me.TxtMoneda6.TabIndex = 453
        Me.TxtMoneda6.Text = "TxtMoneda6"
        Me.TxtMoneda6.TxtMonedaBase = "0"
        Me.TxtMoneda6.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda5.Location = New System.Drawing.Point(522, 248)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.ReadOnly = True
        Me.TxtMoneda5.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda5.TabIndex = 452
        Me.TxtMoneda5.Text = "TxtMoneda5"
        Me.TxtMoneda5.TxtMonedaBase = "0"
        Me.TxtMoneda5.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda4.Location = New System.Drawing.Point(435, 248)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda4.TabIndex = 451
        Me.TxtMoneda4.Text = "TxtMoneda4"
        Me.TxtMoneda4.TxtMonedaBase = "0"
        Me.TxtMoneda4.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda3.Location = New System.Drawing.Point(358, 248)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(78, 20)
        Me.TxtMoneda3.TabIndex = 450
        Me.TxtMoneda3.Text = "TxtMoneda3"
        Me.TxtMoneda3.TxtMonedaBase = "0"
        Me.TxtMoneda3.TxtMonedaDecimales = Nothing
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(608, 224)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(84, 23)
        Me.Label13.TabIndex = 443
        Me.Label13.Text = "gravada"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(528, 224)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 23)
        Me.Label12.TabIndex = 442
        Me.Label12.Text = "exenta"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(360, 224)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 23)
        Me.Label10.TabIndex = 440
        Me.Label10.Text = "cantidad"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(127, 224)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(233, 23)
        Me.Label9.TabIndex = 439
        Me.Label9.Text = "descripcion"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(16, 224)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 23)
        Me.Label8.TabIndex = 438
        Me.Label8.Text = "codigo"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox10
        '
        Me.TextBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.Location = New System.Drawing.Point(126, 248)
        Me.TextBox10.MaxLength = 0
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Size = New System.Drawing.Size(233, 20)
        Me.TextBox10.TabIndex = 9
        Me.TextBox10.Text = "TextBox10"
        '
        'TextBox9
        '
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox9.Location = New System.Drawing.Point(16, 248)
        Me.TextBox9.MaxLength = 25
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(111, 20)
        Me.TextBox9.TabIndex = 8
        Me.TextBox9.Text = "TEXTBOX9"
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(144, 40)
        Me.TextBox2.MaxLength = 10
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(112, 20)
        Me.TextBox2.TabIndex = 1
        Me.TextBox2.Text = "TEXTBOX2"
        '
        'Volcar2
        '
        Me.Volcar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar2.Image = CType(resources.GetObject("Volcar2.Image"), System.Drawing.Image)
        Me.Volcar2.Location = New System.Drawing.Point(696, 272)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(25, 25)
        Me.Volcar2.TabIndex = 415
        Me.Volcar2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Volcar2, "Agregar detalle")
        '
        'Nuevo1
        '
        Me.Nuevo1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Nuevo1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Nuevo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Nuevo1.Image = CType(resources.GetObject("Nuevo1.Image"), System.Drawing.Image)
        Me.Nuevo1.Location = New System.Drawing.Point(696, 248)
        Me.Nuevo1.Name = "Nuevo1"
        Me.Nuevo1.Size = New System.Drawing.Size(25, 25)
        Me.Nuevo1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Nuevo1.TabIndex = 408
        Me.Nuevo1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Nuevo1, "Nuevo Detalle")
        '
        'Nuevo2
        '
        Me.Nuevo2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Nuevo2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Nuevo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Nuevo2.Image = CType(resources.GetObject("Nuevo2.Image"), System.Drawing.Image)
        Me.Nuevo2.Location = New System.Drawing.Point(696, 248)
        Me.Nuevo2.Name = "Nuevo2"
        Me.Nuevo2.Size = New System.Drawing.Size(25, 25)
        Me.Nuevo2.TabIndex = 410
        Me.Nuevo2.TabStop = False
        Me.Nuevo2.Visible = False
        '
        'Volcar1
        '
        Me.Volcar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar1.Image = CType(resources.GetObject("Volcar1.Image"), System.Drawing.Image)
        Me.Volcar1.Location = New System.Drawing.Point(696, 272)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(25, 25)
        Me.Volcar1.TabIndex = 414
        Me.Volcar1.TabStop = False
        '
        'Copiar2
        '
        Me.Copiar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Copiar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Copiar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Copiar2.Image = CType(resources.GetObject("Copiar2.Image"), System.Drawing.Image)
        Me.Copiar2.Location = New System.Drawing.Point(696, 320)
        Me.Copiar2.Name = "Copiar2"
        Me.Copiar2.Size = New System.Drawing.Size(25, 25)
        Me.Copiar2.TabIndex = 413
        Me.Copiar2.TabStop = False
        '
        'Zoom2
        '
        Me.Zoom2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Zoom2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Zoom2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Zoom2.Image = CType(resources.GetObject("Zoom2.Image"), System.Drawing.Image)
        Me.Zoom2.Location = New System.Drawing.Point(696, 296)
        Me.Zoom2.Name = "Zoom2"
        Me.Zoom2.Size = New System.Drawing.Size(25, 25)
        Me.Zoom2.TabIndex = 411
        Me.Zoom2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Zoom2, "Buscar Productos")
        '
        'Copiar1
        '
        Me.Copiar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Copiar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Copiar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Copiar1.Image = CType(resources.GetObject("Copiar1.Image"), System.Drawing.Image)
        Me.Copiar1.Location = New System.Drawing.Point(696, 320)
        Me.Copiar1.Name = "Copiar1"
        Me.Copiar1.Size = New System.Drawing.Size(25, 25)
        Me.Copiar1.TabIndex = 412
        Me.Copiar1.TabStop = False
        '
        'Zoom1
        '
        Me.Zoom1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Zoom1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Zoom1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Zoom1.Image = CType(resources.GetObject("Zoom1.Image"), System.Drawing.Image)
        Me.Zoom1.Location = New System.Drawing.Point(696, 296)
        Me.Zoom1.Name = "Zoom1"
        Me.Zoom1.Size = New System.Drawing.Size(25, 25)
        Me.Zoom1.TabIndex = 409
        Me.Zoom1.TabStop = False
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(408, 440)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 23)
        Me.Label14.TabIndex = 17
        Me.Label14.Text = "subtotal"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Borrar2
        '
        Me.Borrar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Borrar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar2.Image = CType(resources.GetObject("Borrar2.Image"), System.Drawing.Image)
        Me.Borrar2.Location = New System.Drawing.Point(696, 344)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(25, 25)
        Me.Borrar2.TabIndex = 417
        Me.Borrar2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Borrar2, "Eliminar Detalle")
        '
        'Borrar1
        '
        Me.Borrar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Borrar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar1.Image = CType(resources.GetObject("Borrar1.Image"), System.Drawing.Image)
        Me.Borrar1.Location = New System.Drawing.Point(696, 344)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(25, 24)
        Me.Borrar1.TabIndex = 416
        Me.Borrar1.TabStop = False
        '
        'dgDetalle
        '
        Me.dgDetalle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgDetalle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgDetalle.DataMember = ""
        Me.dgDetalle.FlatMode = True
        Me.dgDetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDetalle.Location = New System.Drawing.Point(16, 248)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(681, 184)
        Me.dgDetalle.TabIndex = 425
        '
        'txtFocus
        '
        Me.txtFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFocus.Location = New System.Drawing.Point(409, 344)
        Me.txtFocus.Name = "txtFocus"
        Me.txtFocus.Size = New System.Drawing.Size(96, 20)
        Me.txtFocus.TabIndex = 407
        Me.txtFocus.Text = "txtFocus"
        '
        'Label19
        '
        Me.Label19.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(264, 43)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(384, 23)
        Me.Label19.TabIndex = 35
        Me.Label19.Text = "Label19"
        '
        'Label20
        '
        Me.Label20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(264, 67)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(384, 21)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "Label20"
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.Location = New System.Drawing.Point(72, 464)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(69, 20)
        Me.TxtMoneda2.TabIndex = 449
        Me.TxtMoneda2.Text = "TxtMoneda2"
        Me.TxtMoneda2.TxtMonedaBase = "0"
        Me.TxtMoneda2.TxtMonedaDecimales = Nothing
        Me.TxtMoneda2.Visible = False
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(72, 440)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(69, 20)
        Me.TxtMoneda1.TabIndex = 448
        Me.TxtMoneda1.Text = "TxtMoneda1"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        Me.TxtMoneda1.Visible = False
        '
        'Label21
        '
        Me.Label21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(264, 147)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(384, 13)
        Me.Label21.TabIndex = 23
        Me.Label21.Text = "Label21"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(264, 171)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(384, 13)
        Me.Label23.TabIndex = 461
        Me.Label23.Text = "Label23"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(-40, 168)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(176, 23)
        Me.Label24.TabIndex = 458
        Me.Label24.Text = "tipo comprobante"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox8
        '
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox8.Location = New System.Drawing.Point(144, 168)
        Me.TextBox8.MaxLength = 5
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(112, 20)
        Me.TextBox8.TabIndex = 457
        Me.TextBox8.Text = "TEXTBOX8"
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.Location = New System.Drawing.Point(144, 192)
        Me.TextBox7.MaxLength = 25
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(112, 20)
        Me.TextBox7.TabIndex = 459
        Me.TextBox7.Text = "TextBox7"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(-40, 192)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(176, 23)
        Me.Label22.TabIndex = 460
        Me.Label22.Text = "numero"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(-40, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(176, 23)
        Me.Label3.TabIndex = 507
        Me.Label3.Text = "numero"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.White
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.ForeColor = System.Drawing.Color.IndianRed
        Me.TextBox4.Location = New System.Drawing.Point(144, 112)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(112, 23)
        Me.TextBox4.TabIndex = 506
        Me.TextBox4.Text = "TextBox4"
        '
        'TextBox15
        '
        Me.TextBox15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox15.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox15.Location = New System.Drawing.Point(504, 384)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(88, 20)
        Me.TextBox15.TabIndex = 505
        Me.TextBox15.Text = "TEXTBOX15"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Controls.Add(Me.GroupBox6)
        Me.GroupBox2.Location = New System.Drawing.Point(88, 328)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(208, 72)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.rbCotizacion1Venta)
        Me.GroupBox5.Controls.Add(Me.rbCotizacion1Compra)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(168, 30)
        Me.GroupBox5.TabIndex = 24
        Me.GroupBox5.TabStop = False
        '
        'rbCotizacion1Venta
        '
        Me.rbCotizacion1Venta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbCotizacion1Venta.Location = New System.Drawing.Point(88, 8)
        Me.rbCotizacion1Venta.Name = "rbCotizacion1Venta"
        Me.rbCotizacion1Venta.Size = New System.Drawing.Size(80, 23)
        Me.rbCotizacion1Venta.TabIndex = 9
        Me.rbCotizacion1Venta.Text = "Venta"
        '
        'rbCotizacion1Compra
        '
        Me.rbCotizacion1Compra.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbCotizacion1Compra.Location = New System.Drawing.Point(6, 8)
        Me.rbCotizacion1Compra.Name = "rbCotizacion1Compra"
        Me.rbCotizacion1Compra.Size = New System.Drawing.Size(90, 23)
        Me.rbCotizacion1Compra.TabIndex = 8
        Me.rbCotizacion1Compra.Text = "Compra"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.rbCotizacion2Venta)
        Me.GroupBox6.Controls.Add(Me.rbCotizacion2Compra)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 32)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(168, 30)
        Me.GroupBox6.TabIndex = 25
        Me.GroupBox6.TabStop = False
        '
        'rbCotizacion2Venta
        '
        Me.rbCotizacion2Venta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbCotizacion2Venta.Location = New System.Drawing.Point(88, 8)
        Me.rbCotizacion2Venta.Name = "rbCotizacion2Venta"
        Me.rbCotizacion2Venta.Size = New System.Drawing.Size(80, 23)
        Me.rbCotizacion2Venta.TabIndex = 12
        Me.rbCotizacion2Venta.Text = "Venta"
        '
        'rbCotizacion2Compra
        '
        Me.rbCotizacion2Compra.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbCotizacion2Compra.Location = New System.Drawing.Point(6, 8)
        Me.rbCotizacion2Compra.Name = "rbCotizacion2Compra"
        Me.rbCotizacion2Compra.Size = New System.Drawing.Size(88, 23)
        Me.rbCotizacion2Compra.TabIndex = 11
        Me.rbCotizacion2Compra.Text = "Compra"
        '
        'TxtMonedaTemp3
        '
        Me.TxtMonedaTemp3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMonedaTemp3.Location = New System.Drawing.Point(504, 304)
        Me.TxtMonedaTemp3.Name = "TxtMonedaTemp3"
        Me.TxtMonedaTemp3.Size = New System.Drawing.Size(88, 20)
        Me.TxtMonedaTemp3.TabIndex = 496
        Me.TxtMonedaTemp3.Text = "TxtMonedaTemp3"
        Me.TxtMonedaTemp3.TxtMonedaBase = "0"
        Me.TxtMonedaTemp3.TxtMonedaDecimales = Nothing
        '
        'TxtMonedaTemp2
        '
        Me.TxtMonedaTemp2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMonedaTemp2.Location = New System.Drawing.Point(504, 288)
        Me.TxtMonedaTemp2.Name = "TxtMonedaTemp2"
        Me.TxtMonedaTemp2.Size = New System.Drawing.Size(88, 20)
        Me.TxtMonedaTemp2.TabIndex = 495
        Me.TxtMonedaTemp2.Text = "TxtMonedaTemp2"
        Me.TxtMonedaTemp2.TxtMonedaBase = "0"
        Me.TxtMonedaTemp2.TxtMonedaDecimales = Nothing
        '
        'TxtMonedaTemp
        '
        Me.TxtMonedaTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMonedaTemp.Location = New System.Drawing.Point(504, 272)
        Me.TxtMonedaTemp.Name = "TxtMonedaTemp"
        Me.TxtMonedaTemp.Size = New System.Drawing.Size(88, 20)
        Me.TxtMonedaTemp.TabIndex = 488
        Me.TxtMonedaTemp.Text = "TxtMonedaTemp"
        Me.TxtMonedaTemp.TxtMonedaBase = "0"
        Me.TxtMonedaTemp.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda23
        '
        Me.TxtMoneda23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda23.Location = New System.Drawing.Point(504, 320)
        Me.TxtMoneda23.Name = "TxtMoneda23"
        Me.TxtMoneda23.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda23.TabIndex = 494
        Me.TxtMoneda23.Text = "TxtMoneda23"
        Me.TxtMoneda23.TxtMonedaBase = "0"
        Me.TxtMoneda23.TxtMonedaDecimales = Nothing
        '
        'TextBox12
        '
        Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox12.Location = New System.Drawing.Point(504, 352)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(88, 20)
        Me.TextBox12.TabIndex = 498
        Me.TextBox12.Text = "TEXTBOX12"
        '
        'TextBox14
        '
        Me.TextBox14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox14.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox14.Location = New System.Drawing.Point(504, 368)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(88, 20)
        Me.TextBox14.TabIndex = 499
        Me.TextBox14.Text = "TEXTBOX14"
        '
        'TxtMoneda22
        '
        Me.TxtMoneda22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda22.Location = New System.Drawing.Point(504, 336)
        Me.TxtMoneda22.Name = "TxtMoneda22"
        Me.TxtMoneda22.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda22.TabIndex = 497
        Me.TxtMoneda22.Text = "TxtMoneda22"
        Me.TxtMoneda22.TxtMonedaBase = "0"
        Me.TxtMoneda22.TxtMonedaDecimales = Nothing
        '
        'Label25
        '
        Me.Label25.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(441, 496)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(128, 23)
        Me.Label25.TabIndex = 469
        Me.Label25.Text = "total costopp"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda13
        '
        Me.TxtMoneda13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda13.Location = New System.Drawing.Point(579, 496)
        Me.TxtMoneda13.Name = "TxtMoneda13"
        Me.TxtMoneda13.ReadOnly = True
        Me.TxtMoneda13.Size = New System.Drawing.Size(118, 20)
        Me.TxtMoneda13.TabIndex = 468
        Me.TxtMoneda13.Text = "TxtMoneda13"
        Me.TxtMoneda13.TxtMonedaBase = "0"
        Me.TxtMoneda13.TxtMonedaDecimales = Nothing
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(441, 472)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(128, 23)
        Me.Label18.TabIndex = 467
        Me.Label18.Text = "total devolucion"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(160, 520)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(144, 23)
        Me.Label17.TabIndex = 466
        Me.Label17.Text = "iva"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(160, 496)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(144, 23)
        Me.Label16.TabIndex = 465
        Me.Label16.Text = "descuento"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(160, 472)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(144, 23)
        Me.Label15.TabIndex = 464
        Me.Label15.Text = "total"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda12
        '
        Me.TxtMoneda12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda12.Location = New System.Drawing.Point(579, 472)
        Me.TxtMoneda12.Name = "TxtMoneda12"
        Me.TxtMoneda12.ReadOnly = True
        Me.TxtMoneda12.Size = New System.Drawing.Size(118, 20)
        Me.TxtMoneda12.TabIndex = 459
        Me.TxtMoneda12.Text = "TxtMoneda12"
        Me.TxtMoneda12.TxtMonedaBase = "0"
        Me.TxtMoneda12.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda11
        '
        Me.TxtMoneda11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda11.Location = New System.Drawing.Point(312, 520)
        Me.TxtMoneda11.Name = "TxtMoneda11"
        Me.TxtMoneda11.ReadOnly = True
        Me.TxtMoneda11.Size = New System.Drawing.Size(118, 20)
        Me.TxtMoneda11.TabIndex = 458
        Me.TxtMoneda11.Text = "TxtMoneda11"
        Me.TxtMoneda11.TxtMonedaBase = "0"
        Me.TxtMoneda11.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda10
        '
        Me.TxtMoneda10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda10.Location = New System.Drawing.Point(312, 496)
        Me.TxtMoneda10.Name = "TxtMoneda10"
        Me.TxtMoneda10.ReadOnly = True
        Me.TxtMoneda10.Size = New System.Drawing.Size(118, 20)
        Me.TxtMoneda10.TabIndex = 457
        Me.TxtMoneda10.Text = "TxtMoneda10"
        Me.TxtMoneda10.TxtMonedaBase = "0"
        Me.TxtMoneda10.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda9
        '
        Me.TxtMoneda9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda9.Location = New System.Drawing.Point(312, 472)
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.ReadOnly = True
        Me.TxtMoneda9.Size = New System.Drawing.Size(118, 20)
        Me.TxtMoneda9.TabIndex = 456
        Me.TxtMoneda9.Text = "TxtMoneda9"
        Me.TxtMoneda9.TxtMonedaBase = "0"
        Me.TxtMoneda9.TxtMonedaDecimales = Nothing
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
        Me.cmdEliminar.TabIndex = 410
        Me.ToolTip1.SetToolTip(Me.cmdEliminar, "Eliminar un Comprobante")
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
        Me.cmdNuevo.TabIndex = 413
        Me.ToolTip1.SetToolTip(Me.cmdNuevo, "Crear un nuevo Comprobante")
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrimero.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrimero.Location = New System.Drawing.Point(35, 4)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(35, 35)
        Me.cmdPrimero.TabIndex = 406
        Me.cmdPrimero.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.cmdPrimero, "Ir al primer registro")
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
        Me.cmdBuscar.TabIndex = 415
        Me.ToolTip1.SetToolTip(Me.cmdBuscar, "Buscar Comprobante")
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
        Me.cmdCancelar.TabIndex = 414
        Me.ToolTip1.SetToolTip(Me.cmdCancelar, "Cancelar la acción actual")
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
        Me.cmdGrabar.TabIndex = 412
        Me.cmdGrabar.Tag = ""
        Me.ToolTip1.SetToolTip(Me.cmdGrabar, "Grabar el Comprobante")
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
        Me.cmdModificar.TabIndex = 411
        Me.ToolTip1.SetToolTip(Me.cmdModificar, "Modificar un Comprobante")
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUltimo.BackColor = System.Drawing.Color.Transparent
        Me.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUltimo.Location = New System.Drawing.Point(35, 100)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(35, 35)
        Me.cmdUltimo.TabIndex = 409
        Me.cmdUltimo.Text = ">>"
        Me.ToolTip1.SetToolTip(Me.cmdUltimo, "Ir al últmo registro")
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSiguiente.BackColor = System.Drawing.Color.Transparent
        Me.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSiguiente.Location = New System.Drawing.Point(35, 68)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(35, 35)
        Me.cmdSiguiente.TabIndex = 408
        Me.cmdSiguiente.Text = ">"
        Me.ToolTip1.SetToolTip(Me.cmdSiguiente, "Ir al registro siguiente")
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnterior.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnterior.Location = New System.Drawing.Point(35, 36)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(35, 35)
        Me.cmdAnterior.TabIndex = 407
        Me.cmdAnterior.Text = "<"
        Me.ToolTip1.SetToolTip(Me.cmdAnterior, "Ir al registro anterior")
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 407
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BottomRightColor.Location = New System.Drawing.Point(717, 563)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 445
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
        Me.Panel2.Location = New System.Drawing.Point(653, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(72, 171)
        Me.Panel2.TabIndex = 448
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(312, 112)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.TabIndex = 515
        Me.Fecha1.Text = "Fecha1"
        '
        'Linea5
        '
        Me.Linea5.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea5.Location = New System.Drawing.Point(16, 268)
        Me.Linea5.Name = "Linea5"
        Me.Linea5.Size = New System.Drawing.Size(87, 40)
        Me.Linea5.TabIndex = 520
        Me.Linea5.Visible = False
        '
        'Linea3
        '
        Me.Linea3.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea3.Location = New System.Drawing.Point(176, 268)
        Me.Linea3.Name = "Linea3"
        Me.Linea3.Size = New System.Drawing.Size(87, 40)
        Me.Linea3.TabIndex = 519
        Me.Linea3.Visible = False
        '
        'Linea4
        '
        Me.Linea4.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea4.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.Linea4.Location = New System.Drawing.Point(96, 268)
        Me.Linea4.Name = "Linea4"
        Me.Linea4.Size = New System.Drawing.Size(87, 40)
        Me.Linea4.TabIndex = 518
        '
        'Linea6
        '
        Me.Linea6.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea6.Location = New System.Drawing.Point(416, 268)
        Me.Linea6.Name = "Linea6"
        Me.Linea6.Size = New System.Drawing.Size(87, 40)
        Me.Linea6.TabIndex = 517
        Me.Linea6.Visible = False
        '
        'Linea1
        '
        Me.Linea1.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea1.Location = New System.Drawing.Point(336, 268)
        Me.Linea1.Name = "Linea1"
        Me.Linea1.Size = New System.Drawing.Size(87, 40)
        Me.Linea1.TabIndex = 516
        Me.Linea1.Visible = False
        '
        'Linea2
        '
        Me.Linea2.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea2.Location = New System.Drawing.Point(256, 268)
        Me.Linea2.Name = "Linea2"
        Me.Linea2.Size = New System.Drawing.Size(87, 40)
        Me.Linea2.TabIndex = 521
        Me.Linea2.Visible = False
        '
        'CodigoLinea
        '
        Me.CodigoLinea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CodigoLinea.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CodigoLinea.Location = New System.Drawing.Point(249, 309)
        Me.CodigoLinea.MaxLength = 5
        Me.CodigoLinea.Name = "CodigoLinea"
        Me.CodigoLinea.Size = New System.Drawing.Size(160, 20)
        Me.CodigoLinea.TabIndex = 553
        Me.CodigoLinea.TabStop = False
        Me.CodigoLinea.Text = "CODIGOLINEA"
        '
        'cmdMostrarSimcard
        '
        Me.cmdMostrarSimcard.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdMostrarSimcard.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrarSimcard.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrarSimcard.Location = New System.Drawing.Point(305, 549)
        Me.cmdMostrarSimcard.Name = "cmdMostrarSimcard"
        Me.cmdMostrarSimcard.Size = New System.Drawing.Size(152, 23)
        Me.cmdMostrarSimcard.TabIndex = 559
        Me.cmdMostrarSimcard.TabStop = False
        Me.cmdMostrarSimcard.Text = "Ver SIMCARD  (F4)"
        '
        'CmdMostrarESN
        '
        Me.CmdMostrarESN.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.CmdMostrarESN.BackColor = System.Drawing.Color.Transparent
        Me.CmdMostrarESN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdMostrarESN.Location = New System.Drawing.Point(153, 549)
        Me.CmdMostrarESN.Name = "CmdMostrarESN"
        Me.CmdMostrarESN.Size = New System.Drawing.Size(152, 23)
        Me.CmdMostrarESN.TabIndex = 558
        Me.CmdMostrarESN.TabStop = False
        Me.CmdMostrarESN.Text = "Ver ESN  (F3)"
        '
        'cmdMostrarTPY
        '
        Me.cmdMostrarTPY.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdMostrarTPY.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrarTPY.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrarTPY.Location = New System.Drawing.Point(1, 549)
        Me.cmdMostrarTPY.Name = "cmdMostrarTPY"
        Me.cmdMostrarTPY.Size = New System.Drawing.Size(152, 23)
        Me.cmdMostrarTPY.TabIndex = 557
        Me.cmdMostrarTPY.TabStop = False
        Me.cmdMostrarTPY.Text = "Ver TPY Generado (F2)"
        '
        'Panel8
        '
        Me.Panel8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel8.BackColor = System.Drawing.Color.Transparent
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.Label66)
        Me.Panel8.Controls.Add(Me.Label65)
        Me.Panel8.Controls.Add(Me.pbEliminarDsn)
        Me.Panel8.Controls.Add(Me.pbAgregarDsn)
        Me.Panel8.Controls.Add(Me.Button5)
        Me.Panel8.Controls.Add(Me.Button4)
        Me.Panel8.Controls.Add(Me.TextBox21)
        Me.Panel8.Controls.Add(Me.dgDsn)
        Me.Panel8.Location = New System.Drawing.Point(144, 104)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(408, 404)
        Me.Panel8.TabIndex = 554
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(0, 48)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(104, 20)
        Me.Label66.TabIndex = 436
        Me.Label66.Text = "Número ESN :"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label65
        '
        Me.Label65.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(-8, 24)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(408, 23)
        Me.Label65.TabIndex = 435
        Me.Label65.Text = "Carga de ESN"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbEliminarDsn
        '
        Me.pbEliminarDsn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbEliminarDsn.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarDsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarDsn.Image = CType(resources.GetObject("pbEliminarDsn.Image"), System.Drawing.Image)
        Me.pbEliminarDsn.Location = New System.Drawing.Point(376, 72)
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
        Me.pbAgregarDsn.Location = New System.Drawing.Point(376, 48)
        Me.pbAgregarDsn.Name = "pbAgregarDsn"
        Me.pbAgregarDsn.Size = New System.Drawing.Size(25, 25)
        Me.pbAgregarDsn.TabIndex = 433
        Me.pbAgregarDsn.TabStop = False
        '
        'Button5
        '
        Me.Button5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button5.BackColor = System.Drawing.Color.Transparent
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button5.Location = New System.Drawing.Point(224, 372)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(81, 23)
        Me.Button5.TabIndex = 431
        Me.Button5.Text = "Cancelar"
        '
        'Button4
        '
        Me.Button4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button4.BackColor = System.Drawing.Color.Transparent
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.Location = New System.Drawing.Point(112, 372)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(81, 23)
        Me.Button4.TabIndex = 430
        Me.Button4.Text = "Aceptar"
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
        Me.TextBox21.Size = New System.Drawing.Size(272, 20)
        Me.TextBox21.TabIndex = 428
        Me.TextBox21.Text = "TEXTBOX21"
        '
        'dgDsn
        '
        Me.dgDsn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgDsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgDsn.DataMember = ""
        Me.dgDsn.FlatMode = True
        Me.dgDsn.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDsn.Location = New System.Drawing.Point(16, 48)
        Me.dgDsn.Name = "dgDsn"
        Me.dgDsn.RowHeadersVisible = False
        Me.dgDsn.Size = New System.Drawing.Size(360, 316)
        Me.dgDsn.TabIndex = 427
        '
        'Panel9
        '
        Me.Panel9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel9.BackColor = System.Drawing.Color.Transparent
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.pbEliminarSimcard)
        Me.Panel9.Controls.Add(Me.pbAgregarSimcard)
        Me.Panel9.Controls.Add(Me.Label55)
        Me.Panel9.Controls.Add(Me.Button3)
        Me.Panel9.Controls.Add(Me.Button6)
        Me.Panel9.Controls.Add(Me.Label56)
        Me.Panel9.Controls.Add(Me.TextBox5)
        Me.Panel9.Controls.Add(Me.dgSimcard)
        Me.Panel9.Location = New System.Drawing.Point(184, 112)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(408, 392)
        Me.Panel9.TabIndex = 560
        '
        'pbEliminarSimcard
        '
        Me.pbEliminarSimcard.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbEliminarSimcard.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarSimcard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarSimcard.Image = CType(resources.GetObject("pbEliminarSimcard.Image"), System.Drawing.Image)
        Me.pbEliminarSimcard.Location = New System.Drawing.Point(376, 72)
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
        Me.pbAgregarSimcard.Location = New System.Drawing.Point(376, 48)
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
        Me.Label55.Size = New System.Drawing.Size(408, 23)
        Me.Label55.TabIndex = 432
        Me.Label55.Text = "Carga de SIMCARD"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button3
        '
        Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button3.BackColor = System.Drawing.Color.Transparent
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Location = New System.Drawing.Point(224, 360)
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
        Me.Button6.Location = New System.Drawing.Point(112, 360)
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
        'TextBox5
        '
        Me.TextBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox5.Location = New System.Drawing.Point(104, 48)
        Me.TextBox5.MaxLength = 25
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(272, 20)
        Me.TextBox5.TabIndex = 428
        Me.TextBox5.Text = "TEXTBOX5"
        '
        'dgSimcard
        '
        Me.dgSimcard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgSimcard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgSimcard.DataMember = ""
        Me.dgSimcard.FlatMode = True
        Me.dgSimcard.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSimcard.Location = New System.Drawing.Point(16, 48)
        Me.dgSimcard.Name = "dgSimcard"
        Me.dgSimcard.RowHeadersVisible = False
        Me.dgSimcard.Size = New System.Drawing.Size(360, 304)
        Me.dgSimcard.TabIndex = 427
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.pbEliminarTpy)
        Me.Panel1.Controls.Add(Me.pbAgregarTpy)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Controls.Add(Me.cmdCancelarTpy)
        Me.Panel1.Controls.Add(Me.cmdAceptarTpy)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.TextBox17)
        Me.Panel1.Controls.Add(Me.dgTarjeta)
        Me.Panel1.Location = New System.Drawing.Point(184, 72)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(408, 408)
        Me.Panel1.TabIndex = 561
        '
        'pbEliminarTpy
        '
        Me.pbEliminarTpy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbEliminarTpy.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarTpy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarTpy.Image = CType(resources.GetObject("pbEliminarTpy.Image"), System.Drawing.Image)
        Me.pbEliminarTpy.Location = New System.Drawing.Point(376, 72)
        Me.pbEliminarTpy.Name = "pbEliminarTpy"
        Me.pbEliminarTpy.Size = New System.Drawing.Size(25, 25)
        Me.pbEliminarTpy.TabIndex = 434
        Me.pbEliminarTpy.TabStop = False
        '
        'pbAgregarTpy
        '
        Me.pbAgregarTpy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbAgregarTpy.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbAgregarTpy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbAgregarTpy.Image = CType(resources.GetObject("pbAgregarTpy.Image"), System.Drawing.Image)
        Me.pbAgregarTpy.Location = New System.Drawing.Point(376, 48)
        Me.pbAgregarTpy.Name = "pbAgregarTpy"
        Me.pbAgregarTpy.Size = New System.Drawing.Size(25, 25)
        Me.pbAgregarTpy.TabIndex = 433
        Me.pbAgregarTpy.TabStop = False
        '
        'Label26
        '
        Me.Label26.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(0, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(408, 23)
        Me.Label26.TabIndex = 432
        Me.Label26.Text = "Carga de TPY´S"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCancelarTpy
        '
        Me.cmdCancelarTpy.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdCancelarTpy.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelarTpy.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelarTpy.Location = New System.Drawing.Point(224, 376)
        Me.cmdCancelarTpy.Name = "cmdCancelarTpy"
        Me.cmdCancelarTpy.Size = New System.Drawing.Size(81, 23)
        Me.cmdCancelarTpy.TabIndex = 431
        Me.cmdCancelarTpy.Text = "Cancelar"
        '
        'cmdAceptarTpy
        '
        Me.cmdAceptarTpy.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAceptarTpy.BackColor = System.Drawing.Color.Transparent
        Me.cmdAceptarTpy.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAceptarTpy.Location = New System.Drawing.Point(112, 376)
        Me.cmdAceptarTpy.Name = "cmdAceptarTpy"
        Me.cmdAceptarTpy.Size = New System.Drawing.Size(81, 23)
        Me.cmdAceptarTpy.TabIndex = 430
        Me.cmdAceptarTpy.Text = "Aceptar"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(0, 48)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(104, 20)
        Me.Label27.TabIndex = 429
        Me.Label27.Text = "Número Tpy´s"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox17
        '
        Me.TextBox17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox17.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox17.Location = New System.Drawing.Point(104, 48)
        Me.TextBox17.MaxLength = 25
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(272, 20)
        Me.TextBox17.TabIndex = 428
        Me.TextBox17.Text = "TEXTBOX17"
        '
        'dgTarjeta
        '
        Me.dgTarjeta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgTarjeta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgTarjeta.DataMember = ""
        Me.dgTarjeta.FlatMode = True
        Me.dgTarjeta.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgTarjeta.Location = New System.Drawing.Point(16, 48)
        Me.dgTarjeta.Name = "dgTarjeta"
        Me.dgTarjeta.RowHeadersVisible = False
        Me.dgTarjeta.Size = New System.Drawing.Size(360, 320)
        Me.dgTarjeta.TabIndex = 427
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(488, 456)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 580
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.White
        Me.Label61.Location = New System.Drawing.Point(144, 112)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(112, 23)
        Me.Label61.TabIndex = 581
        Me.Label61.Text = "Label61"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Location = New System.Drawing.Point(17, 434)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(76, 23)
        Me.CheckBox1.TabIndex = 582
        Me.CheckBox1.Text = "Anulado"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(568, 376)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.TabIndex = 583
        Me.TextBox18.Text = "TextBox18"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Location = New System.Drawing.Point(439, 112)
        Me.Label32.Name = "Label32"
        Me.Label32.TabIndex = 584
        Me.Label32.Text = "Label32"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox20
        '
        Me.TextBox20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox20.Location = New System.Drawing.Point(527, 112)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.TabIndex = 585
        Me.TextBox20.Text = "TextBox20"
        '
        'DevolucionTORVELIX
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(728, 574)
        Me.Controls.Add(Me.TextBox20)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.cmdMostrarSimcard)
        Me.Controls.Add(Me.CmdMostrarESN)
        Me.Controls.Add(Me.cmdMostrarTPY)
        Me.Controls.Add(Me.TxtMoneda11)
        Me.Controls.Add(Me.TxtMoneda10)
        Me.Controls.Add(Me.TxtMoneda9)
        Me.Controls.Add(Me.TxtMoneda13)
        Me.Controls.Add(Me.TxtMoneda12)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TxtMoneda8)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TxtMoneda7)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TxtMoneda26)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.TxtMoneda5)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.TxtMoneda3)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TxtMoneda18)
        Me.Controls.Add(Me.TxtMoneda15)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TxtMoneda14)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.TxtMoneda24)
        Me.Controls.Add(Me.TxtMoneda19)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TxtMonedaTemp3)
        Me.Controls.Add(Me.TxtMonedaTemp2)
        Me.Controls.Add(Me.TxtMonedaTemp)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TxtMoneda22)
        Me.Controls.Add(Me.TxtMoneda23)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TxtMoneda21)
        Me.Controls.Add(Me.TxtMoneda20)
        Me.Controls.Add(Me.TxtMoneda17)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.CodigoLinea)
        Me.Controls.Add(Me.Linea2)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Nuevo2)
        Me.Controls.Add(Me.Volcar1)
        Me.Controls.Add(Me.Copiar2)
        Me.Controls.Add(Me.Zoom2)
        Me.Controls.Add(Me.Copiar1)
        Me.Controls.Add(Me.Zoom1)
        Me.Controls.Add(Me.Borrar2)
        Me.Controls.Add(Me.Borrar1)
        Me.Controls.Add(Me.Volcar2)
        Me.Controls.Add(Me.Nuevo1)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.dgDetalle)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label61)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Linea5)
        Me.Controls.Add(Me.Linea4)
        Me.Controls.Add(Me.Linea6)
        Me.Controls.Add(Me.Linea1)
        Me.Controls.Add(Me.Linea3)
        Me.Controls.Add(Me.txtFocus)
        Me.Controls.Add(Me.TextBox18)
        Me.KeyPreview = True
        Me.Name = "Devolucion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Devolución"
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        CType(Me.dgDsn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        CType(Me.dgSimcard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgTarjeta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region


End Class
