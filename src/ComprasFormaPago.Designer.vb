Partial Class ComprasFormaPago
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdAceptar = New System.Windows.Forms.Button()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Fecha2 = New Fecha.Fecha()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtMoneda34 = New TxtMoneda.TxtMoneda(Me.components)
        Me.cmdAceptaFormaPago = New System.Windows.Forms.Button()
        Me.cmdEliminaFormaPago = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgFormaPago = New System.Windows.Forms.DataGrid()
        Me.TxtMoneda32 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TxtMoneda35 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda36 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.tabIndex3 = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.dgCheque = New System.Windows.Forms.DataGrid()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.tabIndex4 = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.dgTarjeta = New System.Windows.Forms.DataGrid()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.tabIndex5 = New System.Windows.Forms.TextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.dgNotaCredito = New System.Windows.Forms.DataGrid()
        Me.tabIndex6 = New System.Windows.Forms.TextBox()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.dgRetencion = New System.Windows.Forms.DataGrid()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Fecha4 = New Fecha.Fecha()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgFormaPago, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.dgCheque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.dgTarjeta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.dgNotaCredito, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        CType(Me.dgRetencion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAceptar
        '
        Me.cmdAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAceptar.BackColor = System.Drawing.Color.Transparent
        Me.cmdAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAceptar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAceptar.Location = New System.Drawing.Point(128, 464)
        Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdAceptar.Size = New System.Drawing.Size(703, 23)
        Me.cmdAceptar.TabIndex = 1
        Me.cmdAceptar.Text = "&Aceptar"
        Me.cmdAceptar.UseVisualStyleBackColor = False
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 8
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.ForeColor = System.Drawing.Color.Cyan
        Me.BottomRightColor.Location = New System.Drawing.Point(829, 485)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 7
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(596, 350)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 96)
        Me.WinPopup1.TabIndex = 566
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        Me.WinPopup1.WinPopupMensaje = "Mensaje"
        Me.WinPopup1.WinPopupTitulo = "by contacto@example.com"
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.IndianRed
        Me.Label73.Location = New System.Drawing.Point(418, 88)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(408, 40)
        Me.Label73.TabIndex = 573
        Me.Label73.Text = "Label73"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.Black
        Me.Label74.Location = New System.Drawing.Point(418, 48)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(408, 40)
        Me.Label74.TabIndex = 572
        Me.Label74.Text = "Label74"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.Transparent
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.Black
        Me.Label75.Location = New System.Drawing.Point(418, 8)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(408, 40)
        Me.Label75.TabIndex = 571
        Me.Label75.Text = "Label75"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label76
        '
        Me.Label76.BackColor = System.Drawing.Color.Transparent
        Me.Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.ForeColor = System.Drawing.Color.IndianRed
        Me.Label76.Location = New System.Drawing.Point(16, 88)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(384, 40)
        Me.Label76.TabIndex = 570
        Me.Label76.Text = "Vuelto"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label77
        '
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.Black
        Me.Label77.Location = New System.Drawing.Point(16, 48)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(384, 40)
        Me.Label77.TabIndex = 569
        Me.Label77.Text = "Total Pagado"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label78
        '
        Me.Label78.BackColor = System.Drawing.Color.Transparent
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.Black
        Me.Label78.Location = New System.Drawing.Point(16, 8)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(384, 40)
        Me.Label78.TabIndex = 568
        Me.Label78.Text = "Total Factura"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.HotTrack = True
        Me.TabControl1.Location = New System.Drawing.Point(9, 136)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(822, 324)
        Me.TabControl1.TabIndex = 99
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Fecha2)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.TxtMoneda34)
        Me.TabPage2.Controls.Add(Me.cmdAceptaFormaPago)
        Me.TabPage2.Controls.Add(Me.cmdEliminaFormaPago)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.TextBox2)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.TextBox1)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.dgFormaPago)
        Me.TabPage2.Controls.Add(Me.TxtMoneda32)
        Me.TabPage2.Controls.Add(Me.Label52)
        Me.TabPage2.Controls.Add(Me.TxtMoneda35)
        Me.TabPage2.Controls.Add(Me.TxtMoneda36)
        Me.TabPage2.Controls.Add(Me.Label53)
        Me.TabPage2.Controls.Add(Me.Label56)
        Me.TabPage2.Controls.Add(Me.TextBox5)
        Me.TabPage2.Controls.Add(Me.TextBox24)
        Me.TabPage2.Controls.Add(Me.Label59)
        Me.TabPage2.Controls.Add(Me.tabIndex3)
        Me.TabPage2.Controls.Add(Me.Label55)
        Me.TabPage2.Controls.Add(Me.Label60)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(814, 298)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Formas de Pago"
        '
        'Fecha2
        '
        Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fecha2.ForeColor = System.Drawing.Color.IndianRed
        Me.Fecha2.Location = New System.Drawing.Point(120, 8)
        Me.Fecha2.MaxLength = 10
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(90, 20)
        Me.Fecha2.TabIndex = 0
        Me.Fecha2.Text = "  /  /    "
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 20)
        Me.Label8.TabIndex = 140
        Me.Label8.Text = "Label8"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda34
        '
        Me.TxtMoneda34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda34.Location = New System.Drawing.Point(528, 80)
        Me.TxtMoneda34.MaxLength = 9
        Me.TxtMoneda34.Name = "TxtMoneda34"
        Me.TxtMoneda34.Size = New System.Drawing.Size(112, 20)
        Me.TxtMoneda34.TabIndex = 6
        Me.TxtMoneda34.Text = "TxtMoneda34"
        Me.TxtMoneda34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda34.TxtMonedaBase = "0"
        Me.TxtMoneda34.TxtMonedaDecimales = Nothing
        '
        'cmdAceptaFormaPago
        '
        Me.cmdAceptaFormaPago.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAceptaFormaPago.BackColor = System.Drawing.Color.Transparent
        Me.cmdAceptaFormaPago.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAceptaFormaPago.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAceptaFormaPago.Location = New System.Drawing.Point(709, 8)
        Me.cmdAceptaFormaPago.Name = "cmdAceptaFormaPago"
        Me.cmdAceptaFormaPago.Size = New System.Drawing.Size(96, 23)
        Me.cmdAceptaFormaPago.TabIndex = 8
        Me.cmdAceptaFormaPago.Text = "&Agregar"
        Me.cmdAceptaFormaPago.UseVisualStyleBackColor = False
        '
        'cmdEliminaFormaPago
        '
        Me.cmdEliminaFormaPago.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminaFormaPago.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminaFormaPago.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminaFormaPago.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEliminaFormaPago.Location = New System.Drawing.Point(709, 32)
        Me.cmdEliminaFormaPago.Name = "cmdEliminaFormaPago"
        Me.cmdEliminaFormaPago.Size = New System.Drawing.Size(96, 23)
        Me.cmdEliminaFormaPago.TabIndex = 9
        Me.cmdEliminaFormaPago.Text = "&Eliminar"
        Me.cmdEliminaFormaPago.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(296, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 20)
        Me.Label3.TabIndex = 139
        Me.Label3.Text = "Label3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(408, 56)
        Me.TextBox2.MaxLength = 5
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(112, 20)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Text = "TEXTBOX2"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 20)
        Me.Label1.TabIndex = 136
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Location = New System.Drawing.Point(120, 56)
        Me.TextBox1.MaxLength = 5
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(90, 20)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Text = "TEXTBOX1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(528, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(368, 20)
        Me.Label2.TabIndex = 137
        Me.Label2.Text = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgFormaPago
        '
        Me.dgFormaPago.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgFormaPago.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgFormaPago.CaptionText = "Forma de Pago"
        Me.dgFormaPago.DataMember = ""
        Me.dgFormaPago.FlatMode = True
        Me.dgFormaPago.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgFormaPago.Location = New System.Drawing.Point(8, 136)
        Me.dgFormaPago.Name = "dgFormaPago"
        Me.dgFormaPago.Size = New System.Drawing.Size(797, 152)
        Me.dgFormaPago.TabIndex = 82
        Me.dgFormaPago.TabStop = False
        '
        'TxtMoneda32
        '
        Me.TxtMoneda32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda32.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda32.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtMoneda32.Location = New System.Drawing.Point(120, 104)
        Me.TxtMoneda32.MaxLength = 9
        Me.TxtMoneda32.Name = "TxtMoneda32"
        Me.TxtMoneda32.Size = New System.Drawing.Size(184, 26)
        Me.TxtMoneda32.TabIndex = 7
        Me.TxtMoneda32.Text = "TxtMoneda32"
        Me.TxtMoneda32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda32.TxtMonedaBase = "0"
        Me.TxtMoneda32.TxtMonedaDecimales = Nothing
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(8, 104)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(104, 20)
        Me.Label52.TabIndex = 133
        Me.Label52.Text = "Label52"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda35
        '
        Me.TxtMoneda35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda35.Location = New System.Drawing.Point(552, 136)
        Me.TxtMoneda35.MaxLength = 9
        Me.TxtMoneda35.Name = "TxtMoneda35"
        Me.TxtMoneda35.ReadOnly = True
        Me.TxtMoneda35.Size = New System.Drawing.Size(136, 20)
        Me.TxtMoneda35.TabIndex = 8
        Me.TxtMoneda35.Text = "TxtMoneda35"
        Me.TxtMoneda35.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda35.TxtMonedaBase = "0"
        Me.TxtMoneda35.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda36
        '
        Me.TxtMoneda36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda36.Location = New System.Drawing.Point(408, 80)
        Me.TxtMoneda36.MaxLength = 9
        Me.TxtMoneda36.Name = "TxtMoneda36"
        Me.TxtMoneda36.Size = New System.Drawing.Size(112, 20)
        Me.TxtMoneda36.TabIndex = 5
        Me.TxtMoneda36.Text = "TxtMoneda36"
        Me.TxtMoneda36.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda36.TxtMonedaBase = "0"
        Me.TxtMoneda36.TxtMonedaDecimales = Nothing
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(304, 80)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(96, 20)
        Me.Label53.TabIndex = 129
        Me.Label53.Text = "Label53"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(8, 80)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(104, 20)
        Me.Label56.TabIndex = 123
        Me.Label56.Text = "Label56"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox5.Location = New System.Drawing.Point(120, 32)
        Me.TextBox5.MaxLength = 5
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(90, 20)
        Me.TextBox5.TabIndex = 1
        Me.TextBox5.Text = "TEXTBOX5"
        '
        'TextBox24
        '
        Me.TextBox24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox24.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox24.Location = New System.Drawing.Point(120, 80)
        Me.TextBox24.MaxLength = 5
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(90, 20)
        Me.TextBox24.TabIndex = 4
        Me.TextBox24.Text = "TEXTBOX24"
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label59.Location = New System.Drawing.Point(8, 32)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(104, 20)
        Me.Label59.TabIndex = 120
        Me.Label59.Text = "Label59"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tabIndex3
        '
        Me.tabIndex3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabIndex3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tabIndex3.Location = New System.Drawing.Point(8, 136)
        Me.tabIndex3.MaxLength = 5
        Me.tabIndex3.Name = "tabIndex3"
        Me.tabIndex3.Size = New System.Drawing.Size(136, 20)
        Me.tabIndex3.TabIndex = 12
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(224, 80)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(368, 20)
        Me.Label55.TabIndex = 128
        Me.Label55.Text = "Label55"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label60.Location = New System.Drawing.Point(224, 32)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(440, 20)
        Me.Label60.TabIndex = 122
        Me.Label60.Text = "Label60"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TextBox4)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.TextBox3)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.Label50)
        Me.TabPage3.Controls.Add(Me.TextBox29)
        Me.TabPage3.Controls.Add(Me.Label43)
        Me.TabPage3.Controls.Add(Me.dgCheque)
        Me.TabPage3.Controls.Add(Me.TextBox26)
        Me.TabPage3.Controls.Add(Me.TextBox27)
        Me.TabPage3.Controls.Add(Me.TextBox28)
        Me.TabPage3.Controls.Add(Me.Label61)
        Me.TabPage3.Controls.Add(Me.Label62)
        Me.TabPage3.Controls.Add(Me.Label65)
        Me.TabPage3.Controls.Add(Me.TextBox30)
        Me.TabPage3.Controls.Add(Me.Label66)
        Me.TabPage3.Controls.Add(Me.Label67)
        Me.TabPage3.Controls.Add(Me.tabIndex4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(814, 298)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Cheques"
        Me.TabPage3.Visible = False
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox4.Location = New System.Drawing.Point(120, 80)
        Me.TextBox4.MaxLength = 5
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(112, 20)
        Me.TextBox4.TabIndex = 148
        Me.TextBox4.Text = "TEXTBOX4"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 80)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 20)
        Me.Label6.TabIndex = 149
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(248, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(512, 20)
        Me.Label7.TabIndex = 150
        Me.Label7.Text = "Label7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Location = New System.Drawing.Point(120, 56)
        Me.TextBox3.MaxLength = 5
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(112, 20)
        Me.TextBox3.TabIndex = 145
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 20)
        Me.Label4.TabIndex = 146
        Me.Label4.Text = "Label4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(248, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(512, 20)
        Me.Label5.TabIndex = 147
        Me.Label5.Text = "Label5"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(296, 32)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(424, 20)
        Me.Label50.TabIndex = 144
        Me.Label50.Text = "Label50"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox29
        '
        Me.TextBox29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox29.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox29.Location = New System.Drawing.Point(120, 32)
        Me.TextBox29.MaxLength = 5
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(162, 20)
        Me.TextBox29.TabIndex = 143
        Me.TextBox29.Text = "TEXTBOX29"
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label43.Location = New System.Drawing.Point(8, 32)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(104, 20)
        Me.Label43.TabIndex = 142
        Me.Label43.Text = "Label43"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgCheque
        '
        Me.dgCheque.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgCheque.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgCheque.CaptionText = "Cheque"
        Me.dgCheque.DataMember = ""
        Me.dgCheque.FlatMode = True
        Me.dgCheque.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgCheque.Location = New System.Drawing.Point(8, 176)
        Me.dgCheque.Name = "dgCheque"
        Me.dgCheque.Size = New System.Drawing.Size(797, 116)
        Me.dgCheque.TabIndex = 83
        Me.dgCheque.TabStop = False
        '
        'TextBox26
        '
        Me.TextBox26.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox26.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox26.Location = New System.Drawing.Point(120, 128)
        Me.TextBox26.MaxLength = 60
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(685, 20)
        Me.TextBox26.TabIndex = 16
        Me.TextBox26.Text = "TEXTBOX26"
        '
        'TextBox27
        '
        Me.TextBox27.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox27.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox27.Location = New System.Drawing.Point(120, 104)
        Me.TextBox27.MaxLength = 30
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(685, 20)
        Me.TextBox27.TabIndex = 14
        Me.TextBox27.Text = "TEXTBOX27"
        '
        'TextBox28
        '
        Me.TextBox28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox28.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox28.Location = New System.Drawing.Point(120, 152)
        Me.TextBox28.MaxLength = 10
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(112, 20)
        Me.TextBox28.TabIndex = 17
        Me.TextBox28.Text = "TEXTBOX28"
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label61.Location = New System.Drawing.Point(8, 152)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(104, 20)
        Me.Label61.TabIndex = 141
        Me.Label61.Text = "Label61"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label62.Location = New System.Drawing.Point(8, 128)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(104, 20)
        Me.Label62.TabIndex = 140
        Me.Label62.Text = "Label62"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label65.Location = New System.Drawing.Point(8, 104)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(104, 20)
        Me.Label65.TabIndex = 133
        Me.Label65.Text = "Label65"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox30
        '
        Me.TextBox30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox30.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox30.Location = New System.Drawing.Point(120, 8)
        Me.TextBox30.MaxLength = 5
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(112, 20)
        Me.TextBox30.TabIndex = 13
        Me.TextBox30.Text = "TEXTBOX30"
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label66.Location = New System.Drawing.Point(8, 8)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(104, 20)
        Me.Label66.TabIndex = 130
        Me.Label66.Text = "Label66"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label67.Location = New System.Drawing.Point(248, 8)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(512, 20)
        Me.Label67.TabIndex = 132
        Me.Label67.Text = "Label67"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabIndex4
        '
        Me.tabIndex4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabIndex4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tabIndex4.Location = New System.Drawing.Point(8, 176)
        Me.tabIndex4.MaxLength = 5
        Me.tabIndex4.Name = "tabIndex4"
        Me.tabIndex4.Size = New System.Drawing.Size(112, 20)
        Me.tabIndex4.TabIndex = 18
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.dgTarjeta)
        Me.TabPage4.Controls.Add(Me.Label68)
        Me.TabPage4.Controls.Add(Me.TextBox31)
        Me.TabPage4.Controls.Add(Me.Label69)
        Me.TabPage4.Controls.Add(Me.TextBox32)
        Me.TabPage4.Controls.Add(Me.Label70)
        Me.TabPage4.Controls.Add(Me.tabIndex5)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(814, 298)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Tarjetas"
        Me.TabPage4.Visible = False
        '
        'dgTarjeta
        '
        Me.dgTarjeta.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgTarjeta.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgTarjeta.CaptionText = "Tarjeta"
        Me.dgTarjeta.DataMember = ""
        Me.dgTarjeta.FlatMode = True
        Me.dgTarjeta.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgTarjeta.Location = New System.Drawing.Point(8, 64)
        Me.dgTarjeta.Name = "dgTarjeta"
        Me.dgTarjeta.Size = New System.Drawing.Size(797, 220)
        Me.dgTarjeta.TabIndex = 84
        Me.dgTarjeta.TabStop = False
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label68.Location = New System.Drawing.Point(240, 8)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(520, 20)
        Me.Label68.TabIndex = 138
        Me.Label68.Text = "Label68"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox31
        '
        Me.TextBox31.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox31.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox31.Location = New System.Drawing.Point(120, 32)
        Me.TextBox31.MaxLength = 30
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(685, 20)
        Me.TextBox31.TabIndex = 20
        Me.TextBox31.Text = "TEXTBOX31"
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label69.Location = New System.Drawing.Point(8, 32)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(104, 20)
        Me.Label69.TabIndex = 137
        Me.Label69.Text = "Label69"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox32
        '
        Me.TextBox32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox32.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox32.Location = New System.Drawing.Point(120, 8)
        Me.TextBox32.MaxLength = 5
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(112, 20)
        Me.TextBox32.TabIndex = 19
        Me.TextBox32.Text = "TEXTBOX32"
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label70.Location = New System.Drawing.Point(8, 8)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(104, 20)
        Me.Label70.TabIndex = 133
        Me.Label70.Text = "Label70"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tabIndex5
        '
        Me.tabIndex5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabIndex5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tabIndex5.Location = New System.Drawing.Point(8, 136)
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
        Me.TabPage5.Controls.Add(Me.Label71)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(814, 298)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Notas de Credito"
        Me.TabPage5.Visible = False
        '
        'dgNotaCredito
        '
        Me.dgNotaCredito.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgNotaCredito.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgNotaCredito.CaptionText = "Nota de Crédito"
        Me.dgNotaCredito.DataMember = ""
        Me.dgNotaCredito.FlatMode = True
        Me.dgNotaCredito.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgNotaCredito.Location = New System.Drawing.Point(8, 40)
        Me.dgNotaCredito.Name = "dgNotaCredito"
        Me.dgNotaCredito.Size = New System.Drawing.Size(797, 244)
        Me.dgNotaCredito.TabIndex = 83
        Me.dgNotaCredito.TabStop = False
        '
        'tabIndex6
        '
        Me.tabIndex6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabIndex6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tabIndex6.Location = New System.Drawing.Point(8, 40)
        Me.tabIndex6.MaxLength = 5
        Me.tabIndex6.Name = "tabIndex6"
        Me.tabIndex6.Size = New System.Drawing.Size(94, 20)
        Me.tabIndex6.TabIndex = 21
        '
        'TextBox33
        '
        Me.TextBox33.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox33.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox33.Location = New System.Drawing.Point(120, 8)
        Me.TextBox33.MaxLength = 9
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(685, 20)
        Me.TextBox33.TabIndex = 19
        Me.TextBox33.Text = "TEXTBOX33"
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label71.Location = New System.Drawing.Point(8, 8)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(104, 20)
        Me.Label71.TabIndex = 141
        Me.Label71.Text = "Label71"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Label13)
        Me.TabPage6.Controls.Add(Me.dgRetencion)
        Me.TabPage6.Controls.Add(Me.Label12)
        Me.TabPage6.Controls.Add(Me.Fecha4)
        Me.TabPage6.Controls.Add(Me.TextBox7)
        Me.TabPage6.Controls.Add(Me.Label11)
        Me.TabPage6.Controls.Add(Me.Label9)
        Me.TabPage6.Controls.Add(Me.TextBox6)
        Me.TabPage6.Controls.Add(Me.Label10)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(814, 298)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Retenciones"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(248, 57)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(216, 23)
        Me.Label13.TabIndex = 150
        Me.Label13.Text = "Label13"
        '
        'dgRetencion
        '
        Me.dgRetencion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgRetencion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgRetencion.CaptionText = "Retención"
        Me.dgRetencion.DataMember = ""
        Me.dgRetencion.FlatMode = True
        Me.dgRetencion.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgRetencion.Location = New System.Drawing.Point(8, 88)
        Me.dgRetencion.Name = "dgRetencion"
        Me.dgRetencion.Size = New System.Drawing.Size(796, 200)
        Me.dgRetencion.TabIndex = 149
        Me.dgRetencion.TabStop = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 56)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(104, 20)
        Me.Label12.TabIndex = 148
        Me.Label12.Text = "Fecha"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Fecha4
        '
        Me.Fecha4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Fecha4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha4.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha4.Location = New System.Drawing.Point(120, 55)
        Me.Fecha4.MaxLength = 10
        Me.Fecha4.Name = "Fecha4"
        Me.Fecha4.Size = New System.Drawing.Size(100, 20)
        Me.Fecha4.TabIndex = 147
        Me.Fecha4.Text = "Fecha4"
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(120, 32)
        Me.TextBox7.MaxLength = 13
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(568, 20)
        Me.TextBox7.TabIndex = 146
        Me.TextBox7.Text = "TEXTBOX7"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(8, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(104, 20)
        Me.Label11.TabIndex = 145
        Me.Label11.Text = "Número"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(240, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(520, 20)
        Me.Label9.TabIndex = 144
        Me.Label9.Text = "Label9"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Location = New System.Drawing.Point(120, 8)
        Me.TextBox6.MaxLength = 5
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(112, 20)
        Me.TextBox6.TabIndex = 142
        Me.TextBox6.Text = "TEXTBOX6"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(8, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 20)
        Me.Label10.TabIndex = 143
        Me.Label10.Text = "Comprobante"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComprasFormaPago
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(840, 496)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.Label73)
        Me.Controls.Add(Me.Label74)
        Me.Controls.Add(Me.Label75)
        Me.Controls.Add(Me.Label76)
        Me.Controls.Add(Me.Label77)
        Me.Controls.Add(Me.Label78)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.cmdAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "ComprasFormaPago"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Formas de Pago"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.dgFormaPago, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.dgCheque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.dgTarjeta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        CType(Me.dgNotaCredito, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        CType(Me.dgRetencion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
