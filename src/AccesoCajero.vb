Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Xml

Public Class AccesoCajero

    ''' <summary>
    ''' Skin must run after InitializeComponent because it reads Me.Size and sets up the designer's
    ''' TopLeftColor and BottomRightColor pickers, then adds its own controls beside the designer
    ''' ones.
    ''' </summary>
    Public Sub New()
        MyBase.New()


        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        Skin()
    End Sub

#Region "Variables privadas globales"
    ''' <summary>
    ''' Counts attempts at accepting. It starts at 1 and btnAceptar_Click checks it before
    ''' incrementing, so the form closes on the third attempt that does not grant access.
    ''' </summary>
    Private veces As Integer = 1
    ''' <summary>
    ''' Result of the dialog. The Closed handler copies it into Tag, so a caller reads Tag after the
    ''' form has closed.
    ''' </summary>
    Private Acceso As Boolean
    Private Password As String
    ''' <summary>
    ''' These fields have no As clause, so under Option Strict Off they are typed Object. Every
    ''' property set on them in Skin is late-bound and is only checked at run time.
    ''' </summary>
    Private ImagenEncabezado = New PictureBox
    Private btnMaximizar1 = New PictureBox
    Private btnCerrar = New PictureBox
    Private btnMinimizar = New PictureBox
    Private btnMaximizar2 = New PictureBox
    Private PanBtn = New System.Windows.Forms.Panel
    Private lblNombre = New System.Windows.Forms.Label
    Private PictureBox6 = New PictureBox
    Private Linea1 = New System.Windows.Forms.Label
    Private Linea2 = New System.Windows.Forms.Label
    Private Linea3 = New System.Windows.Forms.Label
    ''' <summary>
    ''' Color names last reported by the pickers. The Closing handler writes them back to the
    ''' settings file under the Color1 and Color2 keys.
    ''' </summary>
    Private color1 As String
    Private color2 As String

#End Region

    ''' <summary>
    ''' Builds a borderless frame in code: a stretched header image, a label for the title, three
    ''' 2-pixel border labels and the two color pickers. Positions that depend on size use Me.Size
    ''' as it is at the moment this runs, and anchors keep them on their edges after later resizes.
    ''' </summary>
    Public Sub Skin()
        ' The images are read from the resources of type Madre, not from this form. Each key used
        ' below ("ImagenEncabezado.Image" and the others) must exist there, or the image lookup
        ' fails.
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Madre))
        Me.PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImagenEncabezado
        '
        Me.ImagenEncabezado.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImagenEncabezado.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImagenEncabezado.Image = CType(resources.GetObject("ImagenEncabezado.Image"), System.Drawing.Image)
        Me.ImagenEncabezado.Location = New System.Drawing.Point(0, 0)
        Me.ImagenEncabezado.Name = "ImagenEncabezado"
        ' The header spans the whole current form width at a height of 19. Its Left|Right anchor
        ' stretches it when the form is resized.
        Me.ImagenEncabezado.Size = New System.Drawing.Size(Me.Size.Width, 19)
        Me.ImagenEncabezado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImagenEncabezado.TabIndex = 5
        Me.ImagenEncabezado.TabStop = False
        '
        'btnMaximizar1
        '
        Me.btnMaximizar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnMaximizar1.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMaximizar1.Image = CType(resources.GetObject("btnMaximizar1.Image"), System.Drawing.Image)
        Me.btnMaximizar1.Location = New System.Drawing.Point(18, 0)
        Me.btnMaximizar1.Name = "btnMaximizar1"
        Me.btnMaximizar1.Size = New System.Drawing.Size(19, 19)
        Me.btnMaximizar1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnMaximizar1.TabIndex = 13
        Me.btnMaximizar1.TabStop = False
        '
        'btnCerrar
        '
        Me.btnCerrar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnCerrar.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCerrar.Image = CType(resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
        Me.btnCerrar.Location = New System.Drawing.Point(35, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(20, 19)
        Me.btnCerrar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnCerrar.TabIndex = 12
        Me.btnCerrar.TabStop = False
        '
        'btnMinimizar
        '
        Me.btnMinimizar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnMinimizar.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.btnMinimizar.Image = CType(resources.GetObject("btnMinimizar.Image"), System.Drawing.Image)
        Me.btnMinimizar.Location = New System.Drawing.Point(0, 0)
        Me.btnMinimizar.Name = "btnMinimizar"
        Me.btnMinimizar.Size = New System.Drawing.Size(19, 19)
        Me.btnMinimizar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnMinimizar.TabIndex = 10
        Me.btnMinimizar.TabStop = False
        '
        'btnMaximizar2
        '
        Me.btnMaximizar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnMaximizar2.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMaximizar2.Image = CType(resources.GetObject("btnMaximizar2.Image"), System.Drawing.Image)
        Me.btnMaximizar2.Location = New System.Drawing.Point(18, 0)
        Me.btnMaximizar2.Name = "btnMaximizar2"
        Me.btnMaximizar2.Size = New System.Drawing.Size(19, 19)
        Me.btnMaximizar2.TabIndex = 9
        Me.btnMaximizar2.TabStop = False
        ' This button shares location (18,0) with btnMaximizar1 but starts hidden, so only one of
        ' the two shows at a time.
        Me.btnMaximizar2.Visible = False
        '
        'PanBtn
        '
        Me.PanBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanBtn.Controls.Add(Me.btnMaximizar1)
        Me.PanBtn.Controls.Add(Me.btnCerrar)
        Me.PanBtn.Controls.Add(Me.btnMinimizar)
        Me.PanBtn.Controls.Add(Me.btnMaximizar2)
        Me.PanBtn.Cursor = System.Windows.Forms.Cursors.Default
        ' Right-aligns the 55-wide button panel. For example, with a width of 400 the panel sits
        ' at x=345.
        Me.PanBtn.Location = New System.Drawing.Point(Me.Size.Width - 55, 0)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(55, 20)
        Me.PanBtn.TabIndex = 14
        '
        'lblNombre
        '
        Me.lblNombre.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombre.ForeColor = System.Drawing.Color.White
        Me.lblNombre.Image = CType(resources.GetObject("lblNombre.Image"), System.Drawing.Image)
        Me.lblNombre.Location = New System.Drawing.Point(20, 0)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(150, 16)
        Me.lblNombre.TabIndex = 16
        Me.lblNombre.Text = ""
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox6.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(19, 19)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 15
        Me.PictureBox6.TabStop = False
        '
        'Linea1
        '
        Me.Linea1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        ' Linea1, Linea2 and Linea3 are thin dark labels that draw the left, right and bottom
        ' edges in place of a window border. Linea2 and Linea3 show resize cursors.
        Me.Linea1.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea1.Location = New System.Drawing.Point(0, 0)
        Me.Linea1.Name = "Linea1"
        Me.Linea1.Size = New System.Drawing.Size(2, Me.Size.Height)
        Me.Linea1.TabIndex = 272
        '
        'Linea2
        '
        Me.Linea2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea2.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Linea2.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.Linea2.Location = New System.Drawing.Point(Me.Size.Width - 2, 0)
        Me.Linea2.Name = "Linea2"
        Me.Linea2.Size = New System.Drawing.Size(2, Me.Size.Height)
        Me.Linea2.TabIndex = 273
        '
        'Linea3
        '
        Me.Linea3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea3.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Linea3.Cursor = System.Windows.Forms.Cursors.SizeNS
        ' The bottom border starts 2 pixels above the bottom edge. With a height of 300, it covers
        ' y=298..299.
        Me.Linea3.Location = New System.Drawing.Point(0, Me.Size.Height - 2)
        Me.Linea3.Name = "Linea3"
        Me.Linea3.Size = New System.Drawing.Size(Me.Size.Width, 2)
        Me.Linea3.TabIndex = 274
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 19)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 277
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        ' The 12x12 picker is inset by 1 pixel from the bottom-right corner. With a width of 400,
        ' it covers x=387..398.
        Me.BottomRightColor.Location = New System.Drawing.Point(Me.Size.Width - 13, Me.Size.Height - 13)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 278
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'Formulario
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(230, 230, 230)
        Me.ClientSize = New System.Drawing.Size(Me.Size.Width, Me.Size.Height)
        ' Controls added earlier get lower indexes and are drawn on top. The border lines
        ' therefore overlap the header image, which is added last.
        Me.Controls.Add(Me.Linea3)
        Me.Controls.Add(Me.Linea2)
        Me.Controls.Add(Me.Linea1)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.lblNombre)
        Me.Controls.Add(Me.ImagenEncabezado)
        ' Without a system border, the header image and the border labels form the only visible
        ' frame.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Text = "Acceso"
        Me.ResumeLayout(False)
    End Sub

#Region "Funcion para cambiar el color del cuadro de dialogo."


    'Metodo para poder manipular los colores
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once so the gradient in OnPaintBackground uses the new picker colors.
        Me.Refresh()  'Recarga el form para que se vean los cabios
        ' Only this handler fills color1 and color2, so the Closing handler saves whatever it last
        ' stored.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    'Metodo para poder cambiar fondo con colores
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim LGB As Brush
        Try
            ' The gradient runs diagonally from TopLeftColor at the top-left corner to
            ' BottomRightColor at the bottom-right corner of the client area. The base class is
            ' not called, so BackColor is not painted when the gradient succeeds.
            LGB = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' An empty ClientRectangle, as when the form is minimized, makes LinearGradientBrush
            ' throw. The empty Catch then leaves the background unpainted instead of failing the
            ' paint.
            e.Graphics.FillRectangle(LGB, Me.ClientRectangle)
        Catch
        Finally
            ' LGB stays Nothing when the constructor throws, which is why the Dispose call is
            ' guarded.
            If LGB IsNot Nothing Then LGB.Dispose()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Restores the window state and both gradient colors from ElriVo.xml in the executing
    ''' assembly's folder. XmlDocument.Load throws if that file is missing.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim sArchivo As String = ensamblado.Location
        Dim sAsmblado As String = sArchivo
        sAsmblado = Path.GetDirectoryName(sArchivo)
        Dim aConfig As FileInfo = New FileInfo(sAsmblado & "\ElriVo.xml")
        Dim xmlDocu As New XmlDocument
        xmlDocu.Load(aConfig.FullName)
        Dim node As XmlNode

        ' Walks the children of configuration/Usuario. Each add element must carry both a key and
        ' a value attribute, because GetNamedItem returns Nothing for a missing attribute and
        ' .Value would then throw.
        For Each node In xmlDocu("configuration")("Usuario")
            If (node.Name = "add") Then
                ' se evalua la clave a ver si existe y se pinta la backgound del control
                If (node.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    ' A value of "1" restores the maximized state. Any other value gives a normal
                    ' window.
                    If (node.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If (node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    TopLeftColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If (node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    BottomRightColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: the same file is loaded, the matching keys are overwritten and the
    ''' file is saved. Entries are only updated and never added, so the three keys must already
    ''' exist in the file for the settings to persist.
    ''' </summary>
    Private Sub AccesoCajero_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        'Grabado de cuando se cierra el formulario
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim sArchivo As String = ensamblado.Location
        Dim sAsmblado As String = sArchivo
        sAsmblado = Path.GetDirectoryName(sArchivo)
        Dim aConfig As FileInfo = New FileInfo(sAsmblado & "\ElriVo.xml")
        Dim xmlDocu As New XmlDocument
        xmlDocu.Load(aConfig.FullName)
        Dim node As XmlNode
        For Each node In xmlDocu("configuration")("Usuario")

            If (node.Name = "add") Then
                If (node.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    ' Saves "1" for maximized and "0" otherwise, which matches the test in
                    ' Configuraciones.
                    If (Me.WindowState = FormWindowState.Maximized) Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If (node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    node.Attributes.GetNamedItem("value").Value = color1
                End If

                If (node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    node.Attributes.GetNamedItem("value").Value = color2
                End If

            End If
        Next
        ' Saves over the same file that was loaded, along with any other entries, unchanged.
        xmlDocu.Save(aConfig.FullName)
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so Escape closes the form only if this method is attached
    ''' to an event elsewhere.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = System.Windows.Forms.Keys.Escape Then Me.Close()
    End Sub

    Private Sub AccesoCajero_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Publishes the outcome through Tag. Tag is also set by Ctrl+E in AccesoCajero_KeyDown,
        ' but this assignment runs last when the form closes.
        Me.Tag = Acceso
    End Sub

    Private Sub AccesoCajero_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged
        Me.Refresh()  'Recarga el form para que se vean los cabios
    End Sub

    Private Sub AccesoCajero_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()  'Recarga el form para que se vean los cabios
    End Sub
    ''' <summary>
    ''' Clears the user code, password, name and box labels, then puts the cursor in the user field.
    ''' </summary>
    Public Sub limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.Label1.Text = ""
        Me.Label5.Text = ""
        Me.TextBox1.Focus()


    End Sub
    ''' <summary>
    ''' Order matters here: the title uses Label2's text, the fields are cleared, the saved state
    ''' and colors are restored, events are attached, and a final Refresh paints the restored
    ''' gradient.
    ''' </summary>
    Private Sub AccesoCajero_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblNombre.Text = "Acceso " & Me.Label2.Text
        limpiar()
        Configuraciones()
        Call AsignarEventos(Me)
        Me.Refresh()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Acceso = False
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim Nivel As Integer
        Dim cajaIngresada As String
        ' Compares the trimmed password with the value that Descripcion_Tabla returns for the user
        ' code in TextBox1.Tag and company EmpCodigo. TextBox1_Validated sets that Tag, or sets it
        ' to 0 when no user was found.
        If Me.TextBox2.Text.Trim = funcion.Descripcion_Tabla("RTRIM(ISNULL(dbo.fnLeeClave(CONVERT(VARBINARY(8000),CONTRASEÑA ,0)),''))", "USUARIO", "CODUSUARIO", Me.TextBox1.Tag, EmpCodigo) Then
            Nivel = funcion.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", Me.TextBox1.Tag, EmpCodigo)
            ' NumCaja comes from TextBox1_Validated. A non-zero value means the collector already
            ' has a box and access is granted directly.
            If NumCaja = 0 Then
                ' Only level-1 accounts may type a box number when none is assigned. Other levels
                ' fall through to the "does not exist" message while NumCaja is still 0.
                If Nivel = 1 Then
                    cajaIngresada = InputBox("Ingrese el Numero de Caja con el que desea ingresar...", "Caja")
                    NumCaja = funcion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", cajaIngresada, EmpCodigo)
                    NumeroCaja = funcion.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMEROCAJA", cajaIngresada, EmpCodigo)
                End If
                ' When the box lookup fails, execution continues to the refocus and
                ' attempt-counting steps, so this also uses up an attempt.
                If NumCaja = 0 Then
                    MsgBox("Numero de Caja no existe", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Caja")
                Else
                    Acceso = True
                    Me.Close()
                    Exit Sub
                End If
            Else
                Acceso = True
                Me.Close()
                Exit Sub
            End If

        Else
            MsgBox("Password incorrecto!      ", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Exclamation)
        End If
        ' Puts the cursor back on the password when a user was resolved (Tag not 0). Otherwise it
        ' goes back to the user code, with the text selected for retyping.
        If TextBox1.Tag <> 0 Then
            TextBox2.SelectionStart = 0
            TextBox2.SelectionLength = Len(TextBox2.Text)
            TextBox2.Focus()
        Else
            TextBox1.SelectionStart = 0
            TextBox1.SelectionLength = Len(TextBox1.Text)
            TextBox1.Focus()
        End If

        ' Trace: attempts 1 and 2 raise veces to 2 and 3, and the third failed attempt finds
        ' veces=3 and closes the form with Acceso False.
        If veces = 3 Then
            Acceso = False
            Me.Close()
        End If
        veces = veces + 1
    End Sub

    ''' <summary>
    ''' Only characters found in StringCadena reach the field. Any other key is zeroed and swallowed
    ''' through e.Handled.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short, ok As Object
        Tecla = Asc(e.KeyChar)
        ok = StringCadena
        ' Filtering happens before the Enter test. Enter (character 13) and Backspace therefore
        ' work only if StringCadena contains them; otherwise they are discarded.
        If InStr(ok, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        ' Enter moves on to the password field.
        If Tecla = System.Windows.Forms.Keys.Enter Then
            Me.TextBox2.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short, ok As Object
        Tecla = Asc(e.KeyChar)
        ok = StringCadena
        If InStr(ok, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        ' Enter in the password field moves focus to the accept button, so a second Enter presses
        ' it.
        If Tecla = System.Windows.Forms.Keys.Enter Then
            Me.btnAceptar.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' With only two fields, both Up and Down move focus to the other one.
        If e.KeyCode = Keys.Up Then
            Me.TextBox2.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TextBox1.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Resolves the typed collector number into the shared globals CodCobrador, NumCobrador,
    ''' DesCobrador, NumCaja and NumeroCaja, which btnAceptar_Click and later code rely on.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If Me.TextBox1.Text.Trim <> "" Then
            If funcion.Validar_Tabla_cod_string("NUMCOBRADOR", "COBRADOR", "NUMCOBRADOR", Me.TextBox1.Text.Trim, EmpCodigo) Then
                ' The Tag holds the collector's user code, which is the key for the password and
                ' level lookups in btnAceptar_Click.
                Me.TextBox1.Tag = funcion.Validar_Tabla("USUARIO", "COBRADOR", "NUMCOBRADOR", Me.TextBox1.Text.Trim, EmpCodigo)
                Me.Label1.Text = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", Me.TextBox1.Text.Trim, EmpCodigo)
                CodCobrador = funcion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", Me.TextBox1.Text.Trim, EmpCodigo)
                NumCobrador = Me.TextBox1.Text.Trim
                DesCobrador = Me.Label1.Text.Trim
                ' The fifth argument appends a branch condition to the company code, so the box is
                ' looked up for this collector within SucCodigo as well.
                NumCaja = funcion.Validar_Tabla("NUMCAJA", "CAJA", "CODCOBRADOR", CodCobrador, EmpCodigo & " AND CODSUCURSAL = " & SucCodigo & " ")
                NumeroCaja = funcion.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", NumCaja, EmpCodigo)
                ' A NumCaja of 0 means no box is assigned. btnAceptar_Click then asks level-1
                ' users to enter one.
                If NumCaja = 0 Then
                    Me.Label5.Text = "- Numero de caja no Asignada -"
                Else
                    Me.Label5.Text = "Caja Nº " & NumeroCaja
                End If
            Else
                ' Tag 0 marks "no user". btnAceptar_Click uses it to send focus back to the user
                ' field.
                Me.TextBox1.Tag = 0
                Me.Label1.Text = Me.Label2.Text & " no Existe"
                Me.Label5.Text = ""
            End If

        Else
            Me.TextBox1.Tag = 0
            Me.Label1.Text = ""
            Me.Label5.Text = ""
        End If
    End Sub

    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        SeleccionaTexto(Me.TextBox1)
    End Sub

    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        SeleccionaTexto(Me.TextBox2)
    End Sub

    ''' <summary>
    ''' Selecting the whole text lets the next keystroke replace the previous entry.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As System.Windows.Forms.TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub

    Private Sub AccesoCajero_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Ctrl+E sets Tag to True while the form is open. The Closed handler later assigns Acceso
        ' to Tag.
        If e.Control = True And e.KeyCode = Keys.E Then
            Me.Tag = True
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub
End Class
