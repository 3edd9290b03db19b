Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Globalization 'libreria para cambiar cultureinfo


Imports System.Drawing.Printing
Imports System.Threading.Thread

Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ventas_modifica))
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(104, 48)
        Me.TextBox21.MaxLength = 15
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(457, 20)
        Me.TextBox21.TabIndex = 428
        Me.TextBox21.Text = "TEXTBOX21"
        '
        'dgDsn
        '
        Me.dgDsn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgDsn.DataMember = ""
        Me.dgDsn.FlatMode = True
        Me.dgDsn.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDsn.Location = New System.Drawing.Point(18, 48)
        Me.dgDsn.Name = "dgDsn"
        Me.dgDsn.RowHeadersVisible = False
        Me.dgDsn.Size = New System.Drawing.Size(544, 415)
        Me.dgDsn.TabIndex = 427
        '
        'Label84
        '
        Me.Label84.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label84.BackColor = System.Drawing.Color.Transparent
        Me.Label84.Location = New System.Drawing.Point(568, 192)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(112, 23)
        Me.Label84.TabIndex = 435
        Me.Label84.Text = "O.T."
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel9
        '
        Me.Panel9.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel9.BackColor = System.Drawing.Color.Transparent
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.TextBox37)
        Me.Panel9.Controls.Add(Me.Label73)
        Me.Panel9.Controls.Add(Me.pbEliminarSimcard)
        Me.Panel9.Controls.Add(Me.pbAgregarSimcard)
        Me.Panel9.Controls.Add(Me.Label67)
        Me.Panel9.Controls.Add(Me.Button3)
        Me.Panel9.Controls.Add(Me.Button6)
        Me.Panel9.Controls.Add(Me.Label68)
        Me.Panel9.Controls.Add(Me.TextBox19)
        Me.Panel9.Controls.Add(Me.dgSimcard)
        Me.Panel9.Location = New System.Drawing.Point(56, 179)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(592, 495)
        Me.Panel9.TabIndex = 551
        '
        'TextBox37
        '
        Me.TextBox37.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox37.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox37.Location = New System.Drawing.Point(104, 70)
        Me.TextBox37.MaxLength = 10
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(456, 20)
        Me.TextBox37.TabIndex = 436
        Me.TextBox37.Text = "TEXTBOX37"
        '
        'Label73
        '
        Me.Label73.Location = New System.Drawing.Point(0, 70)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(104, 20)
        Me.Label73.TabIndex = 435
        Me.Label73.Text = "Número Celular :"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pbEliminarSimcard
        '
        Me.pbEliminarSimcard.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbEliminarSimcard.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarSimcard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarSimcard.Image = CType(resources.GetObject("pbEliminarSimcard.Image"), System.Drawing.Image)
        Me.pbEliminarSimcard.Location = New System.Drawing.Point(559, 72)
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
        Me.pbAgregarSimcard.Location = New System.Drawing.Point(559, 48)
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
        Me.Label67.Size = New System.Drawing.Size(592, 23)
        Me.Label67.TabIndex = 432
        Me.Label67.Text = "Carga de SIMCARD"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button3
        '
        Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button3.BackColor = System.Drawing.Color.Transparent
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Location = New System.Drawing.Point(316, 463)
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
        Me.Button6.Location = New System.Drawing.Point(204, 463)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(81, 23)
        Me.Button6.TabIndex = 430
        Me.Button6.Text = "Aceptar"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(0, 48)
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
        Me.TextBox19.Location = New System.Drawing.Point(104, 48)
        Me.TextBox19.MaxLength = 11
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(456, 20)
        Me.TextBox19.TabIndex = 428
        Me.TextBox19.Text = "TEXTBOX19"
        '
        'dgSimcard
        '
        Me.dgSimcard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSimcard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgSimcard.DataMember = ""
        Me.dgSimcard.FlatMode = True
        Me.dgSimcard.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSimcard.Location = New System.Drawing.Point(16, 70)
        Me.dgSimcard.Name = "dgSimcard"
        Me.dgSimcard.RowHeadersVisible = False
        Me.dgSimcard.Size = New System.Drawing.Size(544, 383)
        Me.dgSimcard.TabIndex = 427
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.Transparent
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.TxtMoneda34)
        Me.Panel10.Controls.Add(Me.pbEliminarEsn)
        Me.Panel10.Controls.Add(Me.cmdcancelaresn)
        Me.Panel10.Controls.Add(Me.cmdaceptaresn)
        Me.Panel10.Controls.Add(Me.TextBox34)
        Me.Panel10.Controls.Add(Me.Label69)
        Me.Panel10.Controls.Add(Me.dgEsn)
        Me.Panel10.Controls.Add(Me.Label83)
        Me.Panel10.Location = New System.Drawing.Point(384, 176)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(320, 322)
        Me.Panel10.TabIndex = 552
        '
        'TxtMoneda34
        '
        Me.TxtMoneda34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda34.Location = New System.Drawing.Point(128, 16)
        Me.TxtMoneda34.Name = "TxtMoneda34"
        Me.TxtMoneda34.Size = New System.Drawing.Size(152, 20)
        Me.TxtMoneda34.TabIndex = 0
        Me.TxtMoneda34.Text = "TxtMoneda34"
        Me.TxtMoneda34.TxtMonedaBase = "0"
        Me.TxtMoneda34.TxtMonedaDecimales = Nothing
        '
        'pbEliminarEsn
        '
        Me.pbEliminarEsn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbEliminarEsn.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarEsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarEsn.Image = CType(resources.GetObject("pbEliminarEsn.Image"), System.Drawing.Image)
        Me.pbEliminarEsn.Location = New System.Drawing.Point(279, 80)
        Me.pbEliminarEsn.Name = "pbEliminarEsn"
        Me.pbEliminarEsn.Size = New System.Drawing.Size(25, 25)
        Me.pbEliminarEsn.TabIndex = 438
        Me.pbEliminarEsn.TabStop = False
        '
        'cmdcancelaresn
        '
        Me.cmdcancelaresn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdcancelaresn.Location = New System.Drawing.Point(200, 288)
        Me.cmdcancelaresn.Name = "cmdcancelaresn"
        Me.cmdcancelaresn.Size = New System.Drawing.Size(75, 23)
        Me.cmdcancelaresn.TabIndex = 3
        Me.cmdcancelaresn.Text = "Cancelar"
        '
        'cmdaceptaresn
        '
        Me.cmdaceptaresn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdaceptaresn.Location = New System.Drawing.Point(16, 288)
        Me.cmdaceptaresn.Name = "cmdaceptaresn"
        Me.cmdaceptaresn.Size = New System.Drawing.Size(75, 23)
        Me.cmdaceptaresn.TabIndex = 2
        Me.cmdaceptaresn.Text = "Aceptar"
        '
        'TextBox34
        '
        Me.TextBox34.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox34.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox34.Location = New System.Drawing.Point(16, 80)
        Me.TextBox34.MaxLength = 25
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(263, 20)
        Me.TextBox34.TabIndex = 1
        Me.TextBox34.Text = "TEXTBOX34"
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(17, 56)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(168, 23)
        Me.Label69.TabIndex = 5
        Me.Label69.Text = "Cargar Nº de ESN"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgEsn
        '
        Me.dgEsn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgEsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgEsn.DataMember = ""
        Me.dgEsn.FlatMode = True
        Me.dgEsn.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgEsn.Location = New System.Drawing.Point(16, 80)
        Me.dgEsn.Name = "dgEsn"
        Me.dgEsn.ParentRowsVisible = False
        Me.dgEsn.RowHeadersVisible = False
        Me.dgEsn.Size = New System.Drawing.Size(263, 200)
        Me.dgEsn.TabIndex = 439
        '
        'Label83
        '
        Me.Label83.Location = New System.Drawing.Point(16, 16)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(104, 20)
        Me.Label83.TabIndex = 437
        Me.Label83.Text = "Cantidad :"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label70
        '
        Me.Label70.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.Location = New System.Drawing.Point(360, 248)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(56, 23)
        Me.Label70.TabIndex = 553
        Me.Label70.Text = "sucursal"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox35
        '
        Me.TextBox35.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox35.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox35.Location = New System.Drawing.Point(359, 272)
        Me.TextBox35.MaxLength = 5
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.ReadOnly = True
        Me.TextBox35.Size = New System.Drawing.Size(57, 20)
        Me.TextBox35.TabIndex = 16
        Me.TextBox35.TabStop = False
        Me.TextBox35.Text = "TEXTBOX35"
        '
        'Label71
        '
        Me.Label71.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Location = New System.Drawing.Point(416, 248)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(48, 23)
        Me.Label71.TabIndex = 555
        Me.Label71.Text = "% Desc."
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda33
        '
        Me.TxtMoneda33.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda33.Location = New System.Drawing.Point(415, 272)
        Me.TxtMoneda33.Name = "TxtMoneda33"
        Me.TxtMoneda33.ReadOnly = True
        Me.TxtMoneda33.Size = New System.Drawing.Size(53, 20)
        Me.TxtMoneda33.TabIndex = 17
        Me.TxtMoneda33.TabStop = False
        Me.TxtMoneda33.Text = "TxtMoneda33"
        Me.TxtMoneda33.TxtMonedaBase = "0"
        Me.TxtMoneda33.TxtMonedaDecimales = Nothing
        '
        'TextBox36
        '
        Me.TextBox36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox36.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox36.Location = New System.Drawing.Point(103, 272)
        Me.TextBox36.MaxLength = 5
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(57, 20)
        Me.TextBox36.TabIndex = 14
        Me.TextBox36.TabStop = False
        Me.TextBox36.Text = "TEXTBOX35"
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.Location = New System.Drawing.Point(103, 248)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(56, 23)
        Me.Label72.TabIndex = 558
        Me.Label72.Text = "Lista Pr."
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.Transparent
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.cmdAceptarNumero)
        Me.Panel11.Controls.Add(Me.Label74)
        Me.Panel11.Controls.Add(Me.TextBox38)
        Me.Panel11.Location = New System.Drawing.Point(264, 248)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(280, 97)
        Me.Panel11.TabIndex = 559
        '
        'cmdAceptarNumero
        '
        Me.cmdAceptarNumero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAceptarNumero.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAceptarNumero.Location = New System.Drawing.Point(197, 66)
        Me.cmdAceptarNumero.Name = "cmdAceptarNumero"
        Me.cmdAceptarNumero.Size = New System.Drawing.Size(75, 23)
        Me.cmdAceptarNumero.TabIndex = 7
        Me.cmdAceptarNumero.Text = "Aceptar"
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(16, 8)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(168, 23)
        Me.Label74.TabIndex = 6
        Me.Label74.Text = "Nº de Celular"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox38
        '
        Me.TextBox38.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox38.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox38.ForeColor = System.Drawing.Color.Blue
        Me.TextBox38.Location = New System.Drawing.Point(16, 32)
        Me.TextBox38.MaxLength = 10
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(256, 22)
        Me.TextBox38.TabIndex = 1
        Me.TextBox38.Text = "TEXTBOX38"
        '
        'Label77
        '
        Me.Label77.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Location = New System.Drawing.Point(408, 615)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(376, 16)
        Me.Label77.TabIndex = 560
        Me.Label77.Text = "Utilice (F8) para ver las cuotas de la Factura a Crédito una vez Generada "
        '
        'Label82
        '
        Me.Label82.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label82.BackColor = System.Drawing.Color.Transparent
        Me.Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.Location = New System.Drawing.Point(352, 8)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(144, 32)
        Me.Label82.TabIndex = 575
        Me.Label82.Text = "Ctl+N                  Agregar Nuevo"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label81
        '
        Me.Label81.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label81.BackColor = System.Drawing.Color.Transparent
        Me.Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.Location = New System.Drawing.Point(232, 8)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(120, 32)
        Me.Label81.TabIndex = 574
        Me.Label81.Text = "F12              Realizar  Cobranza"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label79
        '
        Me.Label79.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label79.BackColor = System.Drawing.Color.Transparent
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.Location = New System.Drawing.Point(112, 8)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(120, 40)
        Me.Label79.TabIndex = 572
        Me.Label79.Text = "F10             Finalizar"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label78
        '
        Me.Label78.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label78.BackColor = System.Drawing.Color.Transparent
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.Purple
        Me.Label78.Location = New System.Drawing.Point(8, 8)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(112, 32)
        Me.Label78.TabIndex = 571
        Me.Label78.Text = "F9                Buscar  Facturas"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TextBox39
        '
        Me.TextBox39.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox39.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox39.Location = New System.Drawing.Point(576, 218)
        Me.TextBox39.MaxLength = 10
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(100, 26)
        Me.TextBox39.TabIndex = 576
        Me.TextBox39.TabStop = False
        Me.TextBox39.Text = "TextBox39"
        Me.TextBox39.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox40
        '
        Me.TextBox40.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox40.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox40.Location = New System.Drawing.Point(184, 511)
        Me.TextBox40.MaxLength = 10
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(100, 26)
        Me.TextBox40.TabIndex = 578
        Me.TextBox40.TabStop = False
        Me.TextBox40.Text = "TextBox40"
        Me.TextBox40.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label80
        '
        Me.Label80.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label80.BackColor = System.Drawing.Color.Transparent
        Me.Label80.Location = New System.Drawing.Point(8, 511)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(168, 23)
        Me.Label80.TabIndex = 579
        Me.Label80.Text = "ASR Nº"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label80.Visible = False
        '
        'Panel12
        '
        Me.Panel12.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel12.BackColor = System.Drawing.Color.Transparent
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel12.Controls.Add(Me.Label86)
        Me.Panel12.Controls.Add(Me.Label85)
        Me.Panel12.Controls.Add(Me.cmdAceptarGrabacion)
        Me.Panel12.Location = New System.Drawing.Point(200, 328)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(392, 160)
        Me.Panel12.TabIndex = 580
        '
        'Label86
        '
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.Red
        Me.Label86.Location = New System.Drawing.Point(24, 64)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(360, 64)
        Me.Label86.TabIndex = 1
        Me.Label86.Text = "Número"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label85
        '
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Blue
        Me.Label85.Location = New System.Drawing.Point(24, 8)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(360, 64)
        Me.Label85.TabIndex = 0
        Me.Label85.Text = "Comprobante Grabado Correctamente con Número"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdAceptarGrabacion
        '
        Me.cmdAceptarGrabacion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAceptarGrabacion.Location = New System.Drawing.Point(152, 130)
        Me.cmdAceptarGrabacion.Name = "cmdAceptarGrabacion"
        Me.cmdAceptarGrabacion.Size = New System.Drawing.Size(80, 23)
        Me.cmdAceptarGrabacion.TabIndex = 2
        Me.cmdAceptarGrabacion.Text = "Aceptar"
        '
        'TextBox41
        '
        Me.TextBox41.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox41.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox41.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox41.ForeColor = System.Drawing.Color.Blue
        Me.TextBox41.Location = New System.Drawing.Point(480, 8)
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(304, 24)
        Me.TextBox41.TabIndex = 581
        Me.TextBox41.Text = "TextBox41"
        Me.TextBox41.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CmdImprimir
        '
        Me.CmdImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdImprimir.BackColor = System.Drawing.Color.Transparent
        Me.CmdImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdImprimir.Location = New System.Drawing.Point(604, 117)
        Me.CmdImprimir.Name = "CmdImprimir"
        Me.CmdImprimir.Size = New System.Drawing.Size(94, 23)
        Me.CmdImprimir.TabIndex = 582
        Me.CmdImprimir.TabStop = False
        Me.CmdImprimir.Text = "Imprimir"
        Me.CmdImprimir.UseVisualStyleBackColor = False
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(556, 512)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 577
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'TextBox42
        '
        Me.TextBox42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox42.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox42.Location = New System.Drawing.Point(184, 120)
        Me.TextBox42.MaxLength = 13
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.Size = New System.Drawing.Size(112, 20)
        Me.TextBox42.TabIndex = 583
        Me.TextBox42.TabStop = False
        Me.TextBox42.Text = "TEXTBOX42"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "HH:mm:ss"
        Me.DateTimePicker1.Location = New System.Drawing.Point(497, 144)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(91, 20)
        Me.DateTimePicker1.TabIndex = 620
        '
        'Ventas_modifica
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(792, 639)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel12)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.TextBox41)
        Me.Controls.Add(Me.TextBox40)
        Me.Controls.Add(Me.TextBox39)
        Me.Controls.Add(Me.TextBox36)
        Me.Controls.Add(Me.TxtMoneda33)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TxtMoneda32)
        Me.Controls.Add(Me.TxtMoneda31)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TxtMoneda27)
        Me.Controls.Add(Me.TxtMoneda23)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TxtMoneda24)
        Me.Controls.Add(Me.TxtMoneda22)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.TxtMoneda21)
        Me.Controls.Add(Me.TxtMoneda20)
        Me.Controls.Add(Me.TxtMoneda19)
        Me.Controls.Add(Me.TxtMoneda18)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TxtMoneda15)
        Me.Controls.Add(Me.TxtMoneda8)
        Me.Controls.Add(Me.TxtMoneda7)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.TxtMoneda5)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.TxtMoneda3)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.TxtMoneda26)
        Me.Controls.Add(Me.TxtMoneda17)
        Me.Controls.Add(Me.TxtMoneda12)
        Me.Controls.Add(Me.TxtMoneda11)
        Me.Controls.Add(Me.TxtMoneda10)
        Me.Controls.Add(Me.TxtMoneda9)
        Me.Controls.Add(Me.TxtMoneda25)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.CodigoLinea)
        Me.Controls.Add(Me.TextBox35)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TextBox42)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.Label80)
        Me.Controls.Add(Me.Label84)
        Me.Controls.Add(Me.Label82)
        Me.Controls.Add(Me.Label81)
        Me.Controls.Add(Me.Label79)
        Me.Controls.Add(Me.Label78)
        Me.Controls.Add(Me.Label72)
        Me.Controls.Add(Me.Label71)
        Me.Controls.Add(Me.Label70)
        Me.Controls.Add(Me.cmdMostrarSimcard)
        Me.Controls.Add(Me.CmdMostrarESN)
        Me.Controls.Add(Me.cmdMostrarTPY)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Linea5)
        Me.Controls.Add(Me.Linea3)
        Me.Controls.Add(Me.Linea4)
        Me.Controls.Add(Me.Linea6)
        Me.Controls.Add(Me.Linea1)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Linea2)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label77)
        Me.Controls.Add(Me.dgDetalle)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.Volcar1)
        Me.Controls.Add(Me.Copiar1)
        Me.Controls.Add(Me.Borrar1)
        Me.Controls.Add(Me.Nuevo1)
        Me.Controls.Add(Me.Volcar2)
        Me.Controls.Add(Me.Nuevo2)
        Me.Controls.Add(Me.Zoom2)
        Me.Controls.Add(Me.Copiar2)
        Me.Controls.Add(Me.Borrar2)
        Me.Controls.Add(Me.Zoom1)
        Me.Controls.Add(Me.CmdImprimir)
        Me.Controls.Add(Me.Label61)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.txtFocus)
        Me.Controls.Add(Me.WinPopup1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "Ventas_modifica"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modificación de Ventas"
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nuevo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Copiar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Zoom2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Copiar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Zoom1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nuevo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgCuotas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.dgFormaCobro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.dgCheque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.dgTarjeta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        CType(Me.dgNotaCredito, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        CType(Me.dgRangoTpy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.pbEliminarTarjetas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgtarjetas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        CType(Me.dgTpy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        CType(Me.dgRangosGenerados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.pbEliminarDsn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAgregarDsn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDsn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.pbEliminarSimcard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAgregarSimcard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSimcard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        CType(Me.pbEliminarEsn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgEsn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
