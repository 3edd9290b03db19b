Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ventas_modifica))
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(159, 248)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(257, 24)
        Me.Label9.TabIndex = 439
        Me.Label9.Text = "descripcion"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgDetalle
        '
        Me.dgDetalle.AllowNavigation = False
        Me.dgDetalle.AllowSorting = False
        Me.dgDetalle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDetalle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgDetalle.ContextMenu = Me.MostrarTpy
        Me.dgDetalle.DataMember = ""
        Me.dgDetalle.FlatMode = True
        Me.dgDetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDetalle.Location = New System.Drawing.Point(16, 272)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(744, 223)
        Me.dgDetalle.TabIndex = 425
        Me.dgDetalle.TabStop = False
        '
        'MostrarTpy
        '
        Me.MostrarTpy.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Ver Rango de Tpy de Esta Linea"
        '
        'txtFocus
        '
        Me.txtFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFocus.Location = New System.Drawing.Point(376, 8)
        Me.txtFocus.Name = "txtFocus"
        Me.txtFocus.Size = New System.Drawing.Size(100, 20)
        Me.txtFocus.TabIndex = 407
        Me.txtFocus.Text = "txtFocus"
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.RadioButton3)
        Me.GroupBox7.Controls.Add(Me.RadioButton4)
        Me.GroupBox7.Location = New System.Drawing.Point(432, 328)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(216, 48)
        Me.GroupBox7.TabIndex = 467
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Tipo de Iva"
        '
        'RadioButton3
        '
        Me.RadioButton3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton3.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(88, 23)
        Me.RadioButton3.TabIndex = 11
        Me.RadioButton3.Text = "Incluido"
        '
        'RadioButton4
        '
        Me.RadioButton4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton4.Location = New System.Drawing.Point(152, 16)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(112, 23)
        Me.RadioButton4.TabIndex = 12
        Me.RadioButton4.Text = "Desglosado"
        '
        'GroupBox2
        '
        Me.GroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.GroupBox2.Controls.Add(Me.GroupBox6)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.TxtMoneda2)
        Me.GroupBox2.Controls.Add(Me.TxtMoneda1)
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(272, 304)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(376, 64)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.rbCotizacion2Compra)
        Me.GroupBox6.Controls.Add(Me.rbCotizacion2Venta)
        Me.GroupBox6.Location = New System.Drawing.Point(200, 32)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(168, 30)
        Me.GroupBox6.TabIndex = 25
        Me.GroupBox6.TabStop = False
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
        'rbCotizacion2Venta
        '
        Me.rbCotizacion2Venta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbCotizacion2Venta.Location = New System.Drawing.Point(88, 8)
        Me.rbCotizacion2Venta.Name = "rbCotizacion2Venta"
        Me.rbCotizacion2Venta.Size = New System.Drawing.Size(80, 23)
        Me.rbCotizacion2Venta.TabIndex = 12
        Me.rbCotizacion2Venta.Text = "Venta"
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.Location = New System.Drawing.Point(112, 40)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.ReadOnly = True
        Me.TxtMoneda2.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda2.TabIndex = 2
        Me.TxtMoneda2.Text = "TxtMoneda2"
        Me.TxtMoneda2.TxtMonedaBase = "0"
        Me.TxtMoneda2.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(112, 16)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.ReadOnly = True
        Me.TxtMoneda1.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda1.TabIndex = 1
        Me.TxtMoneda1.Text = "TxtMoneda1"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.rbCotizacion1Venta)
        Me.GroupBox5.Controls.Add(Me.rbCotizacion1Compra)
        Me.GroupBox5.Location = New System.Drawing.Point(200, 8)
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
        'TxtMoneda17
        '
        Me.TxtMoneda17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda17.Location = New System.Drawing.Point(184, 175)
        Me.TxtMoneda17.Name = "TxtMoneda17"
        Me.TxtMoneda17.Size = New System.Drawing.Size(112, 20)
        Me.TxtMoneda17.TabIndex = 9
        Me.TxtMoneda17.TabStop = False
        Me.TxtMoneda17.Text = "TxtMoneda17"
        Me.TxtMoneda17.TxtMonedaBase = "0"
        Me.TxtMoneda17.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda23
        '
        Me.TxtMoneda23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda23.Location = New System.Drawing.Point(487, 302)
        Me.TxtMoneda23.Name = "TxtMoneda23"
        Me.TxtMoneda23.Size = New System.Drawing.Size(224, 20)
        Me.TxtMoneda23.TabIndex = 474
        Me.TxtMoneda23.TabStop = False
        Me.TxtMoneda23.Text = "TxtMoneda23 - COEFICIENTE IVA"
        Me.TxtMoneda23.TxtMonedaBase = "0"
        Me.TxtMoneda23.TxtMonedaDecimales = Nothing
        '
        'TextBox11
        '
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox11.Location = New System.Drawing.Point(487, 321)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(225, 20)
        Me.TextBox11.TabIndex = 468
        Me.TextBox11.TabStop = False
        Me.TextBox11.Text = "TEXTBOX11 - TIPOCLIENTE - TIPOVENTA"
        '
        'TextBox12
        '
        Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox12.Location = New System.Drawing.Point(488, 264)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(224, 20)
        Me.TextBox12.TabIndex = 20
        Me.TextBox12.TabStop = False
        Me.TextBox12.Text = "TEXTBOX12 - CODIVA"
        '
        'TxtMoneda24
        '
        Me.TxtMoneda24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda24.Location = New System.Drawing.Point(16, 376)
        Me.TxtMoneda24.Name = "TxtMoneda24"
        Me.TxtMoneda24.Size = New System.Drawing.Size(176, 20)
        Me.TxtMoneda24.TabIndex = 477
        Me.TxtMoneda24.TabStop = False
        Me.TxtMoneda24.Text = "TxtMoneda24 - COTIZACION MONEDA SUGERIDO"
        Me.TxtMoneda24.TxtMonedaBase = "0"
        Me.TxtMoneda24.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda22
        '
        Me.TxtMoneda22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda22.Location = New System.Drawing.Point(487, 283)
        Me.TxtMoneda22.Name = "TxtMoneda22"
        Me.TxtMoneda22.Size = New System.Drawing.Size(224, 20)
        Me.TxtMoneda22.TabIndex = 22
        Me.TxtMoneda22.TabStop = False
        Me.TxtMoneda22.Text = "TxtMoneda22 - % IVA"
        Me.TxtMoneda22.TxtMonedaBase = "0"
        Me.TxtMoneda22.TxtMonedaDecimales = Nothing
        '
        'TextBox13
        '
        Me.TextBox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox13.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox13.Location = New System.Drawing.Point(16, 360)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(176, 20)
        Me.TextBox13.TabIndex = 475
        Me.TextBox13.TabStop = False
        Me.TextBox13.Text = "TEXTBOX13 - MODALIDAPAGO"
        '
        'RadioButton2
        '
        Me.RadioButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(600, 78)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(120, 23)
        Me.RadioButton2.TabIndex = 4
        Me.RadioButton2.Text = "Crédito"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'RadioButton1
        '
        Me.RadioButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(600, 46)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(120, 23)
        Me.RadioButton1.TabIndex = 3
        Me.RadioButton1.Text = "Contado"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'Label37
        '
        Me.Label37.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label37.BackColor = System.Drawing.Color.White
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.IndianRed
        Me.Label37.Location = New System.Drawing.Point(568, 577)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(192, 28)
        Me.Label37.TabIndex = 468
        Me.Label37.Text = "Vuelto"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(280, 579)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(96, 23)
        Me.Label18.TabIndex = 463
        Me.Label18.Text = "total factura"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(8, 579)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(112, 23)
        Me.Label17.TabIndex = 462
        Me.Label17.Text = "iva"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(272, 550)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(103, 23)
        Me.Label16.TabIndex = 461
        Me.Label16.Text = "descuento"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(16, 550)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(103, 23)
        Me.Label15.TabIndex = 460
        Me.Label15.Text = "total"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda12
        '
        Me.TxtMoneda12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda12.ForeColor = System.Drawing.Color.IndianRed
        Me.TxtMoneda12.Location = New System.Drawing.Point(384, 579)
        Me.TxtMoneda12.Name = "TxtMoneda12"
        Me.TxtMoneda12.ReadOnly = True
        Me.TxtMoneda12.Size = New System.Drawing.Size(176, 26)
        Me.TxtMoneda12.TabIndex = 30
        Me.TxtMoneda12.TabStop = False
        Me.TxtMoneda12.Text = "TxtMoneda12"
        Me.TxtMoneda12.TxtMonedaBase = "0"
        Me.TxtMoneda12.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda11
        '
        Me.TxtMoneda11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda11.ForeColor = System.Drawing.Color.IndianRed
        Me.TxtMoneda11.Location = New System.Drawing.Point(128, 579)
        Me.TxtMoneda11.Name = "TxtMoneda11"
        Me.TxtMoneda11.ReadOnly = True
        Me.TxtMoneda11.Size = New System.Drawing.Size(142, 26)
        Me.TxtMoneda11.TabIndex = 28
        Me.TxtMoneda11.TabStop = False
        Me.TxtMoneda11.Text = "TxtMoneda11"
        Me.TxtMoneda11.TxtMonedaBase = "0"
        Me.TxtMoneda11.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda10
        '
        Me.TxtMoneda10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda10.ForeColor = System.Drawing.Color.IndianRed
        Me.TxtMoneda10.Location = New System.Drawing.Point(384, 550)
        Me.TxtMoneda10.Name = "TxtMoneda10"
        Me.TxtMoneda10.ReadOnly = True
        Me.TxtMoneda10.Size = New System.Drawing.Size(142, 26)
        Me.TxtMoneda10.TabIndex = 29
        Me.TxtMoneda10.TabStop = False
        Me.TxtMoneda10.Text = "TxtMoneda10"
        Me.TxtMoneda10.TxtMonedaBase = "0"
        Me.TxtMoneda10.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda9
        '
        Me.TxtMoneda9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda9.ForeColor = System.Drawing.Color.IndianRed
        Me.TxtMoneda9.Location = New System.Drawing.Point(128, 550)
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.ReadOnly = True
        Me.TxtMoneda9.Size = New System.Drawing.Size(142, 26)
        Me.TxtMoneda9.TabIndex = 27
        Me.TxtMoneda9.TabStop = False
        Me.TxtMoneda9.Text = "TxtMoneda9"
        Me.TxtMoneda9.TxtMonedaBase = "0"
        Me.TxtMoneda9.TxtMonedaDecimales = Nothing
        '
        'Label35
        '
        Me.Label35.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(520, 527)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(112, 23)
        Me.Label35.TabIndex = 465
        Me.Label35.Text = "Importe cobrado"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda25
        '
        Me.TxtMoneda25.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda25.Location = New System.Drawing.Point(642, 526)
        Me.TxtMoneda25.Name = "TxtMoneda25"
        Me.TxtMoneda25.ReadOnly = True
        Me.TxtMoneda25.Size = New System.Drawing.Size(118, 26)
        Me.TxtMoneda25.TabIndex = 31
        Me.TxtMoneda25.TabStop = False
        Me.TxtMoneda25.Text = "TxtMoneda25"
        Me.TxtMoneda25.TxtMonedaBase = "0"
        Me.TxtMoneda25.TxtMonedaDecimales = Nothing
        '
        'Label36
        '
        Me.Label36.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(536, 553)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(224, 23)
        Me.Label36.TabIndex = 467
        Me.Label36.Text = "Vuelto"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtMoneda27
        '
        Me.TxtMoneda27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda27.ForeColor = System.Drawing.Color.Black
        Me.TxtMoneda27.Location = New System.Drawing.Point(16, 324)
        Me.TxtMoneda27.Name = "TxtMoneda27"
        Me.TxtMoneda27.Size = New System.Drawing.Size(176, 20)
        Me.TxtMoneda27.TabIndex = 466
        Me.TxtMoneda27.TabStop = False
        Me.TxtMoneda27.Text = "TxtMoneda27 - VUELTO"
        Me.TxtMoneda27.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtMoneda27.TxtMonedaBase = "0"
        Me.TxtMoneda27.TxtMonedaDecimales = Nothing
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
        Me.cmdEliminar.TabStop = False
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
        Me.cmdNuevo.TabStop = False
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
        Me.cmdPrimero.TabIndex = 6
        Me.cmdPrimero.TabStop = False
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
        Me.cmdBuscar.TabIndex = 10
        Me.cmdBuscar.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdBuscar, "Buscar Comprobante (F9)")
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
        Me.cmdCancelar.TabStop = False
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
        Me.cmdGrabar.TabStop = False
        Me.cmdGrabar.Tag = ""
        Me.ToolTip1.SetToolTip(Me.cmdGrabar, "Grabar el Comprobante")
        Me.cmdGrabar.UseVisualStyleBackColor = False
        '
        'cmdAnular
        '
        Me.cmdAnular.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnular.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnular.Image = CType(resources.GetObject("cmdAnular.Image"), System.Drawing.Image)
        Me.cmdAnular.Location = New System.Drawing.Point(35, 166)
        Me.cmdAnular.Name = "cmdAnular"
        Me.cmdAnular.Size = New System.Drawing.Size(35, 35)
        Me.cmdAnular.TabIndex = 11
        Me.cmdAnular.TabStop = False
        Me.cmdAnular.Text = "ººººººººº"
        Me.ToolTip1.SetToolTip(Me.cmdAnular, "Anular un Comprobante")
        Me.cmdAnular.UseVisualStyleBackColor = False
        Me.cmdAnular.Visible = False
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUltimo.BackColor = System.Drawing.Color.Transparent
        Me.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUltimo.Location = New System.Drawing.Point(35, 100)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(35, 35)
        Me.cmdUltimo.TabIndex = 9
        Me.cmdUltimo.TabStop = False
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
        Me.cmdSiguiente.TabIndex = 8
        Me.cmdSiguiente.TabStop = False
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
        Me.cmdAnterior.TabIndex = 7
        Me.cmdAnterior.TabStop = False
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
        Me.cmdModificar.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdModificar, "Modificar un Comprobante")
        Me.cmdModificar.UseVisualStyleBackColor = False
        '
        'cmdCobro
        '
        Me.cmdCobro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCobro.BackColor = System.Drawing.Color.Transparent
        Me.cmdCobro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCobro.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCobro.Location = New System.Drawing.Point(3, 166)
        Me.cmdCobro.Name = "cmdCobro"
        Me.cmdCobro.Size = New System.Drawing.Size(35, 35)
        Me.cmdCobro.TabIndex = 5
        Me.cmdCobro.TabStop = False
        Me.cmdCobro.Text = "C"
        Me.ToolTip1.SetToolTip(Me.cmdCobro, "Cobro de facturas contado")
        Me.cmdCobro.UseVisualStyleBackColor = False
        '
        'cmdSalirFormaCobro
        '
        Me.cmdSalirFormaCobro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSalirFormaCobro.BackColor = System.Drawing.Color.Transparent
        Me.cmdSalirFormaCobro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSalirFormaCobro.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSalirFormaCobro.Location = New System.Drawing.Point(734, 8)
        Me.cmdSalirFormaCobro.Name = "cmdSalirFormaCobro"
        Me.cmdSalirFormaCobro.Size = New System.Drawing.Size(35, 35)
        Me.cmdSalirFormaCobro.TabIndex = 0
        Me.cmdSalirFormaCobro.Text = "S"
        Me.ToolTip1.SetToolTip(Me.cmdSalirFormaCobro, "Salir de Cobro")
        Me.cmdSalirFormaCobro.UseVisualStyleBackColor = False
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
        Me.TopLeftColor.TabStop = False
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.DarkSeaGreen
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BottomRightColor.Location = New System.Drawing.Point(780, 627)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 1
        Me.BottomRightColor.TabStop = False
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.cmdCobro)
        Me.Panel2.Controls.Add(Me.cmdGrabar)
        Me.Panel2.Controls.Add(Me.cmdModificar)
        Me.Panel2.Controls.Add(Me.cmdEliminar)
        Me.Panel2.Controls.Add(Me.cmdNuevo)
        Me.Panel2.Controls.Add(Me.cmdPrimero)
        Me.Panel2.Controls.Add(Me.cmdBuscar)
        Me.Panel2.Controls.Add(Me.cmdCancelar)
        Me.Panel2.Controls.Add(Me.cmdAnular)
        Me.Panel2.Controls.Add(Me.cmdUltimo)
        Me.Panel2.Controls.Add(Me.cmdSiguiente)
        Me.Panel2.Controls.Add(Me.cmdAnterior)
        Me.Panel2.Location = New System.Drawing.Point(712, 40)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(72, 203)
        Me.Panel2.TabIndex = 0
        '
        'TextBox8
        '
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.Location = New System.Drawing.Point(16, 344)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(176, 20)
        Me.TextBox8.TabIndex = 450
        Me.TextBox8.TabStop = False
        Me.TextBox8.Text = "TextBox8 - MODALIDADPAGO"
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Location = New System.Drawing.Point(16, 495)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(112, 23)
        Me.CheckBox1.TabIndex = 23
        Me.CheckBox1.Text = "Anulado"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.TxtMoneda16)
        Me.Panel1.Controls.Add(Me.NumericUpDown1)
        Me.Panel1.Controls.Add(Me.TxtMoneda14)
        Me.Panel1.Controls.Add(Me.TxtMoneda13)
        Me.Panel1.Controls.Add(Me.btCancelar)
        Me.Panel1.Controls.Add(Me.btAceptar)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.TextBox25)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.TextBox22)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.DgCuotas)
        Me.Panel1.Controls.Add(Me.textfocus2)
        Me.Panel1.Location = New System.Drawing.Point(256, 224)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(328, 335)
        Me.Panel1.TabIndex = 446
        Me.Panel1.Visible = False
        '
        'TxtMoneda16
        '
        Me.TxtMoneda16.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TxtMoneda16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda16.Location = New System.Drawing.Point(11, 88)
        Me.TxtMoneda16.Name = "TxtMoneda16"
        Me.TxtMoneda16.ReadOnly = True
        Me.TxtMoneda16.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda16.TabIndex = 464
        Me.TxtMoneda16.TxtMonedaBase = "0"
        Me.TxtMoneda16.TxtMonedaDecimales = Nothing
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.NumericUpDown1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumericUpDown1.Location = New System.Drawing.Point(120, 8)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDown1.TabIndex = 463
        '
        'TxtMoneda14
        '
        Me.TxtMoneda14.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.TxtMoneda14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda14.Location = New System.Drawing.Point(98, 271)
        Me.TxtMoneda14.Name = "TxtMoneda14"
        Me.TxtMoneda14.ReadOnly = True
        Me.TxtMoneda14.Size = New System.Drawing.Size(142, 20)
        Me.TxtMoneda14.TabIndex = 461
        Me.TxtMoneda14.TxtMonedaBase = "0"
        Me.TxtMoneda14.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda13
        '
        Me.TxtMoneda13.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TxtMoneda13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda13.Location = New System.Drawing.Point(98, 88)
        Me.TxtMoneda13.Name = "TxtMoneda13"
        Me.TxtMoneda13.Size = New System.Drawing.Size(120, 20)
        Me.TxtMoneda13.TabIndex = 460
        Me.TxtMoneda13.TxtMonedaBase = "0"
        Me.TxtMoneda13.TxtMonedaDecimales = Nothing
        '
        'btCancelar
        '
        Me.btCancelar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btCancelar.BackColor = System.Drawing.Color.Transparent
        Me.btCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btCancelar.Location = New System.Drawing.Point(165, 303)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btCancelar.TabIndex = 15
        Me.btCancelar.Text = "&Cancelar"
        Me.btCancelar.UseVisualStyleBackColor = False
        '
        'btAceptar
        '
        Me.btAceptar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btAceptar.BackColor = System.Drawing.Color.Transparent
        Me.btAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btAceptar.Location = New System.Drawing.Point(87, 303)
        Me.btAceptar.Name = "btAceptar"
        Me.btAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btAceptar.TabIndex = 14
        Me.btAceptar.Text = "&Aceptar"
        Me.btAceptar.UseVisualStyleBackColor = False
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Location = New System.Drawing.Point(16, 271)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(72, 23)
        Me.Label27.TabIndex = 12
        Me.Label27.Text = "Total"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Location = New System.Drawing.Point(217, 64)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(95, 23)
        Me.Label26.TabIndex = 11
        Me.Label26.Text = "Vencimiento"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(98, 64)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(118, 23)
        Me.Label25.TabIndex = 10
        Me.Label25.Text = "Importe"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox25
        '
        Me.TextBox25.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox25.Location = New System.Drawing.Point(217, 88)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(98, 20)
        Me.TextBox25.TabIndex = 9
        '
        'Label24
        '
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(11, 64)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(85, 23)
        Me.Label24.TabIndex = 6
        Me.Label24.Text = "Cuota"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox22
        '
        Me.TextBox22.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox22.Location = New System.Drawing.Point(120, 32)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(100, 20)
        Me.TextBox22.TabIndex = 5
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(8, 32)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(104, 23)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "Primer Vcto."
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(8, 8)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(104, 23)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Nro. Cuotas"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DgCuotas
        '
        Me.DgCuotas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.DgCuotas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DgCuotas.DataMember = ""
        Me.DgCuotas.FlatMode = True
        Me.DgCuotas.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DgCuotas.Location = New System.Drawing.Point(11, 88)
        Me.DgCuotas.Name = "DgCuotas"
        Me.DgCuotas.Size = New System.Drawing.Size(304, 175)
        Me.DgCuotas.TabIndex = 4
        '
        'textfocus2
        '
        Me.textfocus2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.textfocus2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textfocus2.Location = New System.Drawing.Point(144, 199)
        Me.textfocus2.Name = "textfocus2"
        Me.textfocus2.Size = New System.Drawing.Size(56, 20)
        Me.textfocus2.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Label60)
        Me.Panel3.Controls.Add(Me.Label41)
        Me.Panel3.Controls.Add(Me.Label40)
        Me.Panel3.Controls.Add(Me.Label39)
        Me.Panel3.Controls.Add(Me.Label38)
        Me.Panel3.Controls.Add(Me.cmdSalirFormaCobro)
        Me.Panel3.Controls.Add(Me.TabControl1)
        Me.Panel3.Location = New System.Drawing.Point(8, 216)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(779, 288)
        Me.Panel3.TabIndex = 482
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(524, 8)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(208, 35)
        Me.Label60.TabIndex = 465
        Me.Label60.Text = "Cobro de Facturas Contado"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(128, 40)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(392, 23)
        Me.Label41.TabIndex = 464
        Me.Label41.Text = "Label41"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(128, 16)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(392, 23)
        Me.Label40.TabIndex = 463
        Me.Label40.Text = "Label40"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(8, 40)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(112, 23)
        Me.Label39.TabIndex = 462
    End Sub
#End Region

End Class
