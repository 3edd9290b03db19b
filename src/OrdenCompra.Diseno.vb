Partial Public Class OrdenCompra
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OrdenCompra))
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.Textbox4 = New System.Windows.Forms.Label
        Me.Fecha1 = New Fecha.Fecha
        Me.Label12 = New System.Windows.Forms.Label
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Volcar2 = New System.Windows.Forms.PictureBox
        Me.Volcar1 = New System.Windows.Forms.PictureBox
        Me.Borrar2 = New System.Windows.Forms.PictureBox
        Me.Borrar1 = New System.Windows.Forms.PictureBox
        Me.dgDetalle = New System.Windows.Forms.DataGrid
        Me.TxtMonedaTemp3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMonedaTemp2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMonedaTemp = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.txtFocus = New System.Windows.Forms.TextBox
        Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdEliminar = New System.Windows.Forms.Button
        Me.cmdNuevo = New System.Windows.Forms.Button
        Me.cmdPrimero = New System.Windows.Forms.Button
        Me.cmdBuscar = New System.Windows.Forms.Button
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.cmdUltimo = New System.Windows.Forms.Button
        Me.cmdSiguiente = New System.Windows.Forms.Button
        Me.cmdAnterior = New System.Windows.Forms.Button
        Me.cmdModificar = New System.Windows.Forms.Button
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New vbWindowsUI.FlatCheckBox
        Me.Linea5 = New System.Windows.Forms.Label
        Me.Linea3 = New System.Windows.Forms.Label
        Me.Linea4 = New System.Windows.Forms.Label
        Me.Linea6 = New System.Windows.Forms.Label
        Me.Linea1 = New System.Windows.Forms.Label
        Me.Linea2 = New System.Windows.Forms.Label
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Location = New System.Drawing.Point(16, 24)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "TextBox1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(24, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(176, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "tipo comprobante"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(24, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(176, 23)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "numero"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Location = New System.Drawing.Point(208, 58)
        Me.TextBox3.MaxLength = 5
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(72, 20)
        Me.TextBox3.TabIndex = 5
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(24, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(176, 23)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "fecha"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(24, 157)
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
        Me.TextBox6.Location = New System.Drawing.Point(208, 158)
        Me.TextBox6.MaxLength = 5
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(72, 20)
        Me.TextBox6.TabIndex = 9
        Me.TextBox6.Text = "TEXTBOX6"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(24, 181)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(176, 23)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(299, 181)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(91, 23)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Label7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox15
        '
        Me.TextBox15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox15.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox15.Location = New System.Drawing.Point(472, 16)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(72, 20)
        Me.TextBox15.TabIndex = 450
        Me.TextBox15.Text = "TEXTBOX15"
        '
        'Textbox4
        '
        Me.Textbox4.BackColor = System.Drawing.Color.White
        Me.Textbox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Textbox4.ForeColor = System.Drawing.Color.IndianRed
        Me.Textbox4.Location = New System.Drawing.Point(208, 82)
        Me.Textbox4.Name = "Textbox4"
        Me.Textbox4.Size = New System.Drawing.Size(100, 24)
        Me.Textbox4.TabIndex = 493
        Me.Textbox4.Text = "Label13"
        Me.Textbox4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(208, 110)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(72, 20)
        Me.Fecha1.TabIndex = 6
        Me.Fecha1.Text = "Fecha1"
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(535, 224)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 23)
        Me.Label12.TabIndex = 491
        Me.Label12.Text = "Total"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda5.Location = New System.Drawing.Point(534, 248)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.ReadOnly = True
        Me.TxtMoneda5.Size = New System.Drawing.Size(98, 20)
        Me.TxtMoneda5.TabIndex = 15
        Me.TxtMoneda5.Text = "TxtMoneda5"
        Me.TxtMoneda5.TxtMonedaBase = "0"
        Me.TxtMoneda5.TxtMonedaDecimales = Nothing
        '
        'TextBox18
        '
        Me.TextBox18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox18.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox18.Location = New System.Drawing.Point(398, 110)
        Me.TextBox18.MaxLength = 40
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(204, 20)
        Me.TextBox18.TabIndex = 7
        Me.TextBox18.Text = "TEXTBOX18"
        '
        'TextBox17
        '
        Me.TextBox17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox17.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox17.Location = New System.Drawing.Point(208, 10)
        Me.TextBox17.MaxLength = 5
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(72, 20)
        Me.TextBox17.TabIndex = 3
        Me.TextBox17.Text = "TEXTBOX17"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Location = New System.Drawing.Point(24, 10)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(176, 23)
        Me.Label32.TabIndex = 482
        Me.Label32.Text = "Sucursal"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda18
        '
        Me.TxtMoneda18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda18.Location = New System.Drawing.Point(352, 264)
        Me.TxtMoneda18.Name = "TxtMoneda18"
        Me.TxtMoneda18.Size = New System.Drawing.Size(78, 20)
        Me.TxtMoneda18.TabIndex = 466
        Me.TxtMoneda18.Text = "TxtMoneda18"
        Me.TxtMoneda18.TxtMonedaBase = "0"
        Me.TxtMoneda18.TxtMonedaDecimales = Nothing
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(24, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 23)
        Me.Label1.TabIndex = 460
        Me.Label1.Text = "Proveedor"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(24, 133)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(176, 23)
        Me.Label28.TabIndex = 458
        Me.Label28.Text = "Transporte"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(208, 134)
        Me.TextBox7.MaxLength = 5
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(72, 20)
        Me.TextBox7.TabIndex = 8
        Me.TextBox7.Text = "TEXTBOX7"
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda15.Location = New System.Drawing.Point(248, 264)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(104, 20)
        Me.TxtMoneda15.TabIndex = 456
        Me.TxtMoneda15.Text = "TxtMoneda15"
        Me.TxtMoneda15.TxtMonedaBase = "0"
        Me.TxtMoneda15.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda4.Location = New System.Drawing.Point(446, 248)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(89, 20)
        Me.TxtMoneda4.TabIndex = 14
        Me.TxtMoneda4.Text = "TxtMoneda4"
        Me.TxtMoneda4.TxtMonedaBase = "0"
        Me.TxtMoneda4.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda3.Location = New System.Drawing.Point(382, 248)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(65, 20)
        Me.TxtMoneda3.TabIndex = 13
        Me.TxtMoneda3.Text = "TxtMoneda3"
        Me.TxtMoneda3.TxtMonedaBase = "0"
        Me.TxtMoneda3.TxtMonedaDecimales = Nothing
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(446, 224)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 23)
        Me.Label11.TabIndex = 441
        Me.Label11.Text = "Costo"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(382, 224)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 23)
        Me.Label10.TabIndex = 440
        Me.Label10.Text = "cantidad"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(111, 224)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(113, 23)
        Me.Label9.TabIndex = 439
        Me.Label9.Text = "descripcion"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(15, 224)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 23)
        Me.Label8.TabIndex = 438
        Me.Label8.Text = "codigo"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox10
        '
        Me.TextBox10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox10.Location = New System.Drawing.Point(111, 248)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Size = New System.Drawing.Size(272, 20)
        Me.TextBox10.TabIndex = 8
        Me.TextBox10.Text = "TEXTBOX10"
        '
        'TextBox9
        '
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox9.Location = New System.Drawing.Point(16, 248)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(96, 20)
        Me.TextBox9.TabIndex = 12
        Me.TextBox9.Text = "TEXTBOX9"
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(208, 34)
        Me.TextBox2.MaxLength = 10
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(72, 20)
        Me.TextBox2.TabIndex = 4
        Me.TextBox2.Text = "TEXTBOX2"
        '
        'Volcar2
        '
        Me.Volcar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar2.Image = CType(resources.GetObject("Volcar2.Image"), System.Drawing.Image)
        Me.Volcar2.Location = New System.Drawing.Point(631, 248)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(25, 25)
        Me.Volcar2.TabIndex = 415
        Me.Volcar2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Volcar2, "Agregar detalle")
        '
        'Volcar1
        '
        Me.Volcar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar1.Image = CType(resources.GetObject("Volcar1.Image"), System.Drawing.Image)
        Me.Volcar1.Location = New System.Drawing.Point(631, 248)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(25, 25)
        Me.Volcar1.TabIndex = 414
        Me.Volcar1.TabStop = False
        '
        'Borrar2
        '
        Me.Borrar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Borrar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar2.Image = CType(resources.GetObject("Borrar2.Image"), System.Drawing.Image)
        Me.Borrar2.Location = New System.Drawing.Point(631, 272)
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
        Me.Borrar1.Location = New System.Drawing.Point(631, 272)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(25, 25)
        Me.Borrar1.TabIndex = 416
        Me.Borrar1.TabStop = False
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
        Me.dgDetalle.Location = New System.Drawing.Point(16, 248)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(616, 329)
        Me.dgDetalle.TabIndex = 7
        '
        'TxtMonedaTemp3
        '
        Me.TxtMonedaTemp3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMonedaTemp3.Location = New System.Drawing.Point(544, 64)
        Me.TxtMonedaTemp3.Name = "TxtMonedaTemp3"
        Me.TxtMonedaTemp3.Size = New System.Drawing.Size(88, 20)
        Me.TxtMonedaTemp3.TabIndex = 485
        Me.TxtMonedaTemp3.Text = "TxtMonedaTemp3"
        Me.TxtMonedaTemp3.TxtMonedaBase = "0"
        Me.TxtMonedaTemp3.TxtMonedaDecimales = Nothing
        '
        'TxtMonedaTemp2
        '
        Me.TxtMonedaTemp2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMonedaTemp2.Location = New System.Drawing.Point(544, 40)
        Me.TxtMonedaTemp2.Name = "TxtMonedaTemp2"
        Me.TxtMonedaTemp2.Size = New System.Drawing.Size(88, 20)
        Me.TxtMonedaTemp2.TabIndex = 484
        Me.TxtMonedaTemp2.Text = "TxtMonedaTemp2"
        Me.TxtMonedaTemp2.TxtMonedaBase = "0"
        Me.TxtMonedaTemp2.TxtMonedaDecimales = Nothing
        '
        'TxtMonedaTemp
        '
        Me.TxtMonedaTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMonedaTemp.Location = New System.Drawing.Point(543, 16)
        Me.TxtMonedaTemp.Name = "TxtMonedaTemp"
        Me.TxtMonedaTemp.Size = New System.Drawing.Size(88, 20)
        Me.TxtMonedaTemp.TabIndex = 479
        Me.TxtMonedaTemp.Text = "TxtMonedaTemp"
        Me.TxtMonedaTemp.TxtMonedaBase = "0"
        Me.TxtMonedaTemp.TxtMonedaDecimales = Nothing
        '
        'TextBox11
        '
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox11.Location = New System.Drawing.Point(560, 88)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(72, 20)
        Me.TextBox11.TabIndex = 468
        Me.TextBox11.Text = "TEXTBOX11"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(296, 10)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(384, 23)
        Me.Label31.TabIndex = 483
        Me.Label31.Text = "Label31"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(296, 32)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(306, 23)
        Me.Label19.TabIndex = 35
        Me.Label19.Text = "Label19"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(296, 55)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(384, 23)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "Label20"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Location = New System.Drawing.Point(299, 109)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(91, 23)
        Me.Label30.TabIndex = 461
        Me.Label30.Text = "Plazo"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFocus
        '
        Me.txtFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFocus.Location = New System.Drawing.Point(224, 352)
        Me.txtFocus.Name = "txtFocus"
        Me.txtFocus.Size = New System.Drawing.Size(152, 20)
        Me.txtFocus.TabIndex = 407
        Me.txtFocus.Text = "txtFocus"
        '
        'TxtMoneda19
        '
        Me.TxtMoneda19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda19.Location = New System.Drawing.Point(376, 16)
        Me.TxtMoneda19.Name = "TxtMoneda19"
        Me.TxtMoneda19.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda19.TabIndex = 490
        Me.TxtMoneda19.Text = "TxtMoneda19"
        Me.TxtMoneda19.TxtMonedaBase = "0"
        Me.TxtMoneda19.TxtMonedaDecimales = Nothing
        '
        'TextBox14
        '
        Me.TextBox14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox14.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox14.Location = New System.Drawing.Point(392, 40)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(72, 20)
        Me.TextBox14.TabIndex = 476
        Me.TextBox14.Text = "TEXTBOX14"
        '
        'TextBox16
        '
        Me.TextBox16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox16.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox16.Location = New System.Drawing.Point(472, 48)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(72, 20)
        Me.TextBox16.TabIndex = 478
        Me.TextBox16.Text = "TEXTBOX16"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Location = New System.Drawing.Point(296, 133)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(384, 23)
        Me.Label29.TabIndex = 459
        Me.Label29.Text = "Label29"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(296, 157)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(384, 23)
        Me.Label21.TabIndex = 23
        Me.Label21.Text = "Label21"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.Location = New System.Drawing.Point(398, 182)
        Me.TxtMoneda2.MaxLength = 9
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(78, 20)
        Me.TxtMoneda2.TabIndex = 11
        Me.TxtMoneda2.Text = "TxtMoneda2"
        Me.TxtMoneda2.TxtMonedaBase = "0"
        Me.TxtMoneda2.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(208, 182)
        Me.TxtMoneda1.MaxLength = 9
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(72, 20)
        Me.TxtMoneda1.TabIndex = 10
        Me.TxtMoneda1.Text = "TxtMoneda1"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        '
        'TextBox13
        '
        Me.TextBox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox13.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox13.Location = New System.Drawing.Point(256, 456)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(72, 20)
        Me.TextBox13.TabIndex = 475
        Me.TextBox13.Text = "TEXTBOX13"
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(360, 585)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(144, 23)
        Me.Label18.TabIndex = 463
        Me.Label18.Text = "total factura"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda12
        '
        Me.TxtMoneda12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda12.Location = New System.Drawing.Point(512, 586)
        Me.TxtMoneda12.Name = "TxtMoneda12"
        Me.TxtMoneda12.ReadOnly = True
        Me.TxtMoneda12.Size = New System.Drawing.Size(118, 20)
        Me.TxtMoneda12.TabIndex = 459
        Me.TxtMoneda12.Text = "TxtMoneda12"
        Me.TxtMoneda12.TxtMonedaBase = "0"
        Me.TxtMoneda12.TxtMonedaDecimales = Nothing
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
        Me.ToolTip1.SetToolTip(Me.cmdEliminar, "Eliminar un Comprobante")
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
        Me.ToolTip1.SetToolTip(Me.cmdNuevo, "Crear un nuevo Comprobante")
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
        Me.ToolTip1.SetToolTip(Me.cmdPrimero, "Ir al primer registro")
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
        Me.ToolTip1.SetToolTip(Me.cmdBuscar, "Buscar Comprobante")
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
        Me.ToolTip1.SetToolTip(Me.cmdCancelar, "Cancelar la acción actual")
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
        Me.ToolTip1.SetToolTip(Me.cmdGrabar, "Grabar el Comprobante")
        Me.cmdGrabar.UseVisualStyleBackColor = False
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
        Me.ToolTip1.SetToolTip(Me.cmdUltimo, "Ir al últmo registro")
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
        Me.ToolTip1.SetToolTip(Me.cmdSiguiente, "Ir al registro siguiente")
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
        Me.ToolTip1.SetToolTip(Me.cmdAnterior, "Ir al registro anterior")
        Me.cmdAnterior.UseVisualStyleBackColor = False
        '
        'cmdModificar
        '
        Me.cmdModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
        Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdModificar.Image = CType(resources.GetObject("cmdModificar.Image"), System.Drawing.Image)
        Me.cmdModificar.Location = New System.Drawing.Point(3, 38)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(35, 35)
        Me.cmdModificar.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmdModificar, "Modificar un Comprobante")
        Me.cmdModificar.UseVisualStyleBackColor = False
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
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
        Me.BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BottomRightColor.Location = New System.Drawing.Point(677, 612)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 1
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.cmdGrabar)
        Me.Panel2.Controls.Add(Me.cmdModificar)
        Me.Panel2.Controls.Add(Me.cmdEliminar)
        Me.Panel2.Controls.Add(Me.cmdNuevo)
        Me.Panel2.Controls.Add(Me.cmdPrimero)
        Me.Panel2.Controls.Add(Me.cmdBuscar)
        Me.Panel2.Controls.Add(Me.cmdCancelar)
        Me.Panel2.Controls.Add(Me.cmdUltimo)
        Me.Panel2.Controls.Add(Me.cmdSiguiente)
        Me.Panel2.Controls.Add(Me.cmdAnterior)
        Me.Panel2.Location = New System.Drawing.Point(608, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(72, 171)
        Me.Panel2.TabIndex = 0
        '
        'TextBox8
        '
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.Location = New System.Drawing.Point(184, 456)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(72, 20)
        Me.TextBox8.TabIndex = 450
        Me.TextBox8.Text = "TextBox8"
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Location = New System.Drawing.Point(40, 585)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(192, 23)
        Me.CheckBox1.TabIndex = 481
        Me.CheckBox1.Text = "Autorizado"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'Linea5
        '
        Me.Linea5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea5.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea5.Location = New System.Drawing.Point(423, 433)
        Me.Linea5.Name = "Linea5"
        Me.Linea5.Size = New System.Drawing.Size(43, 42)
        Me.Linea5.TabIndex = 498
        Me.Linea5.Visible = False
        '
        'Linea3
        '
        Me.Linea3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea3.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea3.Location = New System.Drawing.Point(263, 433)
        Me.Linea3.Name = "Linea3"
        Me.Linea3.Size = New System.Drawing.Size(43, 42)
        Me.Linea3.TabIndex = 497
        Me.Linea3.Visible = False
        '
        'Linea4
        '
        Me.Linea4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea4.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea4.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.Linea4.Location = New System.Drawing.Point(343, 433)
        Me.Linea4.Name = "Linea4"
        Me.Linea4.Size = New System.Drawing.Size(43, 42)
        Me.Linea4.TabIndex = 496
        '
        'Linea6
        '
        Me.Linea6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea6.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea6.Location = New System.Drawing.Point(303, 433)
        Me.Linea6.Name = "Linea6"
        Me.Linea6.Size = New System.Drawing.Size(43, 42)
        Me.Linea6.TabIndex = 495
        Me.Linea6.Visible = False
        '
        'Linea1
        '
        Me.Linea1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea1.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea1.Location = New System.Drawing.Point(383, 433)
        Me.Linea1.Name = "Linea1"
        Me.Linea1.Size = New System.Drawing.Size(43, 42)
        Me.Linea1.TabIndex = 494
        Me.Linea1.Visible = False
        '
        'Linea2
        '
        Me.Linea2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea2.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea2.Location = New System.Drawing.Point(223, 433)
        Me.Linea2.Name = "Linea2"
        Me.Linea2.Size = New System.Drawing.Size(43, 42)
        Me.Linea2.TabIndex = 499
        Me.Linea2.Visible = False
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(448, 513)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 579
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox5.Location = New System.Drawing.Point(208, 206)
        Me.TextBox5.MaxLength = 5
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(72, 20)
        Me.TextBox5.TabIndex = 580
        Me.TextBox5.Text = "TEXTBOX5"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(296, 205)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(311, 23)
        Me.Label13.TabIndex = 582
        Me.Label13.Text = "Label13"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(24, 205)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(176, 23)
        Me.Label14.TabIndex = 581
        Me.Label14.Text = "Responsable"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OrdenCompra
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(688, 623)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.Linea5)
        Me.Controls.Add(Me.Linea3)
        Me.Controls.Add(Me.Linea4)
        Me.Controls.Add(Me.Linea6)
        Me.Controls.Add(Me.Linea1)
        Me.Controls.Add(Me.Linea2)
        Me.Controls.Add(Me.TxtMoneda3)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TxtMoneda5)
        Me.Controls.Add(Me.TxtMoneda18)
        Me.Controls.Add(Me.TxtMoneda15)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TxtMonedaTemp3)
        Me.Controls.Add(Me.TxtMonedaTemp2)
        Me.Controls.Add(Me.TxtMonedaTemp)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TxtMoneda19)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TxtMoneda12)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Volcar1)
        Me.Controls.Add(Me.Borrar1)
        Me.Controls.Add(Me.dgDetalle)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Textbox4)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtFocus)
        Me.Controls.Add(Me.Volcar2)
        Me.Controls.Add(Me.Borrar2)
        Me.KeyPreview = True
        Me.Name = "OrdenCompra"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Orden de Compra"
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
