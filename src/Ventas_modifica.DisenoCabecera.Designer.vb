Imports TxtMoneda
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ventas_modifica))
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TxtMoneda26 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtMoneda21 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda20 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Linea5 = New System.Windows.Forms.Label()
        Me.Linea3 = New System.Windows.Forms.Label()
        Me.Linea4 = New System.Windows.Forms.Label()
        Me.Linea6 = New System.Windows.Forms.Label()
        Me.Linea1 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Volcar2 = New System.Windows.Forms.PictureBox()
        Me.Nuevo2 = New System.Windows.Forms.PictureBox()
        Me.Volcar1 = New System.Windows.Forms.PictureBox()
        Me.Copiar2 = New System.Windows.Forms.PictureBox()
        Me.Zoom2 = New System.Windows.Forms.PictureBox()
        Me.Copiar1 = New System.Windows.Forms.PictureBox()
        Me.Zoom1 = New System.Windows.Forms.PictureBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Borrar2 = New System.Windows.Forms.PictureBox()
        Me.Borrar1 = New System.Windows.Forms.PictureBox()
        Me.Linea2 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Nuevo1 = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dgDetalle = New System.Windows.Forms.DataGrid()
        Me.MostrarTpy = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.txtFocus = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.rbCotizacion2Compra = New System.Windows.Forms.RadioButton()
        Me.rbCotizacion2Venta = New System.Windows.Forms.RadioButton()
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.rbCotizacion1Venta = New System.Windows.Forms.RadioButton()
        Me.rbCotizacion1Compra = New System.Windows.Forms.RadioButton()
        Me.TxtMoneda17 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda23 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda24 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda22 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda11 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda10 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TxtMoneda25 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TxtMoneda27 = New TxtMoneda.TxtMoneda(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.cmdPrimero = New System.Windows.Forms.Button()
        Me.cmdBuscar = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.cmdAnular = New System.Windows.Forms.Button()
        Me.cmdUltimo = New System.Windows.Forms.Button()
        Me.cmdSiguiente = New System.Windows.Forms.Button()
        Me.cmdAnterior = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdCobro = New System.Windows.Forms.Button()
        Me.cmdSalirFormaCobro = New System.Windows.Forms.Button()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New vbWindowsUI.FlatCheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtMoneda16 = New TxtMoneda.TxtMoneda(Me.components)
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.TxtMoneda14 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda13 = New TxtMoneda.TxtMoneda(Me.components)
        Me.btCancelar = New System.Windows.Forms.Button()
        Me.btAceptar = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.DgCuotas = New System.Windows.Forms.DataGrid()
        Me.textfocus2 = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TxtMoneda28 = New TxtMoneda.TxtMoneda(Me.components)
        Me.dgFormaCobro = New System.Windows.Forms.DataGrid()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TxtMoneda29 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda30 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.cmdAceptaFormaCobro = New System.Windows.Forms.Button()
        Me.cmdEliminaFormaCobro = New System.Windows.Forms.Button()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.tabIndex3 = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.dgCheque = New System.Windows.Forms.DataGrid()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.tabIndex4 = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.dgTarjeta = New System.Windows.Forms.DataGrid()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.tabIndex5 = New System.Windows.Forms.TextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.dgNotaCredito = New System.Windows.Forms.DataGrid()
        Me.tabIndex6 = New System.Windows.Forms.TextBox()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.cmdAceptarTpy = New System.Windows.Forms.Button()
        Me.dgRangoTpy = New System.Windows.Forms.DataGrid()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.TxtMoneda31 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda32 = New TxtMoneda.TxtMoneda(Me.components)
        Me.CodigoLinea = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.pbEliminarTarjetas = New System.Windows.Forms.PictureBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.cmdCancelarTarjeta = New System.Windows.Forms.Button()
        Me.cmdAceptarTarjeta = New System.Windows.Forms.Button()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.dgtarjetas = New System.Windows.Forms.DataGrid()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.dgTpy = New System.Windows.Forms.DataGrid()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.cmdMostrarDetalles = New System.Windows.Forms.Button()
        Me.cmdSalirRango = New System.Windows.Forms.Button()
        Me.dgRangosGenerados = New System.Windows.Forms.DataGrid()
        Me.cmdMostrarSimcard = New System.Windows.Forms.Button()
        Me.CmdMostrarESN = New System.Windows.Forms.Button()
        Me.cmdMostrarTPY = New System.Windows.Forms.Button()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.pbEliminarDsn = New System.Windows.Forms.PictureBox()
        Me.pbAgregarDsn = New System.Windows.Forms.PictureBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.dgDsn = New System.Windows.Forms.DataGrid()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.TextBox37 = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.pbEliminarSimcard = New System.Windows.Forms.PictureBox()
        Me.pbAgregarSimcard = New System.Windows.Forms.PictureBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.dgSimcard = New System.Windows.Forms.DataGrid()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.TxtMoneda34 = New TxtMoneda.TxtMoneda(Me.components)
        Me.pbEliminarEsn = New System.Windows.Forms.PictureBox()
        Me.cmdcancelaresn = New System.Windows.Forms.Button()
        Me.cmdaceptaresn = New System.Windows.Forms.Button()
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.dgEsn = New System.Windows.Forms.DataGrid()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.TxtMoneda33 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox36 = New System.Windows.Forms.TextBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.cmdAceptarNumero = New System.Windows.Forms.Button()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.TextBox38 = New System.Windows.Forms.TextBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.TextBox39 = New System.Windows.Forms.TextBox()
        Me.TextBox40 = New System.Windows.Forms.TextBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.cmdAceptarGrabacion = New System.Windows.Forms.Button()
        Me.TextBox41 = New System.Windows.Forms.TextBox()
        Me.CmdImprimir = New System.Windows.Forms.Button()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.TextBox42 = New System.Windows.Forms.TextBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nuevo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Copiar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Zoom2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Copiar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Zoom1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nuevo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgCuotas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgFormaCobro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.dgCheque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.dgTarjeta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.dgNotaCredito, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        CType(Me.dgRangoTpy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.pbEliminarTarjetas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgtarjetas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.dgTpy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        CType(Me.dgRangosGenerados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.pbEliminarDsn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAgregarDsn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDsn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        CType(Me.pbEliminarSimcard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAgregarSimcard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSimcard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel10.SuspendLayout()
        CType(Me.pbEliminarEsn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgEsn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Location = New System.Drawing.Point(376, 48)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.TabStop = false
        Me.TextBox1.Text = "TextBox1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(8, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "tipo comprobante"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 23)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "numero"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Location = New System.Drawing.Point(184, 72)
        Me.TextBox3.MaxLength = 5
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(112, 20)
        Me.TextBox3.TabIndex = 6
        Me.TextBox3.TabStop = false
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.White
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TextBox4.ForeColor = System.Drawing.Color.IndianRed
        Me.TextBox4.Location = New System.Drawing.Point(184, 120)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(112, 26)
        Me.TextBox4.TabIndex = 2
        Me.TextBox4.Text = "TextBox4"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(456, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 23)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "fecha"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(16, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 23)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(16, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 23)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Label7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(11, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(168, 24)
        Me.Label5.TabIndex = 493
        Me.Label5.Text = "moneda"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Location = New System.Drawing.Point(184, 151)
        Me.TextBox6.MaxLength = 5
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(112, 20)
        Me.TextBox6.TabIndex = 8
        Me.TextBox6.TabStop = false
        Me.TextBox6.Text = "TEXTBOX6"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(304, 152)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(376, 23)
        Me.Label21.TabIndex = 494
        Me.Label21.Text = "Label21"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 196)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 23)
        Me.Label1.TabIndex = 460
        Me.Label1.Text = "cliente"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(184, 198)
        Me.TextBox2.MaxLength = 10
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(112, 20)
        Me.TextBox2.TabIndex = 10
        Me.TextBox2.TabStop = false
        Me.TextBox2.Text = "TEXTBOX2"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(304, 200)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(376, 23)
        Me.Label19.TabIndex = 35
        Me.Label19.Text = "Label19"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Location = New System.Drawing.Point(12, 216)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(168, 32)
        Me.Label34.TabIndex = 491
        Me.Label34.Text = "direccion de envio"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox18
        '
        Me.TextBox18.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TextBox18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox18.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox18.Location = New System.Drawing.Point(184, 223)
        Me.TextBox18.MaxLength = 80
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(320, 20)
        Me.TextBox18.TabIndex = 12
        Me.TextBox18.TabStop = false
        Me.TextBox18.Text = "TEXTBOX18"
        '
        'Label33
        '
        Me.Label33.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Location = New System.Drawing.Point(256, 502)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(168, 23)
        Me.Label33.TabIndex = 487
        Me.Label33.Text = "Total Cantidad"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda26
        '
        Me.TxtMoneda26.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtMoneda26.Location = New System.Drawing.Point(432, 503)
        Me.TxtMoneda26.Name = "TxtMoneda26"
        Me.TxtMoneda26.ReadOnly = true
        Me.TxtMoneda26.Size = New System.Drawing.Size(64, 20)
        Me.TxtMoneda26.TabIndex = 24
        Me.TxtMoneda26.TabStop = false
        Me.TxtMoneda26.Text = "TxtMoneda26"
        Me.TxtMoneda26.TxtMonedaBase = "0"
        Me.TxtMoneda26.TxtMonedaDecimales = Nothing
        '
        'TextBox17
        '
        Me.TextBox17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox17.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox17.Location = New System.Drawing.Point(184, 48)
        Me.TextBox17.MaxLength = 5
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(112, 20)
        Me.TextBox17.TabIndex = 5
        Me.TextBox17.TabStop = false
        Me.TextBox17.Text = "TEXTBOX17"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Location = New System.Drawing.Point(8, 47)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(168, 23)
        Me.Label32.TabIndex = 482
        Me.Label32.Text = "Sucursal"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(689, 248)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 23)
        Me.Label13.TabIndex = 443
        Me.Label13.Text = "gravada"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda21
        '
        Me.TxtMoneda21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda21.Location = New System.Drawing.Point(264, 337)
        Me.TxtMoneda21.Name = "TxtMoneda21"
        Me.TxtMoneda21.Size = New System.Drawing.Size(224, 20)
        Me.TxtMoneda21.TabIndex = 472
        Me.TxtMoneda21.TabStop = false
        Me.TxtMoneda21.Text = "TxtMoneda21 - PORCENTAJEDESCUENTO"
        Me.TxtMoneda21.TxtMonedaBase = "0"
        Me.TxtMoneda21.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda20
        '
        Me.TxtMoneda20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda20.Location = New System.Drawing.Point(264, 320)
        Me.TxtMoneda20.Name = "TxtMoneda20"
        Me.TxtMoneda20.Size = New System.Drawing.Size(224, 20)
        Me.TxtMoneda20.TabIndex = 471
        Me.TxtMoneda20.TabStop = false
        Me.TxtMoneda20.Text = "TxtMoneda20 - COEFICIENTE IVA - PROD"
        Me.TxtMoneda20.TxtMonedaBase = "0"
        Me.TxtMoneda20.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda19
        '
        Me.TxtMoneda19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda19.Location = New System.Drawing.Point(264, 302)
        Me.TxtMoneda19.Name = "TxtMoneda19"
        Me.TxtMoneda19.Size = New System.Drawing.Size(224, 20)
        Me.TxtMoneda19.TabIndex = 470
        Me.TxtMoneda19.TabStop = false
        Me.TxtMoneda19.Text = "TxtMoneda19 - %IVA PRODUCTO"
        Me.TxtMoneda19.TxtMonedaBase = "0"
        Me.TxtMoneda19.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda18
        '
        Me.TxtMoneda18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda18.Location = New System.Drawing.Point(264, 392)
        Me.TxtMoneda18.Name = "TxtMoneda18"
        Me.TxtMoneda18.Size = New System.Drawing.Size(224, 20)
        Me.TxtMoneda18.TabIndex = 466
        Me.TxtMoneda18.TabStop = false
        Me.TxtMoneda18.Text = "TxtMoneda18 - ULTIMO COSTO"
        Me.TxtMoneda18.TxtMonedaBase = "0"
        Me.TxtMoneda18.TxtMonedaDecimales = Nothing
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(7, 94)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(168, 23)
        Me.Label28.TabIndex = 458
        Me.Label28.Text = "vendedor"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(184, 96)
        Me.TextBox7.MaxLength = 5
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(112, 20)
        Me.TextBox7.TabIndex = 11
        Me.TextBox7.TabStop = false
        Me.TextBox7.Text = "TEXTBOX7"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Location = New System.Drawing.Point(304, 95)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(256, 25)
        Me.Label29.TabIndex = 459
        Me.Label29.Text = "Label29"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda15.Location = New System.Drawing.Point(264, 376)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(224, 20)
        Me.TxtMoneda15.TabIndex = 456
        Me.TxtMoneda15.TabStop = false
        Me.TxtMoneda15.Text = "TxtMoneda15 - COTIZACION PRODUCTO"
        Me.TxtMoneda15.TxtMonedaBase = "0"
        Me.TxtMoneda15.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda8
        '
        Me.TxtMoneda8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtMoneda8.Location = New System.Drawing.Point(672, 503)
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.ReadOnly = true
        Me.TxtMoneda8.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda8.TabIndex = 26
        Me.TxtMoneda8.TabStop = false
        Me.TxtMoneda8.Text = "TxtMoneda8"
        Me.TxtMoneda8.TxtMonedaBase = "0"
        Me.TxtMoneda8.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtMoneda7.Location = New System.Drawing.Point(592, 503)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.ReadOnly = true
        Me.TxtMoneda7.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda7.TabIndex = 25
        Me.TxtMoneda7.TabStop = false
        Me.TxtMoneda7.Text = "TxtMoneda7"
        Me.TxtMoneda7.TxtMonedaBase = "0"
        Me.TxtMoneda7.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda6.Location = New System.Drawing.Point(689, 272)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.ReadOnly = true
        Me.TxtMoneda6.Size = New System.Drawing.Size(71, 20)
        Me.TxtMoneda6.TabIndex = 21
        Me.TxtMoneda6.TabStop = false
        Me.TxtMoneda6.Text = "TxtMoneda6"
        Me.TxtMoneda6.TxtMonedaBase = "0"
        Me.TxtMoneda6.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda5.Location = New System.Drawing.Point(611, 272)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.ReadOnly = true
        Me.TxtMoneda5.Size = New System.Drawing.Size(79, 20)
        Me.TxtMoneda5.TabIndex = 452
        Me.TxtMoneda5.TabStop = false
        Me.TxtMoneda5.Text = "TxtMoneda5"
        Me.TxtMoneda5.TxtMonedaBase = "0"
        Me.TxtMoneda5.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda4.Location = New System.Drawing.Point(535, 272)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.ReadOnly = true
        Me.TxtMoneda4.Size = New System.Drawing.Size(77, 20)
        Me.TxtMoneda4.TabIndex = 19
        Me.TxtMoneda4.TabStop = false
        Me.TxtMoneda4.Text = "TxtMoneda4"
        Me.TxtMoneda4.TxtMonedaBase = "0"
        Me.TxtMoneda4.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda3.Location = New System.Drawing.Point(467, 272)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(70, 20)
        Me.TxtMoneda3.TabIndex = 18
        Me.TxtMoneda3.TabStop = false
        Me.TxtMoneda3.Text = "TxtMoneda3"
        Me.TxtMoneda3.TxtMonedaBase = "0"
        Me.TxtMoneda3.TxtMonedaDecimales = Nothing
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(608, 248)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 23)
        Me.Label12.TabIndex = 442
        Me.Label12.Text = "exenta"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(536, 248)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 23)
        Me.Label11.TabIndex = 441
        Me.Label11.Text = "precio"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(467, 248)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(69, 23)
        Me.Label10.TabIndex = 440
        Me.Label10.Text = "cantidad"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(16, 248)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 23)
        Me.Label8.TabIndex = 438
        Me.Label8.Text = "codigo"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Linea5
        '
        Me.Linea5.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea5.Location = New System.Drawing.Point(18, 376)
        Me.Linea5.Name = "Linea5"
        Me.Linea5.Size = New System.Drawing.Size(87, 40)
        Me.Linea5.TabIndex = 437
        Me.Linea5.Visible = false
        '
        'Linea3
        '
        Me.Linea3.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea3.Location = New System.Drawing.Point(178, 376)
        Me.Linea3.Name = "Linea3"
        Me.Linea3.Size = New System.Drawing.Size(87, 40)
        Me.Linea3.TabIndex = 436
        Me.Linea3.Visible = false
        '
        'Linea4
        '
        Me.Linea4.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea4.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.Linea4.Location = New System.Drawing.Point(98, 376)
        Me.Linea4.Name = "Linea4"
        Me.Linea4.Size = New System.Drawing.Size(87, 40)
        Me.Linea4.TabIndex = 435
        '
        'Linea6
        '
        Me.Linea6.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea6.Location = New System.Drawing.Point(418, 376)
        Me.Linea6.Name = "Linea6"
        Me.Linea6.Size = New System.Drawing.Size(87, 40)
        Me.Linea6.TabIndex = 433
        Me.Linea6.Visible = false
        '
        'Linea1
        '
        Me.Linea1.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea1.Location = New System.Drawing.Point(338, 376)
        Me.Linea1.Name = "Linea1"
        Me.Linea1.Size = New System.Drawing.Size(87, 40)
        Me.Linea1.TabIndex = 432
        Me.Linea1.Visible = false
        '
        'TextBox10
        '
        Me.TextBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.Location = New System.Drawing.Point(159, 272)
        Me.TextBox10.MaxLength = 0
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(201, 20)
        Me.TextBox10.TabIndex = 15
        Me.TextBox10.TabStop = false
        Me.TextBox10.Text = "TextBox10"
        '
        'TextBox9
        '
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox9.Location = New System.Drawing.Point(16, 272)
        Me.TextBox9.MaxLength = 25
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(88, 20)
        Me.TextBox9.TabIndex = 13
        Me.TextBox9.TabStop = false
        Me.TextBox9.Text = "TEXTBOX9"
        '
        'Volcar2
        '
        Me.Volcar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Volcar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar2.Image = CType(resources.GetObject("Volcar2.Image"),System.Drawing.Image)
        Me.Volcar2.Location = New System.Drawing.Point(760, 296)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(25, 25)
        Me.Volcar2.TabIndex = 415
        Me.Volcar2.TabStop = false
        Me.ToolTip1.SetToolTip(Me.Volcar2, "Agregar detalle")
        '
        'Nuevo2
        '
        Me.Nuevo2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Nuevo2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Nuevo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Nuevo2.Image = CType(resources.GetObject("Nuevo2.Image"),System.Drawing.Image)
        Me.Nuevo2.Location = New System.Drawing.Point(760, 272)
        Me.Nuevo2.Name = "Nuevo2"
        Me.Nuevo2.Size = New System.Drawing.Size(25, 25)
        Me.Nuevo2.TabIndex = 410
        Me.Nuevo2.TabStop = false
        Me.Nuevo2.Visible = false
        '
        'Volcar1
        '
        Me.Volcar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar1.Image = CType(resources.GetObject("Volcar1.Image"),System.Drawing.Image)
        Me.Volcar1.Location = New System.Drawing.Point(760, 296)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(25, 25)
        Me.Volcar1.TabIndex = 414
        Me.Volcar1.TabStop = false
        '
        'Copiar2
        '
        Me.Copiar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Copiar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Copiar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Copiar2.Image = CType(resources.GetObject("Copiar2.Image"),System.Drawing.Image)
        Me.Copiar2.Location = New System.Drawing.Point(760, 344)
        Me.Copiar2.Name = "Copiar2"
        Me.Copiar2.Size = New System.Drawing.Size(25, 25)
        Me.Copiar2.TabIndex = 413
        Me.Copiar2.TabStop = false
        '
        'Zoom2
        '
        Me.Zoom2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Zoom2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Zoom2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Zoom2.Image = CType(resources.GetObject("Zoom2.Image"),System.Drawing.Image)
        Me.Zoom2.Location = New System.Drawing.Point(760, 320)
        Me.Zoom2.Name = "Zoom2"
        Me.Zoom2.Size = New System.Drawing.Size(25, 25)
        Me.Zoom2.TabIndex = 411
        Me.Zoom2.TabStop = false
        Me.ToolTip1.SetToolTip(Me.Zoom2, "Buscar Productos")
        '
        'Copiar1
        '
        Me.Copiar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Copiar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Copiar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Copiar1.Image = CType(resources.GetObject("Copiar1.Image"),System.Drawing.Image)
        Me.Copiar1.Location = New System.Drawing.Point(760, 344)
        Me.Copiar1.Name = "Copiar1"
        Me.Copiar1.Size = New System.Drawing.Size(25, 25)
        Me.Copiar1.TabIndex = 412
        Me.Copiar1.TabStop = false
        '
        'Zoom1
        '
        Me.Zoom1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Zoom1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Zoom1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Zoom1.Image = CType(resources.GetObject("Zoom1.Image"),System.Drawing.Image)
        Me.Zoom1.Location = New System.Drawing.Point(760, 320)
        Me.Zoom1.Name = "Zoom1"
        Me.Zoom1.Size = New System.Drawing.Size(25, 25)
        Me.Zoom1.TabIndex = 409
        Me.Zoom1.TabStop = false
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(496, 502)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 23)
        Me.Label14.TabIndex = 17
        Me.Label14.Text = "subtotal"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Borrar2
        '
        Me.Borrar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Borrar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar2.Image = CType(resources.GetObject("Borrar2.Image"),System.Drawing.Image)
        Me.Borrar2.Location = New System.Drawing.Point(759, 368)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(25, 25)
        Me.Borrar2.TabIndex = 417
        Me.Borrar2.TabStop = false
        Me.ToolTip1.SetToolTip(Me.Borrar2, "Eliminar Detalle")
        '
        'Borrar1
        '
        Me.Borrar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Borrar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar1.Image = CType(resources.GetObject("Borrar1.Image"),System.Drawing.Image)
        Me.Borrar1.Location = New System.Drawing.Point(760, 368)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(25, 25)
        Me.Borrar1.TabIndex = 416
        Me.Borrar1.TabStop = false
        '
        'Linea2
        '
        Me.Linea2.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea2.Location = New System.Drawing.Point(258, 376)
        Me.Linea2.Name = "Linea2"
        Me.Linea2.Size = New System.Drawing.Size(87, 40)
        Me.Linea2.TabIndex = 447
        Me.Linea2.Visible = false
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(304, 47)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(264, 23)
        Me.Label31.TabIndex = 483
        Me.Label31.Text = "Label31"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(304, 70)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(264, 23)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "Label20"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Location = New System.Drawing.Point(12, 172)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(168, 24)
        Me.Label30.TabIndex = 461
        Me.Label30.Text = "descuento"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Nuevo1
        '
        Me.Nuevo1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Nuevo1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Nuevo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Nuevo1.Image = CType(resources.GetObject("Nuevo1.Image"),System.Drawing.Image)
        Me.Nuevo1.Location = New System.Drawing.Point(760, 272)
        Me.Nuevo1.Name = "Nuevo1"
        Me.Nuevo1.Size = New System.Drawing.Size(27, 27)
        Me.Nuevo1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Nuevo1.TabIndex = 408
        Me.Nuevo1.TabStop = false
        Me.ToolTip1.SetToolTip(Me.Nuevo1, "Nuevo Detalle")
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

End Class
