''' <summary>
''' A window that supplies its own caption behaviour, resize handles and a two-colour diagonal
''' gradient background, and keeps its maximized state and colours in ElriVo.xml beside the
''' executable. Moving and resizing share one flag, bandera. A MouseDown on the header image or on a
''' handle sets it, and MouseUp or MouseLeave clears it. While it is set, MouseMove either moves the
''' form or calls tamano. On load, child controls get fonts, colours and an Esc key handler, and
''' then the saved settings are applied. Closing writes the window state and colour names back, and
''' cmdCambiar writes the colours before closing.
''' </summary>
Public Class Madre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' bandera is true while the mouse button is down on the header or a resize handle. banderaX
    ''' and banderaY record whether the requested width or height reaches its minimum in tamano.
    ''' </summary>
    Private bandera, banderaX, banderaY As Boolean
    ''' <summary>
    ''' While nothing is being dragged, valx and valy hold the cursor position relative to the form,
    ''' which becomes the grab offset for moving; tamano reuses them for the requested size.
    ''' </summary>
    Private valx, valy As Integer
    Private alto, ancho As Integer
    ''' <summary>
    ''' Colour names from the two colour pickers; only ColorChanged assigns them, and both save
    ''' routines write them to the file.
    ''' </summary>
    Private Color1, Color2 As String

    Public Sub New()
        MyBase.New()


        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
    End Sub

    Private Sub btnMinimizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinimizar.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub btnMaximizar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaximizar1.Click
        encabezado()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnMaximizar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaximizar2.Click
        encabezado()
    End Sub
    ''' <summary>
    ''' Switches between maximized and any other state, so from Minimized it goes to Normal. The two
    ''' maximize buttons swap visibility so that the one matching the new state is shown; both
    ''' buttons and a double-click on the header call this method.
    ''' </summary>
    Public Sub encabezado()
        If Me.WindowState = FormWindowState.Normal Then
            Me.WindowState = FormWindowState.Maximized
            btnMaximizar1.Visible = False
            btnMaximizar2.Visible = True
        Else
            Me.WindowState = FormWindowState.Normal
            btnMaximizar1.Visible = True
            btnMaximizar2.Visible = False
        End If
    End Sub
    Private Sub ImagenEncabezado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImagenEncabezado.DoubleClick
        encabezado()
    End Sub
    Private Sub ImagenEncabezado_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImagenEncabezado.MouseMove
        If bandera = True Then
            ' Moves the form by the distance the cursor has travelled since the grab. Example:
            ' with the header image at (0,0), a press at e.X = 40 leaves valx = 40; at e.X = 55
            ' the form shifts 15 pixels right, and because the form moves under the cursor, e.X
            ' returns to about 40.
            Me.SetBounds(Me.Location.X + e.X - valx, Me.Location.Y + e.Y - valy, Me.Width, Me.Height)
        End If
        If bandera = False Then
            ' With no drag active, the grab point is kept current so the next MouseDown starts
            ' from it; MouseDown itself does not record the offset.
            valx = e.X + ImagenEncabezado.Location.X
            valy = e.Y + ImagenEncabezado.Location.Y
        End If
    End Sub
    Private Sub ImagenEncabezado_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImagenEncabezado.MouseDown
        ' Only the first press starts the drag, and BringToFront raises the window in the z-order
        ' while it moves.
        If bandera = False Then
            bandera = True
            Me.BringToFront()
        End If
    End Sub
    Private Sub ImagenEncabezado_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImagenEncabezado.MouseUp
        bandera = False
    End Sub

    Private Sub Madre_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' Moves over the form itself also refresh the grab point, so it stays current when the
        ' cursor enters the header from elsewhere on the form.
        valx = e.X + ImagenEncabezado.Location.X
        valy = e.Y + ImagenEncabezado.Location.Y
    End Sub

    Private Sub Linea2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Linea2.MouseMove
        ' Right-edge handle: the requested width is the cursor's x in form coordinates, and the
        ' height is kept.
        tamano(e.X + Linea2.Location.X, Me.Height)
    End Sub

    Private Sub Linea1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linea1.MouseLeave
        ' Leaving a handle ends the operation, so a fast move that outruns a thin handle stops
        ' resizing instead of resuming on a later move.
        bandera = False
    End Sub

    Private Sub Label1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        tamano(e.X + Label1.Location.X, e.Y + Label1.Location.Y)
    End Sub

    Private Sub Label1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
        bandera = False
    End Sub

    Private Sub Label2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        ' Corner handle: both the width and the height follow the cursor, converted to form
        ' coordinates.
        tamano(e.X + Label2.Location.X, e.Y + Label2.Location.Y)
    End Sub
    ''' <summary>
    ''' Applies a requested size only while bandera is set, and ignores each dimension that falls
    ''' below 250 wide or 100 high. The arguments are converted to Integer when stored in valx and
    ''' valy. Example: tamano(200, 300) keeps the width and sets the height to 300, while
    ''' tamano(400, 80) sets only the width.
    ''' </summary>
    Public Sub tamano(ByVal nuevoAncho As String, ByVal nuevoAlto As String)
        If bandera = True Then
            valx = nuevoAncho
            valy = nuevoAlto
            If valx < 250 Then
                banderaX = False
            Else
                banderaX = True
            End If
            If valy < 100 Then
                banderaY = False
            Else
                banderaY = True
            End If
            ' Width and height are applied by separate SetBounds calls, and each call re-reads the
            ' other dimension from the form.
            If banderaX = True Then
                Me.SetBounds(Me.Location.X, Me.Location.Y, valx, Me.Height)
            End If
            If banderaY = True Then
                Me.SetBounds(Me.Location.X, Me.Location.Y, Me.Width, valy)
            End If
        End If
    End Sub
    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        If bandera = False Then
            bandera = True
            Me.BringToFront()
        End If
    End Sub
    Private Sub Label2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseLeave
        bandera = False
    End Sub


    Private Sub Linea3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linea3.MouseLeave
        bandera = False
    End Sub

    Private Sub Linea3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Linea3.MouseDown
        If bandera = False Then
            bandera = True
            Me.BringToFront()
        End If
    End Sub

    Private Sub Linea2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linea2.Click

    End Sub

    Private Sub Linea2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Linea2.MouseDown
        If bandera = False Then
            bandera = True
            Me.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' This single MouseUp handler ends the resize for all three handles.
    ''' </summary>
    Private Sub Linea2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Linea2.MouseUp, Linea3.MouseUp, Label2.MouseUp
        bandera = False
    End Sub
    Private Sub Linea2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linea2.MouseLeave
        bandera = False
    End Sub

    Private Sub Linea3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Linea3.MouseMove
        ' Bottom-edge handle: the width is kept and the height follows the cursor's y in form
        ' coordinates.
        tamano(Me.Width, e.Y + Linea3.Location.Y)
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Refresh repaints the gradient with the new colours. The colour names are kept for saving
        ' and are read back later with ColorGuardado.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a gradient from TopLeftColor at the top-left to
    ''' BottomRightColor at the bottom-right. Any exception from creating the brush or filling is
    ''' swallowed so that painting never raises, and Finally disposes the brush only if it was
    ''' created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim linearBrush As System.Drawing.Brush

        Try
            linearBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linearBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not linearBrush Is Nothing Then
                linearBrush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Styles the direct children of elControl only, so controls nested inside a GroupBox or panel
    ''' are not visited. Each child gets Salir on KeyPress. Its font size and foreground colour are
    ''' chosen by the exact runtime type name, so subclasses with other names are skipped. The
    ''' colour components come from obj for the matching CONCOLOR value.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim elCtrl As Control
        Dim obj As New Funcion.Funcion
        Dim tam1 As Single = CSng(TAMANO1 + 0.25)
        Dim tam3 As Single = CSng(TAMANO3 + 0.25)
        Dim tam2 As Single = CSng(TAMANO2 + 0.25)
        Dim tam4 As Single = CSng(TAMANO4 + 0.25)
        For Each elCtrl In elControl.Controls
            AddHandler elCtrl.KeyPress, AddressOf Salir
            If elCtrl.GetType.Name = "TextBox" Or _
                    elCtrl.GetType.Name = "RadioButton" Or _
                    elCtrl.GetType.Name = "TxtConta" Or _
                    elCtrl.GetType.Name = "ComboBox" Then
                elCtrl.Font = New Font("Microsoft Sans Serif", tam1, _
                      FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elCtrl.ForeColor = Color.FromArgb(obj.ColorRed(CONCOLOR1), obj.ColorGreen(CONCOLOR1), obj.ColorBlue(CONCOLOR1))
            End If
            If elCtrl.GetType.Name = "Label" Or elCtrl.GetType.Name = "GroupBox" Then
                elCtrl.Font = New Font("Microsoft Sans Serif", CSng(tam2), FontStyle.Regular, _
                      GraphicsUnit.Point, CType(0, Byte))
                elCtrl.ForeColor = Color.FromArgb(obj.ColorRed(CONCOLOR2), obj.ColorGreen(CONCOLOR2), obj.ColorBlue(CONCOLOR2))
            End If
            If elCtrl.GetType.Name = "CheckBox" Then
                elCtrl.Font = New Font("Microsoft Sans Serif", CSng(tam1), FontStyle.Regular, _
                    GraphicsUnit.Point, CType(0, Byte))
                elCtrl.ForeColor = Color.FromArgb(obj.ColorRed(CONCOLOR4), obj.ColorGreen(CONCOLOR4), obj.ColorBlue(CONCOLOR4))
            End If
            If elCtrl.GetType.Name = "Button" Then
                elCtrl.Font = New Font("Microsoft Sans Serif", CSng(tam3), FontStyle.Regular, _
                      GraphicsUnit.Point, CType(0, Byte))
                elCtrl.ForeColor = Color.FromArgb(obj.ColorRed(CONCOLOR3), obj.ColorGreen(CONCOLOR3), obj.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim iKeyAscii As Short = Asc(e.KeyChar)

        ' Character code 27 is Escape, so pressing Esc in any styled child control closes the
        ' form.
        If iKeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    Private Sub Madre_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Styling runs before the saved settings are applied, and the saved window state is set
        ' here, before the form is first shown.
        AsignarEventos(Me)
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Every close rewrites ElriVo.xml next to the executable. The file must exist and contain
    ''' configuration/Usuario. Madre is stored as 1 when maximized and 0 otherwise, including when
    ''' minimized.
    ''' </summary>
    Private Sub Madre_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim configFile As System.IO.FileInfo
        Dim Appasm As System.Reflection.Assembly
        Dim directoryName As String
        Appasm = System.Reflection.Assembly.GetExecutingAssembly()
        directoryName = Appasm.Location
        directoryName = System.IO.Path.GetDirectoryName(directoryName)
        configFile = New System.IO.FileInfo(directoryName & "\ElriVo.xml")
        Dim appSettings As Xml.XmlDocument = New Xml.XmlDocument
        Dim appnodo As Xml.XmlNode
        appSettings.XmlResolver = Nothing
        appSettings.Load(configFile.FullName)
        ' Each add node under configuration/Usuario must carry key and value attributes.
        ' GetNamedItem returns Nothing for a missing attribute, and reading Value from it then
        ' throws out of the Closing handler.
        For Each appnodo In appSettings("configuration")("Usuario")
            If appnodo.Name = "add" Then
                If appnodo.Attributes.GetNamedItem("key").Value = "Madre" Then
                    If WindowState = FormWindowState.Maximized Then
                        appnodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        appnodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If appnodo.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    appnodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If appnodo.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    appnodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        appSettings.Save(configFile.FullName)
    End Sub
    ''' <summary>
    ''' Reads the same file that Madre_Closing writes. A Madre value of 1 maximizes the form and any
    ''' other value gives Normal. The colour keys set the pickers by passing the stored names to
    ''' ColorGuardado. A missing file makes Load throw, and a missing Usuario element makes the loop
    ''' throw.
    ''' </summary>
    Public Sub Configuraciones()
        Dim configFile As System.IO.FileInfo
        Dim Appasm As System.Reflection.Assembly
        Dim directoryName As String
        Appasm = System.Reflection.Assembly.GetExecutingAssembly()
        directoryName = Appasm.Location
        directoryName = System.IO.Path.GetDirectoryName(directoryName)
        configFile = New System.IO.FileInfo(directoryName & "\ElriVo.xml")
        Dim appSettings As Xml.XmlDocument = New Xml.XmlDocument
        Dim appnodo As Xml.XmlNode
        appSettings.XmlResolver = Nothing
        appSettings.Load(configFile.FullName)
        For Each appnodo In appSettings("configuration")("Usuario")
            If appnodo.Name = "add" Then
                If appnodo.Attributes.GetNamedItem("key").Value = "Madre" Then
                    If appnodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If appnodo.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    TopLeftColor.Color = ColorGuardado(appnodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If appnodo.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    BottomRightColor.Color = ColorGuardado(appnodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the current colours to every add node whose key ends in Color1 or Color2, not only
    ''' the Madre keys, then saves and closes. The Close call runs Madre_Closing, which loads and
    ''' saves the file a second time.
    ''' </summary>
    Private Sub cmdCambiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCambiar.Click
        Dim configFile As System.IO.FileInfo
        Dim Appasm As System.Reflection.Assembly
        Dim directoryName As String
        Appasm = System.Reflection.Assembly.GetExecutingAssembly()
        directoryName = Appasm.Location
        directoryName = System.IO.Path.GetDirectoryName(directoryName)
        configFile = New System.IO.FileInfo(directoryName & "\ElriVo.xml")
        Dim appSettings As Xml.XmlDocument = New Xml.XmlDocument
        Dim appnodo As Xml.XmlNode
        appSettings.XmlResolver = Nothing
        appSettings.Load(configFile.FullName)
        For Each appnodo In appSettings("configuration")("Usuario")
            If appnodo.Name = "add" Then
                Dim str As String
                Try
                    ' str starts empty, so a node without a key matches neither colour. Example:
                    ' the key MadreColor1 yields Color1. The key Madre has only five characters,
                    ' so Substring throws after str already holds Madre, and that value also
                    ' matches neither colour.
                    str = ""
                    str = appnodo.Attributes.GetNamedItem("key").Value.ToString
                    str = str.Substring(Len(str) - 6, 6)
                Catch ex As Exception
                End Try
                If str = "Color1" Then
                    appnodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If str = "Color2" Then
                    appnodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        appSettings.Save(configFile.FullName)
        Me.Close()
    End Sub
    Private Sub Madre_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Releases the form's resources once it has closed, so this instance cannot be shown
        ' again.
        Me.Dispose(True)
    End Sub
End Class
