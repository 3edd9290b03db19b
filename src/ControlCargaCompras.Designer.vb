<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlCargaCompras
	Inherits System.Windows.Forms.Form

	'Form reemplaza a Dispose para limpiar la lista de componentes.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton

	'Requerido por el Diseñador de Windows Forms
	Private components As System.ComponentModel.IContainer

	Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
	Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
	Friend WithEvents CheckBox2 As vbWindowsUI.FlatCheckBox
	Friend WithEvents Fecha2 As Fecha.Fecha
	Friend WithEvents Fecha1 As Fecha.Fecha
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
	Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
	Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label38 As System.Windows.Forms.Label
	Friend WithEvents Label39 As System.Windows.Forms.Label
	Friend WithEvents cmdMostrar As System.Windows.Forms.Button
	Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Label30 As System.Windows.Forms.Label
	Friend WithEvents Label31 As System.Windows.Forms.Label
	Friend WithEvents Label32 As System.Windows.Forms.Label
	Friend WithEvents Label34 As System.Windows.Forms.Label
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents Label19 As System.Windows.Forms.Label
	Friend WithEvents Label20 As System.Windows.Forms.Label
	Friend WithEvents Label22 As System.Windows.Forms.Label
	Friend WithEvents Tool As System.Windows.Forms.ToolTip
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
	Friend WithEvents FlatCheckBox2 As vbWindowsUI.FlatCheckBox

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
		Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
		Me.CheckBox2 = New vbWindowsUI.FlatCheckBox()
		Me.Fecha2 = New Fecha.Fecha()
		Me.Fecha1 = New Fecha.Fecha()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.Label17 = New System.Windows.Forms.Label()
		Me.TextBox7 = New System.Windows.Forms.TextBox()
		Me.TextBox8 = New System.Windows.Forms.TextBox()
		Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TextBox19 = New System.Windows.Forms.TextBox()
		Me.TextBox1 = New System.Windows.Forms.TextBox()
		Me.TextBox4 = New System.Windows.Forms.TextBox()
		Me.TextBox2 = New System.Windows.Forms.TextBox()
		Me.TextBox10 = New System.Windows.Forms.TextBox()
		Me.TextBox9 = New System.Windows.Forms.TextBox()
		Me.TextBox3 = New System.Windows.Forms.TextBox()
		Me.TextBox6 = New System.Windows.Forms.TextBox()
		Me.TextBox5 = New System.Windows.Forms.TextBox()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label38 = New System.Windows.Forms.Label()
		Me.Label39 = New System.Windows.Forms.Label()
		Me.cmdMostrar = New System.Windows.Forms.Button()
		Me.cmdLimpiar = New System.Windows.Forms.Button()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.Label30 = New System.Windows.Forms.Label()
		Me.Label31 = New System.Windows.Forms.Label()
		Me.Label32 = New System.Windows.Forms.Label()
		Me.Label34 = New System.Windows.Forms.Label()
		Me.Label18 = New System.Windows.Forms.Label()
		Me.Label19 = New System.Windows.Forms.Label()
		Me.Label20 = New System.Windows.Forms.Label()
		Me.Label22 = New System.Windows.Forms.Label()
		Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
		Me.Label15 = New System.Windows.Forms.Label()
		Me.Label16 = New System.Windows.Forms.Label()
		Me.FlatCheckBox1 = New vbWindowsUI.FlatCheckBox()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.RadioButton4 = New System.Windows.Forms.RadioButton()
		Me.RadioButton3 = New System.Windows.Forms.RadioButton()
		Me.FlatCheckBox2 = New vbWindowsUI.FlatCheckBox()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.RadioButton5 = New System.Windows.Forms.RadioButton()
		Me.RadioButton1 = New System.Windows.Forms.RadioButton()
		Me.RadioButton2 = New System.Windows.Forms.RadioButton()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		Me.RadioButton6 = New System.Windows.Forms.RadioButton()
		Me.RadioButton7 = New System.Windows.Forms.RadioButton()
		Me.RadioButton8 = New System.Windows.Forms.RadioButton()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		Me.SuspendLayout()
		'
		'TopLeftColor
		'
		Me.TopLeftColor.Color = System.Drawing.Color.Moccasin
		Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
		Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
		Me.TopLeftColor.Name = "TopLeftColor"
		Me.TopLeftColor.Size = New System.Drawing.Size(12, 13)
		Me.TopLeftColor.TabIndex = 5
		Me.TopLeftColor.Text = "ColorPicker1"
		Me.TopLeftColor.TextDisplayed = False
		'
		'BottomRightColor
		'
		Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BottomRightColor.Color = System.Drawing.Color.LightCoral
		Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.BottomRightColor.Location = New System.Drawing.Point(733, 395)
		Me.BottomRightColor.Name = "BottomRightColor"
		Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
		Me.BottomRightColor.TabIndex = 4
		Me.BottomRightColor.Text = "ColorPicker1"
		Me.BottomRightColor.TextDisplayed = False
		'
		'CheckBox2
		'
		Me.CheckBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
		Me.CheckBox2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.CheckBox2.Location = New System.Drawing.Point(584, 136)
		Me.CheckBox2.Name = "CheckBox2"
		Me.CheckBox2.Size = New System.Drawing.Size(144, 16)
		Me.CheckBox2.TabIndex = 89
		Me.CheckBox2.Text = "CheckBox2"
		Me.CheckBox2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.CheckBox2.UseVisualStyleBackColor = False
		'
		'Fecha2
		'
		Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.Fecha2.Location = New System.Drawing.Point(168, 280)
		Me.Fecha2.MaxLength = 10
		Me.Fecha2.Name = "Fecha2"
		Me.Fecha2.Size = New System.Drawing.Size(100, 20)
		Me.Fecha2.TabIndex = 17
		Me.Fecha2.Text = "Fecha2"
		'
		'Fecha1
		'
		Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.Fecha1.Location = New System.Drawing.Point(168, 256)
		Me.Fecha1.MaxLength = 10
		Me.Fecha1.Name = "Fecha1"
		Me.Fecha1.Size = New System.Drawing.Size(100, 20)
		Me.Fecha1.TabIndex = 16
		Me.Fecha1.Text = "Fecha1"
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.Color.Transparent
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label14.Location = New System.Drawing.Point(0, 184)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(160, 20)
		Me.Label14.TabIndex = 69
		Me.Label14.Text = "Label14"
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.Color.Transparent
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label17.Location = New System.Drawing.Point(0, 160)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(160, 20)
		Me.Label17.TabIndex = 68
		Me.Label17.Text = "Label17"
		Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TextBox7
		'
		Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox7.Location = New System.Drawing.Point(168, 160)
		Me.TextBox7.MaxLength = 20
		Me.TextBox7.Name = "TextBox7"
		Me.TextBox7.Size = New System.Drawing.Size(168, 20)
		Me.TextBox7.TabIndex = 12
		Me.TextBox7.Text = "TEXTBOX7"
		'
		'TextBox8
		'
		Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox8.Location = New System.Drawing.Point(168, 184)
		Me.TextBox8.MaxLength = 20
		Me.TextBox8.Name = "TextBox8"
		Me.TextBox8.Size = New System.Drawing.Size(168, 20)
		Me.TextBox8.TabIndex = 13
		Me.TextBox8.Text = "TEXTBOX8"
		'
		'TxtMoneda1
		'
		Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda1.Location = New System.Drawing.Point(168, 328)
		Me.TxtMoneda1.MaxLength = 10
		Me.TxtMoneda1.Name = "TxtMoneda1"
		Me.TxtMoneda1.Size = New System.Drawing.Size(100, 20)
		Me.TxtMoneda1.TabIndex = 19
		Me.TxtMoneda1.Text = "TxtMoneda1"
		Me.TxtMoneda1.TxtMonedaBase = "0"
		Me.TxtMoneda1.TxtMonedaDecimales = Nothing
		'
		'TextBox19
		'
		Me.TextBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox19.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox19.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox19.Location = New System.Drawing.Point(168, 304)
		Me.TextBox19.MaxLength = 5
		Me.TextBox19.Name = "TextBox19"
		Me.TextBox19.Size = New System.Drawing.Size(70, 20)
		Me.TextBox19.TabIndex = 18
		Me.TextBox19.Text = "TEXTBOX19"
		'
		'TextBox1
		'
		Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox1.Location = New System.Drawing.Point(168, 16)
		Me.TextBox1.MaxLength = 5
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.Size = New System.Drawing.Size(70, 20)
		Me.TextBox1.TabIndex = 6
		Me.TextBox1.Text = "TEXTBOX1"
		'
		'TextBox4
		'
		Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox4.Location = New System.Drawing.Point(168, 88)
		Me.TextBox4.MaxLength = 10
		Me.TextBox4.Name = "TextBox4"
		Me.TextBox4.Size = New System.Drawing.Size(168, 20)
		Me.TextBox4.TabIndex = 9
		Me.TextBox4.Text = "TEXTBOX4"
		'
		'TextBox2
		'
		Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox2.Location = New System.Drawing.Point(168, 40)
		Me.TextBox2.MaxLength = 5
		Me.TextBox2.Name = "TextBox2"
		Me.TextBox2.Size = New System.Drawing.Size(70, 20)
		Me.TextBox2.TabIndex = 7
		Me.TextBox2.Text = "TEXTBOX2"
		'
		'TextBox10
		'
		Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox10.Location = New System.Drawing.Point(168, 232)
		Me.TextBox10.MaxLength = 5
		Me.TextBox10.Name = "TextBox10"
		Me.TextBox10.Size = New System.Drawing.Size(70, 20)
		Me.TextBox10.TabIndex = 15
		Me.TextBox10.Text = "TEXTBOX10"
		'
		'TextBox9
		'
		Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox9.Location = New System.Drawing.Point(168, 208)
		Me.TextBox9.MaxLength = 5
		Me.TextBox9.Name = "TextBox9"
		Me.TextBox9.Size = New System.Drawing.Size(70, 20)
		Me.TextBox9.TabIndex = 14
		Me.TextBox9.Text = "TEXTBOX9"
		'
		'TextBox3
		'
		Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox3.Location = New System.Drawing.Point(168, 64)
		Me.TextBox3.MaxLength = 10
		Me.TextBox3.Name = "TextBox3"
		Me.TextBox3.Size = New System.Drawing.Size(168, 20)
		Me.TextBox3.TabIndex = 8
		Me.TextBox3.Text = "TEXTBOX3"
		'
		'TextBox6
		'
		Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox6.Location = New System.Drawing.Point(168, 136)
		Me.TextBox6.MaxLength = 5
		Me.TextBox6.Name = "TextBox6"
		Me.TextBox6.Size = New System.Drawing.Size(70, 20)
		Me.TextBox6.TabIndex = 11
		Me.TextBox6.Text = "TEXTBOX6"
		'
		'TextBox5
		'
		Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox5.Location = New System.Drawing.Point(168, 112)
		Me.TextBox5.MaxLength = 5
		Me.TextBox5.Name = "TextBox5"
		Me.TextBox5.Size = New System.Drawing.Size(70, 20)
		Me.TextBox5.TabIndex = 10
		Me.TextBox5.Text = "TEXTBOX5"
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.Color.Transparent
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label13.Location = New System.Drawing.Point(0, 280)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(160, 20)
		Me.Label13.TabIndex = 75
		Me.Label13.Text = "Label13"
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label11.Location = New System.Drawing.Point(0, 232)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(160, 20)
		Me.Label11.TabIndex = 73
		Me.Label11.Text = "Label11"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label10.Location = New System.Drawing.Point(0, 136)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(160, 20)
		Me.Label10.TabIndex = 71
		Me.Label10.Text = "Label10"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label7.Location = New System.Drawing.Point(0, 88)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(160, 20)
		Me.Label7.TabIndex = 67
		Me.Label7.Text = "Label7"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label4.Location = New System.Drawing.Point(0, 40)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(160, 20)
		Me.Label4.TabIndex = 65
		Me.Label4.Text = "Label4"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label38
		'
		Me.Label38.BackColor = System.Drawing.Color.Transparent
		Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label38.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label38.Location = New System.Drawing.Point(0, 304)
		Me.Label38.Name = "Label38"
		Me.Label38.Size = New System.Drawing.Size(160, 20)
		Me.Label38.TabIndex = 76
		Me.Label38.Text = "Label38"
		Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label39
		'
		Me.Label39.BackColor = System.Drawing.Color.Transparent
		Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label39.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label39.Location = New System.Drawing.Point(0, 328)
		Me.Label39.Name = "Label39"
		Me.Label39.Size = New System.Drawing.Size(160, 20)
		Me.Label39.TabIndex = 77
		Me.Label39.Text = "Label39"
		Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdMostrar
		'
		Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
		Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdMostrar.Location = New System.Drawing.Point(632, 16)
		Me.cmdMostrar.Name = "cmdMostrar"
		Me.cmdMostrar.Size = New System.Drawing.Size(96, 23)
		Me.cmdMostrar.TabIndex = 0
		Me.cmdMostrar.Text = "&Mostrar"
		Me.cmdMostrar.UseVisualStyleBackColor = False
		'
		'cmdLimpiar
		'
		Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
		Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdLimpiar.Location = New System.Drawing.Point(632, 40)
		Me.cmdLimpiar.Name = "cmdLimpiar"
		Me.cmdLimpiar.Size = New System.Drawing.Size(96, 23)
		Me.cmdLimpiar.TabIndex = 1
		Me.cmdLimpiar.Text = "&Limpiar"
		Me.cmdLimpiar.UseVisualStyleBackColor = False
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label5.Location = New System.Drawing.Point(0, 208)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(160, 20)
		Me.Label5.TabIndex = 72
		Me.Label5.Text = "Label5"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label2.Location = New System.Drawing.Point(0, 64)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(160, 20)
		Me.Label2.TabIndex = 66
		Me.Label2.Text = "Label2"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label8.Location = New System.Drawing.Point(0, 256)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(160, 20)
		Me.Label8.TabIndex = 74
		Me.Label8.Text = "Label8"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label3.Location = New System.Drawing.Point(0, 112)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(160, 20)
		Me.Label3.TabIndex = 70
		Me.Label3.Text = "Label3"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label1.Location = New System.Drawing.Point(0, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(160, 20)
		Me.Label1.TabIndex = 64
		Me.Label1.Text = "Label1"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.Transparent
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label12.Location = New System.Drawing.Point(256, 304)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(432, 20)
		Me.Label12.TabIndex = 88
		Me.Label12.Text = "Label12"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label30
		'
		Me.Label30.BackColor = System.Drawing.Color.Transparent
		Me.Label30.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label30.Location = New System.Drawing.Point(256, 40)
		Me.Label30.Name = "Label30"
		Me.Label30.Size = New System.Drawing.Size(432, 20)
		Me.Label30.TabIndex = 79
		Me.Label30.Text = "Label30"
		Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label31
		'
		Me.Label31.BackColor = System.Drawing.Color.Transparent
		Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label31.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label31.Location = New System.Drawing.Point(360, 88)
		Me.Label31.Name = "Label31"
		Me.Label31.Size = New System.Drawing.Size(600, 20)
		Me.Label31.TabIndex = 81
		Me.Label31.Text = "Label31"
		Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label32
		'
		Me.Label32.BackColor = System.Drawing.Color.Transparent
		Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label32.Location = New System.Drawing.Point(256, 136)
		Me.Label32.Name = "Label32"
		Me.Label32.Size = New System.Drawing.Size(432, 20)
		Me.Label32.TabIndex = 85
		Me.Label32.Text = "Label32"
		Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label34
		'
		Me.Label34.BackColor = System.Drawing.Color.Transparent
		Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label34.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label34.Location = New System.Drawing.Point(256, 232)
		Me.Label34.Name = "Label34"
		Me.Label34.Size = New System.Drawing.Size(432, 20)
		Me.Label34.TabIndex = 87
		Me.Label34.Text = "Label34"
		Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.Color.Transparent
		Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label18.Location = New System.Drawing.Point(256, 16)
		Me.Label18.Name = "Label18"
		Me.Label18.Size = New System.Drawing.Size(432, 20)
		Me.Label18.TabIndex = 78
		Me.Label18.Text = "Label18"
		Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label19
		'
		Me.Label19.BackColor = System.Drawing.Color.Transparent
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label19.Location = New System.Drawing.Point(360, 64)
		Me.Label19.Name = "Label19"
		Me.Label19.Size = New System.Drawing.Size(600, 20)
		Me.Label19.TabIndex = 80
		Me.Label19.Text = "Label19"
		Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label20
		'
		Me.Label20.BackColor = System.Drawing.Color.Transparent
		Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label20.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label20.Location = New System.Drawing.Point(256, 112)
		Me.Label20.Name = "Label20"
		Me.Label20.Size = New System.Drawing.Size(432, 20)
		Me.Label20.TabIndex = 84
		Me.Label20.Text = "Label20"
		Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label22
		'
		Me.Label22.BackColor = System.Drawing.Color.Transparent
		Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label22.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label22.Location = New System.Drawing.Point(256, 208)
		Me.Label22.Name = "Label22"
		Me.Label22.Size = New System.Drawing.Size(432, 20)
		Me.Label22.TabIndex = 86
		Me.Label22.Text = "Label22"
		Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.Color.Transparent
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label15.Location = New System.Drawing.Point(360, 184)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(208, 20)
		Me.Label15.TabIndex = 83
		Me.Label15.Text = "Label15"
		Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.Color.Transparent
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label16.Location = New System.Drawing.Point(360, 160)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(208, 20)
		Me.Label16.TabIndex = 82
		Me.Label16.Text = "Label16"
		Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'FlatCheckBox1
		'
		Me.FlatCheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.FlatCheckBox1.BackColor = System.Drawing.Color.Transparent
		Me.FlatCheckBox1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.FlatCheckBox1.Location = New System.Drawing.Point(400, 376)
		Me.FlatCheckBox1.Name = "FlatCheckBox1"
		Me.FlatCheckBox1.Size = New System.Drawing.Size(336, 16)
		Me.FlatCheckBox1.TabIndex = 202
		Me.FlatCheckBox1.Text = "FlatCheckBox1"
		Me.FlatCheckBox1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.FlatCheckBox1.UseVisualStyleBackColor = False
		'
		'GroupBox1
		'
		Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
		Me.GroupBox1.Controls.Add(Me.RadioButton4)
		Me.GroupBox1.Controls.Add(Me.RadioButton3)
		Me.GroupBox1.Location = New System.Drawing.Point(632, 72)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(96, 56)
		Me.GroupBox1.TabIndex = 251
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "GroupBox1"
		'
		'RadioButton4
		'
		Me.RadioButton4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RadioButton4.BackColor = System.Drawing.Color.Transparent
		Me.RadioButton4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.RadioButton4.Location = New System.Drawing.Point(8, 32)
		Me.RadioButton4.Name = "RadioButton4"
		Me.RadioButton4.Size = New System.Drawing.Size(88, 16)
		Me.RadioButton4.TabIndex = 222
		Me.RadioButton4.Text = "RadioButton4"
		Me.RadioButton4.UseVisualStyleBackColor = False
		'
		'RadioButton3
		'
		Me.RadioButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RadioButton3.BackColor = System.Drawing.Color.Transparent
		Me.RadioButton3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.RadioButton3.Location = New System.Drawing.Point(8, 16)
		Me.RadioButton3.Name = "RadioButton3"
		Me.RadioButton3.Size = New System.Drawing.Size(88, 16)
		Me.RadioButton3.TabIndex = 221
		Me.RadioButton3.Text = "RadioButton3"
		Me.RadioButton3.UseVisualStyleBackColor = False
		'
		'FlatCheckBox2
		'
		Me.FlatCheckBox2.BackColor = System.Drawing.Color.Transparent
		Me.FlatCheckBox2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.FlatCheckBox2.Location = New System.Drawing.Point(3, 352)
		Me.FlatCheckBox2.Name = "FlatCheckBox2"
		Me.FlatCheckBox2.Size = New System.Drawing.Size(176, 16)
		Me.FlatCheckBox2.TabIndex = 302
		Me.FlatCheckBox2.Text = "FlatCheckBox2"
		Me.FlatCheckBox2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.FlatCheckBox2.UseVisualStyleBackColor = False
		'
		'GroupBox2
		'
		Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
		Me.GroupBox2.Controls.Add(Me.RadioButton5)
		Me.GroupBox2.Controls.Add(Me.RadioButton1)
		Me.GroupBox2.Controls.Add(Me.RadioButton2)
		Me.GroupBox2.Location = New System.Drawing.Point(612, 173)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(116, 79)
		Me.GroupBox2.TabIndex = 303
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Verificación"
		'
		'RadioButton5
		'
		Me.RadioButton5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RadioButton5.BackColor = System.Drawing.Color.Transparent
		Me.RadioButton5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.RadioButton5.Location = New System.Drawing.Point(9, 51)
		Me.RadioButton5.Name = "RadioButton5"
		Me.RadioButton5.Size = New System.Drawing.Size(97, 16)
		Me.RadioButton5.TabIndex = 223
		Me.RadioButton5.Text = "Todas"
		Me.RadioButton5.UseVisualStyleBackColor = False
		'
		'RadioButton1
		'
		Me.RadioButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
		Me.RadioButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.RadioButton1.Location = New System.Drawing.Point(9, 34)
		Me.RadioButton1.Name = "RadioButton1"
		Me.RadioButton1.Size = New System.Drawing.Size(97, 16)
		Me.RadioButton1.TabIndex = 222
		Me.RadioButton1.Text = "No Verificadas"
		Me.RadioButton1.UseVisualStyleBackColor = False
		'
		'RadioButton2
		'
		Me.RadioButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
		Me.RadioButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.RadioButton2.Location = New System.Drawing.Point(9, 18)
		Me.RadioButton2.Name = "RadioButton2"
		Me.RadioButton2.Size = New System.Drawing.Size(97, 16)
		Me.RadioButton2.TabIndex = 221
		Me.RadioButton2.Text = "Verificadas"
		Me.RadioButton2.UseVisualStyleBackColor = False
		'
		'GroupBox3
		'
		Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
		Me.GroupBox3.Controls.Add(Me.RadioButton6)
		Me.GroupBox3.Controls.Add(Me.RadioButton7)
		Me.GroupBox3.Controls.Add(Me.RadioButton8)
		Me.GroupBox3.Location = New System.Drawing.Point(595, 262)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(133, 86)
		Me.GroupBox3.TabIndex = 305
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = "Productos Internos"
		'
		'RadioButton6
		'
		Me.RadioButton6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RadioButton6.BackColor = System.Drawing.Color.Transparent
		Me.RadioButton6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.RadioButton6.Location = New System.Drawing.Point(9, 52)
		Me.RadioButton6.Name = "RadioButton6"
		Me.RadioButton6.Size = New System.Drawing.Size(97, 16)
		Me.RadioButton6.TabIndex = 223
		Me.RadioButton6.Text = "Todos"
		Me.RadioButton6.UseVisualStyleBackColor = False
		'
		'RadioButton7
		'
		Me.RadioButton7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RadioButton7.BackColor = System.Drawing.Color.Transparent
		Me.RadioButton7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.RadioButton7.Location = New System.Drawing.Point(9, 35)
		Me.RadioButton7.Name = "RadioButton7"
		Me.RadioButton7.Size = New System.Drawing.Size(115, 16)
		Me.RadioButton7.TabIndex = 222
		Me.RadioButton7.Text = "No Incluir Internos"
		Me.RadioButton7.UseVisualStyleBackColor = False
		'
		'RadioButton8
		'
		Me.RadioButton8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RadioButton8.BackColor = System.Drawing.Color.Transparent
		Me.RadioButton8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.RadioButton8.Location = New System.Drawing.Point(9, 19)
		Me.RadioButton8.Name = "RadioButton8"
		Me.RadioButton8.Size = New System.Drawing.Size(97, 16)
		Me.RadioButton8.TabIndex = 221
		Me.RadioButton8.Text = "Solo Internos"
		Me.RadioButton8.UseVisualStyleBackColor = False
		'
		'ControlCargaCompras
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(744, 406)
		Me.Controls.Add(Me.GroupBox3)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.FlatCheckBox2)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.FlatCheckBox1)
		Me.Controls.Add(Me.CheckBox2)
		Me.Controls.Add(Me.Fecha2)
		Me.Controls.Add(Me.Fecha1)
		Me.Controls.Add(Me.TextBox7)
		Me.Controls.Add(Me.TextBox8)
		Me.Controls.Add(Me.TxtMoneda1)
		Me.Controls.Add(Me.TextBox19)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.TextBox4)
		Me.Controls.Add(Me.TextBox2)
		Me.Controls.Add(Me.TextBox10)
		Me.Controls.Add(Me.TextBox9)
		Me.Controls.Add(Me.TextBox3)
		Me.Controls.Add(Me.TextBox6)
		Me.Controls.Add(Me.TextBox5)
		Me.Controls.Add(Me.Label14)
		Me.Controls.Add(Me.Label17)
		Me.Controls.Add(Me.Label13)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label38)
		Me.Controls.Add(Me.Label39)
		Me.Controls.Add(Me.cmdMostrar)
		Me.Controls.Add(Me.cmdLimpiar)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label15)
		Me.Controls.Add(Me.Label16)
		Me.Controls.Add(Me.Label12)
		Me.Controls.Add(Me.Label30)
		Me.Controls.Add(Me.Label32)
		Me.Controls.Add(Me.Label34)
		Me.Controls.Add(Me.Label18)
		Me.Controls.Add(Me.Label19)
		Me.Controls.Add(Me.Label20)
		Me.Controls.Add(Me.Label22)
		Me.Controls.Add(Me.BottomRightColor)
		Me.Controls.Add(Me.TopLeftColor)
		Me.Controls.Add(Me.Label31)
		Me.KeyPreview = True
		Me.Name = "ControlCargaCompras"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Control de Carga de Compras"
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox3.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
End Class
