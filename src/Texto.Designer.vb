Partial Class Texto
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
    'Puede modificarse usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents VsNetMenuProvider1 As vbWindowsUI.VSNetMenuProvider
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.VsNetMenuProvider1 = New vbWindowsUI.VSNetMenuProvider(Me.components)
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(492, 566)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = ""
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "jpg"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem1, -1)
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem6, Me.MenuItem8, Me.MenuItem7, Me.MenuItem5})
        Me.MenuItem1.Text = "&Archivo"
        '
        'MenuItem2
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem2, -1)
        Me.MenuItem2.Index = 0
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3, Me.MenuItem4})
        Me.MenuItem2.Text = "Abrir"
        '
        'MenuItem3
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem3, -1)
        Me.MenuItem3.Index = 0
        Me.MenuItem3.Text = "En Disco"
        '
        'MenuItem4
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem4, -1)
        Me.MenuItem4.Index = 1
        Me.MenuItem4.Text = "En Base de Datos"
        '
        'MenuItem6
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem6, -1)
        Me.MenuItem6.Index = 1
        Me.MenuItem6.Text = "Exportar"
        '
        'MenuItem8
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem8, -1)
        Me.MenuItem8.Index = 2
        Me.MenuItem8.Text = "Limpiar"
        '
        'MenuItem7
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem7, -1)
        Me.MenuItem7.Index = 3
        Me.MenuItem7.Text = "-"
        '
        'MenuItem5
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem5, -1)
        Me.MenuItem5.Index = 4
        Me.MenuItem5.Text = "Salir"
        '
        'Texto
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(492, 566)
        Me.Controls.Add(Me.RichTextBox1)
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu1
        Me.Name = "Texto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Texto"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

End Class
