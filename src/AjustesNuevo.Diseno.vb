Imports System.Data.SqlClient
Imports TxtMoneda.TxtMoneda
Imports Stock.Funcion
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AjustesNuevo))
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
        Me.Volcar2 = New System.Windows.Forms.PictureBox
        Me.Nuevo1 = New System.Windows.Forms.PictureBox
        Me.Zoom2 = New System.Windows.Forms.PictureBox
        Me.Borrar2 = New System.Windows.Forms.PictureBox
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label18 = New System.Windows.Forms.Label
        Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label28 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Linea5 = New System.Windows.Forms.Label
        Me.Linea4 = New System.Windows.Forms.Label
        Me.Linea6 = New System.Windows.Forms.Label
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.Nuevo2 = New System.Windows.Forms.PictureBox
        Me.Volcar1 = New System.Windows.Forms.PictureBox
        Me.Copiar2 = New System.Windows.Forms.PictureBox
        Me.Copiar1 = New System.Windows.Forms.PictureBox
        Me.Zoom1 = New System.Windows.Forms.PictureBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Borrar1 = New System.Windows.Forms.PictureBox
        Me.Linea2 = New System.Windows.Forms.Label
        Me.dgDetalle = New System.Windows.Forms.DataGrid
        Me.txtFocus = New System.Windows.Forms.TextBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Textbox4 = New System.Windows.Forms.Label
        Me.Linea3 = New System.Windows.Forms.Label
        Me.Linea1 = New System.Windows.Forms.Label
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.pbEliminarDsn = New System.Windows.Forms.PictureBox
        Me.pbAgregarDsn = New System.Windows.Forms.PictureBox
        Me.Label65 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label66 = New System.Windows.Forms.Label
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.dgDsn = New System.Windows.Forms.DataGrid
        Me.CodigoLinea = New System.Windows.Forms.TextBox
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.pbEliminarSimcard = New System.Windows.Forms.PictureBox
        Me.pbAgregarSimcard = New System.Windows.Forms.PictureBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Label56 = New System.Windows.Forms.Label
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.dgSimcard = New System.Windows.Forms.DataGrid
        Me.cmdMostrarSimcard = New System.Windows.Forms.Button
        Me.CmdMostrarESN = New System.Windows.Forms.Button
        Me.cmdMostrarTPY = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.cmdSalirRango = New System.Windows.Forms.Button
        Me.dgRangosGenerados = New System.Windows.Forms.DataGrid
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.pbEliminarTpy = New System.Windows.Forms.PictureBox
        Me.pbAgregarTpy = New System.Windows.Forms.PictureBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmdCancelarTpy = New System.Windows.Forms.Button
        Me.cmdAceptarTpy = New System.Windows.Forms.Button
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.dgTarjeta = New System.Windows.Forms.DataGrid
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox45 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Fecha3 = New Fecha.Fecha
        Me.Fecha2 = New Fecha.Fecha
        Me.Fecha1 = New Fecha.Fecha
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nuevo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Zoom2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.Nuevo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Copiar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Copiar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Zoom1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.pbEliminarDsn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAgregarDsn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDsn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        CType(Me.pbEliminarSimcard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAgregarSimcard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSimcard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.dgRangosGenerados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbEliminarTpy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAgregarTpy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgTarjeta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.Image = CType(resources.GetObject("cmdEliminar.Image"), System.Drawing.Image)
        Me.cmdEliminar.Location = New System.Drawing.Point(3, 132)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(35, 35)
        Me.cmdEliminar.TabIndex = 410
        Me.ToolTip1.SetToolTip(Me.cmdEliminar, "Eliminar un Comprobante")
        Me.cmdEliminar.UseVisualStyleBackColor = False
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdNuevo.BackColor = System.Drawing.Color.Transparent
        Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNuevo.Image = CType(resources.GetObject("cmdNuevo.Image"), System.Drawing.Image)
        Me.cmdNuevo.Location = New System.Drawing.Point(3, 4)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(35, 35)
        Me.cmdNuevo.TabIndex = 413
        Me.ToolTip1.SetToolTip(Me.cmdNuevo, "Crear un nuevo Comprobante")
        Me.cmdNuevo.UseVisualStyleBackColor = False
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdPrimero.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrimero.Location = New System.Drawing.Point(35, 4)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(35, 35)
        Me.cmdPrimero.TabIndex = 406
        Me.cmdPrimero.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.cmdPrimero, "Ir al primer registro")
        Me.cmdPrimero.UseVisualStyleBackColor = False
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBuscar.Image = CType(resources.GetObject("cmdBuscar.Image"), System.Drawing.Image)
        Me.cmdBuscar.Location = New System.Drawing.Point(35, 132)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(35, 35)
        Me.cmdBuscar.TabIndex = 415
        Me.ToolTip1.SetToolTip(Me.cmdBuscar, "Buscar Comprobante")
        Me.cmdBuscar.UseVisualStyleBackColor = False
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelar.Image = CType(resources.GetObject("cmdCancelar.Image"), System.Drawing.Image)
        Me.cmdCancelar.Location = New System.Drawing.Point(3, 100)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(35, 35)
        Me.cmdCancelar.TabIndex = 414
        Me.ToolTip1.SetToolTip(Me.cmdCancelar, "Cancelar la acción actual")
        Me.cmdCancelar.UseVisualStyleBackColor = False
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
        Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGrabar.Image = CType(resources.GetObject("cmdGrabar.Image"), System.Drawing.Image)
        Me.cmdGrabar.Location = New System.Drawing.Point(3, 68)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(35, 35)
        Me.cmdGrabar.TabIndex = 412
        Me.cmdGrabar.Tag = ""
        Me.ToolTip1.SetToolTip(Me.cmdGrabar, "Grabar el Comprobante")
        Me.cmdGrabar.UseVisualStyleBackColor = False
        '
        'cmdModificar
        '
        Me.cmdModificar.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
        Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdModificar.Image = CType(resources.GetObject("cmdModificar.Image"), System.Drawing.Image)
        Me.cmdModificar.Location = New System.Drawing.Point(3, 36)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(35, 35)
        Me.cmdModificar.TabIndex = 411
        Me.ToolTip1.SetToolTip(Me.cmdModificar, "Modificar un Comprobante")
        Me.cmdModificar.UseVisualStyleBackColor = False
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdUltimo.BackColor = System.Drawing.Color.Transparent
        Me.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUltimo.Location = New System.Drawing.Point(35, 100)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(35, 35)
        Me.cmdUltimo.TabIndex = 409
        Me.cmdUltimo.Text = ">>"
        Me.ToolTip1.SetToolTip(Me.cmdUltimo, "Ir al últmo registro")
        Me.cmdUltimo.UseVisualStyleBackColor = False
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdSiguiente.BackColor = System.Drawing.Color.Transparent
        Me.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSiguiente.Location = New System.Drawing.Point(35, 68)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(35, 35)
        Me.cmdSiguiente.TabIndex = 408
        Me.cmdSiguiente.Text = ">"
        Me.ToolTip1.SetToolTip(Me.cmdSiguiente, "Ir al registro siguiente")
        Me.cmdSiguiente.UseVisualStyleBackColor = False
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdAnterior.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnterior.Location = New System.Drawing.Point(35, 36)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(35, 35)
        Me.cmdAnterior.TabIndex = 407
        Me.cmdAnterior.Text = "<"
        Me.ToolTip1.SetToolTip(Me.cmdAnterior, "Ir al registro anterior")
        Me.cmdAnterior.UseVisualStyleBackColor = False
        '
        'Volcar2
        '
        Me.Volcar2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Volcar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar2.Image = CType(resources.GetObject("Volcar2.Image"), System.Drawing.Image)
        Me.Volcar2.Location = New System.Drawing.Point(847, 232)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(25, 25)
        Me.Volcar2.TabIndex = 415
        Me.Volcar2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Volcar2, "Agregar detalle")
        '
        'Nuevo1
        '
        Me.Nuevo1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Nuevo1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Nuevo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Nuevo1.Image = CType(resources.GetObject("Nuevo1.Image"), System.Drawing.Image)
        Me.Nuevo1.Location = New System.Drawing.Point(847, 208)
        Me.Nuevo1.Name = "Nuevo1"
        Me.Nuevo1.Size = New System.Drawing.Size(27, 27)
        Me.Nuevo1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Nuevo1.TabIndex = 408
        Me.Nuevo1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Nuevo1, "Nuevo Detalle")
        '
        'Zoom2
        '
        Me.Zoom2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Zoom2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Zoom2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Zoom2.Image = CType(resources.GetObject("Zoom2.Image"), System.Drawing.Image)
        Me.Zoom2.Location = New System.Drawing.Point(847, 256)
        Me.Zoom2.Name = "Zoom2"
        Me.Zoom2.Size = New System.Drawing.Size(25, 25)
        Me.Zoom2.TabIndex = 411
        Me.Zoom2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Zoom2, "Buscar Productos")
        '
        'Borrar2
        '
        Me.Borrar2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Borrar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar2.Image = CType(resources.GetObject("Borrar2.Image"), System.Drawing.Image)
        Me.Borrar2.Location = New System.Drawing.Point(847, 304)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(25, 25)
        Me.Borrar2.TabIndex = 417
        Me.Borrar2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Borrar2, "Eliminar Detalle")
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
        Me.BottomRightColor.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BottomRightColor.Location = New System.Drawing.Point(886, 500)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 445
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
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
        Me.Panel2.Location = New System.Drawing.Point(824, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(72, 171)
        Me.Panel2.TabIndex = 448
        '
        'Label18
        '
        Me.Label18.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(528, 448)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(168, 23)
        Me.Label18.TabIndex = 463
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda12
        '
        Me.TxtMoneda12.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.TxtMoneda12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda12.Location = New System.Drawing.Point(704, 448)
        Me.TxtMoneda12.Name = "TxtMoneda12"
        Me.TxtMoneda12.ReadOnly = True
        Me.TxtMoneda12.Size = New System.Drawing.Size(144, 20)
        Me.TxtMoneda12.TabIndex = 459
        Me.TxtMoneda12.TxtMonedaBase = "0"
        Me.TxtMoneda12.TxtMonedaDecimales = Nothing
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(208, 16)
        Me.TextBox2.MaxLength = 5
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(72, 20)
        Me.TextBox2.TabIndex = 479
        Me.TextBox2.Text = "TEXTBOX2"
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Location = New System.Drawing.Point(24, 232)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(100, 20)
        Me.TextBox6.TabIndex = 476
        Me.TextBox6.Text = "TEXTBOX6"
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.Location = New System.Drawing.Point(216, 232)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda2.TabIndex = 478
        Me.TxtMoneda2.Text = "TxtMoneda2"
        Me.TxtMoneda2.TxtMonedaBase = "0"
        Me.TxtMoneda2.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(312, 232)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda1.TabIndex = 477
        Me.TxtMoneda1.Text = "TxtMoneda1"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        '
        'TextBox13
        '
        Me.TextBox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox13.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox13.Location = New System.Drawing.Point(384, 251)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(100, 20)
        Me.TextBox13.TabIndex = 475
        Me.TextBox13.Text = "TEXTBOX13"
        '
        'TxtMoneda19
        '
        Me.TxtMoneda19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda19.Location = New System.Drawing.Point(408, 232)
        Me.TxtMoneda19.Name = "TxtMoneda19"
        Me.TxtMoneda19.Size = New System.Drawing.Size(78, 20)
        Me.TxtMoneda19.TabIndex = 470
        Me.TxtMoneda19.Text = "TxtMoneda19"
        Me.TxtMoneda19.TxtMonedaBase = "0"
        Me.TxtMoneda19.TxtMonedaDecimales = Nothing
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(24, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(176, 23)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "fecha"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Location = New System.Drawing.Point(120, 232)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "TextBox1"
        '
        'TxtMoneda18
        '
        Me.TxtMoneda18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda18.Location = New System.Drawing.Point(568, 232)
        Me.TxtMoneda18.Name = "TxtMoneda18"
        Me.TxtMoneda18.Size = New System.Drawing.Size(87, 20)
        Me.TxtMoneda18.TabIndex = 466
        Me.TxtMoneda18.Text = "TxtMoneda18"
        Me.TxtMoneda18.TxtMonedaBase = "0"
        Me.TxtMoneda18.TxtMonedaDecimales = Nothing
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(24, 114)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(176, 23)
        Me.Label28.TabIndex = 458
        Me.Label28.Text = "concepto"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(208, 115)
        Me.TextBox7.MaxLength = 5
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(72, 20)
        Me.TextBox7.TabIndex = 457
        Me.TextBox7.Text = "TEXTBOX7"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Location = New System.Drawing.Point(288, 114)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(400, 23)
        Me.Label29.TabIndex = 459
        Me.Label29.Text = "Label29"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda6.Location = New System.Drawing.Point(759, 208)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.ReadOnly = True
        Me.TxtMoneda6.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda6.TabIndex = 453
        Me.TxtMoneda6.Text = "TxtMoneda6"
        Me.TxtMoneda6.TxtMonedaBase = "0"
        Me.TxtMoneda6.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda4.Location = New System.Drawing.Point(672, 208)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.ReadOnly = True
        Me.TxtMoneda4.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda4.TabIndex = 451
        Me.TxtMoneda4.Text = "TxtMoneda4"
        Me.TxtMoneda4.TxtMonedaBase = "0"
        Me.TxtMoneda4.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda3.Location = New System.Drawing.Point(591, 208)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(81, 20)
        Me.TxtMoneda3.TabIndex = 450
        Me.TxtMoneda3.Text = "TxtMoneda3"
        Me.TxtMoneda3.TxtMonedaBase = "0"
        Me.TxtMoneda3.TxtMonedaDecimales = Nothing
        '
        'Label13
        '
        Me.Label13.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(760, 184)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(89, 23)
        Me.Label13.TabIndex = 443
        Me.Label13.Text = "total"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(672, 184)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 23)
        Me.Label11.TabIndex = 441
        Me.Label11.Text = "costo"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(592, 184)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 23)
        Me.Label10.TabIndex = 440
        Me.Label10.Text = "cantidad"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(142, 184)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 23)
        Me.Label9.TabIndex = 439
        Me.Label9.Text = "descripcion"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(24, 184)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 23)
        Me.Label8.TabIndex = 438
        Me.Label8.Text = "codigo"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Linea5
        '
        Me.Linea5.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.Linea5.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea5.Location = New System.Drawing.Point(232, 352)
        Me.Linea5.Name = "Linea5"
        Me.Linea5.Size = New System.Drawing.Size(88, 32)
        Me.Linea5.TabIndex = 437
        Me.Linea5.Visible = False
        '
        'Linea4
        '
        Me.Linea4.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.Linea4.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea4.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.Linea4.Location = New System.Drawing.Point(408, 352)
        Me.Linea4.Name = "Linea4"
        Me.Linea4.Size = New System.Drawing.Size(88, 32)
        Me.Linea4.TabIndex = 435
        '
        'Linea6
        '
        Me.Linea6.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.Linea6.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea6.Location = New System.Drawing.Point(496, 352)
        Me.Linea6.Name = "Linea6"
        Me.Linea6.Size = New System.Drawing.Size(88, 32)
        Me.Linea6.TabIndex = 433
        Me.Linea6.Visible = False
        '
        'TextBox10
        '
        Me.TextBox10.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right))
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.Location = New System.Drawing.Point(136, 208)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Size = New System.Drawing.Size(284, 20)
        Me.TextBox10.TabIndex = 9
        Me.TextBox10.Text = "TextBox10"
        '
        'TextBox9
        '
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox9.Location = New System.Drawing.Point(24, 208)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(115, 20)
        Me.TextBox9.TabIndex = 8
        Me.TextBox9.Text = "TEXTBOX9"
        '
        'Nuevo2
        '
        Me.Nuevo2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Nuevo2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Nuevo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Nuevo2.Image = CType(resources.GetObject("Nuevo2.Image"), System.Drawing.Image)
        Me.Nuevo2.Location = New System.Drawing.Point(847, 208)
        Me.Nuevo2.Name = "Nuevo2"
        Me.Nuevo2.Size = New System.Drawing.Size(25, 25)
        Me.Nuevo2.TabIndex = 410
        Me.Nuevo2.TabStop = False
        Me.Nuevo2.Visible = False
        '
        'Volcar1
        '
        Me.Volcar1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar1.Image = CType(resources.GetObject("Volcar1.Image"), System.Drawing.Image)
        Me.Volcar1.Location = New System.Drawing.Point(847, 232)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(25, 25)
        Me.Volcar1.TabIndex = 414
        Me.Volcar1.TabStop = False
        '
        'Copiar2
        '
        Me.Copiar2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Copiar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Copiar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Copiar2.Image = CType(resources.GetObject("Copiar2.Image"), System.Drawing.Image)
        Me.Copiar2.Location = New System.Drawing.Point(847, 280)
        Me.Copiar2.Name = "Copiar2"
        Me.Copiar2.Size = New System.Drawing.Size(25, 25)
        Me.Copiar2.TabIndex = 413
        Me.Copiar2.TabStop = False
        '
        'Copiar1
        '
        Me.Copiar1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Copiar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Copiar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Copiar1.Image = CType(resources.GetObject("Copiar1.Image"), System.Drawing.Image)
        Me.Copiar1.Location = New System.Drawing.Point(847, 280)
        Me.Copiar1.Name = "Copiar1"
        Me.Copiar1.Size = New System.Drawing.Size(25, 25)
        Me.Copiar1.TabIndex = 412
        Me.Copiar1.TabStop = False
        '
        'Zoom1
        '
        Me.Zoom1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Zoom1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Zoom1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Zoom1.Image = CType(resources.GetObject("Zoom1.Image"), System.Drawing.Image)
        Me.Zoom1.Location = New System.Drawing.Point(847, 256)
        Me.Zoom1.Name = "Zoom1"
        Me.Zoom1.Size = New System.Drawing.Size(25, 25)
        Me.Zoom1.TabIndex = 409
        Me.Zoom1.TabStop = False
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Location = New System.Drawing.Point(208, 40)
        Me.TextBox3.MaxLength = 5
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(72, 20)
        Me.TextBox3.TabIndex = 2
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'Borrar1
        '
        Me.Borrar1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Borrar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar1.Image = CType(resources.GetObject("Borrar1.Image"), System.Drawing.Image)
        Me.Borrar1.Location = New System.Drawing.Point(847, 304)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(25, 25)
        Me.Borrar1.TabIndex = 416
        Me.Borrar1.TabStop = False
        '
        'Linea2
        '
        Me.Linea2.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.Linea2.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea2.Location = New System.Drawing.Point(320, 352)
        Me.Linea2.Name = "Linea2"
        Me.Linea2.Size = New System.Drawing.Size(88, 32)
        Me.Linea2.TabIndex = 447
        Me.Linea2.Visible = False
        '
        'dgDetalle
        '
        Me.dgDetalle.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.dgDetalle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgDetalle.DataMember = ""
        Me.dgDetalle.FlatMode = True
        Me.dgDetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDetalle.Location = New System.Drawing.Point(24, 208)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(824, 232)
        Me.dgDetalle.TabIndex = 425
        '
        'txtFocus
        '
        Me.txtFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFocus.Location = New System.Drawing.Point(288, 232)
        Me.txtFocus.Name = "txtFocus"
        Me.txtFocus.Size = New System.Drawing.Size(152, 20)
        Me.txtFocus.TabIndex = 407
        Me.txtFocus.Text = "txtFocus"
        '
        'RadioButton1
        '
        Me.RadioButton1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(376, 88)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(192, 24)
        Me.RadioButton1.TabIndex = 446
        Me.RadioButton1.Text = "En más (+)"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'RadioButton2
        '
        Me.RadioButton2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(576, 88)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(192, 24)
        Me.RadioButton2.TabIndex = 447
        Me.RadioButton2.Text = "En menos (-)"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(24, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(176, 23)
        Me.Label5.TabIndex = 480
        Me.Label5.Text = "sucursal"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(24, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(176, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "tipo comprobante"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(288, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 23)
        Me.Label1.TabIndex = 481
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(288, 39)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(296, 23)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "Label20"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(24, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(176, 23)
        Me.Label3.TabIndex = 494
        Me.Label3.Text = "numero"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Textbox4
        '
        Me.Textbox4.BackColor = System.Drawing.Color.White
        Me.Textbox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Textbox4.ForeColor = System.Drawing.Color.IndianRed
        Me.Textbox4.Location = New System.Drawing.Point(208, 64)
        Me.Textbox4.Name = "Textbox4"
        Me.Textbox4.Size = New System.Drawing.Size(100, 24)
        Me.Textbox4.TabIndex = 495
        Me.Textbox4.Text = "Label13"
        Me.Textbox4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Linea3
        '
        Me.Linea3.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.Linea3.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea3.Location = New System.Drawing.Point(584, 352)
        Me.Linea3.Name = "Linea3"
        Me.Linea3.Size = New System.Drawing.Size(88, 32)
        Me.Linea3.TabIndex = 498
        Me.Linea3.Visible = False
        '
        'Linea1
        '
        Me.Linea1.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.Linea1.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea1.Location = New System.Drawing.Point(672, 352)
        Me.Linea1.Name = "Linea1"
        Me.Linea1.Size = New System.Drawing.Size(88, 32)
        Me.Linea1.TabIndex = 499
        Me.Linea1.Visible = False
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda15.Location = New System.Drawing.Point(481, 232)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(87, 20)
        Me.TxtMoneda15.TabIndex = 456
        Me.TxtMoneda15.Text = "TxtMoneda15"
        Me.TxtMoneda15.TxtMonedaBase = "0"
        Me.TxtMoneda15.TxtMonedaDecimales = Nothing
        '
        'Panel8
        '
        Me.Panel8.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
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
        Me.Panel8.Location = New System.Drawing.Point(255, 104)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(560, 399)
        Me.Panel8.TabIndex = 551
        '
        'pbEliminarDsn
        '
        Me.pbEliminarDsn.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.pbEliminarDsn.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarDsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarDsn.Image = CType(resources.GetObject("pbEliminarDsn.Image"), System.Drawing.Image)
        Me.pbEliminarDsn.Location = New System.Drawing.Point(526, 72)
        Me.pbEliminarDsn.Name = "pbEliminarDsn"
        Me.pbEliminarDsn.Size = New System.Drawing.Size(25, 25)
        Me.pbEliminarDsn.TabIndex = 434
        Me.pbEliminarDsn.TabStop = False
        '
        'pbAgregarDsn
        '
        Me.pbAgregarDsn.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.pbAgregarDsn.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbAgregarDsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbAgregarDsn.Image = CType(resources.GetObject("pbAgregarDsn.Image"), System.Drawing.Image)
        Me.pbAgregarDsn.Location = New System.Drawing.Point(526, 48)
        Me.pbAgregarDsn.Name = "pbAgregarDsn"
        Me.pbAgregarDsn.Size = New System.Drawing.Size(25, 25)
        Me.pbAgregarDsn.TabIndex = 433
        Me.pbAgregarDsn.TabStop = False
        '
        'Label65
        '
        Me.Label65.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(0, 16)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(560, 23)
        Me.Label65.TabIndex = 432
        Me.Label65.Text = "Carga de ESN"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button5
        '
        Me.Button5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button5.BackColor = System.Drawing.Color.Transparent
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button5.Location = New System.Drawing.Point(300, 367)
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
        Me.Button4.Location = New System.Drawing.Point(188, 367)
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
        Me.TextBox21.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.TextBox21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox21.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox21.Location = New System.Drawing.Point(104, 48)
        Me.TextBox21.MaxLength = 15
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(424, 20)
        Me.TextBox21.TabIndex = 428
        Me.TextBox21.Text = "TEXTBOX21"
        '
        'dgDsn
        '
        Me.dgDsn.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.dgDsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgDsn.DataMember = ""
        Me.dgDsn.FlatMode = True
        Me.dgDsn.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDsn.Location = New System.Drawing.Point(16, 48)
        Me.dgDsn.Name = "dgDsn"
        Me.dgDsn.RowHeadersVisible = False
        Me.dgDsn.Size = New System.Drawing.Size(512, 311)
        Me.dgDsn.TabIndex = 427
        '
        'CodigoLinea
        '
        Me.CodigoLinea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CodigoLinea.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CodigoLinea.Location = New System.Drawing.Point(24, 256)
        Me.CodigoLinea.MaxLength = 5
        Me.CodigoLinea.Name = "CodigoLinea"
        Me.CodigoLinea.Size = New System.Drawing.Size(160, 20)
        Me.CodigoLinea.TabIndex = 552
        Me.CodigoLinea.TabStop = False
        Me.CodigoLinea.Text = "CODIGOLINEA"
        '
        'Panel9
        '
        Me.Panel9.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel9.BackColor = System.Drawing.Color.Transparent
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.pbEliminarSimcard)
        Me.Panel9.Controls.Add(Me.pbAgregarSimcard)
        Me.Panel9.Controls.Add(Me.Label55)
        Me.Panel9.Controls.Add(Me.Button3)
        Me.Panel9.Controls.Add(Me.Button6)
        Me.Panel9.Controls.Add(Me.Label56)
        Me.Panel9.Controls.Add(Me.TextBox19)
        Me.Panel9.Controls.Add(Me.dgSimcard)
        Me.Panel9.Location = New System.Drawing.Point(225, 79)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(560, 399)
        Me.Panel9.TabIndex = 553
        '
        'pbEliminarSimcard
        '
        Me.pbEliminarSimcard.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.pbEliminarSimcard.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarSimcard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarSimcard.Image = CType(resources.GetObject("pbEliminarSimcard.Image"), System.Drawing.Image)
        Me.pbEliminarSimcard.Location = New System.Drawing.Point(528, 72)
        Me.pbEliminarSimcard.Name = "pbEliminarSimcard"
        Me.pbEliminarSimcard.Size = New System.Drawing.Size(25, 25)
        Me.pbEliminarSimcard.TabIndex = 434
        Me.pbEliminarSimcard.TabStop = False
        '
        'pbAgregarSimcard
        '
        Me.pbAgregarSimcard.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.pbAgregarSimcard.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbAgregarSimcard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbAgregarSimcard.Image = CType(resources.GetObject("pbAgregarSimcard.Image"), System.Drawing.Image)
        Me.pbAgregarSimcard.Location = New System.Drawing.Point(528, 48)
        Me.pbAgregarSimcard.Name = "pbAgregarSimcard"
        Me.pbAgregarSimcard.Size = New System.Drawing.Size(25, 25)
        Me.pbAgregarSimcard.TabIndex = 433
        Me.pbAgregarSimcard.TabStop = False
        '
        'Label55
        '
        Me.Label55.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(0, 16)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(560, 23)
        Me.Label55.TabIndex = 432
        Me.Label55.Text = "Carga de SIMCARD"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button3
        '
        Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button3.BackColor = System.Drawing.Color.Transparent
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Location = New System.Drawing.Point(300, 367)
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
        Me.Button6.Location = New System.Drawing.Point(188, 367)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(81, 23)
        Me.Button6.TabIndex = 430
        Me.Button6.Text = "Aceptar"
        Me.Button6.UseVisualStyleBackColor = False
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
        'TextBox19
        '
        Me.TextBox19.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.TextBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox19.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox19.Location = New System.Drawing.Point(104, 48)
        Me.TextBox19.MaxLength = 11
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(424, 20)
        Me.TextBox19.TabIndex = 428
        Me.TextBox19.Text = "TEXTBOX19"
        '
        'dgSimcard
        '
        Me.dgSimcard.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.dgSimcard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgSimcard.DataMember = ""
        Me.dgSimcard.FlatMode = True
        Me.dgSimcard.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSimcard.Location = New System.Drawing.Point(17, 48)
        Me.dgSimcard.Name = "dgSimcard"
        Me.dgSimcard.RowHeadersVisible = False
        Me.dgSimcard.Size = New System.Drawing.Size(512, 311)
        Me.dgSimcard.TabIndex = 427
        '
        'cmdMostrarSimcard
        '
        Me.cmdMostrarSimcard.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdMostrarSimcard.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrarSimcard.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrarSimcard.Location = New System.Drawing.Point(444, 484)
        Me.cmdMostrarSimcard.Name = "cmdMostrarSimcard"
        Me.cmdMostrarSimcard.Size = New System.Drawing.Size(135, 23)
        Me.cmdMostrarSimcard.TabIndex = 556
        Me.cmdMostrarSimcard.TabStop = False
        Me.cmdMostrarSimcard.Text = "Ver SIMCARD  (F4)"
        Me.cmdMostrarSimcard.UseVisualStyleBackColor = False
        '
        'CmdMostrarESN
        '
        Me.CmdMostrarESN.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.CmdMostrarESN.BackColor = System.Drawing.Color.Transparent
        Me.CmdMostrarESN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdMostrarESN.Location = New System.Drawing.Point(316, 484)
        Me.CmdMostrarESN.Name = "CmdMostrarESN"
        Me.CmdMostrarESN.Size = New System.Drawing.Size(132, 23)
        Me.CmdMostrarESN.TabIndex = 555
        Me.CmdMostrarESN.TabStop = False
        Me.CmdMostrarESN.Text = "Ver ESN  (F3)"
        Me.CmdMostrarESN.UseVisualStyleBackColor = False
        '
        'cmdMostrarTPY
        '
        Me.cmdMostrarTPY.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdMostrarTPY.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrarTPY.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrarTPY.Location = New System.Drawing.Point(188, 484)
        Me.cmdMostrarTPY.Name = "cmdMostrarTPY"
        Me.cmdMostrarTPY.Size = New System.Drawing.Size(132, 23)
        Me.cmdMostrarTPY.TabIndex = 554
        Me.cmdMostrarTPY.TabStop = False
        Me.cmdMostrarTPY.Text = "Ver TPY Generado (F2)"
        Me.cmdMostrarTPY.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.cmdSalirRango)
        Me.Panel3.Controls.Add(Me.dgRangosGenerados)
        Me.Panel3.Location = New System.Drawing.Point(260, 64)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(560, 279)
        Me.Panel3.TabIndex = 558
        '
        'cmdSalirRango
        '
        Me.cmdSalirRango.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdSalirRango.BackColor = System.Drawing.Color.Transparent
        Me.cmdSalirRango.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSalirRango.Location = New System.Drawing.Point(464, 239)
        Me.cmdSalirRango.Name = "cmdSalirRango"
        Me.cmdSalirRango.Size = New System.Drawing.Size(81, 23)
        Me.cmdSalirRango.TabIndex = 16
        Me.cmdSalirRango.Text = "Aceptar"
        Me.cmdSalirRango.UseVisualStyleBackColor = False
        '
        'dgRangosGenerados
        '
        Me.dgRangosGenerados.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)
        Me.dgRangosGenerados.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgRangosGenerados.CaptionText = "Rangos Generados"
        Me.dgRangosGenerados.DataMember = ""
        Me.dgRangosGenerados.FlatMode = True
        Me.dgRangosGenerados.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgRangosGenerados.Location = New System.Drawing.Point(12, 8)
        Me.dgRangosGenerados.Name = "dgRangosGenerados"
        Me.dgRangosGenerados.RowHeadersVisible = False
        Me.dgRangosGenerados.Size = New System.Drawing.Size(532, 223)
        Me.dgRangosGenerados.TabIndex = 5
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(664, 377)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 579
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'TextBox20
        '
        Me.TextBox20.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.TextBox20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox20.Location = New System.Drawing.Point(103, 72)
        Me.TextBox20.MaxLength = 11
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(425, 20)
        Me.TextBox20.TabIndex = 437
        Me.TextBox20.Text = "Textbox20"
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Location = New System.Drawing.Point(0, 70)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(104, 23)
        Me.Label51.TabIndex = 436
        Me.Label51.Text = "Ultimo Número :"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Location = New System.Drawing.Point(0, 47)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(104, 23)
        Me.Label50.TabIndex = 435
        Me.Label50.Text = "Primer Número :"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pbEliminarTpy
        '
        Me.pbEliminarTpy.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.pbEliminarTpy.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbEliminarTpy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbEliminarTpy.Image = CType(resources.GetObject("pbEliminarTpy.Image"), System.Drawing.Image)
        Me.pbEliminarTpy.Location = New System.Drawing.Point(528, 96)
        Me.pbEliminarTpy.Name = "pbEliminarTpy"
        Me.pbEliminarTpy.Size = New System.Drawing.Size(25, 25)
        Me.pbEliminarTpy.TabIndex = 434
        Me.pbEliminarTpy.TabStop = False
        '
        'pbAgregarTpy
        '
        Me.pbAgregarTpy.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.pbAgregarTpy.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pbAgregarTpy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbAgregarTpy.Image = CType(resources.GetObject("pbAgregarTpy.Image"), System.Drawing.Image)
        Me.pbAgregarTpy.Location = New System.Drawing.Point(528, 72)
        Me.pbAgregarTpy.Name = "pbAgregarTpy"
        Me.pbAgregarTpy.Size = New System.Drawing.Size(25, 25)
        Me.pbAgregarTpy.TabIndex = 433
        Me.pbAgregarTpy.TabStop = False
        '
        'Label6
        '
        Me.Label6.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(0, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(561, 23)
        Me.Label6.TabIndex = 432
        Me.Label6.Text = "Carga de TPY´S"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCancelarTpy
        '
        Me.cmdCancelarTpy.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdCancelarTpy.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelarTpy.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelarTpy.Location = New System.Drawing.Point(284, 363)
        Me.cmdCancelarTpy.Name = "cmdCancelarTpy"
        Me.cmdCancelarTpy.Size = New System.Drawing.Size(81, 23)
        Me.cmdCancelarTpy.TabIndex = 431
        Me.cmdCancelarTpy.Text = "Cancelar"
        Me.cmdCancelarTpy.UseVisualStyleBackColor = False
        '
        'cmdAceptarTpy
        '
        Me.cmdAceptarTpy.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAceptarTpy.BackColor = System.Drawing.Color.Transparent
        Me.cmdAceptarTpy.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAceptarTpy.Location = New System.Drawing.Point(204, 363)
        Me.cmdAceptarTpy.Name = "cmdAceptarTpy"
        Me.cmdAceptarTpy.Size = New System.Drawing.Size(81, 23)
        Me.cmdAceptarTpy.TabIndex = 430
        Me.cmdAceptarTpy.Text = "Aceptar"
        Me.cmdAceptarTpy.UseVisualStyleBackColor = False
        '
        'TextBox5
        '
        Me.TextBox5.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox5.Location = New System.Drawing.Point(104, 48)
        Me.TextBox5.MaxLength = 11
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(424, 20)
        Me.TextBox5.TabIndex = 428
        Me.TextBox5.Text = "TEXTBOX5"
        '
        'dgTarjeta
        '
        Me.dgTarjeta.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.dgTarjeta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgTarjeta.CaptionText = "Rango de TPY"
        Me.dgTarjeta.DataMember = ""
        Me.dgTarjeta.FlatMode = True
        Me.dgTarjeta.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgTarjeta.Location = New System.Drawing.Point(24, 96)
        Me.dgTarjeta.Name = "dgTarjeta"
        Me.dgTarjeta.RowHeadersVisible = False
        Me.dgTarjeta.Size = New System.Drawing.Size(505, 256)
        Me.dgTarjeta.TabIndex = 427
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.TextBox20)
        Me.Panel1.Controls.Add(Me.Label51)
        Me.Panel1.Controls.Add(Me.Label50)
        Me.Panel1.Controls.Add(Me.pbEliminarTpy)
        Me.Panel1.Controls.Add(Me.pbAgregarTpy)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.cmdCancelarTpy)
        Me.Panel1.Controls.Add(Me.cmdAceptarTpy)
        Me.Panel1.Controls.Add(Me.TextBox5)
        Me.Panel1.Controls.Add(Me.dgTarjeta)
        Me.Panel1.Location = New System.Drawing.Point(205, 96)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(561, 400)
        Me.Panel1.TabIndex = 557
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(603, 15)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(104, 20)
        Me.Label16.TabIndex = 644
        Me.Label16.Text = "Vencimiento"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(419, 185)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 23)
        Me.Label7.TabIndex = 646
        Me.Label7.Text = "Vencimiento"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox45
        '
        Me.TextBox45.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.TextBox45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox45.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox45.Location = New System.Drawing.Point(492, 208)
        Me.TextBox45.MaxLength = 20
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Size = New System.Drawing.Size(100, 20)
        Me.TextBox45.TabIndex = 647
        Me.TextBox45.TabStop = False
        Me.TextBox45.Text = "TEXTBOX45"
        '
        'Label12
        '
        Me.Label12.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(502, 185)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 23)
        Me.Label12.TabIndex = 648
        Me.Label12.Text = "Lote"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Location = New System.Drawing.Point(24, 448)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(132, 55)
        Me.Button1.TabIndex = 649
        Me.Button1.TabStop = False
        Me.Button1.Text = "Ingresar IMEIS por Planilla....."
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Fecha3
        '
        Me.Fecha3.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.Fecha3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha3.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha3.Location = New System.Drawing.Point(418, 208)
        Me.Fecha3.MaxLength = 10
        Me.Fecha3.Name = "Fecha3"
        Me.Fecha3.Size = New System.Drawing.Size(78, 20)
        Me.Fecha3.TabIndex = 645
        Me.Fecha3.Text = "Fecha3"
        '
        'Fecha2
        '
        Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha2.Location = New System.Drawing.Point(712, 15)
        Me.Fecha2.MaxLength = 10
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(100, 20)
        Me.Fecha2.TabIndex = 580
        Me.Fecha2.Text = "Fecha2"
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(208, 92)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(72, 20)
        Me.Fecha1.TabIndex = 496
        Me.Fecha1.Text = "Fecha1"
        '
        'AjustesNuevo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(896, 510)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TextBox45)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Fecha3)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.CodigoLinea)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.TxtMoneda19)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TxtMoneda18)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TxtMoneda15)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.TxtMoneda3)
        Me.Controls.Add(Me.TxtMoneda12)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.cmdMostrarSimcard)
        Me.Controls.Add(Me.CmdMostrarESN)
        Me.Controls.Add(Me.cmdMostrarTPY)
        Me.Controls.Add(Me.Linea1)
        Me.Controls.Add(Me.Linea3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Textbox4)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Copiar2)
        Me.Controls.Add(Me.Copiar1)
        Me.Controls.Add(Me.Borrar1)
        Me.Controls.Add(Me.Nuevo2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Zoom1)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Zoom2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Nuevo1)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Linea2)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Volcar1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Linea4)
        Me.Controls.Add(Me.Linea6)
        Me.Controls.Add(Me.Volcar2)
        Me.Controls.Add(Me.Linea5)
        Me.Controls.Add(Me.dgDetalle)
        Me.Controls.Add(Me.Borrar2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtFocus)
        Me.KeyPreview = True
        Me.Name = "AjustesNuevo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ajustes"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nuevo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Zoom2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.Nuevo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Copiar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Copiar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Zoom1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.Panel3.ResumeLayout(False)
        CType(Me.dgRangosGenerados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbEliminarTpy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAgregarTpy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgTarjeta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
