Partial Class MantenimientoPromocion
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MantenimientoPromocion))
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.cmdUltimo = New System.Windows.Forms.Button
        Me.cmdSiguiente = New System.Windows.Forms.Button
        Me.cmdAnterior = New System.Windows.Forms.Button
        Me.cmdPrimero = New System.Windows.Forms.Button
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Linea1 = New System.Windows.Forms.Label
        Me.dGPrecio = New System.Windows.Forms.DataGrid
        Me.cmdGrilla = New System.Windows.Forms.PictureBox
        Me.cmdNuevoPre = New System.Windows.Forms.PictureBox
        Me.cmdGrabarPre = New System.Windows.Forms.PictureBox
        Me.cmdEliminarPre = New System.Windows.Forms.PictureBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdEliminar = New System.Windows.Forms.Button
        Me.cmdbuscar = New System.Windows.Forms.Button
        Me.Fecha2 = New Fecha.Fecha
        Me.Fecha1 = New Fecha.Fecha
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.Fecha4 = New Fecha.Fecha
        Me.Fecha3 = New Fecha.Fecha
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        CType(Me.dGPrecio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Location = New System.Drawing.Point(200, 16)
        Me.TextBox1.MaxLength = 25
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(168, 20)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Text = "TEXTBOX1"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(32, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 20)
        Me.Label1.TabIndex = 119
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(200, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(576, 20)
        Me.Label2.TabIndex = 120
        Me.Label2.Text = "Label2"
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.Moccasin
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 1
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.LightCoral
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.ForeColor = System.Drawing.Color.Cyan
        Me.BottomRightColor.Location = New System.Drawing.Point(732, 555)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 0
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUltimo.BackColor = System.Drawing.Color.Transparent
        Me.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUltimo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUltimo.Location = New System.Drawing.Point(630, 88)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(96, 23)
        Me.cmdUltimo.TabIndex = 12
        Me.cmdUltimo.Text = "&Ultimo"
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSiguiente.BackColor = System.Drawing.Color.Transparent
        Me.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSiguiente.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSiguiente.Location = New System.Drawing.Point(630, 64)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(96, 23)
        Me.cmdSiguiente.TabIndex = 11
        Me.cmdSiguiente.Text = "&Siguiente"
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnterior.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnterior.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAnterior.Location = New System.Drawing.Point(630, 40)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(96, 23)
        Me.cmdAnterior.TabIndex = 10
        Me.cmdAnterior.Text = "&Anterior"
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrimero.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrimero.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrimero.Location = New System.Drawing.Point(630, 16)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(96, 23)
        Me.cmdPrimero.TabIndex = 9
        Me.cmdPrimero.Text = "&Primero"
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox5.Location = New System.Drawing.Point(200, 200)
        Me.TextBox5.MaxLength = 5
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(72, 20)
        Me.TextBox5.TabIndex = 3
        Me.TextBox5.Text = "TEXTBOX5"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.HotPink
        Me.Label11.Location = New System.Drawing.Point(15, 184)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(710, 3)
        Me.Label11.TabIndex = 516
        '
        'Label8
        '
        Me.Label8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.HotPink
        Me.Label8.Location = New System.Drawing.Point(726, 184)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(3, 368)
        Me.Label8.TabIndex = 515
        '
        'Linea1
        '
        Me.Linea1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left)), System.Windows.Forms.AnchorStyles)
        Me.Linea1.BackColor = System.Drawing.Color.HotPink
        Me.Linea1.Location = New System.Drawing.Point(15, 184)
        Me.Linea1.Name = "Linea1"
        Me.Linea1.Size = New System.Drawing.Size(3, 368)
        Me.Linea1.TabIndex = 514
        '
        'dGPrecio
        '
        Me.dGPrecio.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dGPrecio.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dGPrecio.CaptionBackColor = System.Drawing.Color.HotPink
        Me.dGPrecio.DataMember = ""
        Me.dGPrecio.FlatMode = True
        Me.dGPrecio.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dGPrecio.Location = New System.Drawing.Point(23, 280)
        Me.dGPrecio.Name = "dGPrecio"
        Me.dGPrecio.Size = New System.Drawing.Size(694, 256)
        Me.dGPrecio.TabIndex = 507
        '
        'cmdGrilla
        '
        Me.cmdGrilla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrilla.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cmdGrilla.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdGrilla.Image = CType(resources.GetObject("cmdGrilla.Image"), System.Drawing.Image)
        Me.cmdGrilla.Location = New System.Drawing.Point(621, 192)
        Me.cmdGrilla.Name = "cmdGrilla"
        Me.cmdGrilla.Size = New System.Drawing.Size(25, 25)
        Me.cmdGrilla.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.cmdGrilla.TabIndex = 508
        Me.cmdGrilla.TabStop = False
        '
        'cmdNuevoPre
        '
        Me.cmdNuevoPre.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNuevoPre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cmdNuevoPre.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdNuevoPre.Image = CType(resources.GetObject("cmdNuevoPre.Image"), System.Drawing.Image)
        Me.cmdNuevoPre.Location = New System.Drawing.Point(645, 192)
        Me.cmdNuevoPre.Name = "cmdNuevoPre"
        Me.cmdNuevoPre.Size = New System.Drawing.Size(25, 25)
        Me.cmdNuevoPre.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.cmdNuevoPre.TabIndex = 509
        Me.cmdNuevoPre.TabStop = False
        '
        'cmdGrabarPre
        '
        Me.cmdGrabarPre.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrabarPre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cmdGrabarPre.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdGrabarPre.Image = CType(resources.GetObject("cmdGrabarPre.Image"), System.Drawing.Image)
        Me.cmdGrabarPre.Location = New System.Drawing.Point(669, 192)
        Me.cmdGrabarPre.Name = "cmdGrabarPre"
        Me.cmdGrabarPre.Size = New System.Drawing.Size(25, 25)
        Me.cmdGrabarPre.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.cmdGrabarPre.TabIndex = 510
        Me.cmdGrabarPre.TabStop = False
        '
        'cmdEliminarPre
        '
        Me.cmdEliminarPre.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminarPre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cmdEliminarPre.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdEliminarPre.Image = CType(resources.GetObject("cmdEliminarPre.Image"), System.Drawing.Image)
        Me.cmdEliminarPre.Location = New System.Drawing.Point(693, 192)
        Me.cmdEliminarPre.Name = "cmdEliminarPre"
        Me.cmdEliminarPre.Size = New System.Drawing.Size(25, 25)
        Me.cmdEliminarPre.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.cmdEliminarPre.TabIndex = 511
        Me.cmdEliminarPre.TabStop = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(56, 200)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(136, 23)
        Me.Label6.TabIndex = 512
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackColor = System.Drawing.Color.HotPink
        Me.Label9.Location = New System.Drawing.Point(16, 554)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(710, 3)
        Me.Label9.TabIndex = 522
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(280, 200)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(296, 23)
        Me.Label13.TabIndex = 523
        Me.Label13.Text = "Label13"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEliminar.Location = New System.Drawing.Point(535, 16)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(96, 23)
        Me.cmdEliminar.TabIndex = 8
        Me.cmdEliminar.Text = "Eliminar"
        '
        'cmdbuscar
        '
        Me.cmdbuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdbuscar.BackColor = System.Drawing.Color.Transparent
        Me.cmdbuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdbuscar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdbuscar.Location = New System.Drawing.Point(630, 112)
        Me.cmdbuscar.Name = "cmdbuscar"
        Me.cmdbuscar.Size = New System.Drawing.Size(96, 23)
        Me.cmdbuscar.TabIndex = 13
        Me.cmdbuscar.Text = "Buscar"
        '
        'Fecha2
        '
        Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha2.Location = New System.Drawing.Point(200, 248)
        Me.Fecha2.MaxLength = 10
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(96, 20)
        Me.Fecha2.TabIndex = 525
        Me.Fecha2.Text = "Fecha2"
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(200, 224)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(96, 20)
        Me.Fecha1.TabIndex = 524
        Me.Fecha1.Text = "Fecha1"
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label43.Location = New System.Drawing.Point(144, 248)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(48, 20)
        Me.Label43.TabIndex = 527
        Me.Label43.Text = "Hasta"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label41.Location = New System.Drawing.Point(144, 224)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(48, 20)
        Me.Label41.TabIndex = 526
        Me.Label41.Text = "Desde"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.Fecha4)
        Me.Panel3.Controls.Add(Me.Fecha3)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Location = New System.Drawing.Point(16, 80)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(464, 80)
        Me.Panel3.TabIndex = 819
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Location = New System.Drawing.Point(352, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(96, 56)
        Me.Button1.TabIndex = 495
        Me.Button1.Text = ">> Generar promoción para el período"
        '
        'Fecha4
        '
        Me.Fecha4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha4.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha4.Location = New System.Drawing.Point(232, 48)
        Me.Fecha4.MaxLength = 10
        Me.Fecha4.Name = "Fecha4"
        Me.Fecha4.Size = New System.Drawing.Size(96, 20)
        Me.Fecha4.TabIndex = 492
        Me.Fecha4.Text = "Fecha4"
        '
        'Fecha3
        '
        Me.Fecha3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha3.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha3.Location = New System.Drawing.Point(72, 48)
        Me.Fecha3.MaxLength = 10
        Me.Fecha3.Name = "Fecha3"
        Me.Fecha3.Size = New System.Drawing.Size(96, 20)
        Me.Fecha3.TabIndex = 491
        Me.Fecha3.Text = "Fecha3"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label3.Location = New System.Drawing.Point(176, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 20)
        Me.Label3.TabIndex = 494
        Me.Label3.Text = "Hasta"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label4.Location = New System.Drawing.Point(16, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 20)
        Me.Label4.TabIndex = 493
        Me.Label4.Text = "Desde"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(16, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(152, 24)
        Me.Label5.TabIndex = 490
        Me.Label5.Text = "Período de Generación"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(488, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 96)
        Me.Label7.TabIndex = 496
        Me.Label7.Text = "Para copiar la promocion anterior ingresar en las fechas de abajo el periodo a ge" & _
            "nerar y en las fechas de abajo el periodo a copiar"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MantenimientoPromocion
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(742, 566)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdbuscar)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Linea1)
        Me.Controls.Add(Me.dGPrecio)
        Me.Controls.Add(Me.cmdGrilla)
        Me.Controls.Add(Me.cmdNuevoPre)
        Me.Controls.Add(Me.cmdGrabarPre)
        Me.Controls.Add(Me.cmdEliminarPre)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdUltimo)
        Me.Controls.Add(Me.cmdSiguiente)
        Me.Controls.Add(Me.cmdAnterior)
        Me.Controls.Add(Me.cmdPrimero)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label7)
        Me.KeyPreview = True
        Me.Name = "MantenimientoPromocion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Productos en Promoción"
        CType(Me.dGPrecio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents cmdGrilla As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Tool As System.Windows.Forms.ToolTip
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdbuscar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevoPre As System.Windows.Forms.PictureBox
    Friend WithEvents cmdGrabarPre As System.Windows.Forms.PictureBox
    Friend WithEvents cmdEliminarPre As System.Windows.Forms.PictureBox
    Friend WithEvents dGPrecio As System.Windows.Forms.DataGrid
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Fecha4 As Fecha.Fecha
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents Label7 As System.Windows.Forms.Label

#End Region

End Class
