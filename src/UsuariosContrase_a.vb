Imports System.Runtime.InteropServices

''' <summary>
''' Form for changing a user's password. It shows the description of the user in UsuCodigo and asks
''' for the current password in TextBox4, which is checked against the database when that box is
''' validated. The new password must be typed twice, in TextBox2 and TextBox3, and is saved through
''' sentUsuarios. Window state and the two gradient colours are read from and written back to
''' ElriVo.xml.
''' </summary>
Public Class UsuariosContraseña
    ''' <summary>
    ''' Data-access object used for the user list, the single-user lookup and the password update;
    ''' one instance lives as long as the form.
    ''' </summary>
    Dim sentUsuarios As New sentUsuarios.sentUsuarios
    ''' <summary>
    ''' When True, the next VerificarDatos call reloads dtCodigo from the database. It starts True
    ''' so the first call fetches the list, and Cancelar and Eliminar set it again to force a
    ''' refresh.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Only TextBox4_Validated sets this True, after a successful lookup, and any edit of TextBox4
    ''' resets it. Grabar therefore accepts a change only while the checked password is still the
    ''' one typed.
    ''' </summary>
    Private ContraseñaVerificada As Boolean = False
    ''' <summary>
    ''' List of user codes that the BindingContext navigation moves over; dtDescripcion holds the
    ''' one user row for the code currently selected.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim tipo As Integer
    ''' <summary>
    ''' Returns the state of one virtual key; the Num Lock and Scroll Lock checks below read it.
    ''' </summary>
    <DllImport("user32.dll")> _
    Public Shared Function GetKeyState(ByVal nVirtKey As Integer) As Integer
    End Function

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Colour names written by ColorChanged and saved to ElriVo.xml by the Closing handler.
    ''' </summary>
    Dim Color1, Color2 As String

    ''' <summary>
    ''' Refresh comes first so OnPaintBackground redraws with the new colours. Color.Name gives a
    ''' known colour's name, or the hex ARGB value for an unnamed colour, and that text is what gets
    ''' stored.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()

        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. LinearGradientBrush throws for an empty rectangle, for
    ''' example while the form is minimised, and the empty Catch swallows that. Finally disposes the
    ''' brush whenever it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim brush As System.Drawing.Brush

        Try

            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
            TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, Me.ClientRectangle)

        Catch
        Finally
            If Not (brush Is Nothing) Then
                brush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so a resize needs a full repaint rather than
    ''' one of only the newly exposed area.
    ''' </summary>
    Private Sub UsuariosContrase_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Loads ElriVo.xml from the folder of the executing assembly and applies the "add" entries
    ''' under configuration/Usuario whose key starts with this form's Name. Key equal to Name
    ''' maximises the form when the value is "1" and leaves it normal otherwise. Name &amp; "Color1"
    ''' and Name &amp; "Color2" set the two gradient colours through ColorGuardado. Example: for a
    ''' form named F, key "FColor2" sets BottomRightColor.
    ''' </summary>
    Private Sub Configuraciones()
        Dim XmlAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strPath As String = XmlAssembly.Location
        strPath = IO.Path.GetDirectoryName(strPath)
        Dim UsuarioFile As New IO.FileInfo(strPath & "\ElriVo.xml")
        Dim Usuario As New Xml.XmlDocument
        Usuario.Load(UsuarioFile.FullName)

        For Each Elem As Xml.XmlNode In Usuario("configuration")("Usuario")
            If Elem.Name = "add" Then
                If Elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Elem.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(Elem.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(Elem.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones. It reloads the same file and overwrites the value attributes of
    ''' this form's three keys: "1" for maximised and "0" for any other state, plus the two colour
    ''' names. It then saves the file. Only keys already present are updated; no entry is ever
    ''' added.
    ''' </summary>
    Private Sub UsuariosContrase_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim XmlAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strPath As String = XmlAssembly.Location
        strPath = IO.Path.GetDirectoryName(strPath)
        Dim UsuarioFile As New IO.FileInfo(strPath & "\ElriVo.xml")
        Dim Usuario As New Xml.XmlDocument
        Usuario.Load(UsuarioFile.FullName)

        For Each Elem As Xml.XmlNode In Usuario("configuration")("Usuario")
            If Elem.Name = "add" Then
                If Elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Elem.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Elem.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Elem.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Elem.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        Usuario.Save(UsuarioFile.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; the Escape character closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim nkey As Short
        nkey = Asc(e.KeyChar)
        If nkey = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse state: only Modificar can be pressed.
    ''' </summary>
    Private Sub HabilitarBotones()
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
    End Sub

    ''' <summary>
    ''' Edit state: only Grabar and Cancelar can be pressed.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
    End Sub

    ''' <summary>
    ''' Reloads the code list only when CargarDatos is set, then rebinds the controls to the record
    ''' at the same position. BindingContext keys its managers by table object, so the position is
    ''' read from the old table and reapplied to the new one, which would otherwise start at 0.
    ''' TextBox2 is masked again on every call.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            Dim posicion As Integer = BindingContext.Item(dtCodigo).Position
            ' On the first call dtCodigo is the empty table created in Texto, so Texto must run
            ' before this.
            dtCodigo.Rows.Clear()
            dtCodigo = sentUsuarios.DsRecorrerCodigo(EmpCodigo)
            BindingContext.Item(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
        TextBox2.PasswordChar = "*"
    End Sub

    ''' <summary>
    ''' TextBox1.Tag holds the user code and TextBox3.Tag the account level, so 0 in both means no
    ''' record is selected. TextBox4 is not cleared here.
    ''' </summary>
    Private Sub Limpiar()

        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox3.Tag = 0

    End Sub

    ''' <summary>
    ''' The empty tables created here are what VerificarDatos and AsignarDataBinds clear before
    ''' replacing them, so this must run before either. It also sets captions and tooltips and wires
    ''' the Escape handling.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Descripción"
        Label2.Text = "Nueva Contraseña"
        Label3.Text = "Confirmar Contraseña"

        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"

        Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")

        AddHandler Me.KeyPress, New KeyPressEventHandler( _
            AddressOf Salir)
    End Sub

    ''' <summary>
    ''' Texto must create the tables before VerificarDatos and AsignarDataBindsBuscar use them. The
    ''' last two lines set TextBox1.Tag and the description back to the user in UsuCodigo, replacing
    ''' whatever record VerificarDatos bound.
    ''' </summary>
    Private Sub UsuariosContrase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Limpiar()
        AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        TextBox1.Tag = UsuCodigo
        AsignarDataBindsBuscar(UsuCodigo)

    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Buscar()
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        infUsuario()
    End Sub

    Private Sub Nuevo()

        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' The changed caption is how Cancelar tells an edit apart from a new entry.
    ''' </summary>
    Private Sub Modificar()

        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()

    End Sub

    ''' <summary>
    ''' Checks run in this order: description, current password present, current password verified,
    ''' new password, confirmation. Trim makes a value of only spaces count as empty. New password
    ''' and confirmation are compared after RTrim only, so "abc " matches "abc" but " abc" does not.
    ''' On any failure the form stays in edit state.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox1.Focus()
        ElseIf TextBox4.Text.Trim = "" Then
            Mensaje("Ingrese la Cotraseña Actual")
            TextBox4.Focus()

        ElseIf Not ContraseñaVerificada Then
            Mensaje("Verifique la Contraseña Actual")
            TextBox4.Focus()

        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Nueva Cotraseña")
            TextBox2.Focus()

        ElseIf TextBox3.Text.Trim = "" Then
            Mensaje("Confirme la Nueva Cotraseña")
            TextBox3.Focus()
        ElseIf (RTrim(TextBox2.Text) <> RTrim(TextBox3.Text)) Then
            Mensaje("Vuelva a confirmar la contraseña")
            TextBox3.Text = ""
            TextBox3.Focus()

        Else

            ' The user code comes from TextBox1.Tag and the account level from TextBox3.Tag, both
            ' put there by data binding or by Load.
            If sentUsuarios.ModificarContraseña(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, Val(TextBox3.Tag), UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
                TextBox3.Text = ""
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
            HabilitarBotones()
        End If
    End Sub

    ''' <summary>
    ''' After an edit this only restores the Grabar caption and keeps the fields as they are.
    ''' Otherwise it clears the fields and, because CargarDatos was just set, reloads the list and
    ''' rebinds at the saved position.
    ''' </summary>
    Private Sub Cancelar()

        HabilitarBotones()
        CargarDatos = True

        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If

    End Sub

    ''' <summary>
    ''' Acts only when a record is selected (nonzero Tag) and the dialog returns Yes. On success it
    ''' clears the form and forces a reload. The dialog is disposed whatever the answer.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim Resp As frmMensaje
            Resp = New frmMensaje
            Resp.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            Resp.ShowDialog()
            If Resp.DialogResult = DialogResult.Yes Then
                If sentUsuarios.Eliminar(Val(TextBox1.Tag), EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            Resp.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Each navigation step reloads if CargarDatos is set, moves the manager for dtCodigo, then
    ''' copies the new row into the controls.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        ' Last row index: with 5 codes the position becomes 4.
        BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the shared lookup on USUARIO, showing DESUSUARIO and keyed on CODUSUARIO. The chosen
    ''' key comes back in Campo_clave_tablas, where 0 means nothing was picked and leaves the form
    ''' unchanged.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("USUARIO", "DESUSUARIO", _
        "CODUSUARIO", "CODUSUARIO", "Buscar Usuario", _
        "", "", "", "", "", "", "", "", "", "", "", "")

        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If

    End Sub

    ''' <summary>
    ''' Adding a second binding to a property that is already bound throws, so every bind pass
    ''' starts and ends by clearing.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Works as a one-shot copy. Binding Tag to dtCodigo pushes the current CODUSUARIO into
    ''' TextBox1.Tag. That code fetches the user row, whose fields are bound in turn. Removing all
    ''' bindings afterwards leaves the pushed values in the controls, so later typing never writes
    ''' back into the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()

        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODUSUARIO"))

        dtDescripcion.Rows.Clear()
        ' This read relies on the Tag binding just added having copied the current code in.
        dtDescripcion = sentUsuarios.DsRecorrerDescripcion(Val(TextBox1.Tag))

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "PASSUSUARIO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "NIVELCUENTA"))

        LimpiarDatabinds()

    End Sub

    ''' <summary>
    ''' Same one-shot copy for one given code: only DESUSUARIO is copied into TextBox1. The password
    ''' fields keep their contents and TextBox2 is masked again.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentUsuarios.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        LimpiarDatabinds()
        TextBox2.PasswordChar = "*"
    End Sub

    ''' <summary>
    ''' Key filter shared by the four text boxes. Any character not found in StringCadena is
    ''' swallowed through Handled. Enter, when StringCadena contains it, moves focus along TextBox1,
    ''' TextBox4, TextBox2, TextBox3 and then cmdGrabar.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim nkey As Short

        nkey = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(nkey)) = 0 Then
            nkey = 0
        ElseIf nkey = System.Windows.Forms.Keys.Enter Then
            TextBox4.Focus()
        End If
        If nkey = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim nkey As Short

        nkey = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(nkey)) = 0 Then
            nkey = 0
        ElseIf nkey = System.Windows.Forms.Keys.Enter Then
            TextBox3.Focus()
        End If
        If nkey = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim nkey As Short

        nkey = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(nkey)) = 0 Then
            nkey = 0
        ElseIf nkey = System.Windows.Forms.Keys.Enter Then
            cmdGrabar.Focus()
        End If
        If nkey = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow handlers form one cycle: Down goes TextBox1, TextBox4, TextBox2, TextBox3 and back
    ''' to TextBox1, and Up goes the opposite way.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub infUsuario()
    End Sub

    ''' <summary>
    ''' Toggles whether the new password is shown. When it is revealed, Timer1 ticks every 500 ms
    ''' and Timer1_Tick masks it again on the fifth tick, about 2.5 seconds later.
    ''' </summary>
    Private Sub cmdContrasena_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TextBox2.PasswordChar = "*" Then
            TextBox2.PasswordChar = ""
            Timer1.Enabled = True
            Timer1.Interval = 500
            contador = 0
        Else
            TextBox2.PasswordChar = "*"
            Timer1.Enabled = False
        End If
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        contador += 1
        If contador = 5 Then
            Timer1.Enabled = False
            TextBox2.PasswordChar = "*"
            contador = 0
        End If
    End Sub
    ''' <summary>
    ''' Tick count for the reveal timeout; it is reset to 0 both when the password is revealed and
    ''' when the timeout ends.
    ''' </summary>
    Dim contador As Integer

    Private Const VK_CAPITAL As Integer = &H14
    Private Const VK_NUMLOCK As Integer = &H90
    Private Const VK_SCROLL As Integer = &H91
    ''' <summary>
    ''' Caps Lock is read through the framework; the Num Lock and Scroll Lock checks below use
    ''' GetKeyState with their virtual key codes.
    ''' </summary>
    Public Function EstaEncendidaBloqMayus() As Boolean
        Return Control.IsKeyLocked(Keys.CapsLock)
    End Function

    Public Function EstaEncendidoBloqueNumerico() As Boolean
        Return (GetKeyState(VK_NUMLOCK) <> 0)
    End Function

    Public Function EstaEncendidoBloqueDesplazamiento() As Boolean
        Return (GetKeyState(VK_SCROLL) <> 0)
    End Function

    ''' <summary>
    ''' Warns only while editing, that is when cmdGrabar is enabled and a password is about to be
    ''' typed.
    ''' </summary>
    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        'MAYUSQUILAS ACTIVADAS
        If cmdGrabar.Enabled = True Then
            If EstaEncendidaBloqMayus() = True Then
                Mensaje("BloqMayus activado!")
            Else
            End If
        End If

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub cmdBuscar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim nkey As Short

        nkey = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(nkey)) = 0 Then
            nkey = 0
        ElseIf nkey = System.Windows.Forms.Keys.Enter Then
            TextBox2.Focus()
        End If
        If nkey = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs when focus leaves TextBox4 and looks up the description, typed password and EmpCodigo
    ''' through usuarioEncry. A matching row sets UsuCodigo, which Grabar passes on, and marks the
    ''' password verified when the code is nonzero. Any exception counts as a failure. intIntento is
    ''' Static, so it keeps counting for this form instance: failures raise it from 1 to 2 and then
    ''' 3, with a message each time, and the third failure makes it 4 and closes the form.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Static intIntento As Integer = 1
        ' Closing validates this box again; the count is then already past the limit.
        If intIntento > 3 Then Exit Sub

        Dim sentFuncion As New Funcion.Funcion
        Dim datRecUsuario As SqlClient.SqlDataReader

        ' Cleared first so a True left by an earlier check cannot outlive a new attempt.
        ContraseñaVerificada = False

        If intIntento <= 3 Then

            datRecUsuario = sentFuncion.usuarioEncry(TextBox1.Text, TextBox4.Text, EmpCodigo)
            Try
                datRecUsuario.Read()
                ' A stored password that differs from the typed one closes the reader, so the read
                ' on the next line throws and the Catch records a failure.
                If Not TextBox4.Text = datRecUsuario("contraseña") Then datRecUsuario.Close()
                UsuCodigo = datRecUsuario("codigo")
                ContraseñaVerificada = (UsuCodigo <> 0)

            Catch
                UsuCodigo = 0
                ContraseñaVerificada = False
            Finally
                ' On failure the attempt count goes up and focus returns to TextBox4.
                If UsuCodigo = 0 Then intIntento += 1 : datRecUsuario.Close() : sentFuncion.usuarioEncry(TextBox1.Text, TextBox4.Text, EmpCodigo).Close() : TextBox4.Focus()
                If UsuCodigo <> 0 Then datRecUsuario.Close()
            End Try
        Else
            intIntento += 1
        End If
        If intIntento <= 3 And UsuCodigo = 0 Then
            MsgBox("Verifique su clave, vuelva a intentarlo", MsgBoxStyle.Information, "Error")
            TextBox4.Focus()

        ElseIf intIntento > 3 Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Any edit cancels the earlier verification, so Grabar needs a fresh Validated pass.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        ContraseñaVerificada = False

    End Sub

    ''' <summary>
    ''' The new password may not equal the current one after trimming both ends, so " abc" counts as
    ''' the same as "abc". A match clears the box and keeps focus there.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim = TextBox4.Text.Trim Then
            MsgBox("Debe cambiar la clave, vuelva a intentarlo", MsgBoxStyle.Information, "Error")
            TextBox2.Text = ""
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub WinPopup1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinPopup1.Load

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
