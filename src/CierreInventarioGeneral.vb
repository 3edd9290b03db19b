' Closes the general inventory for one branch and date. On load, the form fills the branch and
' today's date, then restores its window state and gradient colours from ElriVo.xml. On closing,
' it writes those same settings back. The close button asks for confirmation, then Cerrar calls
' the inventory component and turns its numeric result into a message. Escape, Enter and the arrow
' keys move focus or close the form, and '*' in the branch box opens a branch search.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports SentIventario
Imports System.IO
Imports System.Reflection
Imports System.Xml


Public Class CierreInventarioGeneral
    ''' <summary>
    ''' Inventory component whose CierreInventarioGeneral method does the actual close; Cerrar is
    ''' its only caller here.
    ''' </summary>
    Private sentInventario As New SentIventario.Inventario
    ''' <summary>
    ''' Colour names (Color.Name text) of the two gradient pickers; the paint code reads the pickers
    ''' directly, not these fields.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Color1 and Color2 are only assigned here; CierreInventarioGeneral_Closing writes the current colours instead.
    ''' Refresh repaints the gradient with the new colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' The order relative to the two assignments does not matter, because OnPaintBackground
        ' reads TopLeftColor and BottomRightColor, not Color1 or Color2.
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient instead of the default background, so
    ''' a colour change shows after Refresh.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As Brush
        Try
            ' ForwardDiagonal runs the gradient from the top-left colour to the bottom-right
            ' colour; any exception from the brush or the fill is swallowed, leaving the
            ' background unpainted.
            br = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' The brush wraps a GDI+ handle, so it is disposed here on both the normal path and
            ' the error path.
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly folder. Under configuration/Usuario, the "add" entry
    ''' whose key is the form name sets the window state ("1" means maximized). The keys
    ''' name+"Color1" and name+"Color2" set the gradient colours. A missing file, missing node or
    ''' missing key attribute throws.
    ''' </summary>
    Private Sub Configuraciones()
        Dim MiAsem As Assembly = Assembly.GetExecutingAssembly
        Dim exePath As String = MiAsem.Location
        Dim CarpetaAct As String = exePath
        CarpetaAct = Path.GetDirectoryName(exePath)
        Dim file As New FileInfo(CarpetaAct & "\ElriVo.xml")
        Dim myXmlDoc As New XmlDocument
        ' With no resolver, loading the settings file does not fetch external DTDs or entities.
        myXmlDoc.XmlResolver = Nothing
        myXmlDoc.Load(file.FullName)
        Dim myXmlNodeList As XmlNodeList = myXmlDoc("configuration")("Usuario").ChildNodes
        Dim element As XmlNode
        Dim ElColor As Color
        For Each element In myXmlNodeList
            If element.Name = "add" Then
                ' Keys match exactly and by case. For a form whose Name is "X", the keys are "X"
                ' for the window state and "XColor1" and "XColor2" for the colours.
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If element.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The stored string is handed to ColorGuardado, so it must be in the form that
                    ' the closing handler writes (Color.Name text).
                    Me.TopLeftColor.Color = ColorGuardado(element.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(element.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It reloads the file, updates only entries that already exist (no
    ''' new "add" nodes are created) and saves. Any exception here escapes the Closing event.
    ''' </summary>
    Private Sub CierreInventarioGeneral_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim MiAsem As Assembly = Assembly.GetExecutingAssembly
        Dim exePath As String = MiAsem.Location
        Dim CarpetaAct As String = exePath
        CarpetaAct = Path.GetDirectoryName(exePath)
        Dim file As New FileInfo(CarpetaAct & "\ElriVo.xml")
        Dim myXmlDoc As New XmlDocument
        myXmlDoc.XmlResolver = Nothing
        myXmlDoc.Load(file.FullName)
        Dim myXmlNodeList As XmlNodeList = myXmlDoc("configuration")("Usuario").ChildNodes
        Dim element As XmlNode

        For Each element In myXmlNodeList
            If element.Name = "add" Then
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' Uses the same "1"/"0" convention that Configuraciones reads back.
                        element.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        element.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color.Name gives a known colour's name, or an ARGB hex string for a custom
                    ' colour.
                    element.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    element.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
        ' Overwrites the file it was loaded from, so any entries for other forms in that file are
        ' kept.
        myXmlDoc.Save(file.FullName)
    End Sub

    ''' <summary>
    ''' Attached in the Load handler rather than with Handles. Asc of the Escape character is 27,
    ''' which equals the value of Keys.Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub
    ''' <summary>
    ''' Resets the inputs and sets the warning labels. Load calls it first, then fills the fields.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox2.Text = ""
        Me.Fecha1.Text = ""
        Me.Label1.Text = "REALICE BACKUP DE LOS DATOS ANTES DE CORRER ESTE PROCESO"
        Me.Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE SE HAYAN GRABADO Y" & vbNewLine
        Me.Label2.Text = Me.Label2.Text & " VERIFICADO TODOS LOS DATOS REFERENTES AL INVENTARIO "
    End Sub

    Private Sub CierreInventario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Configuraciones()
        Principal.AsignarEventos(Me)
        ' Tag holds the branch code that Cerrar sends, while Text shows the branch number and
        ' Label5 its description.
        Me.TextBox2.Tag = Principal.SucCodigo
        Me.TextBox2.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        Me.Label5.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        ' The date is kept as short-date text in the current culture, and Cerrar passes it on in
        ' that form.
        Me.Fecha1.Text = Now.ToShortDateString()
        cmdCierre.Focus()
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Characters not found in StringCadena are turned into 0 and swallowed at the end of the
        ' method.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then cmdCierre.Focus()
            ' Character 42 is '*'. It opens the branch search, and the choice is applied only when
            ' the returned key is not "0". The '*' itself is always swallowed.
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    ' Val turns the chosen key into a number, so after a search Tag holds a Double
                    ' rather than the value set at load.
                    Me.TextBox2.Tag = Val(MdBuscador.Campo_clave_tablas)
                    Me.TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Me.Label5.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            ' Enter goes straight to the close button; every other character is typed normally.
            Case Keys.Enter
                Me.cmdCierre.Focus()
        End Select
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            ' Up and Down both move focus to the date field. With only two fields, either arrow
            ' switches between them.
            Case Is = Keys.Up
                Me.Fecha1.Focus()
            Case Is = Keys.Down
                Me.Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                Me.TextBox2.Focus()

            Case Is = Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The validation helper receives the close button, the text box and the description label;
        ' its returned text is shown through Mensaje.
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdCierre, Me.TextBox2, Me.Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Shows whatever message the date control holds after its own validation.
        Mensaje(Me.Fecha1.Mensaje)
    End Sub

    ''' <summary>
    ''' Hover styling: a button turns black when the mouse leaves and LightSeaGreen while the mouse
    ''' moves over it.
    ''' </summary>
    Private Sub cmdGenerar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.cmdCierre.ForeColor = Color.Black
    End Sub

    Private Sub cmdCancelar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.cmdCierre.ForeColor = Color.LightSeaGreen
    End Sub

    Private Sub cmdSalir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.cmdSalir.ForeColor = Color.Black
    End Sub

    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.cmdSalir.ForeColor = Color.LightSeaGreen
    End Sub

    Private Sub cmdGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea Cerrar el Inventario?"
        msg.ShowDialog()
        ' The result is read from the dialog after ShowDialog returns. The form is disposed
        ' explicitly because a form shown with ShowDialog is not disposed when it closes.
        If msg.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            Me.Cerrar()
        End If
        msg.Dispose()
    End Sub
    ''' <summary>
    ''' Sends the user code, company code, branch code from TextBox2.Tag, the date text and the
    ''' constant 1. A result of -1 means failure and 2 means no records to close; any other value,
    ''' such as 0 or 1, is reported as success.
    ''' </summary>
    Public Sub Cerrar()
        Dim resp As Long = sentInventario.CierreInventarioGeneral(Principal.UsuCodigo, Principal.EmpCodigo, TextBox2.Tag, Fecha1.Text, 1)
        Select Case resp
            Case -1
                Mensaje("El inventario General no se ha cerrado, vuelva a intentarlo")
            Case 2
                Mensaje("No existen registros de Inventario General disponibles para el cierre")
            Case Else
                Mensaje("Inventario General cerrado correctamente")
        End Select
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        ' Closing the form raises the Closing event, which saves the window state and colours.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation and calls Cerrar only on Yes; this is the same flow as
    ''' cmdGenerar_Click.
    ''' </summary>
    Private Sub cmdCierre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCierre.Click
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea Cerrar el Inventario?"
        msg.ShowDialog()
        If msg.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            Me.Cerrar()
        End If
        msg.Dispose()
    End Sub
End Class
