Partial Class Producto
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Producto))
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.cmdEliminar = New System.Windows.Forms.Button
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.cmdModificar = New System.Windows.Forms.Button
        Me.cmdNuevo = New System.Windows.Forms.Button
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.cmdBuscar = New System.Windows.Forms.Button
        Me.cmdUltimo = New System.Windows.Forms.Button
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSiguiente = New System.Windows.Forms.Button
        Me.cmdAnterior = New System.Windows.Forms.Button
        Me.cmdPrimero = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.TextBox25 = New System.Windows.Forms.TextBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.Panel0 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label97 = New System.Windows.Forms.Label
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.Label98 = New System.Windows.Forms.Label
        Me.Label86 = New System.Windows.Forms.Label
        Me.Label85 = New System.Windows.Forms.Label
        Me.Label84 = New System.Windows.Forms.Label
        Me.Label83 = New System.Windows.Forms.Label
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Fecha1 = New Fecha.Fecha
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.FlatCheckBox3 = New vbWindowsUI.FlatCheckBox
        Me.TxtMoneda13 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda14 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label95 = New System.Windows.Forms.Label
        Me.Label96 = New System.Windows.Forms.Label
        Me.Label93 = New System.Windows.Forms.Label
        Me.Label94 = New System.Windows.Forms.Label
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.Label91 = New System.Windows.Forms.Label
        Me.Label92 = New System.Windows.Forms.Label
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.Label89 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.Label87 = New System.Windows.Forms.Label
        Me.Label88 = New System.Windows.Forms.Label
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label80 = New System.Windows.Forms.Label
        Me.Label81 = New System.Windows.Forms.Label
        Me.TxtMoneda11 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label79 = New System.Windows.Forms.Label
        Me.TxtMoneda10 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.FlatCheckBox1 = New vbWindowsUI.FlatCheckBox
        Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.TextBox23 = New System.Windows.Forms.TextBox
        Me.Label101 = New System.Windows.Forms.Label
        Me.Label102 = New System.Windows.Forms.Label
        Me.Label99 = New System.Windows.Forms.Label
        Me.Label100 = New System.Windows.Forms.Label
        Me.TxtConta4 = New TextConta.TxtConta
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.TxtConta3 = New TextConta.TxtConta
        Me.TxtConta2 = New TextConta.TxtConta
        Me.TxtConta1 = New TextConta.TxtConta
        Me.cmdVistaPrevia = New System.Windows.Forms.Button
        Me.cmdGenerales = New System.Windows.Forms.Button
        Me.cmdContables = New System.Windows.Forms.Button
        Me.cmdStock = New System.Windows.Forms.Button
        Me.cmdCostos = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.FlatCheckBox2 = New vbWindowsUI.FlatCheckBox
        Me.Label76 = New System.Windows.Forms.Label
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.CheckBox2 = New vbWindowsUI.FlatCheckBox
        Me.FlatComboBox1 = New vbWindowsUI.FlatComboBox
        Me.cmdListaPrecio = New System.Windows.Forms.Button
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.dglistaprecio = New System.Windows.Forms.DataGrid
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.Label82 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel0.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.dglistaprecio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Location = New System.Drawing.Point(160, 16)
        Me.TextBox1.MaxLength = 25
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(368, 20)
        Me.TextBox1.TabIndex = 13
        Me.TextBox1.Text = "TEXTBOX1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(-8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 20)
        Me.Label2.TabIndex = 114
        Me.Label2.Text = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(-8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 20)
        Me.Label1.TabIndex = 113
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.ForeColor = System.Drawing.Color.Cyan
        Me.BottomRightColor.Location = New System.Drawing.Point(741, 587)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 11
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 12
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEliminar.Location = New System.Drawing.Point(545, 112)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(96, 23)
        Me.cmdEliminar.TabIndex = 4
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdEliminar.UseVisualStyleBackColor = False
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancelar.Location = New System.Drawing.Point(545, 88)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(96, 23)
        Me.cmdCancelar.TabIndex = 3
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdCancelar.UseVisualStyleBackColor = False
        '
        'cmdModificar
        '
        Me.cmdModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
        Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdModificar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdModificar.Location = New System.Drawing.Point(545, 40)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(96, 23)
        Me.cmdModificar.TabIndex = 1
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdModificar.UseVisualStyleBackColor = False
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNuevo.BackColor = System.Drawing.Color.Transparent
        Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNuevo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNuevo.Location = New System.Drawing.Point(545, 16)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(96, 23)
        Me.cmdNuevo.TabIndex = 0
        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdNuevo.UseVisualStyleBackColor = False
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
        Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGrabar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdGrabar.Location = New System.Drawing.Point(545, 64)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(96, 23)
        Me.cmdGrabar.TabIndex = 2
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdGrabar.UseVisualStyleBackColor = False
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBuscar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBuscar.Location = New System.Drawing.Point(640, 112)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(96, 23)
        Me.cmdBuscar.TabIndex = 9
        Me.cmdBuscar.Text = "&Buscar"
        Me.cmdBuscar.UseVisualStyleBackColor = False
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUltimo.BackColor = System.Drawing.Color.Transparent
        Me.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUltimo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUltimo.Location = New System.Drawing.Point(640, 88)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(96, 23)
        Me.cmdUltimo.TabIndex = 8
        Me.cmdUltimo.Text = "&Ultimo"
        Me.cmdUltimo.UseVisualStyleBackColor = False
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSiguiente.BackColor = System.Drawing.Color.Transparent
        Me.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSiguiente.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSiguiente.Location = New System.Drawing.Point(640, 64)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(96, 23)
        Me.cmdSiguiente.TabIndex = 7
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdSiguiente.UseVisualStyleBackColor = False
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnterior.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnterior.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAnterior.Location = New System.Drawing.Point(640, 40)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(96, 23)
        Me.cmdAnterior.TabIndex = 6
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdAnterior.UseVisualStyleBackColor = False
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrimero.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrimero.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrimero.Location = New System.Drawing.Point(640, 16)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(96, 23)
        Me.cmdPrimero.TabIndex = 5
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdPrimero.UseVisualStyleBackColor = False
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(160, 40)
        Me.TextBox2.MaxLength = 120
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(368, 20)
        Me.TextBox2.TabIndex = 14
        Me.TextBox2.Text = "TEXTBOX2"
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Location = New System.Drawing.Point(160, 64)
        Me.TextBox3.MaxLength = 25
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(368, 20)
        Me.TextBox3.TabIndex = 15
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(-8, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 20)
        Me.Label3.TabIndex = 116
        Me.Label3.Text = "Label3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox4.Location = New System.Drawing.Point(144, 16)
        Me.TextBox4.MaxLength = 5
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(72, 20)
        Me.TextBox4.TabIndex = 0
        Me.TextBox4.Text = "TEXTBOX4"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(-24, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(160, 20)
        Me.Label4.TabIndex = 118
        Me.Label4.Text = "Label4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(16, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(264, 296)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'TextBox25
        '
        Me.TextBox25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox25.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox25.Location = New System.Drawing.Point(144, 176)
        Me.TextBox25.MaxLength = 5
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(72, 20)
        Me.TextBox25.TabIndex = 3
        Me.TextBox25.Text = "TEXTBOX25"
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(-24, 176)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(160, 20)
        Me.Label49.TabIndex = 141
        Me.Label49.Text = "Label49"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(232, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(424, 20)
        Me.Label25.TabIndex = 140
        Me.Label25.Text = "Label25"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label18.Location = New System.Drawing.Point(8, 304)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(704, 1)
        Me.Label18.TabIndex = 139
        '
        'Label17
        '
        Me.Label17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label17.Location = New System.Drawing.Point(8, 167)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(704, 1)
        Me.Label17.TabIndex = 138
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(-24, 313)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(160, 20)
        Me.Label15.TabIndex = 135
        Me.Label15.Text = "Label15"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(232, 272)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(424, 20)
        Me.Label14.TabIndex = 134
        Me.Label14.Text = "Label14"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox10
        '
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox10.Location = New System.Drawing.Point(144, 272)
        Me.TextBox10.MaxLength = 5
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(72, 20)
        Me.TextBox10.TabIndex = 7
        Me.TextBox10.Text = "TEXTBOX10"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(-24, 272)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(160, 20)
        Me.Label13.TabIndex = 132
        Me.Label13.Text = "Label13"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(232, 248)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(424, 20)
        Me.Label12.TabIndex = 131
        Me.Label12.Text = "Label12"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox9
        '
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox9.Location = New System.Drawing.Point(144, 248)
        Me.TextBox9.MaxLength = 5
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(72, 20)
        Me.TextBox9.TabIndex = 6
        Me.TextBox9.Text = "TEXTBOX9"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(-24, 248)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(160, 20)
        Me.Label11.TabIndex = 129
        Me.Label11.Text = "Label11"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(-24, 224)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(160, 20)
        Me.Label9.TabIndex = 128
        Me.Label9.Text = "Label9"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(232, 224)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(424, 20)
        Me.Label10.TabIndex = 127
        Me.Label10.Text = "Label10"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox8
        '
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox8.Location = New System.Drawing.Point(144, 224)
        Me.TextBox8.MaxLength = 5
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(72, 20)
        Me.TextBox8.TabIndex = 5
        Me.TextBox8.Text = "TEXTBOX8"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(232, 200)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(424, 20)
        Me.Label8.TabIndex = 125
        Me.Label8.Text = "Label8"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(-24, 200)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 20)
        Me.Label7.TabIndex = 124
        Me.Label7.Text = "Label7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(144, 200)
        Me.TextBox7.MaxLength = 5
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(72, 20)
        Me.TextBox7.TabIndex = 4
        Me.TextBox7.Text = "TEXTBOX7"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(-24, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 20)
        Me.Label6.TabIndex = 122
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Location = New System.Drawing.Point(144, 64)
        Me.TextBox6.MaxLength = 5
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(72, 20)
        Me.TextBox6.TabIndex = 2
        Me.TextBox6.Text = "TEXTBOX6"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(-24, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(160, 20)
        Me.Label5.TabIndex = 120
        Me.Label5.Text = "Label5"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox5.Location = New System.Drawing.Point(144, 40)
        Me.TextBox5.MaxLength = 5
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(72, 20)
        Me.TextBox5.TabIndex = 1
        Me.TextBox5.Text = "TEXTBOX5"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(232, 40)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(424, 20)
        Me.Label19.TabIndex = 136
        Me.Label19.Text = "Label19"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(232, 64)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(424, 20)
        Me.Label24.TabIndex = 138
        Me.Label24.Text = "Label24"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label39.Location = New System.Drawing.Point(-24, 112)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(160, 20)
        Me.Label39.TabIndex = 147
        Me.Label39.Text = "Label39"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label38
        '
        Me.Label38.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label38.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label38.Location = New System.Drawing.Point(8, 144)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(704, 1)
        Me.Label38.TabIndex = 146
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(-24, 88)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(160, 20)
        Me.Label35.TabIndex = 143
        Me.Label35.Text = "Label35"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(232, 64)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(424, 20)
        Me.Label34.TabIndex = 142
        Me.Label34.Text = "Label34"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox17
        '
        Me.TextBox17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox17.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox17.Location = New System.Drawing.Point(144, 64)
        Me.TextBox17.MaxLength = 5
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(72, 20)
        Me.TextBox17.TabIndex = 1
        Me.TextBox17.Text = "TEXTBOX17"
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(-24, 64)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(160, 20)
        Me.Label33.TabIndex = 140
        Me.Label33.Text = "Label33"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label32
        '
        Me.Label32.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label32.Location = New System.Drawing.Point(8, 48)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(704, 1)
        Me.Label32.TabIndex = 139
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(-24, 16)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(160, 20)
        Me.Label30.TabIndex = 135
        Me.Label30.Text = "Label30"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(-26, 230)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(160, 20)
        Me.Label28.TabIndex = 132
        Me.Label28.Text = "Label28"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(-26, 206)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(160, 20)
        Me.Label22.TabIndex = 129
        Me.Label22.Text = "Label22"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(230, 182)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(424, 20)
        Me.Label21.TabIndex = 127
        Me.Label21.Text = "Label21"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox12
        '
        Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox12.Location = New System.Drawing.Point(142, 182)
        Me.TextBox12.MaxLength = 5
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(72, 20)
        Me.TextBox12.TabIndex = 4
        Me.TextBox12.Text = "TEXTBOX12"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(-26, 182)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(160, 20)
        Me.Label20.TabIndex = 125
        Me.Label20.Text = "Label20"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(-24, 37)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(160, 20)
        Me.Label27.TabIndex = 143
        Me.Label27.Text = "Label27"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(-24, 13)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(160, 20)
        Me.Label26.TabIndex = 141
        Me.Label26.Text = "Label26"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(-8, 149)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(160, 20)
        Me.Label37.TabIndex = 120
        Me.Label37.Text = "Label37"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox19
        '
        Me.TextBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox19.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox19.Location = New System.Drawing.Point(160, 149)
        Me.TextBox19.MaxLength = 10
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(368, 20)
        Me.TextBox19.TabIndex = 16
        Me.TextBox19.Text = "TEXTBOX19"
        '
        'Panel0
        '
        Me.Panel0.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel0.BackColor = System.Drawing.Color.Transparent
        Me.Panel0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel0.Controls.Add(Me.Panel6)
        Me.Panel0.Controls.Add(Me.PictureBox1)
        Me.Panel0.Location = New System.Drawing.Point(16, 232)
        Me.Panel0.Name = "Panel0"
        Me.Panel0.Size = New System.Drawing.Size(720, 344)
        Me.Panel0.TabIndex = 18
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel6.Controls.Add(Me.Label71)
        Me.Panel6.Controls.Add(Me.Label70)
        Me.Panel6.Controls.Add(Me.Label69)
        Me.Panel6.Controls.Add(Me.Label68)
        Me.Panel6.Controls.Add(Me.Label67)
        Me.Panel6.Controls.Add(Me.Label66)
        Me.Panel6.Controls.Add(Me.Label65)
        Me.Panel6.Controls.Add(Me.Label64)
        Me.Panel6.Controls.Add(Me.Label63)
        Me.Panel6.Controls.Add(Me.Label62)
        Me.Panel6.Controls.Add(Me.Label61)
        Me.Panel6.Controls.Add(Me.Label60)
        Me.Panel6.Controls.Add(Me.Label59)
        Me.Panel6.Controls.Add(Me.Label58)
        Me.Panel6.Controls.Add(Me.Label57)
        Me.Panel6.Controls.Add(Me.Label56)
        Me.Panel6.Controls.Add(Me.Label55)
        Me.Panel6.Controls.Add(Me.Label54)
        Me.Panel6.Controls.Add(Me.Label51)
        Me.Panel6.Controls.Add(Me.Label50)
        Me.Panel6.Controls.Add(Me.Label52)
        Me.Panel6.Controls.Add(Me.Label53)
        Me.Panel6.Location = New System.Drawing.Point(288, 16)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(416, 278)
        Me.Panel6.TabIndex = 125
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label71.Location = New System.Drawing.Point(144, 256)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(352, 20)
        Me.Label71.TabIndex = 142
        Me.Label71.Text = "Label71"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label70.Location = New System.Drawing.Point(-24, 256)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(160, 20)
        Me.Label70.TabIndex = 141
        Me.Label70.Text = "Label70"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label69.Location = New System.Drawing.Point(144, 232)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(352, 20)
        Me.Label69.TabIndex = 140
        Me.Label69.Text = "Label69"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label68.Location = New System.Drawing.Point(-24, 232)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(160, 20)
        Me.Label68.TabIndex = 139
        Me.Label68.Text = "Label68"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label67.Location = New System.Drawing.Point(144, 208)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(352, 20)
        Me.Label67.TabIndex = 138
        Me.Label67.Text = "Label67"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label66.Location = New System.Drawing.Point(-24, 208)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(160, 20)
        Me.Label66.TabIndex = 137
        Me.Label66.Text = "Label66"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label65.Location = New System.Drawing.Point(144, 184)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(352, 20)
        Me.Label65.TabIndex = 136
        Me.Label65.Text = "Label65"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label64.Location = New System.Drawing.Point(-24, 184)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(160, 20)
        Me.Label64.TabIndex = 135
        Me.Label64.Text = "Label64"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label63
        '
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label63.Location = New System.Drawing.Point(144, 160)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(352, 20)
        Me.Label63.TabIndex = 134
        Me.Label63.Text = "Label63"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label62.Location = New System.Drawing.Point(-24, 160)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(160, 20)
        Me.Label62.TabIndex = 133
        Me.Label62.Text = "Label62"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label61.Location = New System.Drawing.Point(144, 136)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(352, 20)
        Me.Label61.TabIndex = 132
        Me.Label61.Text = "Label61"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label60.Location = New System.Drawing.Point(-24, 136)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(160, 20)
        Me.Label60.TabIndex = 131
        Me.Label60.Text = "Label60"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label59.Location = New System.Drawing.Point(144, 112)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(352, 20)
        Me.Label59.TabIndex = 130
        Me.Label59.Text = "Label59"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(-24, 112)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(160, 20)
        Me.Label58.TabIndex = 129
        Me.Label58.Text = "Label58"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(144, 88)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(352, 20)
        Me.Label57.TabIndex = 128
        Me.Label57.Text = "Label57"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(-24, 88)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(160, 20)
        Me.Label56.TabIndex = 127
        Me.Label56.Text = "Label56"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(144, 64)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(352, 20)
        Me.Label55.TabIndex = 126
        Me.Label55.Text = "Label55"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(-24, 64)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(160, 20)
        Me.Label54.TabIndex = 125
        Me.Label54.Text = "Label54"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(144, 16)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(352, 20)
        Me.Label51.TabIndex = 122
        Me.Label51.Text = "Label51"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(-24, 16)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(160, 20)
        Me.Label50.TabIndex = 121
        Me.Label50.Text = "Label50"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(-24, 40)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(160, 20)
        Me.Label52.TabIndex = 123
        Me.Label52.Text = "Label52"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(144, 40)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(352, 20)
        Me.Label53.TabIndex = 124
        Me.Label53.Text = "Label53"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label97)
        Me.Panel2.Controls.Add(Me.TextBox22)
        Me.Panel2.Controls.Add(Me.Label98)
        Me.Panel2.Controls.Add(Me.Label86)
        Me.Panel2.Controls.Add(Me.Label85)
        Me.Panel2.Controls.Add(Me.Label84)
        Me.Panel2.Controls.Add(Me.Label83)
        Me.Panel2.Controls.Add(Me.TxtMoneda6)
        Me.Panel2.Controls.Add(Me.TxtMoneda3)
        Me.Panel2.Controls.Add(Me.Fecha1)
        Me.Panel2.Controls.Add(Me.TxtMoneda4)
        Me.Panel2.Controls.Add(Me.TxtMoneda5)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Controls.Add(Me.Label34)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.TextBox12)
        Me.Panel2.Controls.Add(Me.Label39)
        Me.Panel2.Controls.Add(Me.Label38)
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.TextBox17)
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Controls.Add(Me.Label32)
        Me.Panel2.Controls.Add(Me.Label33)
        Me.Panel2.Controls.Add(Me.Label28)
        Me.Panel2.Controls.Add(Me.Label35)
        Me.Panel2.Location = New System.Drawing.Point(16, 232)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(720, 344)
        Me.Panel2.TabIndex = 22
        '
        'Label97
        '
        Me.Label97.BackColor = System.Drawing.Color.Transparent
        Me.Label97.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label97.Location = New System.Drawing.Point(230, 158)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(424, 20)
        Me.Label97.TabIndex = 156
        Me.Label97.Text = "Label97"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox22
        '
        Me.TextBox22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox22.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox22.Location = New System.Drawing.Point(142, 158)
        Me.TextBox22.MaxLength = 5
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(72, 20)
        Me.TextBox22.TabIndex = 154
        Me.TextBox22.Text = "TEXTBOX22"
        '
        'Label98
        '
        Me.Label98.BackColor = System.Drawing.Color.Transparent
        Me.Label98.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label98.Location = New System.Drawing.Point(-26, 158)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(160, 20)
        Me.Label98.TabIndex = 155
        Me.Label98.Text = "Label98"
        Me.Label98.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label86
        '
        Me.Label86.BackColor = System.Drawing.Color.Transparent
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label86.Location = New System.Drawing.Point(246, 230)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(128, 20)
        Me.Label86.TabIndex = 153
        Me.Label86.Text = "Label86"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label85
        '
        Me.Label85.BackColor = System.Drawing.Color.Transparent
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label85.Location = New System.Drawing.Point(374, 230)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(328, 20)
        Me.Label85.TabIndex = 152
        Me.Label85.Text = "Label85"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label84
        '
        Me.Label84.BackColor = System.Drawing.Color.White
        Me.Label84.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label84.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label84.Location = New System.Drawing.Point(142, 254)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(100, 20)
        Me.Label84.TabIndex = 149
        Me.Label84.Text = "Label84"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label83
        '
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label83.Location = New System.Drawing.Point(-26, 254)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(160, 20)
        Me.Label83.TabIndex = 148
        Me.Label83.Text = "Label83"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda6.Location = New System.Drawing.Point(144, 112)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda6.TabIndex = 3
        Me.TxtMoneda6.Text = "TXTMONEDA6"
        Me.TxtMoneda6.TxtMonedaBase = "0"
        Me.TxtMoneda6.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda3.Location = New System.Drawing.Point(144, 88)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda3.TabIndex = 2
        Me.TxtMoneda3.Text = "TXTMONEDA3"
        Me.TxtMoneda3.TxtMonedaBase = "0"
        Me.TxtMoneda3.TxtMonedaDecimales = Nothing
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(144, 16)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(100, 20)
        Me.Fecha1.TabIndex = 0
        Me.Fecha1.Text = "Fecha1"
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda4.Location = New System.Drawing.Point(142, 230)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda4.TabIndex = 6
        Me.TxtMoneda4.Text = "TXTMONEDA4"
        Me.TxtMoneda4.TxtMonedaBase = "0"
        Me.TxtMoneda4.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda5.Location = New System.Drawing.Point(142, 206)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda5.TabIndex = 5
        Me.TxtMoneda5.Text = "TXTMONEDA5"
        Me.TxtMoneda5.TxtMonedaBase = "0"
        Me.TxtMoneda5.TxtMonedaDecimales = Nothing
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.FlatCheckBox3)
        Me.Panel3.Controls.Add(Me.TxtMoneda13)
        Me.Panel3.Controls.Add(Me.TxtMoneda14)
        Me.Panel3.Controls.Add(Me.Label95)
        Me.Panel3.Controls.Add(Me.Label96)
        Me.Panel3.Controls.Add(Me.Label93)
        Me.Panel3.Controls.Add(Me.Label94)
        Me.Panel3.Controls.Add(Me.TextBox21)
        Me.Panel3.Controls.Add(Me.Label91)
        Me.Panel3.Controls.Add(Me.Label92)
        Me.Panel3.Controls.Add(Me.TextBox20)
        Me.Panel3.Controls.Add(Me.Label89)
        Me.Panel3.Controls.Add(Me.Label90)
        Me.Panel3.Controls.Add(Me.TextBox18)
        Me.Panel3.Controls.Add(Me.Label87)
        Me.Panel3.Controls.Add(Me.Label88)
        Me.Panel3.Controls.Add(Me.TextBox16)
        Me.Panel3.Controls.Add(Me.TxtMoneda12)
        Me.Panel3.Controls.Add(Me.Label80)
        Me.Panel3.Controls.Add(Me.Label81)
        Me.Panel3.Controls.Add(Me.TxtMoneda11)
        Me.Panel3.Controls.Add(Me.Label79)
        Me.Panel3.Controls.Add(Me.TxtMoneda10)
        Me.Panel3.Controls.Add(Me.Label78)
        Me.Panel3.Controls.Add(Me.Label46)
        Me.Panel3.Controls.Add(Me.FlatCheckBox1)
        Me.Panel3.Controls.Add(Me.TxtMoneda9)
        Me.Panel3.Controls.Add(Me.Label45)
        Me.Panel3.Controls.Add(Me.Label44)
        Me.Panel3.Controls.Add(Me.Label43)
        Me.Panel3.Controls.Add(Me.TxtMoneda7)
        Me.Panel3.Controls.Add(Me.TxtMoneda8)
        Me.Panel3.Controls.Add(Me.Label41)
        Me.Panel3.Controls.Add(Me.Label42)
        Me.Panel3.Controls.Add(Me.TxtMoneda2)
        Me.Panel3.Controls.Add(Me.TxtMoneda1)
        Me.Panel3.Controls.Add(Me.Label27)
        Me.Panel3.Controls.Add(Me.Label26)
        Me.Panel3.Location = New System.Drawing.Point(16, 232)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(720, 344)
        Me.Panel3.TabIndex = 26
        '
        'FlatCheckBox3
        '
        Me.FlatCheckBox3.Location = New System.Drawing.Point(359, 256)
        Me.FlatCheckBox3.Name = "FlatCheckBox3"
        Me.FlatCheckBox3.Size = New System.Drawing.Size(200, 24)
        Me.FlatCheckBox3.TabIndex = 178
        Me.FlatCheckBox3.Text = "FlatCheckBox3"
        '
        'TxtMoneda13
        '
        Me.TxtMoneda13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda13.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda13.Location = New System.Drawing.Point(397, 112)
        Me.TxtMoneda13.Name = "TxtMoneda13"
        Me.TxtMoneda13.Size = New System.Drawing.Size(72, 20)
        Me.TxtMoneda13.TabIndex = 174
        Me.TxtMoneda13.Text = "TXTMONEDA13"
        Me.TxtMoneda13.TxtMonedaBase = "0"
        Me.TxtMoneda13.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda14
        '
        Me.TxtMoneda14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda14.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda14.Location = New System.Drawing.Point(397, 136)
        Me.TxtMoneda14.Name = "TxtMoneda14"
        Me.TxtMoneda14.Size = New System.Drawing.Size(72, 20)
        Me.TxtMoneda14.TabIndex = 175
        Me.TxtMoneda14.Text = "TXTMONEDA14"
        Me.TxtMoneda14.TxtMonedaBase = "0"
        Me.TxtMoneda14.TxtMonedaDecimales = Nothing
        '
        'Label95
        '
        Me.Label95.BackColor = System.Drawing.Color.Transparent
        Me.Label95.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label95.Location = New System.Drawing.Point(267, 112)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(122, 20)
        Me.Label95.TabIndex = 177
        Me.Label95.Text = "Embalaje Estadistico"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label96
        '
        Me.Label96.BackColor = System.Drawing.Color.Transparent
        Me.Label96.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label96.Location = New System.Drawing.Point(250, 136)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(139, 20)
        Me.Label96.TabIndex = 176
        Me.Label96.Text = "Unidad Estadistica"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label93
        '
        Me.Label93.BackColor = System.Drawing.Color.Transparent
        Me.Label93.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label93.Location = New System.Drawing.Point(309, 60)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(82, 20)
        Me.Label93.TabIndex = 173
        Me.Label93.Text = "Segmento"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label94
        '
        Me.Label94.BackColor = System.Drawing.Color.Transparent
        Me.Label94.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label94.Location = New System.Drawing.Point(469, 60)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(237, 20)
        Me.Label94.TabIndex = 172
        Me.Label94.Text = "Label94"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox21
        '
        Me.TextBox21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox21.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox21.Location = New System.Drawing.Point(397, 60)
        Me.TextBox21.MaxLength = 5
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(72, 20)
        Me.TextBox21.TabIndex = 171
        Me.TextBox21.Text = "TEXTBOX21"
        '
        'Label91
        '
        Me.Label91.BackColor = System.Drawing.Color.Transparent
        Me.Label91.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label91.Location = New System.Drawing.Point(309, 37)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(82, 20)
        Me.Label91.TabIndex = 170
        Me.Label91.Text = "Atributo 2"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label92
        '
        Me.Label92.BackColor = System.Drawing.Color.Transparent
        Me.Label92.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label92.Location = New System.Drawing.Point(469, 37)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(237, 20)
        Me.Label92.TabIndex = 169
        Me.Label92.Text = "Label92"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox20
        '
        Me.TextBox20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox20.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox20.Location = New System.Drawing.Point(397, 37)
        Me.TextBox20.MaxLength = 5
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(72, 20)
        Me.TextBox20.TabIndex = 168
        Me.TextBox20.Text = "TEXTBOX20"
        '
        'Label89
        '
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label89.Location = New System.Drawing.Point(309, 13)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(82, 20)
        Me.Label89.TabIndex = 167
        Me.Label89.Text = "Atributo 1"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label90
        '
        Me.Label90.BackColor = System.Drawing.Color.Transparent
        Me.Label90.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label90.Location = New System.Drawing.Point(469, 13)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(237, 20)
        Me.Label90.TabIndex = 166
        Me.Label90.Text = "Label90"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox18
        '
        Me.TextBox18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox18.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox18.Location = New System.Drawing.Point(397, 13)
        Me.TextBox18.MaxLength = 5
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(72, 20)
        Me.TextBox18.TabIndex = 165
        Me.TextBox18.Text = "TEXTBOX18"
        '
        'Label87
        '
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label87.Location = New System.Drawing.Point(-22, 283)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(160, 20)
        Me.Label87.TabIndex = 164
        Me.Label87.Text = "Embalaje"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label88
        '
        Me.Label88.BackColor = System.Drawing.Color.Transparent
        Me.Label88.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label88.Location = New System.Drawing.Point(249, 283)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(254, 20)
        Me.Label88.TabIndex = 163
        Me.Label88.Text = "Label88"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox16
        '
        Me.TextBox16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox16.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox16.Location = New System.Drawing.Point(144, 283)
        Me.TextBox16.MaxLength = 5
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(100, 20)
        Me.TextBox16.TabIndex = 162
        Me.TextBox16.Text = "TEXTBOX16"
        '
        'TxtMoneda12
        '
        Me.TxtMoneda12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda12.Location = New System.Drawing.Point(308, 208)
        Me.TxtMoneda12.Name = "TxtMoneda12"
        Me.TxtMoneda12.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda12.TabIndex = 161
        Me.TxtMoneda12.Text = "TXTMONEDA12"
        Me.TxtMoneda12.TxtMonedaBase = "0"
        Me.TxtMoneda12.TxtMonedaDecimales = Nothing
        '
        'Label80
        '
        Me.Label80.BackColor = System.Drawing.Color.Transparent
        Me.Label80.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label80.Location = New System.Drawing.Point(416, 208)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(192, 20)
        Me.Label80.TabIndex = 160
        Me.Label80.Text = "Label80"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label81
        '
        Me.Label81.BackColor = System.Drawing.Color.Transparent
        Me.Label81.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label81.Location = New System.Drawing.Point(248, 208)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(56, 20)
        Me.Label81.TabIndex = 159
        Me.Label81.Text = "Label81"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda11
        '
        Me.TxtMoneda11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda11.Location = New System.Drawing.Point(144, 208)
        Me.TxtMoneda11.Name = "TxtMoneda11"
        Me.TxtMoneda11.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda11.TabIndex = 156
        Me.TxtMoneda11.Text = "TXTMONEDA11"
        Me.TxtMoneda11.TxtMonedaBase = "0"
        Me.TxtMoneda11.TxtMonedaDecimales = Nothing
        '
        'Label79
        '
        Me.Label79.BackColor = System.Drawing.Color.Transparent
        Me.Label79.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label79.Location = New System.Drawing.Point(-24, 208)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(160, 20)
        Me.Label79.TabIndex = 157
        Me.Label79.Text = "Label79"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda10
        '
        Me.TxtMoneda10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda10.Location = New System.Drawing.Point(144, 61)
        Me.TxtMoneda10.Name = "TxtMoneda10"
        Me.TxtMoneda10.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda10.TabIndex = 154
        Me.TxtMoneda10.Text = "TXTMONEDA10"
        Me.TxtMoneda10.TxtMonedaBase = "0"
        Me.TxtMoneda10.TxtMonedaDecimales = Nothing
        '
        'Label78
        '
        Me.Label78.BackColor = System.Drawing.Color.Transparent
        Me.Label78.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label78.Location = New System.Drawing.Point(-24, 61)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(160, 20)
        Me.Label78.TabIndex = 155
        Me.Label78.Text = "Label78"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label46
        '
        Me.Label46.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label46.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label46.Location = New System.Drawing.Point(7, 240)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(704, 1)
        Me.Label46.TabIndex = 153
        '
        'FlatCheckBox1
        '
        Me.FlatCheckBox1.Location = New System.Drawing.Point(144, 256)
        Me.FlatCheckBox1.Name = "FlatCheckBox1"
        Me.FlatCheckBox1.Size = New System.Drawing.Size(200, 24)
        Me.FlatCheckBox1.TabIndex = 5
        Me.FlatCheckBox1.Text = "FlatCheckBox1"
        '
        'TxtMoneda9
        '
        Me.TxtMoneda9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda9.Location = New System.Drawing.Point(144, 184)
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda9.TabIndex = 4
        Me.TxtMoneda9.Text = "TXTMONEDA9"
        Me.TxtMoneda9.TxtMonedaBase = "0"
        Me.TxtMoneda9.TxtMonedaDecimales = Nothing
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(-24, 184)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(160, 20)
        Me.Label45.TabIndex = 151
        Me.Label45.Text = "Label45"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label44
        '
        Me.Label44.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label44.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label44.Location = New System.Drawing.Point(7, 168)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(704, 1)
        Me.Label44.TabIndex = 149
        '
        'Label43
        '
        Me.Label43.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label43.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label43.Location = New System.Drawing.Point(7, 96)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(704, 1)
        Me.Label43.TabIndex = 148
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda7.Location = New System.Drawing.Point(144, 112)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda7.TabIndex = 2
        Me.TxtMoneda7.Text = "TXTMONEDA7"
        Me.TxtMoneda7.TxtMonedaBase = "0"
        Me.TxtMoneda7.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda8
        '
        Me.TxtMoneda8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda8.Location = New System.Drawing.Point(144, 136)
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda8.TabIndex = 3
        Me.TxtMoneda8.Text = "TXTMONEDA8"
        Me.TxtMoneda8.TxtMonedaBase = "0"
        Me.TxtMoneda8.TxtMonedaDecimales = Nothing
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label41.Location = New System.Drawing.Point(-24, 112)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(160, 20)
        Me.Label41.TabIndex = 147
        Me.Label41.Text = "Peso"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(-24, 136)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(160, 20)
        Me.Label42.TabIndex = 146
        Me.Label42.Text = "Volumen"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda2.Location = New System.Drawing.Point(144, 37)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda2.TabIndex = 1
        Me.TxtMoneda2.Text = "TXTMONEDA2"
        Me.TxtMoneda2.TxtMonedaBase = "0"
        Me.TxtMoneda2.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMoneda1.Location = New System.Drawing.Point(144, 13)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda1.TabIndex = 0
        Me.TxtMoneda1.Text = "TXTMONEDA1"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.TextBox23)
        Me.Panel4.Controls.Add(Me.Label101)
        Me.Panel4.Controls.Add(Me.Label102)
        Me.Panel4.Controls.Add(Me.Label99)
        Me.Panel4.Controls.Add(Me.Label100)
        Me.Panel4.Controls.Add(Me.TxtConta4)
        Me.Panel4.Controls.Add(Me.Label40)
        Me.Panel4.Controls.Add(Me.Label36)
        Me.Panel4.Controls.Add(Me.Label31)
        Me.Panel4.Controls.Add(Me.Label29)
        Me.Panel4.Controls.Add(Me.Label23)
        Me.Panel4.Controls.Add(Me.Label16)
        Me.Panel4.Controls.Add(Me.TxtConta3)
        Me.Panel4.Controls.Add(Me.TxtConta2)
        Me.Panel4.Controls.Add(Me.TxtConta1)
        Me.Panel4.Location = New System.Drawing.Point(16, 232)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(720, 344)
        Me.Panel4.TabIndex = 24
        '
        'TextBox23
        '
        Me.TextBox23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox23.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox23.Location = New System.Drawing.Point(142, 114)
        Me.TextBox23.MaxLength = 10
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(113, 20)
        Me.TextBox23.TabIndex = 130
        Me.TextBox23.Text = "TEXTBOX23"
        '
        'Label101
        '
        Me.Label101.BackColor = System.Drawing.Color.Transparent
        Me.Label101.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label101.Location = New System.Drawing.Point(-26, 112)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(160, 20)
        Me.Label101.TabIndex = 131
        Me.Label101.Text = "Label101"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label102
        '
        Me.Label102.BackColor = System.Drawing.Color.Transparent
        Me.Label102.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label102.Location = New System.Drawing.Point(261, 114)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(456, 20)
        Me.Label102.TabIndex = 132
        Me.Label102.Text = "Label102"
        Me.Label102.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label99
        '
        Me.Label99.BackColor = System.Drawing.Color.Transparent
        Me.Label99.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label99.Location = New System.Drawing.Point(320, 40)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(456, 20)
        Me.Label99.TabIndex = 129
        Me.Label99.Text = "Label99"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label100
        '
        Me.Label100.BackColor = System.Drawing.Color.Transparent
        Me.Label100.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label100.Location = New System.Drawing.Point(-24, 40)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(160, 20)
        Me.Label100.TabIndex = 128
        Me.Label100.Text = "Label100"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtConta4
        '
        Me.TxtConta4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConta4.Cuenta = "4"
        Me.TxtConta4.Location = New System.Drawing.Point(144, 40)
        Me.TxtConta4.Mask = "#&##&##&##&###"
        Me.TxtConta4.Name = "TxtConta4"
        Me.TxtConta4.NivelCuenta = CType(1, Long)
        Me.TxtConta4.Reset = False
        Me.TxtConta4.Size = New System.Drawing.Size(168, 20)
        Me.TxtConta4.TabIndex = 127
        Me.TxtConta4.Text = "txtconta4"
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(319, 88)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(456, 20)
        Me.Label40.TabIndex = 126
        Me.Label40.Text = "Label40"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(319, 64)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(456, 20)
        Me.Label36.TabIndex = 125
        Me.Label36.Text = "Label36"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(320, 16)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(456, 20)
        Me.Label31.TabIndex = 124
        Me.Label31.Text = "Label31"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(-25, 88)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(160, 20)
        Me.Label29.TabIndex = 123
        Me.Label29.Text = "Label29"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(-25, 64)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(160, 20)
        Me.Label23.TabIndex = 122
        Me.Label23.Text = "Label23"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(-24, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(160, 20)
        Me.Label16.TabIndex = 121
        Me.Label16.Text = "Label16"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtConta3
        '
        Me.TxtConta3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConta3.Cuenta = "3"
        Me.TxtConta3.Location = New System.Drawing.Point(143, 88)
        Me.TxtConta3.Mask = "#&##&##&##&###"
        Me.TxtConta3.Name = "TxtConta3"
        Me.TxtConta3.NivelCuenta = CType(1, Long)
        Me.TxtConta3.Reset = False
        Me.TxtConta3.Size = New System.Drawing.Size(168, 20)
        Me.TxtConta3.TabIndex = 2
        Me.TxtConta3.Text = "txtconta3"
        '
        'TxtConta2
        '
        Me.TxtConta2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConta2.Cuenta = "2"
        Me.TxtConta2.Location = New System.Drawing.Point(143, 64)
        Me.TxtConta2.Mask = "#&##&##&##&###"
        Me.TxtConta2.Name = "TxtConta2"
        Me.TxtConta2.NivelCuenta = CType(1, Long)
        Me.TxtConta2.Reset = False
        Me.TxtConta2.Size = New System.Drawing.Size(168, 20)
        Me.TxtConta2.TabIndex = 1
        Me.TxtConta2.Text = "txtconta2"
        '
        'TxtConta1
        '
        Me.TxtConta1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConta1.Cuenta = "1"
        Me.TxtConta1.Location = New System.Drawing.Point(144, 16)
        Me.TxtConta1.Mask = "#&##&##&##&###"
        Me.TxtConta1.Name = "TxtConta1"
        Me.TxtConta1.NivelCuenta = CType(1, Long)
        Me.TxtConta1.Reset = False
        Me.TxtConta1.Size = New System.Drawing.Size(168, 20)
        Me.TxtConta1.TabIndex = 0
        Me.TxtConta1.Text = "txtconta1"
        '
        'cmdVistaPrevia
        '
        Me.cmdVistaPrevia.BackColor = System.Drawing.Color.Transparent
        Me.cmdVistaPrevia.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdVistaPrevia.Location = New System.Drawing.Point(16, 200)
        Me.cmdVistaPrevia.Name = "cmdVistaPrevia"
        Me.cmdVistaPrevia.Size = New System.Drawing.Size(104, 24)
        Me.cmdVistaPrevia.TabIndex = 17
        Me.cmdVistaPrevia.Text = "Vista Previa"
        Me.cmdVistaPrevia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdVistaPrevia.UseVisualStyleBackColor = False
        '
        'cmdGenerales
        '
        Me.cmdGenerales.BackColor = System.Drawing.Color.Transparent
        Me.cmdGenerales.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGenerales.Location = New System.Drawing.Point(122, 200)
        Me.cmdGenerales.Name = "cmdGenerales"
        Me.cmdGenerales.Size = New System.Drawing.Size(104, 24)
        Me.cmdGenerales.TabIndex = 19
        Me.cmdGenerales.Text = "Generales"
        Me.cmdGenerales.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdGenerales.UseVisualStyleBackColor = False
        '
        'cmdContables
        '
        Me.cmdContables.BackColor = System.Drawing.Color.Transparent
        Me.cmdContables.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdContables.Location = New System.Drawing.Point(442, 200)
        Me.cmdContables.Name = "cmdContables"
        Me.cmdContables.Size = New System.Drawing.Size(104, 24)
        Me.cmdContables.TabIndex = 25
        Me.cmdContables.Text = "Contables"
        Me.cmdContables.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdContables.UseVisualStyleBackColor = False
        '
        'cmdStock
        '
        Me.cmdStock.BackColor = System.Drawing.Color.Transparent
        Me.cmdStock.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdStock.Location = New System.Drawing.Point(335, 200)
        Me.cmdStock.Name = "cmdStock"
        Me.cmdStock.Size = New System.Drawing.Size(104, 24)
        Me.cmdStock.TabIndex = 23
        Me.cmdStock.Text = "Stock"
        Me.cmdStock.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStock.UseVisualStyleBackColor = False
        '
        'cmdCostos
        '
        Me.cmdCostos.BackColor = System.Drawing.Color.Transparent
        Me.cmdCostos.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCostos.Location = New System.Drawing.Point(228, 200)
        Me.cmdCostos.Name = "cmdCostos"
        Me.cmdCostos.Size = New System.Drawing.Size(104, 24)
        Me.cmdCostos.TabIndex = 21
        Me.cmdCostos.Text = "Costos"
        Me.cmdCostos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCostos.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.FlatCheckBox2)
        Me.Panel1.Controls.Add(Me.Label76)
        Me.Panel1.Controls.Add(Me.TextBox14)
        Me.Panel1.Controls.Add(Me.Label77)
        Me.Panel1.Controls.Add(Me.Label47)
        Me.Panel1.Controls.Add(Me.Label48)
        Me.Panel1.Controls.Add(Me.TextBox11)
        Me.Panel1.Controls.Add(Me.TextBox13)
        Me.Panel1.Controls.Add(Me.Label72)
        Me.Panel1.Controls.Add(Me.Label73)
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.Label75)
        Me.Panel1.Controls.Add(Me.TextBox4)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.TextBox25)
        Me.Panel1.Controls.Add(Me.Label49)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.TextBox5)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.TextBox6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.TextBox10)
        Me.Panel1.Controls.Add(Me.TextBox7)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.TextBox9)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.TextBox8)
        Me.Panel1.Location = New System.Drawing.Point(16, 232)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(720, 344)
        Me.Panel1.TabIndex = 20
        '
        'FlatCheckBox2
        '
        Me.FlatCheckBox2.Location = New System.Drawing.Point(216, 312)
        Me.FlatCheckBox2.Name = "FlatCheckBox2"
        Me.FlatCheckBox2.Size = New System.Drawing.Size(200, 24)
        Me.FlatCheckBox2.TabIndex = 163
        Me.FlatCheckBox2.Text = "FlatCheckBox2"
        '
        'Label76
        '
        Me.Label76.BackColor = System.Drawing.Color.Transparent
        Me.Label76.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label76.Location = New System.Drawing.Point(232, 136)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(424, 20)
        Me.Label76.TabIndex = 151
        Me.Label76.Text = "Label76"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox14
        '
        Me.TextBox14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox14.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox14.Location = New System.Drawing.Point(144, 136)
        Me.TextBox14.MaxLength = 5
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(72, 20)
        Me.TextBox14.TabIndex = 149
        Me.TextBox14.Text = "TEXTBOX14"
        '
        'Label77
        '
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label77.Location = New System.Drawing.Point(-24, 136)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(160, 20)
        Me.Label77.TabIndex = 150
        Me.Label77.Text = "Label77"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(232, 88)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(424, 20)
        Me.Label47.TabIndex = 147
        Me.Label47.Text = "Label47"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(232, 112)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(424, 20)
        Me.Label48.TabIndex = 148
        Me.Label48.Text = "Label48"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox11
        '
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox11.Location = New System.Drawing.Point(144, 88)
        Me.TextBox11.MaxLength = 5
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(72, 20)
        Me.TextBox11.TabIndex = 143
        Me.TextBox11.Text = "TEXTBOX11"
        '
        'TextBox13
        '
        Me.TextBox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox13.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox13.Location = New System.Drawing.Point(144, 112)
        Me.TextBox13.MaxLength = 5
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(72, 20)
        Me.TextBox13.TabIndex = 144
        Me.TextBox13.Text = "TEXTBOX13"
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label72.Location = New System.Drawing.Point(-24, 88)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(160, 20)
        Me.Label72.TabIndex = 145
        Me.Label72.Text = "Label72"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label73.Location = New System.Drawing.Point(-24, 112)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(160, 20)
        Me.Label73.TabIndex = 146
        Me.Label73.Text = "Label73"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckBox1
        '
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox1.Location = New System.Drawing.Point(144, 313)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(72, 20)
        Me.CheckBox1.TabIndex = 8
        Me.CheckBox1.Text = "Si"
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.Transparent
        Me.Label75.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label75.Location = New System.Drawing.Point(232, 176)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(424, 20)
        Me.Label75.TabIndex = 142
        Me.Label75.Text = "Label75"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label74.Location = New System.Drawing.Point(160, 176)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(456, 20)
        Me.Label74.TabIndex = 123
        Me.Label74.Text = "Label74"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBox2
        '
        Me.CheckBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox2.Location = New System.Drawing.Point(632, 200)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(104, 24)
        Me.CheckBox2.TabIndex = 157
        Me.CheckBox2.Text = "CheckBox2"
        Me.CheckBox2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox2.UseVisualStyleBackColor = False
        '
        'FlatComboBox1
        '
        Me.FlatComboBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlatComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FlatComboBox1.Location = New System.Drawing.Point(544, 144)
        Me.FlatComboBox1.Name = "FlatComboBox1"
        Me.FlatComboBox1.Size = New System.Drawing.Size(192, 21)
        Me.FlatComboBox1.TabIndex = 158
        '
        'cmdListaPrecio
        '
        Me.cmdListaPrecio.BackColor = System.Drawing.Color.Transparent
        Me.cmdListaPrecio.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdListaPrecio.Location = New System.Drawing.Point(549, 200)
        Me.cmdListaPrecio.Name = "cmdListaPrecio"
        Me.cmdListaPrecio.Size = New System.Drawing.Size(104, 24)
        Me.cmdListaPrecio.TabIndex = 159
        Me.cmdListaPrecio.Text = "Lista Precio"
        Me.cmdListaPrecio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdListaPrecio.UseVisualStyleBackColor = False
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.dglistaprecio)
        Me.Panel5.Location = New System.Drawing.Point(16, 232)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(720, 344)
        Me.Panel5.TabIndex = 160
        '
        'dglistaprecio
        '
        Me.dglistaprecio.AlternatingBackColor = System.Drawing.Color.Honeydew
        Me.dglistaprecio.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dglistaprecio.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dglistaprecio.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.dglistaprecio.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dglistaprecio.CaptionBackColor = System.Drawing.Color.DarkSeaGreen
        Me.dglistaprecio.CaptionForeColor = System.Drawing.Color.Black
        Me.dglistaprecio.CaptionText = "Precios"
        Me.dglistaprecio.DataMember = ""
        Me.dglistaprecio.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dglistaprecio.LinkColor = System.Drawing.Color.Teal
        Me.dglistaprecio.Location = New System.Drawing.Point(8, 16)
        Me.dglistaprecio.Name = "dglistaprecio"
        Me.dglistaprecio.Size = New System.Drawing.Size(696, 312)
        Me.dglistaprecio.TabIndex = 0
        '
        'TextBox15
        '
        Me.TextBox15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox15.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox15.Location = New System.Drawing.Point(160, 88)
        Me.TextBox15.MaxLength = 200
        Me.TextBox15.Multiline = True
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(368, 56)
        Me.TextBox15.TabIndex = 161
        Me.TextBox15.Text = "TEXTBOX15"
        '
        'Label82
        '
        Me.Label82.BackColor = System.Drawing.Color.Transparent
        Me.Label82.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label82.Location = New System.Drawing.Point(-8, 96)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(160, 20)
        Me.Label82.TabIndex = 162
        Me.Label82.Text = "Label82"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Producto
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(752, 598)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel0)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label82)
        Me.Controls.Add(Me.cmdListaPrecio)
        Me.Controls.Add(Me.FlatComboBox1)
        Me.Controls.Add(Me.cmdCostos)
        Me.Controls.Add(Me.cmdStock)
        Me.Controls.Add(Me.cmdContables)
        Me.Controls.Add(Me.cmdGenerales)
        Me.Controls.Add(Me.cmdVistaPrevia)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.cmdModificar)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.cmdBuscar)
        Me.Controls.Add(Me.cmdUltimo)
        Me.Controls.Add(Me.cmdSiguiente)
        Me.Controls.Add(Me.cmdAnterior)
        Me.Controls.Add(Me.cmdPrimero)
        Me.Controls.Add(Me.Label74)
        Me.Controls.Add(Me.CheckBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Producto"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Productos"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel0.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        CType(Me.dglistaprecio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
