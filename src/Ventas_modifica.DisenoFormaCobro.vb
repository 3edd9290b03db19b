Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing.Text

Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

#Region " CODIGO GENERADO POR EL DISEÑADOR DE WINDOWS FORM "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3() 'PARTE QUE GENERABA EL ERROR -VARIABLES 65536 Locales en el CLR
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ventas_modifica))
        'Label39
        Me.Label39.Text = "Cajero"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label38
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(8, 16)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(112, 23)
        Me.Label38.TabIndex = 461
        Me.Label38.Text = "Caja"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TABCONTROL
        '
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.HotTrack = True
        Me.TabControl1.Location = New System.Drawing.Point(7, 72)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(761, 208)
        Me.TabControl1.TabIndex = 6
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TxtMoneda28)
        Me.TabPage2.Controls.Add(Me.dgFormaCobro)
        Me.TabPage2.Controls.Add(Me.Label42)
        Me.TabPage2.Controls.Add(Me.TxtMoneda29)
        Me.TabPage2.Controls.Add(Me.TxtMoneda30)
        Me.TabPage2.Controls.Add(Me.Label43)
        Me.TabPage2.Controls.Add(Me.Label44)
        Me.TabPage2.Controls.Add(Me.Label45)
        Me.TabPage2.Controls.Add(Me.cmdAceptaFormaCobro)
        Me.TabPage2.Controls.Add(Me.cmdEliminaFormaCobro)
        Me.TabPage2.Controls.Add(Me.Label46)
        Me.TabPage2.Controls.Add(Me.TextBox23)
        Me.TabPage2.Controls.Add(Me.TextBox24)
        Me.TabPage2.Controls.Add(Me.Label47)
        Me.TabPage2.Controls.Add(Me.Label48)
        Me.TabPage2.Controls.Add(Me.tabIndex3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(753, 182)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Formas de Cobro"
        Me.TabPage2.Visible = False
        '
        'TxtMoneda28
        '
        Me.TxtMoneda28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda28.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtMoneda28.Location = New System.Drawing.Point(480, 133)
        Me.TxtMoneda28.MaxLength = 9
        Me.TxtMoneda28.Name = "TxtMoneda28"
        Me.TxtMoneda28.Size = New System.Drawing.Size(192, 26)
        Me.TxtMoneda28.TabIndex = 9
        Me.TxtMoneda28.Text = "TxtMoneda28"
        Me.TxtMoneda28.TxtMonedaBase = "0"
        Me.TxtMoneda28.TxtMonedaDecimales = Nothing
        '
        'dgFormaCobro
        '
        Me.dgFormaCobro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgFormaCobro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgFormaCobro.DataMember = ""
        Me.dgFormaCobro.FlatMode = True
        Me.dgFormaCobro.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgFormaCobro.Location = New System.Drawing.Point(17, 16)
        Me.dgFormaCobro.Name = "dgFormaCobro"
        Me.dgFormaCobro.Size = New System.Drawing.Size(344, 148)
        Me.dgFormaCobro.TabIndex = 82
        Me.dgFormaCobro.TabStop = False
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(368, 136)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(104, 20)
        Me.Label42.TabIndex = 133
        Me.Label42.Text = "Label42"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda29
        '
        Me.TxtMoneda29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda29.Location = New System.Drawing.Point(480, 109)
        Me.TxtMoneda29.MaxLength = 9
        Me.TxtMoneda29.Name = "TxtMoneda29"
        Me.TxtMoneda29.ReadOnly = True
        Me.TxtMoneda29.Size = New System.Drawing.Size(112, 20)
        Me.TxtMoneda29.TabIndex = 8
        Me.TxtMoneda29.Text = "TxtMoneda29"
        Me.TxtMoneda29.TxtMonedaBase = "0"
        Me.TxtMoneda29.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda30
        '
        Me.TxtMoneda30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda30.Location = New System.Drawing.Point(480, 85)
        Me.TxtMoneda30.MaxLength = 9
        Me.TxtMoneda30.Name = "TxtMoneda30"
        Me.TxtMoneda30.ReadOnly = True
        Me.TxtMoneda30.Size = New System.Drawing.Size(112, 20)
        Me.TxtMoneda30.TabIndex = 7
        Me.TxtMoneda30.Text = "TxtMoneda30"
        Me.TxtMoneda30.TxtMonedaBase = "0"
        Me.TxtMoneda30.TxtMonedaDecimales = Nothing
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label43.Location = New System.Drawing.Point(368, 109)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(104, 20)
        Me.Label43.TabIndex = 130
        Me.Label43.Text = "Label43"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(368, 85)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(104, 20)
        Me.Label44.TabIndex = 129
        Me.Label44.Text = "Label44"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(616, 61)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(128, 20)
        Me.Label45.TabIndex = 128
        Me.Label45.Text = "Label45"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdAceptaFormaCobro
        '
        Me.cmdAceptaFormaCobro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAceptaFormaCobro.BackColor = System.Drawing.Color.Transparent
        Me.cmdAceptaFormaCobro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAceptaFormaCobro.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAceptaFormaCobro.Location = New System.Drawing.Point(680, 116)
        Me.cmdAceptaFormaCobro.Name = "cmdAceptaFormaCobro"
        Me.cmdAceptaFormaCobro.Size = New System.Drawing.Size(64, 23)
        Me.cmdAceptaFormaCobro.TabIndex = 10
        Me.cmdAceptaFormaCobro.Text = "&Aceptar"
        Me.cmdAceptaFormaCobro.UseVisualStyleBackColor = False
        '
        'cmdEliminaFormaCobro
        '
        Me.cmdEliminaFormaCobro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminaFormaCobro.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminaFormaCobro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminaFormaCobro.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEliminaFormaCobro.Location = New System.Drawing.Point(680, 141)
        Me.cmdEliminaFormaCobro.Name = "cmdEliminaFormaCobro"
        Me.cmdEliminaFormaCobro.Size = New System.Drawing.Size(64, 23)
        Me.cmdEliminaFormaCobro.TabIndex = 11
        Me.cmdEliminaFormaCobro.Text = "&Eliminar"
        Me.cmdEliminaFormaCobro.UseVisualStyleBackColor = False
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(368, 61)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(104, 20)
        Me.Label46.TabIndex = 123
        Me.Label46.Text = "Label46"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox23
        '
        Me.TextBox23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox23.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox23.Location = New System.Drawing.Point(480, 16)
        Me.TextBox23.MaxLength = 5
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(112, 20)
        Me.TextBox23.TabIndex = 5
        Me.TextBox23.Text = "TEXTBOX23"
        '
        'TextBox24
        '
        Me.TextBox24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox24.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox24.Location = New System.Drawing.Point(480, 61)
        Me.TextBox24.MaxLength = 5
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(112, 20)
        Me.TextBox24.TabIndex = 6
        Me.TextBox24.Text = "TEXTBOX24"
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(368, 16)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(104, 20)
        Me.Label47.TabIndex = 120
        Me.Label47.Text = "Label47"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(368, 36)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(368, 20)
        Me.Label48.TabIndex = 122
        Me.Label48.Text = "Label48"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabIndex3
        '
        Me.tabIndex3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabIndex3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tabIndex3.Location = New System.Drawing.Point(32, 128)
        Me.tabIndex3.MaxLength = 5
        Me.tabIndex3.Name = "tabIndex3"
        Me.tabIndex3.Size = New System.Drawing.Size(94, 20)
        Me.tabIndex3.TabIndex = 12
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.dgCheque)
        Me.TabPage3.Controls.Add(Me.TextBox26)
        Me.TabPage3.Controls.Add(Me.TextBox27)
        Me.TabPage3.Controls.Add(Me.TextBox28)
        Me.TabPage3.Controls.Add(Me.Label49)
        Me.TabPage3.Controls.Add(Me.Label50)
        Me.TabPage3.Controls.Add(Me.Label51)
        Me.TabPage3.Controls.Add(Me.TextBox29)
        Me.TabPage3.Controls.Add(Me.Label52)
        Me.TabPage3.Controls.Add(Me.Label53)
        Me.TabPage3.Controls.Add(Me.TextBox30)
        Me.TabPage3.Controls.Add(Me.Label54)
        Me.TabPage3.Controls.Add(Me.Label55)
        Me.TabPage3.Controls.Add(Me.tabIndex4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(753, 182)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Cheques"
        Me.TabPage3.Visible = False
        '
        'dgCheque
        '
        Me.dgCheque.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgCheque.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgCheque.DataMember = ""
        Me.dgCheque.FlatMode = True
        Me.dgCheque.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgCheque.Location = New System.Drawing.Point(17, 16)
        Me.dgCheque.Name = "dgCheque"
        Me.dgCheque.Size = New System.Drawing.Size(344, 148)
        Me.dgCheque.TabIndex = 83
        Me.dgCheque.TabStop = False
        '
        'TextBox26
        '
        Me.TextBox26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox26.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox26.Location = New System.Drawing.Point(480, 120)
        Me.TextBox26.MaxLength = 60
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(256, 20)
        Me.TextBox26.TabIndex = 16
        Me.TextBox26.Text = "TEXTBOX26"
        '
        'TextBox27
        '
        Me.TextBox27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox27.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox27.Location = New System.Drawing.Point(480, 72)
        Me.TextBox27.MaxLength = 30
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(256, 20)
        Me.TextBox27.TabIndex = 14
        Me.TextBox27.Text = "TEXTBOX27"
        '
        'TextBox28
        '
        Me.TextBox28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox28.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox28.Location = New System.Drawing.Point(480, 144)
        Me.TextBox28.MaxLength = 10
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(112, 20)
        Me.TextBox28.TabIndex = 17
        Me.TextBox28.Text = "TEXTBOX28"
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(368, 144)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(104, 20)
        Me.Label49.TabIndex = 141
        Me.Label49.Text = "Label49"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(368, 120)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(104, 20)
        Me.Label50.TabIndex = 140
        Me.Label50.Text = "Label50"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(600, 96)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(136, 20)
        Me.Label51.TabIndex = 138
        Me.Label51.Text = "Label51"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox29
        '
        Me.TextBox29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox29.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox29.Location = New System.Drawing.Point(480, 96)
        Me.TextBox29.MaxLength = 5
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(112, 20)
        Me.TextBox29.TabIndex = 15
        Me.TextBox29.Text = "TEXTBOX29"
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(368, 96)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(104, 20)
        Me.Label52.TabIndex = 136
        Me.Label52.Text = "Label52"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(368, 72)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(104, 20)
        Me.Label53.TabIndex = 133
        Me.Label53.Text = "Label53"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox30
        '
        Me.TextBox30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox30.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox30.Location = New System.Drawing.Point(480, 16)
        Me.TextBox30.MaxLength = 5
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(112, 20)
        Me.TextBox30.TabIndex = 13
        Me.TextBox30.Text = "TEXTBOX30"
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(368, 16)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(104, 20)
        Me.Label54.TabIndex = 130
        Me.Label54.Text = "Label54"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(368, 41)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(368, 20)
        Me.Label55.TabIndex = 132
        Me.Label55.Text = "Label55"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabIndex4
        '
        Me.tabIndex4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabIndex4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tabIndex4.Location = New System.Drawing.Point(32, 128)
        Me.tabIndex4.MaxLength = 5
        Me.tabIndex4.Name = "tabIndex4"
        Me.tabIndex4.Size = New System.Drawing.Size(94, 20)
        Me.tabIndex4.TabIndex = 18
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.dgTarjeta)
        Me.TabPage4.Controls.Add(Me.Label56)
        Me.TabPage4.Controls.Add(Me.TextBox31)
        Me.TabPage4.Controls.Add(Me.Label57)
        Me.TabPage4.Controls.Add(Me.TextBox32)
        Me.TabPage4.Controls.Add(Me.Label58)
        Me.TabPage4.Controls.Add(Me.tabIndex5)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(753, 182)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Tarjetas"
        Me.TabPage4.Visible = False
        '
        'dgTarjeta
        '
        Me.dgTarjeta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgTarjeta.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgTarjeta.DataMember = ""
        Me.dgTarjeta.FlatMode = True
        Me.dgTarjeta.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgTarjeta.Location = New System.Drawing.Point(17, 16)
        Me.dgTarjeta.Name = "dgTarjeta"
        Me.dgTarjeta.Size = New System.Drawing.Size(344, 148)
        Me.dgTarjeta.TabIndex = 84
        Me.dgTarjeta.TabStop = False
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(368, 44)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(368, 20)
        Me.Label56.TabIndex = 138
        Me.Label56.Text = "Label56"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox31
        '
        Me.TextBox31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox31.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox31.Location = New System.Drawing.Point(480, 72)
        Me.TextBox31.MaxLength = 30
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(256, 20)
        Me.TextBox31.TabIndex = 20
        Me.TextBox31.Text = "TEXTBOX31"
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(368, 72)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(104, 20)
        Me.Label57.TabIndex = 137
        Me.Label57.Text = "Label57"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox32
        '
        Me.TextBox32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox32.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox32.Location = New System.Drawing.Point(480, 16)
        Me.TextBox32.MaxLength = 5
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(112, 20)
        Me.TextBox32.TabIndex = 19
        Me.TextBox32.Text = "TEXTBOX32"
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(368, 16)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(104, 20)
        Me.Label58.TabIndex = 133
        Me.Label58.Text = "Label58"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tabIndex5
        '
        Me.tabIndex5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabIndex5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tabIndex5.Location = New System.Drawing.Point(32, 128)
        Me.tabIndex5.MaxLength = 5
        Me.tabIndex5.Name = "tabIndex5"
        Me.tabIndex5.Size = New System.Drawing.Size(94, 20)
        Me.tabIndex5.TabIndex = 21
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.dgNotaCredito)
        Me.TabPage5.Controls.Add(Me.tabIndex6)
        Me.TabPage5.Controls.Add(Me.TextBox33)
        Me.TabPage5.Controls.Add(Me.Label59)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(753, 182)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Notas de Credito"
        Me.TabPage5.Visible = False
        '
        'dgNotaCredito
        '
        Me.dgNotaCredito.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgNotaCredito.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgNotaCredito.DataMember = ""
        Me.dgNotaCredito.FlatMode = True
        Me.dgNotaCredito.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgNotaCredito.Location = New System.Drawing.Point(17, 16)
        Me.dgNotaCredito.Name = "dgNotaCredito"
        Me.dgNotaCredito.Size = New System.Drawing.Size(344, 148)
        Me.dgNotaCredito.TabIndex = 83
        Me.dgNotaCredito.TabStop = False
        '
        'tabIndex6
        '
        Me.tabIndex6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabIndex6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tabIndex6.Location = New System.Drawing.Point(32, 128)
        Me.tabIndex6.MaxLength = 5
        Me.tabIndex6.Name = "tabIndex6"
        Me.tabIndex6.Size = New System.Drawing.Size(94, 20)
        Me.tabIndex6.TabIndex = 21
        '
        'TextBox33
        '
        Me.TextBox33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox33.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox33.Location = New System.Drawing.Point(480, 16)
        Me.TextBox33.MaxLength = 5
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(112, 20)
        Me.TextBox33.TabIndex = 19
        Me.TextBox33.Text = "TEXTBOX33"
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label59.Location = New System.Drawing.Point(368, 16)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(104, 20)
        Me.Label59.TabIndex = 141
        Me.Label59.Text = "Label59"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel7
        '
        Me.Panel7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel7.BackColor = System.Drawing.Color.Transparent
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.Label75)
        Me.Panel7.Controls.Add(Me.Label76)
        Me.Panel7.Controls.Add(Me.cmdAceptarTpy)
        Me.Panel7.Controls.Add(Me.dgRangoTpy)
        Me.Panel7.Location = New System.Drawing.Point(19, 131)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(232, 519)
        Me.Panel7.TabIndex = 546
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
        Me.cmdAceptarTpy.Location = New System.Drawing.Point(56, 487)
        Me.cmdAceptarTpy.Name = "cmdAceptarTpy"
        Me.cmdAceptarTpy.Size = New System.Drawing.Size(104, 23)
        Me.cmdAceptarTpy.TabIndex = 17
        Me.cmdAceptarTpy.Text = "Aceptar"
        Me.cmdAceptarTpy.UseVisualStyleBackColor = False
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
        Me.dgRangoTpy.Location = New System.Drawing.Point(8, 0)
        Me.dgRangoTpy.Name = "dgRangoTpy"
        Me.dgRangoTpy.RowHeadersVisible = False
        Me.dgRangoTpy.Size = New System.Drawing.Size(216, 439)
        Me.dgRangoTpy.TabIndex = 7
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(498, 120)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(100, 20)
        Me.Fecha1.TabIndex = 7
        Me.Fecha1.TabStop = False
        Me.Fecha1.Text = "Fecha1"
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(302, 120)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(152, 23)
        Me.Label61.TabIndex = 496
        Me.Label61.Text = "Label61"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda31
        '
        Me.TxtMoneda31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda31.Location = New System.Drawing.Point(487, 356)
        Me.TxtMoneda31.Name = "TxtMoneda31"
        Me.TxtMoneda31.Size = New System.Drawing.Size(224, 20)
        Me.TxtMoneda31.TabIndex = 537
        Me.TxtMoneda31.TabStop = False
        Me.TxtMoneda31.Text = "TxtMoneda31 - COSTOPP MAESTRO"
        Me.TxtMoneda31.TxtMonedaBase = "0"
        Me.TxtMoneda31.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda32
        '
        Me.TxtMoneda32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda32.Location = New System.Drawing.Point(487, 372)
        Me.TxtMoneda32.Name = "TxtMoneda32"
        Me.TxtMoneda32.Size = New System.Drawing.Size(224, 20)
        Me.TxtMoneda32.TabIndex = 538
        Me.TxtMoneda32.TabStop = False
        Me.TxtMoneda32.Text = "TxtMoneda32 - PRECIOVENTALISTA"
        Me.TxtMoneda32.TxtMonedaBase = "0"
        Me.TxtMoneda32.TxtMonedaDecimales = Nothing
        '
        'CodigoLinea
        '
        Me.CodigoLinea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CodigoLinea.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CodigoLinea.Location = New System.Drawing.Point(16, 272)
        Me.CodigoLinea.MaxLength = 5
        Me.CodigoLinea.Name = "CodigoLinea"
        Me.CodigoLinea.Size = New System.Drawing.Size(225, 20)
        Me.CodigoLinea.TabIndex = 536
        Me.CodigoLinea.TabStop = False
        Me.CodigoLinea.Text = "CODIGOLINEA"
        '
        'TextBox14
        '
        Me.TextBox14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox14.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox14.Location = New System.Drawing.Point(16, 304)
        Me.TextBox14.MaxLength = 25
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(176, 20)
        Me.TextBox14.TabIndex = 539
        Me.TextBox14.TabStop = False
        Me.TextBox14.Text = "TEXTBOX14 - CODPRIORIDAD"
        '
        'TextBox15
        '
        Me.TextBox15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox15.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox15.Location = New System.Drawing.Point(488, 392)
        Me.TextBox15.MaxLength = 25
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(224, 20)
        Me.TextBox15.TabIndex = 540
        Me.TextBox15.TabStop = False
        Me.TextBox15.Text = "TEXTBOX15 - MONEDA1"
        '
        'TextBox16
        '
        Me.TextBox16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox16.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox16.Location = New System.Drawing.Point(264, 355)
        Me.TextBox16.MaxLength = 25
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(224, 20)
        Me.TextBox16.TabIndex = 541
        Me.TextBox16.TabStop = False
        Me.TextBox16.Text = "TEXTBOX16 - MONEDA2"
        '
        'Panel4
        '
        Me.Panel4.Anchor = System.Windows.Forms.AnchorStyles.None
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
        Me.Panel4.Location = New System.Drawing.Point(264, 170)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(424, 455)
        Me.Panel4.TabIndex = 542
        Me.Panel4.Visible = False
        '
        'pbEliminarTarjetas
        '
        Me.pbEliminarTarjetas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbEliminarTarjetas.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarTarjetas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarTarjetas.Image = CType(resources.GetObject("pbEliminarTarjetas.Image"), System.Drawing.Image)
        Me.pbEliminarTarjetas.Location = New System.Drawing.Point(392, 87)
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
        Me.Label62.Size = New System.Drawing.Size(408, 23)
        Me.Label62.TabIndex = 425
        Me.Label62.Text = "Generación de Codigos de Tarjetas"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCancelarTarjeta
        '
        Me.cmdCancelarTarjeta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelarTarjeta.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelarTarjeta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelarTarjeta.Location = New System.Drawing.Point(243, 88)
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
        Me.cmdAceptarTarjeta.Location = New System.Drawing.Point(160, 88)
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
        Me.TextBox20.Location = New System.Drawing.Point(112, 56)
        Me.TextBox20.MaxLength = 11
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(272, 20)
        Me.TextBox20.TabIndex = 422
        Me.TextBox20.Text = "Textbox20"
        '
        'TextBox5
        '
        Me.TextBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.Location = New System.Drawing.Point(112, 32)
        Me.TextBox5.MaxLength = 11
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(272, 20)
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
        Me.dgtarjetas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgtarjetas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgtarjetas.CaptionText = "Rango de TPY"
        Me.dgtarjetas.DataMember = ""
        Me.dgtarjetas.FlatMode = True
        Me.dgtarjetas.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgtarjetas.Location = New System.Drawing.Point(8, 120)
        Me.dgtarjetas.Name = "dgtarjetas"
        Me.dgtarjetas.RowHeadersVisible = False
        Me.dgtarjetas.Size = New System.Drawing.Size(408, 319)
        Me.dgtarjetas.TabIndex = 6
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.dgTpy)
        Me.Panel5.Location = New System.Drawing.Point(24, 184)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(464, 335)
        Me.Panel5.TabIndex = 543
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
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Location = New System.Drawing.Point(624, 496)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(144, 23)
        Me.Button1.TabIndex = 544
        Me.Button1.TabStop = False
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'Panel6
        '
        Me.Panel6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel6.BackColor = System.Drawing.Color.Transparent
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.cmdMostrarDetalles)
        Me.Panel6.Controls.Add(Me.cmdSalirRango)
        Me.Panel6.Controls.Add(Me.dgRangosGenerados)
        Me.Panel6.Location = New System.Drawing.Point(40, 208)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(559, 351)
        Me.Panel6.TabIndex = 545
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
        Me.cmdSalirRango.Location = New System.Drawing.Point(463, 311)
        Me.cmdSalirRango.Name = "cmdSalirRango"
        Me.cmdSalirRango.Size = New System.Drawing.Size(81, 23)
        Me.cmdSalirRango.TabIndex = 16
        Me.cmdSalirRango.Text = "Aceptar"
        Me.cmdSalirRango.UseVisualStyleBackColor = False
        '
        'dgRangosGenerados
        '
        Me.dgRangosGenerados.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgRangosGenerados.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgRangosGenerados.CaptionText = "Rangos Vendidos"
        Me.dgRangosGenerados.DataMember = ""
        Me.dgRangosGenerados.FlatMode = True
        Me.dgRangosGenerados.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgRangosGenerados.Location = New System.Drawing.Point(12, 8)
        Me.dgRangosGenerados.Name = "dgRangosGenerados"
        Me.dgRangosGenerados.RowHeadersVisible = False
        Me.dgRangosGenerados.Size = New System.Drawing.Size(532, 295)
        Me.dgRangosGenerados.TabIndex = 5
        '
        'cmdMostrarSimcard
        '
        Me.cmdMostrarSimcard.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdMostrarSimcard.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrarSimcard.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrarSimcard.Location = New System.Drawing.Point(270, 613)
        Me.cmdMostrarSimcard.Name = "cmdMostrarSimcard"
        Me.cmdMostrarSimcard.Size = New System.Drawing.Size(134, 23)
        Me.cmdMostrarSimcard.TabIndex = 34
        Me.cmdMostrarSimcard.TabStop = False
        Me.cmdMostrarSimcard.Text = "Ver SIMCARD  (F4)"
        Me.cmdMostrarSimcard.UseVisualStyleBackColor = False
        '
        'CmdMostrarESN
        '
        Me.CmdMostrarESN.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.CmdMostrarESN.BackColor = System.Drawing.Color.Transparent
        Me.CmdMostrarESN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdMostrarESN.Location = New System.Drawing.Point(136, 613)
        Me.CmdMostrarESN.Name = "CmdMostrarESN"
        Me.CmdMostrarESN.Size = New System.Drawing.Size(134, 23)
        Me.CmdMostrarESN.TabIndex = 33
        Me.CmdMostrarESN.TabStop = False
        Me.CmdMostrarESN.Text = "Ver ESN  (F3)"
        Me.CmdMostrarESN.UseVisualStyleBackColor = False
        '
        'cmdMostrarTPY
        '
        Me.cmdMostrarTPY.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdMostrarTPY.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrarTPY.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrarTPY.Location = New System.Drawing.Point(2, 613)
        Me.cmdMostrarTPY.Name = "cmdMostrarTPY"
        Me.cmdMostrarTPY.Size = New System.Drawing.Size(134, 23)
        Me.cmdMostrarTPY.TabIndex = 32
        Me.cmdMostrarTPY.TabStop = False
        Me.cmdMostrarTPY.Text = "Ver TPY Generado (F2)"
        Me.cmdMostrarTPY.UseVisualStyleBackColor = False
        '
        'Panel8
        '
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
        Me.Panel8.Location = New System.Drawing.Point(94, 170)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(592, 503)
        Me.Panel8.TabIndex = 550
        '
        'pbEliminarDsn
        '
        Me.pbEliminarDsn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbEliminarDsn.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarDsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarDsn.Image = CType(resources.GetObject("pbEliminarDsn.Image"), System.Drawing.Image)
        Me.pbEliminarDsn.Location = New System.Drawing.Point(560, 72)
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
        Me.pbAgregarDsn.Location = New System.Drawing.Point(560, 48)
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
        Me.Label65.Size = New System.Drawing.Size(592, 23)
        Me.Label65.TabIndex = 432
        Me.Label65.Text = "Carga de ESN"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button5
        '
        Me.Button5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button5.BackColor = System.Drawing.Color.Transparent
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button5.Location = New System.Drawing.Point(316, 471)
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
        Me.Button4.Location = New System.Drawing.Point(204, 471)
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
    End Sub

#End Region

End Class
