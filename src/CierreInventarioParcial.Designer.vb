<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class CierreInventarioParcial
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdCierre As System.Windows.Forms.Button
    Friend WithEvents cmdSalir As System.Windows.Forms.Button
    Friend WithEvents Fecha1 As Fecha.Fecha
    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CierreInventarioParcial))
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdCierre = New System.Windows.Forms.Button()
        Me.cmdSalir = New System.Windows.Forms.Button()
        Me.Fecha1 = New Fecha.Fecha()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox2
        '
        Me.TextBox2.AccessibleDescription = resources.GetString("TextBox2.AccessibleDescription")
        Me.TextBox2.AccessibleName = resources.GetString("TextBox2.AccessibleName")
        Me.TextBox2.Anchor = CType(resources.GetObject("TextBox2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.AutoSize = CType(resources.GetObject("TextBox2.AutoSize"), Boolean)
        Me.TextBox2.BackgroundImage = CType(resources.GetObject("TextBox2.BackgroundImage"), System.Drawing.Image)
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Dock = CType(resources.GetObject("TextBox2.Dock"), System.Windows.Forms.DockStyle)
        Me.TextBox2.Enabled = CType(resources.GetObject("TextBox2.Enabled"), Boolean)
        Me.TextBox2.Font = CType(resources.GetObject("TextBox2.Font"), System.Drawing.Font)
        Me.TextBox2.ImeMode = CType(resources.GetObject("TextBox2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TextBox2.Location = CType(resources.GetObject("TextBox2.Location"), System.Drawing.Point)
        Me.TextBox2.MaxLength = CType(resources.GetObject("TextBox2.MaxLength"), Integer)
        Me.TextBox2.Multiline = CType(resources.GetObject("TextBox2.Multiline"), Boolean)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.PasswordChar = CType(resources.GetObject("TextBox2.PasswordChar"), Char)
        Me.TextBox2.RightToLeft = CType(resources.GetObject("TextBox2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TextBox2.ScrollBars = CType(resources.GetObject("TextBox2.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.TextBox2.Size = CType(resources.GetObject("TextBox2.Size"), System.Drawing.Size)
        Me.TextBox2.TabIndex = CType(resources.GetObject("TextBox2.TabIndex"), Integer)
        Me.TextBox2.Text = resources.GetString("TextBox2.Text")
        Me.TextBox2.TextAlign = CType(resources.GetObject("TextBox2.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.TextBox2.Visible = CType(resources.GetObject("TextBox2.Visible"), Boolean)
        Me.TextBox2.WordWrap = CType(resources.GetObject("TextBox2.WordWrap"), Boolean)
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = resources.GetString("GroupBox1.AccessibleDescription")
        Me.GroupBox1.AccessibleName = resources.GetString("GroupBox1.AccessibleName")
        Me.GroupBox1.Anchor = CType(resources.GetObject("GroupBox1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.BackgroundImage = CType(resources.GetObject("GroupBox1.BackgroundImage"), System.Drawing.Image)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = CType(resources.GetObject("GroupBox1.Dock"), System.Windows.Forms.DockStyle)
        Me.GroupBox1.Enabled = CType(resources.GetObject("GroupBox1.Enabled"), Boolean)
        Me.GroupBox1.Font = CType(resources.GetObject("GroupBox1.Font"), System.Drawing.Font)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.ImeMode = CType(resources.GetObject("GroupBox1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GroupBox1.Location = CType(resources.GetObject("GroupBox1.Location"), System.Drawing.Point)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.RightToLeft = CType(resources.GetObject("GroupBox1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GroupBox1.Size = CType(resources.GetObject("GroupBox1.Size"), System.Drawing.Size)
        Me.GroupBox1.TabIndex = CType(resources.GetObject("GroupBox1.TabIndex"), Integer)
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = resources.GetString("GroupBox1.Text")
        Me.GroupBox1.Visible = CType(resources.GetObject("GroupBox1.Visible"), Boolean)
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = resources.GetString("Label2.AccessibleDescription")
        Me.Label2.AccessibleName = resources.GetString("Label2.AccessibleName")
        Me.Label2.Anchor = CType(resources.GetObject("Label2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = CType(resources.GetObject("Label2.AutoSize"), Boolean)
        Me.Label2.Dock = CType(resources.GetObject("Label2.Dock"), System.Windows.Forms.DockStyle)
        Me.Label2.Enabled = CType(resources.GetObject("Label2.Enabled"), Boolean)
        Me.Label2.Font = CType(resources.GetObject("Label2.Font"), System.Drawing.Font)
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.ImageAlign = CType(resources.GetObject("Label2.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label2.ImageIndex = CType(resources.GetObject("Label2.ImageIndex"), Integer)
        Me.Label2.ImeMode = CType(resources.GetObject("Label2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label2.Location = CType(resources.GetObject("Label2.Location"), System.Drawing.Point)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = CType(resources.GetObject("Label2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label2.Size = CType(resources.GetObject("Label2.Size"), System.Drawing.Size)
        Me.Label2.TabIndex = CType(resources.GetObject("Label2.TabIndex"), Integer)
        Me.Label2.Text = resources.GetString("Label2.Text")
        Me.Label2.TextAlign = CType(resources.GetObject("Label2.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label2.Visible = CType(resources.GetObject("Label2.Visible"), Boolean)
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = resources.GetString("Label1.AccessibleDescription")
        Me.Label1.AccessibleName = resources.GetString("Label1.AccessibleName")
        Me.Label1.Anchor = CType(resources.GetObject("Label1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = CType(resources.GetObject("Label1.AutoSize"), Boolean)
        Me.Label1.Dock = CType(resources.GetObject("Label1.Dock"), System.Windows.Forms.DockStyle)
        Me.Label1.Enabled = CType(resources.GetObject("Label1.Enabled"), Boolean)
        Me.Label1.Font = CType(resources.GetObject("Label1.Font"), System.Drawing.Font)
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = CType(resources.GetObject("Label1.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label1.ImageIndex = CType(resources.GetObject("Label1.ImageIndex"), Integer)
        Me.Label1.ImeMode = CType(resources.GetObject("Label1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label1.Location = CType(resources.GetObject("Label1.Location"), System.Drawing.Point)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = CType(resources.GetObject("Label1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label1.Size = CType(resources.GetObject("Label1.Size"), System.Drawing.Size)
        Me.Label1.TabIndex = CType(resources.GetObject("Label1.TabIndex"), Integer)
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.TextAlign = CType(resources.GetObject("Label1.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label1.Visible = CType(resources.GetObject("Label1.Visible"), Boolean)
        '
        'WinPopup1
        '
        Me.WinPopup1.AccessibleDescription = resources.GetString("WinPopup1.AccessibleDescription")
        Me.WinPopup1.AccessibleName = resources.GetString("WinPopup1.AccessibleName")
        Me.WinPopup1.Anchor = CType(resources.GetObject("WinPopup1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.AutoScroll = CType(resources.GetObject("WinPopup1.AutoScroll"), Boolean)
        Me.WinPopup1.AutoScrollMargin = CType(resources.GetObject("WinPopup1.AutoScrollMargin"), System.Drawing.Size)
        Me.WinPopup1.AutoScrollMinSize = CType(resources.GetObject("WinPopup1.AutoScrollMinSize"), System.Drawing.Size)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.BackgroundImage = CType(resources.GetObject("WinPopup1.BackgroundImage"), System.Drawing.Image)
        Me.WinPopup1.Dock = CType(resources.GetObject("WinPopup1.Dock"), System.Windows.Forms.DockStyle)
        Me.WinPopup1.Enabled = CType(resources.GetObject("WinPopup1.Enabled"), Boolean)
        Me.WinPopup1.Font = CType(resources.GetObject("WinPopup1.Font"), System.Drawing.Font)
        Me.WinPopup1.ImeMode = CType(resources.GetObject("WinPopup1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.WinPopup1.Location = CType(resources.GetObject("WinPopup1.Location"), System.Drawing.Point)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.RightToLeft = CType(resources.GetObject("WinPopup1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.WinPopup1.Size = CType(resources.GetObject("WinPopup1.Size"), System.Drawing.Size)
        Me.WinPopup1.TabIndex = CType(resources.GetObject("WinPopup1.TabIndex"), Integer)
        Me.WinPopup1.Visible = CType(resources.GetObject("WinPopup1.Visible"), Boolean)
        Me.WinPopup1.WinPopupAutoHide = CType(resources.GetObject("WinPopup1.WinPopupAutoHide"), Boolean)
        Me.WinPopup1.WinPopupAutoHideSpeed = CType(resources.GetObject("WinPopup1.WinPopupAutoHideSpeed"), Integer)
        Me.WinPopup1.WinPopupAutoShow = CType(resources.GetObject("WinPopup1.WinPopupAutoShow"), Boolean)
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = CType(resources.GetObject("WinPopup1.WinPopupGosthSpeed"), Integer)
        Me.WinPopup1.WinPopupMensaje = resources.GetString("WinPopup1.WinPopupMensaje")
        Me.WinPopup1.WinPopupTitulo = resources.GetString("WinPopup1.WinPopupTitulo")
        '
        'TopLeftColor
        '
        Me.TopLeftColor.AccessibleDescription = resources.GetString("TopLeftColor.AccessibleDescription")
        Me.TopLeftColor.AccessibleName = resources.GetString("TopLeftColor.AccessibleName")
        Me.TopLeftColor.Anchor = CType(resources.GetObject("TopLeftColor.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TopLeftColor.BackgroundImage = CType(resources.GetObject("TopLeftColor.BackgroundImage"), System.Drawing.Image)
        Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
        Me.TopLeftColor.Dock = CType(resources.GetObject("TopLeftColor.Dock"), System.Windows.Forms.DockStyle)
        Me.TopLeftColor.Enabled = CType(resources.GetObject("TopLeftColor.Enabled"), Boolean)
        Me.TopLeftColor.Font = CType(resources.GetObject("TopLeftColor.Font"), System.Drawing.Font)
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.ImeMode = CType(resources.GetObject("TopLeftColor.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TopLeftColor.Location = CType(resources.GetObject("TopLeftColor.Location"), System.Drawing.Point)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.RightToLeft = CType(resources.GetObject("TopLeftColor.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TopLeftColor.Size = CType(resources.GetObject("TopLeftColor.Size"), System.Drawing.Size)
        Me.TopLeftColor.TabIndex = CType(resources.GetObject("TopLeftColor.TabIndex"), Integer)
        Me.TopLeftColor.Text = resources.GetString("TopLeftColor.Text")
        Me.TopLeftColor.TextDisplayed = False
        Me.TopLeftColor.Visible = CType(resources.GetObject("TopLeftColor.Visible"), Boolean)
        '
        'BottomRightColor
        '
        Me.BottomRightColor.AccessibleDescription = resources.GetString("BottomRightColor.AccessibleDescription")
        Me.BottomRightColor.AccessibleName = resources.GetString("BottomRightColor.AccessibleName")
        Me.BottomRightColor.Anchor = CType(resources.GetObject("BottomRightColor.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.BackgroundImage = CType(resources.GetObject("BottomRightColor.BackgroundImage"), System.Drawing.Image)
        Me.BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        Me.BottomRightColor.Dock = CType(resources.GetObject("BottomRightColor.Dock"), System.Windows.Forms.DockStyle)
        Me.BottomRightColor.Enabled = CType(resources.GetObject("BottomRightColor.Enabled"), Boolean)
        Me.BottomRightColor.Font = CType(resources.GetObject("BottomRightColor.Font"), System.Drawing.Font)
        Me.BottomRightColor.ImeMode = CType(resources.GetObject("BottomRightColor.ImeMode"), System.Windows.Forms.ImeMode)
        Me.BottomRightColor.Location = CType(resources.GetObject("BottomRightColor.Location"), System.Drawing.Point)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.RightToLeft = CType(resources.GetObject("BottomRightColor.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.BottomRightColor.Size = CType(resources.GetObject("BottomRightColor.Size"), System.Drawing.Size)
        Me.BottomRightColor.TabIndex = CType(resources.GetObject("BottomRightColor.TabIndex"), Integer)
        Me.BottomRightColor.Text = resources.GetString("BottomRightColor.Text")
        Me.BottomRightColor.TextDisplayed = False
        Me.BottomRightColor.Visible = CType(resources.GetObject("BottomRightColor.Visible"), Boolean)
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = resources.GetString("Label3.AccessibleDescription")
        Me.Label3.AccessibleName = resources.GetString("Label3.AccessibleName")
        Me.Label3.Anchor = CType(resources.GetObject("Label3.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = CType(resources.GetObject("Label3.AutoSize"), Boolean)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Dock = CType(resources.GetObject("Label3.Dock"), System.Windows.Forms.DockStyle)
        Me.Label3.Enabled = CType(resources.GetObject("Label3.Enabled"), Boolean)
        Me.Label3.Font = CType(resources.GetObject("Label3.Font"), System.Drawing.Font)
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.ImageAlign = CType(resources.GetObject("Label3.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label3.ImageIndex = CType(resources.GetObject("Label3.ImageIndex"), Integer)
        Me.Label3.ImeMode = CType(resources.GetObject("Label3.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label3.Location = CType(resources.GetObject("Label3.Location"), System.Drawing.Point)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = CType(resources.GetObject("Label3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label3.Size = CType(resources.GetObject("Label3.Size"), System.Drawing.Size)
        Me.Label3.TabIndex = CType(resources.GetObject("Label3.TabIndex"), Integer)
        Me.Label3.Text = resources.GetString("Label3.Text")
        Me.Label3.TextAlign = CType(resources.GetObject("Label3.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label3.Visible = CType(resources.GetObject("Label3.Visible"), Boolean)
        '
        'Label4
        '
        Me.Label4.AccessibleDescription = resources.GetString("Label4.AccessibleDescription")
        Me.Label4.AccessibleName = resources.GetString("Label4.AccessibleName")
        Me.Label4.Anchor = CType(resources.GetObject("Label4.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = CType(resources.GetObject("Label4.AutoSize"), Boolean)
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Dock = CType(resources.GetObject("Label4.Dock"), System.Windows.Forms.DockStyle)
        Me.Label4.Enabled = CType(resources.GetObject("Label4.Enabled"), Boolean)
        Me.Label4.Font = CType(resources.GetObject("Label4.Font"), System.Drawing.Font)
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.ImageAlign = CType(resources.GetObject("Label4.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label4.ImageIndex = CType(resources.GetObject("Label4.ImageIndex"), Integer)
        Me.Label4.ImeMode = CType(resources.GetObject("Label4.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label4.Location = CType(resources.GetObject("Label4.Location"), System.Drawing.Point)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = CType(resources.GetObject("Label4.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label4.Size = CType(resources.GetObject("Label4.Size"), System.Drawing.Size)
        Me.Label4.TabIndex = CType(resources.GetObject("Label4.TabIndex"), Integer)
        Me.Label4.Text = resources.GetString("Label4.Text")
        Me.Label4.TextAlign = CType(resources.GetObject("Label4.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label4.Visible = CType(resources.GetObject("Label4.Visible"), Boolean)
        '
        'Label5
        '
        Me.Label5.AccessibleDescription = resources.GetString("Label5.AccessibleDescription")
        Me.Label5.AccessibleName = resources.GetString("Label5.AccessibleName")
        Me.Label5.Anchor = CType(resources.GetObject("Label5.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = CType(resources.GetObject("Label5.AutoSize"), Boolean)
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Dock = CType(resources.GetObject("Label5.Dock"), System.Windows.Forms.DockStyle)
        Me.Label5.Enabled = CType(resources.GetObject("Label5.Enabled"), Boolean)
        Me.Label5.Font = CType(resources.GetObject("Label5.Font"), System.Drawing.Font)
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.ImageAlign = CType(resources.GetObject("Label5.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label5.ImageIndex = CType(resources.GetObject("Label5.ImageIndex"), Integer)
        Me.Label5.ImeMode = CType(resources.GetObject("Label5.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label5.Location = CType(resources.GetObject("Label5.Location"), System.Drawing.Point)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = CType(resources.GetObject("Label5.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label5.Size = CType(resources.GetObject("Label5.Size"), System.Drawing.Size)
        Me.Label5.TabIndex = CType(resources.GetObject("Label5.TabIndex"), Integer)
        Me.Label5.Text = resources.GetString("Label5.Text")
        Me.Label5.TextAlign = CType(resources.GetObject("Label5.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label5.Visible = CType(resources.GetObject("Label5.Visible"), Boolean)
        '
        'cmdCierre
        '
        Me.cmdCierre.AccessibleDescription = resources.GetString("cmdCierre.AccessibleDescription")
        Me.cmdCierre.AccessibleName = resources.GetString("cmdCierre.AccessibleName")
        Me.cmdCierre.Anchor = CType(resources.GetObject("cmdCierre.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdCierre.BackColor = System.Drawing.Color.Transparent
        Me.cmdCierre.BackgroundImage = CType(resources.GetObject("cmdCierre.BackgroundImage"), System.Drawing.Image)
        Me.cmdCierre.Dock = CType(resources.GetObject("cmdCierre.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdCierre.Enabled = CType(resources.GetObject("cmdCierre.Enabled"), Boolean)
        Me.cmdCierre.FlatStyle = CType(resources.GetObject("cmdCierre.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdCierre.Font = CType(resources.GetObject("cmdCierre.Font"), System.Drawing.Font)
        Me.cmdCierre.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCierre.Image = CType(resources.GetObject("cmdCierre.Image"), System.Drawing.Image)
        Me.cmdCierre.ImageAlign = CType(resources.GetObject("cmdCierre.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdCierre.ImageIndex = CType(resources.GetObject("cmdCierre.ImageIndex"), Integer)
        Me.cmdCierre.ImeMode = CType(resources.GetObject("cmdCierre.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdCierre.Location = CType(resources.GetObject("cmdCierre.Location"), System.Drawing.Point)
        Me.cmdCierre.Name = "cmdCierre"
        Me.cmdCierre.RightToLeft = CType(resources.GetObject("cmdCierre.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdCierre.Size = CType(resources.GetObject("cmdCierre.Size"), System.Drawing.Size)
        Me.cmdCierre.TabIndex = CType(resources.GetObject("cmdCierre.TabIndex"), Integer)
        Me.cmdCierre.Text = resources.GetString("cmdCierre.Text")
        Me.cmdCierre.TextAlign = CType(resources.GetObject("cmdCierre.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdCierre.Visible = CType(resources.GetObject("cmdCierre.Visible"), Boolean)
        '
        'cmdSalir
        '
        Me.cmdSalir.AccessibleDescription = resources.GetString("cmdSalir.AccessibleDescription")
        Me.cmdSalir.AccessibleName = resources.GetString("cmdSalir.AccessibleName")
        Me.cmdSalir.Anchor = CType(resources.GetObject("cmdSalir.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdSalir.BackColor = System.Drawing.Color.Transparent
        Me.cmdSalir.BackgroundImage = CType(resources.GetObject("cmdSalir.BackgroundImage"), System.Drawing.Image)
        Me.cmdSalir.Dock = CType(resources.GetObject("cmdSalir.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdSalir.Enabled = CType(resources.GetObject("cmdSalir.Enabled"), Boolean)
        Me.cmdSalir.FlatStyle = CType(resources.GetObject("cmdSalir.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdSalir.Font = CType(resources.GetObject("cmdSalir.Font"), System.Drawing.Font)
        Me.cmdSalir.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSalir.Image = CType(resources.GetObject("cmdSalir.Image"), System.Drawing.Image)
        Me.cmdSalir.ImageAlign = CType(resources.GetObject("cmdSalir.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdSalir.ImageIndex = CType(resources.GetObject("cmdSalir.ImageIndex"), Integer)
        Me.cmdSalir.ImeMode = CType(resources.GetObject("cmdSalir.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdSalir.Location = CType(resources.GetObject("cmdSalir.Location"), System.Drawing.Point)
        Me.cmdSalir.Name = "cmdSalir"
        Me.cmdSalir.RightToLeft = CType(resources.GetObject("cmdSalir.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdSalir.Size = CType(resources.GetObject("cmdSalir.Size"), System.Drawing.Size)
        Me.cmdSalir.TabIndex = CType(resources.GetObject("cmdSalir.TabIndex"), Integer)
        Me.cmdSalir.Text = resources.GetString("cmdSalir.Text")
        Me.cmdSalir.TextAlign = CType(resources.GetObject("cmdSalir.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdSalir.Visible = CType(resources.GetObject("cmdSalir.Visible"), Boolean)
        '
        'Fecha1
        '
        Me.Fecha1.AccessibleDescription = resources.GetString("Fecha1.AccessibleDescription")
        Me.Fecha1.AccessibleName = resources.GetString("Fecha1.AccessibleName")
        Me.Fecha1.Anchor = CType(resources.GetObject("Fecha1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Fecha1.AutoSize = CType(resources.GetObject("Fecha1.AutoSize"), Boolean)
        Me.Fecha1.BackgroundImage = CType(resources.GetObject("Fecha1.BackgroundImage"), System.Drawing.Image)
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.Dock = CType(resources.GetObject("Fecha1.Dock"), System.Windows.Forms.DockStyle)
        Me.Fecha1.Enabled = CType(resources.GetObject("Fecha1.Enabled"), Boolean)
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Font = CType(resources.GetObject("Fecha1.Font"), System.Drawing.Font)
        Me.Fecha1.ImeMode = CType(resources.GetObject("Fecha1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Fecha1.Location = CType(resources.GetObject("Fecha1.Location"), System.Drawing.Point)
        Me.Fecha1.MaxLength = CType(resources.GetObject("Fecha1.MaxLength"), Integer)
        Me.Fecha1.Multiline = CType(resources.GetObject("Fecha1.Multiline"), Boolean)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.PasswordChar = CType(resources.GetObject("Fecha1.PasswordChar"), Char)
        Me.Fecha1.RightToLeft = CType(resources.GetObject("Fecha1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Fecha1.ScrollBars = CType(resources.GetObject("Fecha1.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.Fecha1.Size = CType(resources.GetObject("Fecha1.Size"), System.Drawing.Size)
        Me.Fecha1.TabIndex = CType(resources.GetObject("Fecha1.TabIndex"), Integer)
        Me.Fecha1.Text = resources.GetString("Fecha1.Text")
        Me.Fecha1.TextAlign = CType(resources.GetObject("Fecha1.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.Fecha1.Visible = CType(resources.GetObject("Fecha1.Visible"), Boolean)
        Me.Fecha1.WordWrap = CType(resources.GetObject("Fecha1.WordWrap"), Boolean)
        '
        'CierreInventarioParcial
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.cmdSalir)
        Me.Controls.Add(Me.cmdCierre)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label4)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.KeyPreview = True
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "CierreInventarioParcial"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
