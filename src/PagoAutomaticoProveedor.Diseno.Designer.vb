Partial Public Class PagoAutomaticoProveedor
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PagoAutomaticoProveedor))
        Me.cmdFormaPago = New System.Windows.Forms.Button
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.cmdDebitos = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.cmdSiguiente = New System.Windows.Forms.Button
        Me.cmdAnterior = New System.Windows.Forms.Button
        Me.cmdUltimo = New System.Windows.Forms.Button
        Me.cmdEliminar = New System.Windows.Forms.Button
        Me.cmdPrimero = New System.Windows.Forms.Button
        Me.cmdNuevo = New System.Windows.Forms.Button
        Me.cmdBuscar = New System.Windows.Forms.Button
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label12 = New System.Windows.Forms.Label
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cot1venta = New System.Windows.Forms.RadioButton
        Me.cot1compra = New System.Windows.Forms.RadioButton
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cot2venta = New System.Windows.Forms.RadioButton
        Me.cot2compra = New System.Windows.Forms.RadioButton
        Me.TxtMoneda26 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda25 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label7 = New System.Windows.Forms.Label
        Me.PanelFP = New System.Windows.Forms.Panel
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.CmdBorrar2 = New cmdBorrar.cmdBorrar(Me.components)
        Me.CmdCargar1 = New cmdCargar.cmdCargar(Me.components)
        Me.CmdNuevo2 = New cmdNuevo.cmdNuevo(Me.components)
        Me.TextBox24 = New System.Windows.Forms.TextBox
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.lblDiferencia = New System.Windows.Forms.Label
        Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label22 = New System.Windows.Forms.Label
        Me.TextBox50 = New System.Windows.Forms.TextBox
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label52 = New System.Windows.Forms.Label
        Me.TextBox25 = New System.Windows.Forms.TextBox
        Me.TextBox51 = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.cmdGrabar2 = New System.Windows.Forms.Button
        Me.Linea3 = New System.Windows.Forms.Label
        Me.Linea5 = New System.Windows.Forms.Label
        Me.Linea6 = New System.Windows.Forms.Label
        Me.Linea1 = New System.Windows.Forms.Label
        Me.Linea2 = New System.Windows.Forms.Label
        Me.Linea4 = New System.Windows.Forms.Label
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label61 = New System.Windows.Forms.Label
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.dgformas = New System.Windows.Forms.DataGrid
        Me.PanelDebitos = New System.Windows.Forms.Panel
        Me.TextBox23 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda13 = New TxtMoneda.TxtMoneda(Me.components)
        Me.CmdNuevo1 = New cmdNuevo.cmdNuevo(Me.components)
        Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
        Me.label30 = New System.Windows.Forms.Label
        Me.TxtMoneda11 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.TxtMoneda14 = New TxtMoneda.TxtMoneda(Me.components)
        Me.dgFacturas = New System.Windows.Forms.DataGrid
        Me.linea11 = New System.Windows.Forms.Label
        Me.Linea12 = New System.Windows.Forms.Label
        Me.linea13 = New System.Windows.Forms.Label
        Me.linea14 = New System.Windows.Forms.Label
        Me.linea15 = New System.Windows.Forms.Label
        Me.linea16 = New System.Windows.Forms.Label
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.PanelFP.SuspendLayout()
        CType(Me.dgformas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDebitos.SuspendLayout()
        CType(Me.dgFacturas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdFormaPago
        '
        Me.cmdFormaPago.BackColor = System.Drawing.Color.Transparent
        Me.cmdFormaPago.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdFormaPago.Location = New System.Drawing.Point(5, 533)
        Me.cmdFormaPago.Name = "cmdFormaPago"
        Me.cmdFormaPago.Size = New System.Drawing.Size(136, 23)
        Me.cmdFormaPago.TabIndex = 541
        Me.cmdFormaPago.Text = "Forma de Pago"
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(550, 433)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 543
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'cmdDebitos
        '
        Me.cmdDebitos.BackColor = System.Drawing.Color.Transparent
        Me.cmdDebitos.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDebitos.Location = New System.Drawing.Point(141, 533)
        Me.cmdDebitos.Name = "cmdDebitos"
        Me.cmdDebitos.Size = New System.Drawing.Size(168, 23)
        Me.cmdDebitos.TabIndex = 542
        Me.cmdDebitos.Text = "Facturas a Pagar"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(36, 8)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.TabIndex = 537
        Me.TextBox1.Text = "TextBox1"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.cmdCancelar)
        Me.Panel2.Controls.Add(Me.cmdSiguiente)
        Me.Panel2.Controls.Add(Me.cmdAnterior)
        Me.Panel2.Controls.Add(Me.cmdUltimo)
        Me.Panel2.Controls.Add(Me.cmdEliminar)
        Me.Panel2.Controls.Add(Me.cmdPrimero)
        Me.Panel2.Controls.Add(Me.cmdNuevo)
        Me.Panel2.Controls.Add(Me.cmdBuscar)
        Me.Panel2.Controls.Add(Me.cmdGrabar)
        Me.Panel2.Controls.Add(Me.TextBox12)
        Me.Panel2.Location = New System.Drawing.Point(604, 6)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(176, 136)
        Me.Panel2.TabIndex = 538
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancelar.Location = New System.Drawing.Point(3, 56)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(84, 23)
        Me.cmdCancelar.TabIndex = 325
        Me.cmdCancelar.Text = "Cancelar"
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSiguiente.BackColor = System.Drawing.Color.Transparent
        Me.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSiguiente.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSiguiente.Location = New System.Drawing.Point(86, 56)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(86, 23)
        Me.cmdSiguiente.TabIndex = 323
        Me.cmdSiguiente.Text = "Siguiente"
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnterior.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnterior.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAnterior.Location = New System.Drawing.Point(86, 32)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(86, 23)
        Me.cmdAnterior.TabIndex = 322
        Me.cmdAnterior.Text = "Anterior"
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUltimo.BackColor = System.Drawing.Color.Transparent
        Me.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUltimo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUltimo.Location = New System.Drawing.Point(86, 80)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(86, 23)
        Me.cmdUltimo.TabIndex = 324
        Me.cmdUltimo.Text = "Ultimo"
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEliminar.Location = New System.Drawing.Point(3, 80)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(86, 23)
        Me.cmdEliminar.TabIndex = 326
        Me.cmdEliminar.Text = "Eliminar"
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrimero.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrimero.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrimero.Location = New System.Drawing.Point(86, 8)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(86, 23)
        Me.cmdPrimero.TabIndex = 321
        Me.cmdPrimero.Text = "Primero"
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNuevo.BackColor = System.Drawing.Color.Transparent
        Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNuevo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNuevo.Location = New System.Drawing.Point(3, 8)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(86, 23)
        Me.cmdNuevo.TabIndex = 319
        Me.cmdNuevo.Text = "&Nuevo"
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBuscar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBuscar.Location = New System.Drawing.Point(86, 104)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(86, 23)
        Me.cmdBuscar.TabIndex = 327
        Me.cmdBuscar.Text = "Buscar"
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
        Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGrabar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdGrabar.Location = New System.Drawing.Point(3, 32)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(86, 23)
        Me.cmdGrabar.TabIndex = 318
        Me.cmdGrabar.Text = " Grabar"
        '
        'TextBox12
        '
        Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox12.Location = New System.Drawing.Point(32, 144)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(56, 20)
        Me.TextBox12.TabIndex = 526
        Me.TextBox12.Text = "TextBox12"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.TxtMoneda3)
        Me.Panel1.Controls.Add(Me.TxtMoneda1)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.GroupBox4)
        Me.Panel1.Controls.Add(Me.GroupBox5)
        Me.Panel1.Controls.Add(Me.TxtMoneda26)
        Me.Panel1.Controls.Add(Me.TxtMoneda25)
        Me.Panel1.Controls.Add(Me.Label59)
        Me.Panel1.Controls.Add(Me.Label66)
        Me.Panel1.Controls.Add(Me.TextBox6)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.TextBox5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.TextBox4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.TextBox3)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.TextBox9)
        Me.Panel1.Controls.Add(Me.TxtMoneda2)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Location = New System.Drawing.Point(6, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(592, 232)
        Me.Panel1.TabIndex = 536
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(235, 106)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(343, 18)
        Me.Label12.TabIndex = 466
        Me.Label12.Text = "Label12"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda3.Enabled = False
        Me.TxtMoneda3.Location = New System.Drawing.Point(474, 180)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.ReadOnly = True
        Me.TxtMoneda3.Size = New System.Drawing.Size(107, 20)
        Me.TxtMoneda3.TabIndex = 436
        Me.TxtMoneda3.Text = "TxtMoneda3"
        Me.TxtMoneda3.TxtMonedaBase = "0"
        Me.TxtMoneda3.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(156, 176)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.TabIndex = 9
        Me.TxtMoneda1.Text = "TxtMoneda1"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(4, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 16)
        Me.Label6.TabIndex = 433
        Me.Label6.Text = "Importe"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(308, 181)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(157, 16)
        Me.Label15.TabIndex = 434
        Me.Label15.Text = "Saldo"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.cot1venta)
        Me.GroupBox4.Controls.Add(Me.cot1compra)
        Me.GroupBox4.Location = New System.Drawing.Point(263, 124)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(168, 30)
        Me.GroupBox4.TabIndex = 431
        Me.GroupBox4.TabStop = False
        '
        'cot1venta
        '
        Me.cot1venta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cot1venta.Location = New System.Drawing.Point(88, 7)
        Me.cot1venta.Name = "cot1venta"
        Me.cot1venta.Size = New System.Drawing.Size(80, 24)
        Me.cot1venta.TabIndex = 9
        Me.cot1venta.Text = "Venta"
        '
        'cot1compra
        '
        Me.cot1compra.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cot1compra.Location = New System.Drawing.Point(6, 6)
        Me.cot1compra.Name = "cot1compra"
        Me.cot1compra.Size = New System.Drawing.Size(90, 24)
        Me.cot1compra.TabIndex = 8
        Me.cot1compra.Text = "Compra"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.cot2venta)
        Me.GroupBox5.Controls.Add(Me.cot2compra)
        Me.GroupBox5.Location = New System.Drawing.Point(263, 148)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(168, 30)
        Me.GroupBox5.TabIndex = 432
        Me.GroupBox5.TabStop = False
        '
        'cot2venta
        '
        Me.cot2venta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cot2venta.Location = New System.Drawing.Point(88, 5)
        Me.cot2venta.Name = "cot2venta"
        Me.cot2venta.Size = New System.Drawing.Size(80, 25)
        Me.cot2venta.TabIndex = 12
        Me.cot2venta.Text = "Venta"
        '
        'cot2compra
        '
        Me.cot2compra.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cot2compra.Location = New System.Drawing.Point(6, 5)
        Me.cot2compra.Name = "cot2compra"
        Me.cot2compra.Size = New System.Drawing.Size(88, 24)
        Me.cot2compra.TabIndex = 11
        Me.cot2compra.Text = "Compra"
        '
        'TxtMoneda26
        '
        Me.TxtMoneda26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda26.Location = New System.Drawing.Point(156, 152)
        Me.TxtMoneda26.Name = "TxtMoneda26"
        Me.TxtMoneda26.TabIndex = 8
        Me.TxtMoneda26.Text = "TxtMoneda26"
        Me.TxtMoneda26.TxtMonedaBase = "0"
        Me.TxtMoneda26.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda25
        '
        Me.TxtMoneda25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda25.Location = New System.Drawing.Point(156, 128)
        Me.TxtMoneda25.Name = "TxtMoneda25"
        Me.TxtMoneda25.TabIndex = 7
        Me.TxtMoneda25.Text = "TxtMoneda25"
        Me.TxtMoneda25.TxtMonedaBase = "0"
        Me.TxtMoneda25.TxtMonedaDecimales = Nothing
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label59.Location = New System.Drawing.Point(8, 128)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(138, 20)
        Me.Label59.TabIndex = 427
        Me.Label59.Text = "cotizacion1"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label66.Location = New System.Drawing.Point(9, 152)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(136, 20)
        Me.Label66.TabIndex = 428
        Me.Label66.Text = "cotizacion2"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Location = New System.Drawing.Point(156, 104)
        Me.TextBox6.MaxLength = 5
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(72, 20)
        Me.TextBox6.TabIndex = 6
        Me.TextBox6.Text = "TEXTBOX6"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(4, 102)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(144, 13)
        Me.Label20.TabIndex = 419
        Me.Label20.Text = "Moneda"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.Location = New System.Drawing.Point(477, 56)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(104, 20)
        Me.TextBox5.TabIndex = 4
        Me.TextBox5.Text = "TextBox5"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(386, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 16)
        Me.Label4.TabIndex = 361
        Me.Label4.Text = "Número"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox4.Location = New System.Drawing.Point(156, 56)
        Me.TextBox4.MaxLength = 5
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(72, 20)
        Me.TextBox4.TabIndex = 3
        Me.TextBox4.Text = "TEXTBOX4"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(4, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 16)
        Me.Label3.TabIndex = 358
        Me.Label3.Text = "Tipo de Comprobante"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(235, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(152, 16)
        Me.Label11.TabIndex = 359
        Me.Label11.Text = "Label11"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(4, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 16)
        Me.Label2.TabIndex = 355
        Me.Label2.Text = "Proveedor"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(235, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(336, 16)
        Me.Label10.TabIndex = 356
        Me.Label10.Text = "Label10"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Location = New System.Drawing.Point(156, 32)
        Me.TextBox3.MaxLength = 30
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(72, 20)
        Me.TextBox3.TabIndex = 2
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(236, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(340, 16)
        Me.Label9.TabIndex = 353
        Me.Label9.Text = "Label9"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.Location = New System.Drawing.Point(156, 8)
        Me.TextBox2.MaxLength = 5
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(72, 20)
        Me.TextBox2.TabIndex = 1
        Me.TextBox2.Text = "TextBox2"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 16)
        Me.Label1.TabIndex = 343
        Me.Label1.Text = "Sucursal"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(2, 79)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 16)
        Me.Label8.TabIndex = 419
        Me.Label8.Text = "Fecha de Pago"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox9
        '
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.Location = New System.Drawing.Point(156, 80)
        Me.TextBox9.MaxLength = 10
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(103, 20)
        Me.TextBox9.TabIndex = 5
        Me.TextBox9.Text = "TextBox9"
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.Location = New System.Drawing.Point(474, 204)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(107, 20)
        Me.TxtMoneda2.TabIndex = 11
        Me.TxtMoneda2.Text = "TxtMoneda2"
        Me.TxtMoneda2.TxtMonedaBase = "0"
        Me.TxtMoneda2.TxtMonedaDecimales = Nothing
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(356, 205)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(109, 16)
        Me.Label7.TabIndex = 465
        Me.Label7.Text = "Descuento"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelFP
        '
        Me.PanelFP.BackColor = System.Drawing.Color.Transparent
        Me.PanelFP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelFP.Controls.Add(Me.TextBox8)
        Me.PanelFP.Controls.Add(Me.TextBox11)
        Me.PanelFP.Controls.Add(Me.CmdBorrar2)
        Me.PanelFP.Controls.Add(Me.CmdCargar1)
        Me.PanelFP.Controls.Add(Me.CmdNuevo2)
        Me.PanelFP.Controls.Add(Me.TextBox24)
        Me.PanelFP.Controls.Add(Me.Label64)
        Me.PanelFP.Controls.Add(Me.Label50)
        Me.PanelFP.Controls.Add(Me.Label54)
        Me.PanelFP.Controls.Add(Me.Label53)
        Me.PanelFP.Controls.Add(Me.TxtMoneda6)
        Me.PanelFP.Controls.Add(Me.TxtMoneda5)
        Me.PanelFP.Controls.Add(Me.TxtMoneda7)
        Me.PanelFP.Controls.Add(Me.lblDiferencia)
        Me.PanelFP.Controls.Add(Me.TxtMoneda8)
        Me.PanelFP.Controls.Add(Me.Label22)
        Me.PanelFP.Controls.Add(Me.TextBox50)
        Me.PanelFP.Controls.Add(Me.TxtMoneda4)
        Me.PanelFP.Controls.Add(Me.Label52)
        Me.PanelFP.Controls.Add(Me.TextBox25)
        Me.PanelFP.Controls.Add(Me.TextBox51)
        Me.PanelFP.Controls.Add(Me.Label51)
        Me.PanelFP.Controls.Add(Me.cmdGrabar2)
        Me.PanelFP.Controls.Add(Me.Linea3)
        Me.PanelFP.Controls.Add(Me.Linea1)
        Me.PanelFP.Controls.Add(Me.Linea4)
        Me.PanelFP.Controls.Add(Me.TextBox13)
        Me.PanelFP.Controls.Add(Me.Label60)
        Me.PanelFP.Controls.Add(Me.Label63)
        Me.PanelFP.Controls.Add(Me.TextBox7)
        Me.PanelFP.Controls.Add(Me.Label61)
        Me.PanelFP.Controls.Add(Me.TextBox14)
        Me.PanelFP.Controls.Add(Me.dgformas)
        Me.PanelFP.Controls.Add(Me.Linea5)
        Me.PanelFP.Controls.Add(Me.Linea2)
        Me.PanelFP.Controls.Add(Me.Linea6)
        Me.PanelFP.Location = New System.Drawing.Point(4, 243)
        Me.PanelFP.Name = "PanelFP"
        Me.PanelFP.Size = New System.Drawing.Size(776, 289)
        Me.PanelFP.TabIndex = 539
        '
        'TextBox8
        '
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.Location = New System.Drawing.Point(72, 80)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(169, 20)
        Me.TextBox8.TabIndex = 471
        Me.TextBox8.Text = "TextBox8"
        '
        'TextBox11
        '
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox11.Location = New System.Drawing.Point(240, 80)
        Me.TextBox11.MaxLength = 30
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(145, 20)
        Me.TextBox11.TabIndex = 472
        Me.TextBox11.Text = "TextBox11"
        '
        'CmdBorrar2
        '
        Me.CmdBorrar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdBorrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CmdBorrar2.Image = CType(resources.GetObject("CmdBorrar2.Image"), System.Drawing.Image)
        Me.CmdBorrar2.Location = New System.Drawing.Point(728, 128)
        Me.CmdBorrar2.Name = "CmdBorrar2"
        Me.CmdBorrar2.Size = New System.Drawing.Size(25, 25)
        Me.CmdBorrar2.TabIndex = 527
        Me.CmdBorrar2.TabStop = False
        '
        'CmdCargar1
        '
        Me.CmdCargar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdCargar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CmdCargar1.Image = CType(resources.GetObject("CmdCargar1.Image"), System.Drawing.Image)
        Me.CmdCargar1.Location = New System.Drawing.Point(728, 152)
        Me.CmdCargar1.Name = "CmdCargar1"
        Me.CmdCargar1.Size = New System.Drawing.Size(25, 25)
        Me.CmdCargar1.TabIndex = 526
        Me.CmdCargar1.TabStop = False
        '
        'CmdNuevo2
        '
        Me.CmdNuevo2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdNuevo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CmdNuevo2.Image = CType(resources.GetObject("CmdNuevo2.Image"), System.Drawing.Image)
        Me.CmdNuevo2.Location = New System.Drawing.Point(728, 104)
        Me.CmdNuevo2.Name = "CmdNuevo2"
        Me.CmdNuevo2.Size = New System.Drawing.Size(25, 25)
        Me.CmdNuevo2.TabIndex = 525
        Me.CmdNuevo2.TabStop = False
        '
        'TextBox24
        '
        Me.TextBox24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox24.Location = New System.Drawing.Point(95, 25)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(168, 20)
        Me.TextBox24.TabIndex = 483
        Me.TextBox24.Text = "TextBox24"
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.Location = New System.Drawing.Point(480, 64)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(208, 14)
        Me.Label64.TabIndex = 469
        Me.Label64.Text = "Beneficiario"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Location = New System.Drawing.Point(262, 8)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(88, 14)
        Me.Label50.TabIndex = 457
        Me.Label50.Text = "Moneda"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Location = New System.Drawing.Point(579, 8)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(88, 14)
        Me.Label54.TabIndex = 461
        Me.Label54.Text = "Cotización2"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Location = New System.Drawing.Point(476, 8)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(104, 14)
        Me.Label53.TabIndex = 460
        Me.Label53.Text = "Cotización1"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda6.Location = New System.Drawing.Point(579, 25)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda6.TabIndex = 15
        Me.TxtMoneda6.Text = "TxtMoneda6"
        Me.TxtMoneda6.TxtMonedaBase = "0"
        Me.TxtMoneda6.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda5.Location = New System.Drawing.Point(476, 25)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.Size = New System.Drawing.Size(104, 20)
        Me.TxtMoneda5.TabIndex = 14
        Me.TxtMoneda5.Text = "TxtMoneda5"
        Me.TxtMoneda5.TxtMonedaBase = "0"
        Me.TxtMoneda5.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda7.Location = New System.Drawing.Point(188, 256)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.ReadOnly = True
        Me.TxtMoneda7.Size = New System.Drawing.Size(184, 20)
        Me.TxtMoneda7.TabIndex = 454
        Me.TxtMoneda7.Text = "TxtMoneda7"
        Me.TxtMoneda7.TxtMonedaBase = "0"
        Me.TxtMoneda7.TxtMonedaDecimales = Nothing
        '
        'lblDiferencia
        '
        Me.lblDiferencia.Location = New System.Drawing.Point(392, 256)
        Me.lblDiferencia.Name = "lblDiferencia"
        Me.lblDiferencia.Size = New System.Drawing.Size(144, 20)
        Me.lblDiferencia.TabIndex = 453
        Me.lblDiferencia.Text = "Diferencia"
        Me.lblDiferencia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda8
        '
        Me.TxtMoneda8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda8.Location = New System.Drawing.Point(544, 256)
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.ReadOnly = True
        Me.TxtMoneda8.Size = New System.Drawing.Size(152, 20)
        Me.TxtMoneda8.TabIndex = 455
        Me.TxtMoneda8.Text = "TxtMoneda8"
        Me.TxtMoneda8.TxtMonedaBase = "0"
        Me.TxtMoneda8.TxtMonedaDecimales = Nothing
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(16, 256)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(168, 20)
        Me.Label22.TabIndex = 452
        Me.Label22.Text = "Suma de los importes:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox50
        '
        Me.TextBox50.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox50.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox50.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox50.Location = New System.Drawing.Point(262, 25)
        Me.TextBox50.MaxLength = 5
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(80, 20)
        Me.TextBox50.TabIndex = 13
        Me.TextBox50.Text = "TEXTBOX50"
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda4.Location = New System.Drawing.Point(666, 25)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda4.TabIndex = 16
        Me.TxtMoneda4.Text = "TxtMoneda4"
        Me.TxtMoneda4.TxtMonedaBase = "0"
        Me.TxtMoneda4.TxtMonedaDecimales = Nothing
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Location = New System.Drawing.Point(675, 8)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(88, 14)
        Me.Label52.TabIndex = 459
        Me.Label52.Text = "Importe"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox25
        '
        Me.TextBox25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox25.Location = New System.Drawing.Point(341, 25)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(136, 20)
        Me.TextBox25.TabIndex = 483
        Me.TextBox25.Text = "TextBox25"
        '
        'TextBox51
        '
        Me.TextBox51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox51.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox51.Location = New System.Drawing.Point(8, 25)
        Me.TextBox51.MaxLength = 5
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(88, 20)
        Me.TextBox51.TabIndex = 12
        Me.TextBox51.Text = "TEXTBOX51"
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Location = New System.Drawing.Point(8, 8)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(80, 14)
        Me.Label51.TabIndex = 458
        Me.Label51.Text = "F. Pago"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdGrabar2
        '
        Me.cmdGrabar2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGrabar2.Image = CType(resources.GetObject("cmdGrabar2.Image"), System.Drawing.Image)
        Me.cmdGrabar2.Location = New System.Drawing.Point(728, 80)
        Me.cmdGrabar2.Name = "cmdGrabar2"
        Me.cmdGrabar2.Size = New System.Drawing.Size(25, 25)
        Me.cmdGrabar2.TabIndex = 483
        Me.cmdGrabar2.Text = "Button1"
        '
        'Linea3
        '
        Me.Linea3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea3.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea3.Location = New System.Drawing.Point(728, 81)
        Me.Linea3.Name = "Linea3"
        Me.Linea3.Size = New System.Drawing.Size(23, 19)
        Me.Linea3.TabIndex = 521
        Me.Linea3.Visible = False
        '
        'Linea5
        '
        Me.Linea5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea5.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea5.Location = New System.Drawing.Point(720, 89)
        Me.Linea5.Name = "Linea5"
        Me.Linea5.Size = New System.Drawing.Size(16, 24)
        Me.Linea5.TabIndex = 520
        Me.Linea5.Visible = False
        '
        'Linea6
        '
        Me.Linea6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea6.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea6.Location = New System.Drawing.Point(712, 105)
        Me.Linea6.Name = "Linea6"
        Me.Linea6.Size = New System.Drawing.Size(32, 3)
        Me.Linea6.TabIndex = 524
        Me.Linea6.Visible = False
        '
        'Linea1
        '
        Me.Linea1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea1.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea1.Location = New System.Drawing.Point(760, 81)
        Me.Linea1.Name = "Linea1"
        Me.Linea1.Size = New System.Drawing.Size(16, 42)
        Me.Linea1.TabIndex = 519
        Me.Linea1.Visible = False
        '
        'Linea2
        '
        Me.Linea2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea2.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea2.Location = New System.Drawing.Point(712, 97)
        Me.Linea2.Name = "Linea2"
        Me.Linea2.Size = New System.Drawing.Size(40, 3)
        Me.Linea2.TabIndex = 522
        Me.Linea2.Visible = False
        '
        'Linea4
        '
        Me.Linea4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea4.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea4.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.Linea4.Location = New System.Drawing.Point(736, 113)
        Me.Linea4.Name = "Linea4"
        Me.Linea4.Size = New System.Drawing.Size(15, 3)
        Me.Linea4.TabIndex = 523
        Me.Linea4.Visible = False
        '
        'TextBox13
        '
        Me.TextBox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox13.Location = New System.Drawing.Point(384, 80)
        Me.TextBox13.MaxLength = 10
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(97, 20)
        Me.TextBox13.TabIndex = 473
        Me.TextBox13.Text = "TextBox13"
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Location = New System.Drawing.Point(8, 64)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(56, 14)
        Me.Label60.TabIndex = 465
        Me.Label60.Text = "Banco"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label63
        '
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Location = New System.Drawing.Point(384, 64)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(72, 14)
        Me.Label63.TabIndex = 468
        Me.Label63.Text = "Vcmto."
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(8, 80)
        Me.TextBox7.MaxLength = 5
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(65, 20)
        Me.TextBox7.TabIndex = 470
        Me.TextBox7.Text = "TEXTBOX7"
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Location = New System.Drawing.Point(240, 64)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(96, 14)
        Me.Label61.TabIndex = 466
        Me.Label61.Text = "Cheque N°"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox14
        '
        Me.TextBox14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox14.Location = New System.Drawing.Point(480, 80)
        Me.TextBox14.MaxLength = 60
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(248, 20)
        Me.TextBox14.TabIndex = 474
        Me.TextBox14.Text = "TextBox14"
        '
        'dgformas
        '
        Me.dgformas.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.dgformas.BackColor = System.Drawing.Color.LightSteelBlue
        Me.dgformas.BackgroundColor = System.Drawing.Color.LightGray
        Me.dgformas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgformas.CaptionBackColor = System.Drawing.Color.LightSteelBlue
        Me.dgformas.CaptionForeColor = System.Drawing.Color.White
        Me.dgformas.DataMember = ""
        Me.dgformas.FlatMode = True
        Me.dgformas.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.dgformas.ForeColor = System.Drawing.Color.MidnightBlue
        Me.dgformas.GridLineColor = System.Drawing.Color.Gainsboro
        Me.dgformas.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.dgformas.HeaderBackColor = System.Drawing.Color.LightSteelBlue
        Me.dgformas.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.dgformas.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.dgformas.LinkColor = System.Drawing.Color.Teal
        Me.dgformas.Location = New System.Drawing.Point(8, 80)
        Me.dgformas.Name = "dgformas"
        Me.dgformas.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.dgformas.ParentRowsForeColor = System.Drawing.Color.White
        Me.dgformas.PreferredColumnWidth = 50
        Me.dgformas.PreferredRowHeight = 30
        Me.dgformas.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.dgformas.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.dgformas.Size = New System.Drawing.Size(720, 168)
        Me.dgformas.TabIndex = 391
        '
        'PanelDebitos
        '
        Me.PanelDebitos.BackColor = System.Drawing.Color.Transparent
        Me.PanelDebitos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelDebitos.Controls.Add(Me.TextBox23)
        Me.PanelDebitos.Controls.Add(Me.Label14)
        Me.PanelDebitos.Controls.Add(Me.TxtMoneda15)
        Me.PanelDebitos.Controls.Add(Me.TxtMoneda13)
        Me.PanelDebitos.Controls.Add(Me.CmdNuevo1)
        Me.PanelDebitos.Controls.Add(Me.TxtMoneda12)
        Me.PanelDebitos.Controls.Add(Me.label30)
        Me.PanelDebitos.Controls.Add(Me.TxtMoneda11)
        Me.PanelDebitos.Controls.Add(Me.TextBox20)
        Me.PanelDebitos.Controls.Add(Me.TxtMoneda9)
        Me.PanelDebitos.Controls.Add(Me.TextBox19)
        Me.PanelDebitos.Controls.Add(Me.TextBox18)
        Me.PanelDebitos.Controls.Add(Me.Label28)
        Me.PanelDebitos.Controls.Add(Me.TextBox17)
        Me.PanelDebitos.Controls.Add(Me.Label27)
        Me.PanelDebitos.Controls.Add(Me.Label25)
        Me.PanelDebitos.Controls.Add(Me.Label24)
        Me.PanelDebitos.Controls.Add(Me.Label23)
        Me.PanelDebitos.Controls.Add(Me.Label21)
        Me.PanelDebitos.Controls.Add(Me.Label19)
        Me.PanelDebitos.Controls.Add(Me.Label26)
        Me.PanelDebitos.Controls.Add(Me.TextBox21)
        Me.PanelDebitos.Controls.Add(Me.TxtMoneda14)
        Me.PanelDebitos.Controls.Add(Me.dgFacturas)
        Me.PanelDebitos.Controls.Add(Me.linea11)
        Me.PanelDebitos.Controls.Add(Me.Linea12)
        Me.PanelDebitos.Controls.Add(Me.linea13)
        Me.PanelDebitos.Controls.Add(Me.linea14)
        Me.PanelDebitos.Controls.Add(Me.linea15)
        Me.PanelDebitos.Controls.Add(Me.linea16)
        Me.PanelDebitos.Location = New System.Drawing.Point(4, 243)
        Me.PanelDebitos.Name = "PanelDebitos"
        Me.PanelDebitos.Size = New System.Drawing.Size(776, 288)
        Me.PanelDebitos.TabIndex = 540
        '
        'TextBox23
        '
        Me.TextBox23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox23.Location = New System.Drawing.Point(80, 32)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(168, 20)
        Me.TextBox23.TabIndex = 482
        Me.TextBox23.Text = "TextBox23"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(408, 256)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(184, 24)
        Me.Label14.TabIndex = 486
        Me.Label14.Text = "Label14"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda15.Enabled = False
        Me.TxtMoneda15.Location = New System.Drawing.Point(600, 256)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(136, 20)
        Me.TxtMoneda15.TabIndex = 485
        Me.TxtMoneda15.Text = "TxtMoneda15"
        Me.TxtMoneda15.TxtMonedaBase = "0"
        Me.TxtMoneda15.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda13
        '
        Me.TxtMoneda13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda13.Location = New System.Drawing.Point(648, 32)
        Me.TxtMoneda13.Name = "TxtMoneda13"
        Me.TxtMoneda13.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda13.TabIndex = 483
        Me.TxtMoneda13.Text = "TxtMoneda13"
        Me.TxtMoneda13.TxtMonedaBase = "0"
        Me.TxtMoneda13.TxtMonedaDecimales = Nothing
        '
        'CmdNuevo1
        '
        Me.CmdNuevo1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdNuevo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CmdNuevo1.Image = CType(resources.GetObject("CmdNuevo1.Image"), System.Drawing.Image)
        Me.CmdNuevo1.Location = New System.Drawing.Point(744, 64)
        Me.CmdNuevo1.Name = "CmdNuevo1"
        Me.CmdNuevo1.Size = New System.Drawing.Size(25, 25)
        Me.CmdNuevo1.TabIndex = 22
        Me.CmdNuevo1.TabStop = False
        '
        'TxtMoneda12
        '
        Me.TxtMoneda12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda12.Enabled = False
        Me.TxtMoneda12.Location = New System.Drawing.Point(272, 256)
        Me.TxtMoneda12.Name = "TxtMoneda12"
        Me.TxtMoneda12.Size = New System.Drawing.Size(128, 20)
        Me.TxtMoneda12.TabIndex = 20
        Me.TxtMoneda12.Text = "TxtMoneda12"
        Me.TxtMoneda12.TxtMonedaBase = "0"
        Me.TxtMoneda12.TxtMonedaDecimales = Nothing
        '
        'label30
        '
        Me.label30.BackColor = System.Drawing.Color.Transparent
        Me.label30.Location = New System.Drawing.Point(136, 256)
        Me.label30.Name = "label30"
        Me.label30.Size = New System.Drawing.Size(128, 24)
        Me.label30.TabIndex = 19
        Me.label30.Text = "Label30"
        Me.label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda11
        '
        Me.TxtMoneda11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda11.Location = New System.Drawing.Point(552, 32)
        Me.TxtMoneda11.Name = "TxtMoneda11"
        Me.TxtMoneda11.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda11.TabIndex = 12
        Me.TxtMoneda11.Text = "TxtMoneda11"
        Me.TxtMoneda11.TxtMonedaBase = "0"
        Me.TxtMoneda11.TxtMonedaDecimales = Nothing
        '
        'TextBox20
        '
        Me.TextBox20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox20.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox20.Location = New System.Drawing.Point(496, 32)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(56, 20)
        Me.TextBox20.TabIndex = 11
        Me.TextBox20.Text = "TEXTBOX20"
        '
        'TxtMoneda9
        '
        Me.TxtMoneda9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda9.Location = New System.Drawing.Point(400, 32)
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda9.TabIndex = 10
        Me.TxtMoneda9.Text = "TxtMoneda9"
        Me.TxtMoneda9.TxtMonedaBase = "0"
        Me.TxtMoneda9.TxtMonedaDecimales = Nothing
        '
        'TextBox19
        '
        Me.TextBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox19.Location = New System.Drawing.Point(344, 32)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(56, 20)
        Me.TextBox19.TabIndex = 9
        Me.TextBox19.Text = "TextBox19"
        '
        'TextBox18
        '
        Me.TextBox18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox18.Location = New System.Drawing.Point(248, 32)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(96, 20)
        Me.TextBox18.TabIndex = 8
        Me.TextBox18.Text = "TextBox18"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(648, 8)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(80, 23)
        Me.Label28.TabIndex = 7
        Me.Label28.Text = "Vcto"
        '
        'TextBox17
        '
        Me.TextBox17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox17.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox17.Location = New System.Drawing.Point(8, 32)
        Me.TextBox17.MaxLength = 5
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(72, 20)
        Me.TextBox17.TabIndex = 6
        Me.TextBox17.Text = "TEXTBOX17"
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Location = New System.Drawing.Point(552, 8)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(88, 23)
        Me.Label27.TabIndex = 5
        Me.Label27.Text = "Cotizacion"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(400, 8)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(88, 23)
        Me.Label25.TabIndex = 4
        Me.Label25.Text = "Importe"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(344, 8)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(56, 23)
        Me.Label24.TabIndex = 3
        Me.Label24.Text = "Cuota"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(248, 8)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(88, 23)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "Numero"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(80, 8)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(168, 23)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Descripcion"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(8, 8)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(72, 23)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Compte."
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Location = New System.Drawing.Point(496, 8)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(56, 23)
        Me.Label26.TabIndex = 422
        Me.Label26.Text = "Moneda"
        '
        'TextBox21
        '
        Me.TextBox21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox21.Location = New System.Drawing.Point(648, 32)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(88, 20)
        Me.TextBox21.TabIndex = 13
        Me.TextBox21.Text = "TextBox21"
        '
        'TxtMoneda14
        '
        Me.TxtMoneda14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda14.Enabled = False
        Me.TxtMoneda14.Location = New System.Drawing.Point(16, 256)
        Me.TxtMoneda14.Name = "TxtMoneda14"
        Me.TxtMoneda14.TabIndex = 484
        Me.TxtMoneda14.Text = "TxtMoneda14"
        Me.TxtMoneda14.TxtMonedaBase = "0"
        Me.TxtMoneda14.TxtMonedaDecimales = Nothing
        '
        'dgFacturas
        '
        Me.dgFacturas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgFacturas.DataMember = ""
        Me.dgFacturas.FlatMode = True
        Me.dgFacturas.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgFacturas.Location = New System.Drawing.Point(8, 32)
        Me.dgFacturas.Name = "dgFacturas"
        Me.dgFacturas.Size = New System.Drawing.Size(728, 216)
        Me.dgFacturas.TabIndex = 15
        '
        'linea11
        '
        Me.linea11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.linea11.BackColor = System.Drawing.Color.SpringGreen
        Me.linea11.Cursor = System.Windows.Forms.Cursors.Default
        Me.linea11.Location = New System.Drawing.Point(736, 32)
        Me.linea11.Name = "linea11"
        Me.linea11.Size = New System.Drawing.Size(32, 3)
        Me.linea11.TabIndex = 524
        Me.linea11.Visible = False
        '
        'Linea12
        '
        Me.Linea12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea12.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea12.Location = New System.Drawing.Point(736, 8)
        Me.Linea12.Name = "Linea12"
        Me.Linea12.Size = New System.Drawing.Size(16, 42)
        Me.Linea12.TabIndex = 519
        Me.Linea12.Visible = False
        '
        'linea13
        '
        Me.linea13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.linea13.BackColor = System.Drawing.Color.SpringGreen
        Me.linea13.Cursor = System.Windows.Forms.Cursors.Default
        Me.linea13.Location = New System.Drawing.Point(736, 24)
        Me.linea13.Name = "linea13"
        Me.linea13.Size = New System.Drawing.Size(40, 3)
        Me.linea13.TabIndex = 522
        Me.linea13.Visible = False
        '
        'linea14
        '
        Me.linea14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.linea14.BackColor = System.Drawing.Color.SpringGreen
        Me.linea14.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.linea14.Location = New System.Drawing.Point(760, 40)
        Me.linea14.Name = "linea14"
        Me.linea14.Size = New System.Drawing.Size(15, 3)
        Me.linea14.TabIndex = 523
        Me.linea14.Visible = False
        '
        'linea15
        '
        Me.linea15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.linea15.BackColor = System.Drawing.Color.SpringGreen
        Me.linea15.Cursor = System.Windows.Forms.Cursors.Default
        Me.linea15.Location = New System.Drawing.Point(744, 8)
        Me.linea15.Name = "linea15"
        Me.linea15.Size = New System.Drawing.Size(23, 19)
        Me.linea15.TabIndex = 521
        Me.linea15.Visible = False
        '
        'linea16
        '
        Me.linea16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.linea16.BackColor = System.Drawing.Color.SpringGreen
        Me.linea16.Cursor = System.Windows.Forms.Cursors.Default
        Me.linea16.Location = New System.Drawing.Point(736, 16)
        Me.linea16.Name = "linea16"
        Me.linea16.Size = New System.Drawing.Size(16, 24)
        Me.linea16.TabIndex = 520
        Me.linea16.Visible = False
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.Moccasin
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 724
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.LightCoral
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.ForeColor = System.Drawing.Color.Cyan
        Me.BottomRightColor.Location = New System.Drawing.Point(771, 545)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 725
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'PagoAutomaticoProveedor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(784, 557)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.cmdFormaPago)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.cmdDebitos)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelFP)
        Me.Controls.Add(Me.PanelDebitos)
        Me.Controls.Add(Me.TextBox1)
        Me.KeyPreview = True
        Me.Name = "PagoAutomaticoProveedor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pago Automatico a Proveedor"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.PanelFP.ResumeLayout(False)
        CType(Me.dgformas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDebitos.ResumeLayout(False)
        CType(Me.dgFacturas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
