Partial Class BuscadoresGrilla2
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

    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents opCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents opDescripcion As System.Windows.Forms.RadioButton
    Friend WithEvents dgResultado As System.Windows.Forms.DataGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents optCampo1 As System.Windows.Forms.RadioButton
    Friend WithEvents optCampo2 As System.Windows.Forms.RadioButton
    Friend WithEvents optCampo4 As System.Windows.Forms.RadioButton
    Friend WithEvents optCampo3 As System.Windows.Forms.RadioButton
    Friend WithEvents TxtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.dgResultado = New System.Windows.Forms.DataGrid
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TxtBuscar = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.optCampo3 = New System.Windows.Forms.RadioButton
        Me.optCampo4 = New System.Windows.Forms.RadioButton
        Me.optCampo2 = New System.Windows.Forms.RadioButton
        Me.optCampo1 = New System.Windows.Forms.RadioButton
        Me.opDescripcion = New System.Windows.Forms.RadioButton
        Me.opCodigo = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.dgResultado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 281
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'dgResultado
        '
        Me.dgResultado.AlternatingBackColor = System.Drawing.Color.DeepSkyBlue
        Me.dgResultado.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgResultado.BackgroundColor = System.Drawing.Color.SkyBlue
        Me.dgResultado.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgResultado.CaptionBackColor = System.Drawing.Color.White
        Me.dgResultado.CaptionFont = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgResultado.CaptionForeColor = System.Drawing.Color.Black
        Me.dgResultado.DataMember = ""
        Me.dgResultado.FlatMode = True
        Me.dgResultado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgResultado.GridLineColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.dgResultado.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.dgResultado.HeaderBackColor = System.Drawing.Color.DeepSkyBlue
        Me.dgResultado.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResultado.Location = New System.Drawing.Point(13, 112)
        Me.dgResultado.Name = "dgResultado"
        Me.dgResultado.ParentRowsBackColor = System.Drawing.Color.DeepSkyBlue
        Me.dgResultado.ReadOnly = True
        Me.dgResultado.SelectionBackColor = System.Drawing.Color.Yellow
        Me.dgResultado.SelectionForeColor = System.Drawing.Color.Blue
        Me.dgResultado.Size = New System.Drawing.Size(686, 397)
        Me.dgResultado.TabIndex = 3
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.TxtBuscar)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(382, 96)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Primeras Letras de Busqueda"
        '
        'TxtBuscar
        '
        Me.TxtBuscar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBuscar.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtBuscar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBuscar.Location = New System.Drawing.Point(6, 40)
        Me.TxtBuscar.Name = "TxtBuscar"
        Me.TxtBuscar.Size = New System.Drawing.Size(368, 26)
        Me.TxtBuscar.TabIndex = 0
        Me.TxtBuscar.Text = ""
        Me.TxtBuscar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.optCampo3)
        Me.GroupBox4.Controls.Add(Me.optCampo4)
        Me.GroupBox4.Controls.Add(Me.optCampo2)
        Me.GroupBox4.Controls.Add(Me.optCampo1)
        Me.GroupBox4.Controls.Add(Me.opDescripcion)
        Me.GroupBox4.Controls.Add(Me.opCodigo)
        Me.GroupBox4.Location = New System.Drawing.Point(403, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(296, 96)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Ordenar  y Filtrar por:"
        '
        'optCampo3
        '
        Me.optCampo3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optCampo3.Location = New System.Drawing.Point(152, 48)
        Me.optCampo3.Name = "optCampo3"
        Me.optCampo3.Size = New System.Drawing.Size(136, 16)
        Me.optCampo3.TabIndex = 5
        Me.optCampo3.Text = "opCampo3"
        Me.optCampo3.Visible = False
        '
        'optCampo4
        '
        Me.optCampo4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optCampo4.Location = New System.Drawing.Point(152, 64)
        Me.optCampo4.Name = "optCampo4"
        Me.optCampo4.Size = New System.Drawing.Size(136, 16)
        Me.optCampo4.TabIndex = 4
        Me.optCampo4.Text = "opCampo4"
        Me.optCampo4.Visible = False
        '
        'optCampo2
        '
        Me.optCampo2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optCampo2.Location = New System.Drawing.Point(152, 32)
        Me.optCampo2.Name = "optCampo2"
        Me.optCampo2.Size = New System.Drawing.Size(136, 16)
        Me.optCampo2.TabIndex = 3
        Me.optCampo2.Text = "opCampo2"
        Me.optCampo2.Visible = False
        '
        'optCampo1
        '
        Me.optCampo1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optCampo1.Location = New System.Drawing.Point(8, 64)
        Me.optCampo1.Name = "optCampo1"
        Me.optCampo1.Size = New System.Drawing.Size(128, 16)
        Me.optCampo1.TabIndex = 2
        Me.optCampo1.Text = "opCampo1"
        Me.optCampo1.Visible = False
        '
        'opDescripcion
        '
        Me.opDescripcion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.opDescripcion.Location = New System.Drawing.Point(8, 48)
        Me.opDescripcion.Name = "opDescripcion"
        Me.opDescripcion.Size = New System.Drawing.Size(128, 16)
        Me.opDescripcion.TabIndex = 1
        Me.opDescripcion.Text = "opDescripcion"
        '
        'opCodigo
        '
        Me.opCodigo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.opCodigo.Location = New System.Drawing.Point(8, 32)
        Me.opCodigo.Name = "opCodigo"
        Me.opCodigo.Size = New System.Drawing.Size(128, 16)
        Me.opCodigo.TabIndex = 0
        Me.opCodigo.Text = "opCodigo"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(366, 517)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 24)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Registro Total de Busqueda :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(534, 517)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 20)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.Location = New System.Drawing.Point(701, 538)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 5
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'BuscadoresGrilla2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(712, 549)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.dgResultado)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BuscadoresGrilla2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Buscador"
        CType(Me.dgResultado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
