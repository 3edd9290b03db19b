Partial Class FiltroGarteRo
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

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents opCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents opDescripcion As System.Windows.Forms.RadioButton
    Friend WithEvents optCampo1 As System.Windows.Forms.RadioButton
    Friend WithEvents optCampo2 As System.Windows.Forms.RadioButton
    Friend WithEvents optCampo4 As System.Windows.Forms.RadioButton
    Friend WithEvents optCampo3 As System.Windows.Forms.RadioButton
    Friend WithEvents TxtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmdLimpiar = New System.Windows.Forms.Button
        Me.cmdAceptar = New System.Windows.Forms.Button
        Me.TxtBuscar = New System.Windows.Forms.TextBox
        Me.opDescripcion = New System.Windows.Forms.RadioButton
        Me.optCampo3 = New System.Windows.Forms.RadioButton
        Me.optCampo1 = New System.Windows.Forms.RadioButton
        Me.optCampo4 = New System.Windows.Forms.RadioButton
        Me.opCodigo = New System.Windows.Forms.RadioButton
        Me.optCampo2 = New System.Windows.Forms.RadioButton
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.TopLeftColor)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Location = New System.Drawing.Point(0, -8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(568, 440)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.Moccasin
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 8)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 281
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdLimpiar)
        Me.GroupBox3.Controls.Add(Me.cmdAceptar)
        Me.GroupBox3.Controls.Add(Me.TxtBuscar)
        Me.GroupBox3.Controls.Add(Me.opDescripcion)
        Me.GroupBox3.Controls.Add(Me.optCampo3)
        Me.GroupBox3.Controls.Add(Me.optCampo1)
        Me.GroupBox3.Controls.Add(Me.optCampo4)
        Me.GroupBox3.Controls.Add(Me.opCodigo)
        Me.GroupBox3.Controls.Add(Me.optCampo2)
        Me.GroupBox3.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(392, 160)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Primeras Letras de Busqueda"
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLimpiar.Location = New System.Drawing.Point(304, 56)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(80, 24)
        Me.cmdLimpiar.TabIndex = 7
        Me.cmdLimpiar.Text = "Limpiar"
        '
        'cmdAceptar
        '
        Me.cmdAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAceptar.Location = New System.Drawing.Point(223, 56)
        Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdAceptar.Size = New System.Drawing.Size(80, 24)
        Me.cmdAceptar.TabIndex = 6
        Me.cmdAceptar.Text = "Aceptar"
        '
        'TxtBuscar
        '
        Me.TxtBuscar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBuscar.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtBuscar.Location = New System.Drawing.Point(8, 26)
        Me.TxtBuscar.Name = "TxtBuscar"
        Me.TxtBuscar.Size = New System.Drawing.Size(376, 20)
        Me.TxtBuscar.TabIndex = 0
        Me.TxtBuscar.Text = ""
        Me.TxtBuscar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'opDescripcion
        '
        Me.opDescripcion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.opDescripcion.Location = New System.Drawing.Point(16, 112)
        Me.opDescripcion.Name = "opDescripcion"
        Me.opDescripcion.Size = New System.Drawing.Size(176, 16)
        Me.opDescripcion.TabIndex = 1
        Me.opDescripcion.Text = "opDescripcion"
        '
        'optCampo3
        '
        Me.optCampo3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optCampo3.Location = New System.Drawing.Point(192, 112)
        Me.optCampo3.Name = "optCampo3"
        Me.optCampo3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.optCampo3.Size = New System.Drawing.Size(192, 16)
        Me.optCampo3.TabIndex = 5
        Me.optCampo3.Text = "opCampo3"
        Me.optCampo3.Visible = False
        '
        'optCampo1
        '
        Me.optCampo1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optCampo1.Location = New System.Drawing.Point(16, 128)
        Me.optCampo1.Name = "optCampo1"
        Me.optCampo1.Size = New System.Drawing.Size(176, 16)
        Me.optCampo1.TabIndex = 2
        Me.optCampo1.Text = "opCampo1"
        Me.optCampo1.Visible = False
        '
        'optCampo4
        '
        Me.optCampo4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optCampo4.Location = New System.Drawing.Point(192, 128)
        Me.optCampo4.Name = "optCampo4"
        Me.optCampo4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.optCampo4.Size = New System.Drawing.Size(192, 16)
        Me.optCampo4.TabIndex = 4
        Me.optCampo4.Text = "opCampo4"
        Me.optCampo4.Visible = False
        '
        'opCodigo
        '
        Me.opCodigo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.opCodigo.Location = New System.Drawing.Point(16, 96)
        Me.opCodigo.Name = "opCodigo"
        Me.opCodigo.Size = New System.Drawing.Size(176, 16)
        Me.opCodigo.TabIndex = 0
        Me.opCodigo.Text = "opCodigo"
        '
        'optCampo2
        '
        Me.optCampo2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optCampo2.Location = New System.Drawing.Point(192, 96)
        Me.optCampo2.Name = "optCampo2"
        Me.optCampo2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.optCampo2.Size = New System.Drawing.Size(192, 16)
        Me.optCampo2.TabIndex = 3
        Me.optCampo2.Text = "opCampo2"
        Me.optCampo2.Visible = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.LightCoral
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.Location = New System.Drawing.Point(407, 172)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 5
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'FiltroGarteRo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(418, 184)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FiltroGarteRo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Buscador"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
