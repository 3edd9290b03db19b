Partial Class frmPedidoNoCubierto
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.

    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents Tool As System.Windows.Forms.ToolTip
    Friend WithEvents cmdDesmarca As System.Windows.Forms.Button
    Friend WithEvents cmdAgregar As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents dgCredito As System.Windows.Forms.DataGrid
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.cmdEliminar = New System.Windows.Forms.Button
        Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdDesmarca = New System.Windows.Forms.Button
        Me.cmdAgregar = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.dgCredito = New System.Windows.Forms.DataGrid
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        CType(Me.dgCredito, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WinPopup1
        '
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(254, 88)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 563
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.Location = New System.Drawing.Point(326, 16)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(160, 24)
        Me.cmdEliminar.TabIndex = 568
        Me.cmdEliminar.TabStop = False
        Me.cmdEliminar.Text = "ELIMINAR PENDIENTE (F5)"
        '
        'cmdDesmarca
        '
        Me.cmdDesmarca.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDesmarca.BackColor = System.Drawing.Color.Transparent
        Me.cmdDesmarca.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDesmarca.Location = New System.Drawing.Point(174, 16)
        Me.cmdDesmarca.Name = "cmdDesmarca"
        Me.cmdDesmarca.Size = New System.Drawing.Size(149, 24)
        Me.cmdDesmarca.TabIndex = 567
        Me.cmdDesmarca.TabStop = False
        Me.cmdDesmarca.Text = "DESMARCAR (F4)"
        '
        'cmdAgregar
        '
        Me.cmdAgregar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAgregar.BackColor = System.Drawing.Color.Transparent
        Me.cmdAgregar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAgregar.Location = New System.Drawing.Point(14, 16)
        Me.cmdAgregar.Name = "cmdAgregar"
        Me.cmdAgregar.Size = New System.Drawing.Size(149, 24)
        Me.cmdAgregar.TabIndex = 566
        Me.cmdAgregar.TabStop = False
        Me.cmdAgregar.Text = "AGREGA AL PEDIDO (F3)"
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(14, 8)
        Me.TextBox2.MaxLength = 10
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(88, 20)
        Me.TextBox2.TabIndex = 565
        Me.TextBox2.TabStop = False
        Me.TextBox2.Text = "TEXTBOX2"
        '
        'dgCredito
        '
        Me.dgCredito.AllowNavigation = False
        Me.dgCredito.AllowSorting = False
        Me.dgCredito.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgCredito.BackgroundColor = System.Drawing.Color.Silver
        Me.dgCredito.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgCredito.CaptionBackColor = System.Drawing.Color.LightGray
        Me.dgCredito.CaptionForeColor = System.Drawing.Color.Black
        Me.dgCredito.DataMember = ""
        Me.dgCredito.FlatMode = True
        Me.dgCredito.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgCredito.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgCredito.Location = New System.Drawing.Point(14, 43)
        Me.dgCredito.Name = "dgCredito"
        Me.dgCredito.Size = New System.Drawing.Size(472, 128)
        Me.dgCredito.TabIndex = 564
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.Location = New System.Drawing.Point(494, 187)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 561
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(-2, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 562
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'frmPedidoNoCubierto
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(504, 198)
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdDesmarca)
        Me.Controls.Add(Me.cmdAgregar)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.dgCredito)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.WinPopup1)
        Me.KeyPreview = True
        Me.Name = "frmPedidoNoCubierto"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pedidos No Cubiertos"
        CType(Me.dgCredito, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
