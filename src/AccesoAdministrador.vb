' Shows a borderless dialog that checks whether a user is an administrator. The user name typed in
' TextBox1 is resolved to a user code on validation and kept in TextBox1.Tag. btnAceptar_Click
' then compares the password in TextBox2 with the stored one for that code, fills the shared Usu*
' values and closes, leaving Acceso and NivelDevuelto set for the caller; the Closed handler also
' copies Acceso into Tag. Skin builds a custom header and edge lines, and OnPaintBackground paints
' a diagonal gradient between two colour pickers. Window state and both colours are read from
' ElriVo.xml on Load and written back on Closing.
Imports Funcion
Imports System
Imports System.IO
Imports System.Xml
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Reflection
Imports System.Globalization

Public Class AccesoAdministrador : Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Counts password attempts, starting at 1, so the check in btnAceptar_Click closes the form on
    ''' the third wrong password.
    ''' </summary>
    Dim veces As Int32 = 1
    ''' <summary>
    ''' Set to True only after a level-1 user's password matches; AccesoAdministrador_Closed copies
    ''' it into Tag for the caller.
    ''' </summary>
    Dim Acceso As Boolean
    Dim Password As String
    ''' <summary>
    ''' These fields have no As clause, so they are typed Object and every property set on them in
    ''' Skin is resolved late, at run time.
    ''' </summary>
    Dim ImagenEncabezado = New PictureBox, btnMaximizar1 = New PictureBox, btnCerrar = New PictureBox, btnMinimizar = New PictureBox, btnMaximizar2 = New PictureBox, PanBtn = New Panel, lblNombre = New Label
    Dim PictureBox6 = New PictureBox, Linea1 = New Label, Linea2 = New Label, Linea3 = New Label
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' 1 after an accepted administrator and 0 after Cancel or a non-administrator account; closing
    ''' after three wrong passwords leaves it at its current value.
    ''' </summary>
    Public NivelDevuelto As Integer
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Runs after InitializeComponent because Skin reads Me.Size and configures TopLeftColor
        ' and BottomRightColor, which must already exist.
        Skin()
    End Sub
    Public Sub Skin()

        ' Images come from the resources of Madre rather than this form, so each GetObject key
        ' used below must exist in that resource set.
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Madre))
        PanBtn.SuspendLayout()
        Me.SuspendLayout()

        'ImagenEncabezado
        ImagenEncabezado.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        ImagenEncabezado.Cursor = System.Windows.Forms.Cursors.Default
        ImagenEncabezado.Image = CType(resources.GetObject("ImagenEncabezado.Image"), System.Drawing.Image)
        ImagenEncabezado.Location = New System.Drawing.Point(0, 0)
        ImagenEncabezado.Name = "ImagenEncabezado"
        ' The header takes the form width at the moment Skin runs; the Left|Right anchor then
        ' stretches it on later resizes.
        ImagenEncabezado.Size = New System.Drawing.Size(Me.Size.Width, 19)
        ImagenEncabezado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        ImagenEncabezado.TabIndex = 5
        ImagenEncabezado.TabStop = False

        'btnMaximizar1
        btnMaximizar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar1.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar1.Image = CType(resources.GetObject("btnMaximizar1.Image"), System.Drawing.Image)
        btnMaximizar1.Location = New System.Drawing.Point(18, 0)
        btnMaximizar1.Name = "btnMaximizar1"
        btnMaximizar1.Size = New System.Drawing.Size(19, 19)
        btnMaximizar1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMaximizar1.TabIndex = 13
        btnMaximizar1.TabStop = False

        'btnCerrar
        btnCerrar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnCerrar.Cursor = System.Windows.Forms.Cursors.Default
        btnCerrar.Image = CType(resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
        btnCerrar.Location = New System.Drawing.Point(35, 0)
        btnCerrar.Name = "btnCerrar"
        btnCerrar.Size = New System.Drawing.Size(20, 19)
        btnCerrar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnCerrar.TabIndex = 12
        btnCerrar.TabStop = False

        'btnMinimizar
        btnMinimizar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMinimizar.Cursor = System.Windows.Forms.Cursors.Arrow
        btnMinimizar.Image = CType(resources.GetObject("btnMinimizar.Image"), System.Drawing.Image)
        btnMinimizar.Location = New System.Drawing.Point(0, 0)
        btnMinimizar.Name = "btnMinimizar"
        btnMinimizar.Size = New System.Drawing.Size(19, 19)
        btnMinimizar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMinimizar.TabIndex = 10
        btnMinimizar.TabStop = False

        'btnMaximizar2
        btnMaximizar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar2.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar2.Image = CType(resources.GetObject("btnMaximizar2.Image"), System.Drawing.Image)
        btnMaximizar2.Location = New System.Drawing.Point(18, 0)
        btnMaximizar2.Name = "btnMaximizar2"
        btnMaximizar2.Size = New System.Drawing.Size(19, 19)
        btnMaximizar2.TabIndex = 9
        btnMaximizar2.TabStop = False
        btnMaximizar2.Visible = False

        'PanBtn
        PanBtn.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        PanBtn.Controls.Add(btnMaximizar1)
        PanBtn.Controls.Add(btnCerrar)
        PanBtn.Controls.Add(btnMinimizar)
        PanBtn.Controls.Add(btnMaximizar2)
        PanBtn.Cursor = System.Windows.Forms.Cursors.Default
        ' Worked example: on a 300-pixel-wide form the 55-pixel panel starts at x = 245, so it
        ' ends flush with the right edge, and the Top|Right anchor keeps it there.
        PanBtn.Location = New System.Drawing.Point(Me.Size.Width - 55, 0)
        PanBtn.Name = "PanBtn"
        PanBtn.Size = New System.Drawing.Size(55, 20)
        PanBtn.TabIndex = 14

        'lblNombre
        lblNombre.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblNombre.ForeColor = System.Drawing.Color.White
        lblNombre.Image = CType(resources.GetObject("lblNombre.Image"), System.Drawing.Image)
        lblNombre.Location = New System.Drawing.Point(20, 0)
        lblNombre.Name = "lblNombre"
        lblNombre.Size = New System.Drawing.Size(150, 16)
        lblNombre.TabIndex = 16
        lblNombre.Text = ""

        'PictureBox6
        PictureBox6.BackColor = System.Drawing.Color.Transparent
        PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PictureBox6.Cursor = System.Windows.Forms.Cursors.Default
        PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        PictureBox6.Location = New System.Drawing.Point(0, 0)
        PictureBox6.Name = "PictureBox6"
        PictureBox6.Size = New System.Drawing.Size(19, 19)
        PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        PictureBox6.TabIndex = 15
        PictureBox6.TabStop = False

        'Linea1
        Linea1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Linea1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Linea1.Location = New System.Drawing.Point(0, 0)
        Linea1.Name = "Linea1"
        ' Linea1, Linea2 and Linea3 are 2-pixel dark grey strips along the left, right and bottom
        ' edges, sized from Me.Size and held to those edges by their anchors.
        Linea1.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea1.TabIndex = 272

        'Linea2
        Linea2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Linea2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea2.Cursor = System.Windows.Forms.Cursors.SizeWE
        ' For a 300-pixel-wide form this gives x = 298, so the 2-pixel strip covers the last two
        ' columns.
        Linea2.Location = New System.Drawing.Point(Me.Size.Width - 2, 0)
        Linea2.Name = "Linea2"
        Linea2.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea2.TabIndex = 273

        'Linea3
        Linea3.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Linea3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea3.Cursor = System.Windows.Forms.Cursors.SizeNS
        Linea3.Location = New System.Drawing.Point(0, Me.Size.Height - 2)
        Linea3.Name = "Linea3"
        Linea3.Size = New System.Drawing.Size(Me.Size.Width, 2)
        Linea3.TabIndex = 274

        ' Placed at y = 19, just below the 19-pixel header. SteelBlue and PapayaWhip are only the
        ' starting gradient colours until Configuraciones loads the saved ones.
        TopLeftColor.Color = System.Drawing.Color.SteelBlue
        TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        TopLeftColor.Location = New System.Drawing.Point(0, 19)
        TopLeftColor.Name = "TopLeftColor"
        TopLeftColor.Size = New System.Drawing.Size(12, 12)
        TopLeftColor.TabIndex = 277
        TopLeftColor.Text = "ColorPicker1"
        TopLeftColor.TextDisplayed = False

        BottomRightColor.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        ' For a 300 x 200 form this gives (287, 187), so the 12-pixel square ends one pixel inside
        ' the bottom-right corner.
        BottomRightColor.Location = New System.Drawing.Point(Me.Size.Width - 13, Me.Size.Height - 13)
        BottomRightColor.Name = "BottomRightColor"
        BottomRightColor.Size = New System.Drawing.Size(12, 12)
        BottomRightColor.TabIndex = 278
        BottomRightColor.Text = "ColorPicker1"
        BottomRightColor.TextDisplayed = False

        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(Me.Size.Width, Me.Size.Height)
        Me.Controls.Add(Linea3)
        Me.Controls.Add(Linea2)
        Me.Controls.Add(Linea1)
        Me.Controls.Add(TopLeftColor)
        Me.Controls.Add(BottomRightColor)
        Me.Controls.Add(lblNombre)
        Me.Controls.Add(ImagenEncabezado)

        ' Without a system border or title bar, the header and edge lines built above are the only
        ' frame the form shows.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Text = "Acceso"
        Me.ResumeLayout(False)

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
                Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints so the gradient shows the new colours. color1 and color2 hold the names that
        ' AccesoAdministrador_Closing writes to the settings file.
        Me.Refresh()
        color1 = Me.TopLeftColor.Color.Name.ToString
        color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background fill completely: MyBase.OnPaintBackground is never called,
    ''' so BackColor is not painted here.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As _
           System.Windows.Forms.PaintEventArgs)
        Dim GradBrush As System.Drawing.Brush
        Try
            ' LinearGradientBrush throws for a rectangle with zero width or height, as when the
            ' form is minimized; the Catch then leaves the background unpainted for that pass.
            GradBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
               Me.TopLeftColor.Color, _
               Me.BottomRightColor.Color, _
               System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(GradBrush, Me.ClientRectangle)
        Catch
            'no need to anything here
        Finally
            ' GradBrush is still Nothing if the constructor threw, so the check stops Dispose from
            ' being called on it.
            If GradBrush IsNot Nothing Then
                GradBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. The key equal to the form name holds "1"
    ''' for maximized and anything else for normal. That key plus Color1 or Color2 holds a colour
    ''' name. A missing file makes Load throw.
    ''' </summary>
    Private Sub Configuraciones()

        Dim assembly As System.Reflection.Assembly = _
        System.Reflection.Assembly.GetExecutingAssembly
        ' The file is located next to the executing assembly, not in the working directory, so the
        ' path does not depend on how the program was started.
        Dim i As String = assembly.Location
        Dim DirectorioActual As String = i
        DirectorioActual = Path.GetDirectoryName(i)
        Dim ArchivoXML As New FileInfo(DirectorioActual & "\ElriVo.xml")
        Dim xDoc As New xmlDocument
        xDoc.Load(ArchivoXML.FullName)

        ' Only "add" children of configuration/Usuario are read, and keys must match exactly. For
        ' a form named X, the keys are X, XColor1 and XColor2.
        For Each node As XmlNode In xDoc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The stored text is handed to ColorGuardado, and the resulting colour
                    ' replaces the designer default before the first gradient paint in Load.
                    Me.TopLeftColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Updates only keys already present in ElriVo.xml and never adds new ones. Save then
    ''' overwrites the whole file, and Load throws here too if the file is missing.
    ''' </summary>
    Private Sub AccesoAdministrador_Closing(ByVal sender As Object, ByVal e As _
       System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assembly As System.Reflection.Assembly = _
        System.Reflection.Assembly.GetExecutingAssembly
        Dim i As String = assembly.Location
        Dim DirectorioActual As String = i
        DirectorioActual = Path.GetDirectoryName(i)
        Dim ArchivoXML As New FileInfo(DirectorioActual & "\ElriVo.xml")
        Dim xDoc As New XmlDocument
        xDoc.Load(ArchivoXML.FullName)

        For Each node As XmlNode In xDoc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stores "1" for maximized and "0" for any other state, matching how
                    ' Configuraciones reads it back.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' color1 and color2 hold whatever ColorChanged last captured, so they reflect
                    ' only colour changes made while this form was open.
                    node.Attributes.GetNamedItem("value").Value = Me.color1
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Me.color2
                End If

            End If

        Next
        xDoc.Save(ArchivoXML.FullName)

    End Sub
    ''' <summary>
    ''' Closes the form on Esc (character code 27). There is no Handles clause, so this runs only if
    ''' it is subscribed at run time.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    Private Sub AccesoAdministrador_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The caller can read the outcome from Tag as a Boolean after the form has closed.
        Me.Tag = Acceso
    End Sub
    Private Sub AccesoAdministrador_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged
        Refresh()
    End Sub
    Private Sub AccesoAdministrador_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Repainting on resize makes the gradient stretch over the new ClientRectangle instead of
        ' leaving stale bands.
        Refresh()
    End Sub
    ''' <summary>
    ''' Resets both inputs and the message labels and puts the cursor in the user box. Label2 is
    ''' left alone, so the title built from it in Load survives.
    ''' </summary>
    Public Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label1.Text = ""
        Label5.Text = ""
        TextBox1.Focus()
    End Sub
    Private Sub AccesoAdministrador_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Label2 is read before limpiar runs. The header text is fixed at load time and does not
        ' follow later changes to Label2.
        lblNombre.Text = "Acceso " & Label2.Text
        Call limpiar()
        ' Saved colours and window state are applied before the final Refresh, so the first
        ' visible paint already uses them.
        Configuraciones()
        AsignarEventos(Me)
        Refresh()
    End Sub
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Acceso = False
        NivelDevuelto = 0
        Me.Close()
    End Sub
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' TextBox1.Tag must hold the user code set by TextBox1_Validated. The upper-cased password
        ' is compared with the value that Descripcion_Tabla returns for a SQL expression over the
        ' CONTRASEÑA column, keyed by that code and EmpCodigo.
        If TextBox2.Text.ToUpper = funcion.Descripcion_Tabla("RTRIM(ISNULL(dbo.fnLeeClave(CONVERT(VARBINARY(8000),CONTRASEÑA ,0)),''))", "USUARIO", "CODUSUARIO", TextBox1.Tag, EmpCodigo) Then
            ' The shared Usu* values are set before the level check, so they describe this user
            ' even when the account is rejected as a non-administrator.
            UsuCodigo = TextBox1.Tag
            UsuDescripcion = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", TextBox1.Tag, EmpCodigo)
            UsuNivel = funcion.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", TextBox1.Tag, EmpCodigo)
            UsuPassword = TextBox2.Text
            ' Only NIVELCUENTA = 1 counts as administrator. Any other level closes the form with
            ' NivelDevuelto 0 and Acceso unchanged.
            If UsuNivel = 1 Then
                Acceso = True
                NivelDevuelto = 1
                Me.Close()
            Else
                NivelDevuelto = 0
                MsgBox("El usuario no está registrado como Administrador!!!")
                Me.Close()
            End If
        Else
            MsgBox("Password incorrecto!      ", MsgBoxStyle.Exclamation _
             Or MsgBoxStyle.MsgBoxSetForeground)
            TextBox2.Focus()
            ' Trace: the first failure sees veces = 1 and raises it to 2, the second raises it to
            ' 3, and the third sees 3 and closes. The increment still runs after Close.
            If veces = 3 Then
                Me.acceso = False
                Me.Close()
            End If
            veces = veces + 1
        End If
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        Dim ListaErr
        ListaErr = StringCadena
        ' Any character not found in StringCadena is zeroed and then swallowed through e.Handled,
        ' so StringCadena acts as the whitelist of keys allowed in the box.
        If InStr(ListaErr, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If

        ' Enter moves focus only if Chr(13) is in StringCadena, because otherwise KeyAscii was
        ' already set to 0 above.
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        Dim ListaErr
        ListaErr = StringCadena
        ' Applies the same StringCadena whitelist as TextBox1_KeyPress, so the password box
        ' accepts exactly the same characters.
        If InStr(ListaErr, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If

        If KeyAscii = 13 Then
            ' Enter moves focus to Aceptar rather than submitting, so the user still has to
            ' activate the button.
            Me.btnAceptar.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down both jump to the other box; with only two fields, either arrow toggles
        ' between them.
        If e.KeyCode = Keys.Up Then
            TextBox2.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox1.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox1.Focus()
        End If
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim <> "" Then
            ' The upper-cased name is looked up through Validar_Tabla, and the result becomes the
            ' key that btnAceptar_Click uses. A result of 0 is treated as an unknown user.
            TextBox1.Tag = funcion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", _
                                    TextBox1.Text.ToUpper, EmpCodigo)
            ' An empty box skips the lookup, so Tag keeps whatever code an earlier validation
            ' stored.
            If TextBox1.Tag = 0 Then
                Mensaje("Usuario no existe...")
                TextBox1.Focus()
            Else
                Label1.Text = ""
                Label5.Text = ""
            End If
        End If
    End Sub
    Private Sub TextBox1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        SeleccionaTexto(TextBox1)
    End Sub
    Private Sub TextBox2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        SeleccionaTexto(TextBox2)
    End Sub
    ''' <summary>
    ''' Selects the whole entry on focus so that typing replaces it, which suits re-entering a
    ''' password after a failed attempt.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub
End Class
