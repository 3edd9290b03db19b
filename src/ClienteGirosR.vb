' A dialog form that collects four client fields: a name, a DNI/RUC, a mobile number and an
' address. It closes with DialogResult.OK only once every field holds non-blank text. On load it
' wires events through AsignarEventos and clears the fields, then reads the window state and
' gradient colours from ElriVo.xml beside the executable. On closing it writes the same keys back,
' whichever button ended the dialog. Key handlers filter typed characters against StringCadena and
' move focus with Enter and the arrow keys along TextBox2, TextBox4, TextBox6, TextBox5 and then
' cmdGrabar.
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports WinPopup

Partial Public Class ClienteGirosR

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()


    End Sub

    ''' <summary>
    ''' Colour names to persist. They stay Nothing until a picker raises ColorChanged, and the
    ''' closing handler skips an empty name, so an untouched picker leaves its stored value as it
    ''' was.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Color1 and Color2 are filled only here, and ClienteGirosR_Closing writes them back to the settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the whole client area, so the new gradient end shows at once.
        Refresh()
        ' The colour's Name is stored so that Configuraciones can rebuild the colour with
        ' ColorGuardado.
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the client area with a forward-diagonal gradient from TopLeftColor to
    ''' BottomRightColor instead of a flat background colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradientBrush As Brush = Nothing
        ' LinearGradientBrush throws on a rectangle of zero width or height, as when the form is
        ' minimised; the empty Catch then leaves that paint undone instead of letting the
        ' exception escape.
        Try
            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientBrush, ClientRectangle)
        Catch
            'must have a default color
        Finally
            ' The brush is created inside the Try, so it is still Nothing here if its construction
            ' threw.
            If Not gradientBrush Is Nothing Then
                gradientBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so any size change needs a full repaint;
    ''' otherwise only newly exposed strips would be drawn and the old gradient would show seams.
    ''' </summary>
    Private Sub ClienteGirosR_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml next to the executing assembly. Under configuration/Usuario, the key equal
    ''' to the form's Name gives the window state ("1" means maximised), and Name &amp;
    ''' "Color1"/"Color2" give the gradient colours. Keys that are not found leave the designer
    ''' defaults.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Executable As Reflection.Assembly
        'path del archivo Configuracion 
        Dim RutaArchivo As System.IO.FileInfo

        Dim entries As System.Xml.XmlNode
        Dim path As String
        Dim value As String
        'obtenemos el path del  Ejecutable 
        Executable = Reflection.Assembly.GetExecutingAssembly
        'obtenemos el nombre del Ejecutable
        path = Executable.Location
        value = path
        'obtenemos el path
        value = System.IO.Path.GetDirectoryName(path)
        'nombre de archivo Configuracion del Programa
        RutaArchivo = New System.IO.FileInfo(value & "\ElriVo.xml")
        ' Load throws if the file is missing or malformed. The element indexers yield Nothing when
        ' configuration or Usuario is absent, which makes the loop fail; either error escapes to
        ' the Load handler.
        Dim xmlDoc As New System.Xml.XmlDocument()
        xmlDoc.Load(RutaArchivo.FullName)
        For Each entries In xmlDoc("configuration")("Usuario")
            ' Only add elements are read, so comments and other child nodes are skipped. Each add
            ' is tested against all three keys, so if a key repeats, the last entry wins. An add
            ' without a key or value attribute raises a NullReferenceException.
            If entries.Name = "add" Then 'add
                If entries.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1", including "0" or an empty string, gives the normal
                    ' window state.
                    If entries.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                'Color1 add key
                If entries.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(entries.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If entries.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(entries.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones, but only overwrites the values of add entries that already exist
    ''' and never creates a missing key. A form whose keys are absent from the file therefore
    ''' persists nothing.
    ''' </summary>
    Private Sub ClienteGirosR_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Executable As Reflection.Assembly
        'path del archivo Configuracion 
        Dim RutaArchivo As System.IO.FileInfo

        Dim entries As System.Xml.XmlNode
        Dim path As String
        Dim value As String
        'obtenemos el path del  Ejecutable 
        Executable = Reflection.Assembly.GetExecutingAssembly
        'obtenemos el nombre del Ejecutable
        path = Executable.Location
        value = path
        'obtenemos el path
        value = System.IO.Path.GetDirectoryName(path)
        'nombre de archivo Configuracion del Programa
        RutaArchivo = New System.IO.FileInfo(value & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument()
        xmlDoc.Load(RutaArchivo.FullName)
        For Each entries In xmlDoc("configuration")("Usuario")
            If entries.Name = "add" Then 'add
                If entries.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimised form is stored as "0", so it reopens in the normal state rather
                    ' than minimised.
                    If Me.WindowState = FormWindowState.Maximized Then
                        entries.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        entries.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                'Color add key
                If entries.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" AndAlso Not String.IsNullOrEmpty(Me.Color1) Then
                    entries.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If entries.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" AndAlso Not String.IsNullOrEmpty(Me.Color2) Then
                    entries.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        ' The whole document is rewritten on every close, including after Cancel, because this
        ' handler runs for any way the form closes.
        xmlDoc.Save(RutaArchivo.FullName)
    End Sub


    'Sobrecarga: Funcion de la tecla "Escape", salir del Formulario
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Asc gives the character code; for Escape that is 27, the same number as Keys.Escape, so
        ' the comparison between the typed character and the enum value holds.
        Dim KeyCode As Short = Asc(e.KeyChar)
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Clears the four entry fields. Load reaches it twice, directly and again through NUEVO.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox2.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox5.Text = ""
    End Sub

    ''' <summary>
    ''' The designer has already built the colour pickers in the constructor, so Configuraciones can
    ''' set their colours here; NUEVO then focuses the first field after the settings are applied.
    ''' </summary>
    Private Sub ClienteGiros_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        NUEVO()
    End Sub
    Private Sub NUEVO()
        Limpiar()
        ' TextBox2 is the first field in both the Enter order and the arrow-key order.
        Me.TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Fields are checked in focus order, and the method stops at the first blank one, showing a
    ''' message and focusing that field. Trim makes a value of only spaces count as blank. Example:
    ''' name filled and DNI/RUC "  " gives the DNI/RUC message, focus moves to TextBox4, and the
    ''' form stays open.
    ''' </summary>
    Private Sub Grabar()
        If Me.TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese un Nombre o un Apellido", WinPopup1)
            Me.TextBox2.Focus()
            Exit Sub
        End If
        If Me.TextBox4.Text.Trim = "" Then
            Mensaje("Ingrese un DNI/RUC", WinPopup1)
            Me.TextBox4.Focus()
            Exit Sub
        End If
        If Me.TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese Nº de Celular", WinPopup1)
            Me.TextBox6.Focus()
            Exit Sub
        End If
        If Me.TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese Direccion", WinPopup1)
            Me.TextBox5.Focus()
            Exit Sub
        End If
        ' DialogResult is set before Close, so whoever opened the form sees OK; Cancelar does the
        ' same with Cancel.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancelar()
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' InStr returns 0 when the typed character is not in StringCadena; KeyAscii is then zeroed and
    ''' Handled set, so the character never reaches the box. Enter moves focus only if StringCadena
    ''' contains Chr(13), and Enter itself is not suppressed. The next three handlers follow the
    ''' same pattern, each sending Enter to the following field.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox4.Focus()
        End If
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.TextBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter in the last field only moves focus to cmdGrabar, so saving takes a further
            ' press on the button.
            If KeyAscii = 13 Then Me.cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up from the first field wraps to TextBox5, and Down follows the Enter order. Handled keeps
    ''' the text box from also acting on the arrow key.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                'Presiono la Tecla arriba
                Me.TextBox5.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                'Presiono la Tecla abajo
                Me.TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                'Presiono la Tecla arriba
                Me.TextBox2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                'Presiono la Tecla abajo
                Me.TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                'Presiono la Tecla arriba
                Me.TextBox4.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                'Presiono la Tecla abajo
                Me.TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                'Presiono la Tecla arriba
                Me.TextBox6.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                'Presiono la Tecla abajo
                Me.cmdGrabar.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Both buttons go through Grabar and Cancelar, which set DialogResult before closing, so the
    ''' closing handler runs in either case.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

End Class
