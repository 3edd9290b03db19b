' Shows a yes/no prompt in which the user must enter SI or NO in TextBox19 before the accept
' button will close the form. On load the form styles and wires its controls, clears the entry and
' then reads the window state and two gradient colours from ElriVo.xml beside the executing
' assembly. On closing it writes the same three settings back to that file. The two colours paint
' the background as a diagonal gradient, and ColorChanged keeps color1 and color2 in step so
' Closing has names to save.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Public Class frmMensajeSiNo
    Dim CargarDatos As Boolean = True
    Dim ds, ds2, DsMover As New DataSet
    Private color1, color2 As String
    Private da As SqlDataAdapter
    Private ser As New BD.ABD
    Dim sql As String
    Private activo As Integer
    Private VencimientoFactura As Integer
    Private PorcientoDescuento As Decimal
    Dim LimiteCredito, totalsaldo As Decimal
    Dim ControlLimite As Integer
    Private ModificaPrecio As Integer
    Private StockNegativo As Integer
    Dim dr As SqlDataReader

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier código de inicialización después de la llamada a InitializeComponent

    End Sub

    ''' <summary>
    ''' Reads the add nodes under configuration/Usuario and acts on just three keys, ignoring every
    ''' other node. A value of "1" for the frmMensajeSiNo key maximizes the form, and any other
    ''' value restores it to Normal.
    ''' </summary>
    Sub Configuraciones()
        Dim thisAssembly As System.Reflection.Assembly
        Dim AssemblyPath As String
        Dim AssemblyFolder As String
        Dim Fi As System.IO.FileInfo

        thisAssembly = System.Reflection.Assembly.GetExecutingAssembly

        ' Array with the assembly's location, the assembly folder
        ' and the file name are retrieved
        AssemblyPath = thisAssembly.Location
        AssemblyFolder = AssemblyPath
        AssemblyFolder = System.IO.Path.GetDirectoryName(AssemblyPath)

        Fi = New System.IO.FileInfo(AssemblyFolder + "\ElriVo.xml")

        Dim mydoc As New Xml.XmlDocument()
        mydoc.Load(Fi.FullName)

        For Each nodo As Xml.XmlNode In mydoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "frmMensajeSiNo" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "frmMensajeSiNoColor1" Then
                    Me.TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "frmMensajeSiNoColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks only the direct children of elControl, not their nested children, so controls inside a
    ''' GroupBox keep their own font and colour. Types are matched by exact runtime type name, so a
    ''' derived control whose name is not listed is left unstyled. Each font size is the shared size
    ''' plus 0.25 points, so a size of 8 gives 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Fuente As New Funcion.Funcion
        Dim Tam1, Tam2, Tam3, Tam4 As Single
        Tam1 = TAMANO1 + 0.25
        Tam2 = TAMANO2 + 0.25
        Tam3 = TAMANO3 + 0.25
        Tam4 = TAMANO4 + 0.25
        ' recorre todos los elementos del control
        For Each Nodo As Control In elControl.Controls
            ' le asociamos a cada uno el evento enfocar
            AddHandler Nodo.KeyPress, AddressOf Me.Salir
            ' luego chequeamos es texbox que queremos lista para que autoselacione todos el contenido
            If Nodo.GetType().Name = "TextBox" Or Nodo.GetType().Name = "RadioButton" Or Nodo.GetType().Name = "TxtConta" Or Nodo.GetType().Name = "ComboBox" Or Nodo.GetType().Name = "TxtMoneda" Then
                Nodo.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, System.Byte))
                Nodo.ForeColor = System.Drawing.Color.FromArgb(Fuente.ColorRed(CONCOLOR1), Fuente.ColorGreen(CONCOLOR1), Fuente.ColorBlue(CONCOLOR1))
            End If
            If Nodo.GetType().Name = "Label" Or Nodo.GetType().Name = "GroupBox" Then
                Nodo.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, System.Byte))
                Nodo.ForeColor = System.Drawing.Color.FromArgb(Fuente.ColorRed(CONCOLOR2), Fuente.ColorGreen(CONCOLOR2), Fuente.ColorBlue(CONCOLOR2))
            End If
            If Nodo.GetType().Name = "CheckBox" Then
                Nodo.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, System.Byte))
                Nodo.ForeColor = System.Drawing.Color.FromArgb(Fuente.ColorRed(CONCOLOR4), Fuente.ColorGreen(CONCOLOR4), Fuente.ColorBlue(CONCOLOR4))
            End If
            If Nodo.GetType().Name = "Button" Then
                Nodo.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, System.Byte))
                Nodo.ForeColor = System.Drawing.Color.FromArgb(Fuente.ColorRed(CONCOLOR3), Fuente.ColorGreen(CONCOLOR3), Fuente.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub


    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Aceptar As Short = 0
        ' Code 27 is the Escape character, and any other key is ignored here.
        Aceptar = Asc(e.KeyChar)
        If Aceptar = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Colours are kept by name. ColorGuardado restores them, and a name that is neither known
    ''' nor hex comes back with all ARGB components zero.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints so the gradient shows the new colour at once. The names stored below are what
        ' Closing writes back.
        Me.Refresh()
        Me.color1 = Me.TopLeftColor.Color.Name.ToString
        Me.color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim backBrush As System.Drawing.Brush = Nothing
        Try
            ' The gradient runs from the top-left colour to the bottom-right colour across the
            ' whole client area. A zero-size client area, as when minimized, makes the brush
            ' constructor throw, and the empty Catch then leaves the background unpainted instead
            ' of failing the paint.
            backBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(backBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally so it is released even when construction or filling
            ' fails.
            If Not (backBrush Is Nothing) Then
                backBrush.Dispose()
            End If
        End Try
    End Sub

    Sub Limpiar()
        TextBox19.Text = ""
        TextBox19.Focus()
    End Sub

    ''' <summary>
    ''' Reopens the settings file rather than reusing the document from Configuraciones, so the file
    ''' must still exist at close. Only Maximized is saved as "1". Normal and Minimized both save as
    ''' "0" and come back as Normal.
    ''' </summary>
    Private Sub frmMensajeSiNo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim thisAssembly As System.Reflection.Assembly
        Dim AssemblyPath As String
        Dim AssemblyFolder As String
        Dim Fi As System.IO.FileInfo

        thisAssembly = System.Reflection.Assembly.GetExecutingAssembly

        ' Array with the assembly's location, the assembly folder, and the file name are retrieved
        AssemblyPath = thisAssembly.Location
        AssemblyFolder = AssemblyPath
        AssemblyFolder = System.IO.Path.GetDirectoryName(AssemblyPath)

        Fi = New System.IO.FileInfo(AssemblyFolder + "\ElriVo.xml")

        'esta parte se usa para grabar la nueva posicion del form
        Dim mydoc As New Xml.XmlDocument()
        mydoc.Load(Fi.FullName)
        For Each nodo As Xml.XmlNode In mydoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "frmMensajeSiNo" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "frmMensajeSiNoColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "frmMensajeSiNoColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.color2
                End If

            End If
        Next
        ' Overwrites the whole file, including entries this form did not touch.
        mydoc.Save(Fi.FullName)
    End Sub

    Private Sub frmMensajeSiNo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Styling runs first, and Configuraciones runs last so the saved window state and colours
        ' are applied after the entry is cleared.
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        TextBox19.Focus()
    End Sub

    Private Sub frmMensajeSiNo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Forces a full repaint so the gradient is stretched over the new client size rather than
        ' only the exposed strip.
        Me.Refresh()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged

    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim clave As Short = 0
        clave = Asc(e.KeyChar)
        ' Any character not found in StringCadena is turned into 0 and discarded through
        ' e.Handled. Enter is code 13, the same value as Keys.Enter, so it moves focus to the
        ' accept button only when StringCadena contains that character.
        If InStr(StringCadena, Chr(clave)) = 0 Then
            clave = 0
        Else
            If clave = Keys.Enter Then
                btAceptarVe.Focus()
            End If
        End If
        If clave = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btAceptarVe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptarVe.Click
        ' The entry is trimmed and upper-cased before comparing, so " si " or "No" is accepted.
        ' Anything else shows the popup and returns focus to the entry, leaving the form open.
        If Me.TextBox19.Text = "" Or (Me.TextBox19.Text.Trim.ToUpper <> "SI" And Me.TextBox19.Text.Trim.ToUpper <> "NO") Then
            Mensaje("Debe ingresar SI o NO !!")
            Me.TextBox19.Focus()
        Else
            Me.Close()
        End If
    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' Passing "0" suppresses the popup entirely. Any other text is shown with auto-show and
        ' auto-hide switched on, fading at speed 25.
        If mensaje_desplegar <> "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If

    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        ' Pressing S or N replaces the whole entry with the full word instead of adding a letter.
        If e.KeyCode = Keys.S Then
            Me.TextBox19.Text = "SI"
            e.Handled = True
        End If
        If e.KeyCode = Keys.N Then
            Me.TextBox19.Text = "NO"
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Repeats the S and N shortcuts at form level, so they also apply when the form itself
    ''' receives the KeyDown event.
    ''' </summary>
    Private Sub frmMensajeSiNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.N Then
            Me.TextBox19.Text = "NO"
            e.Handled = True
        End If
        If e.KeyCode = Keys.S Then
            Me.TextBox19.Text = "SI"
            e.Handled = True
        End If
    End Sub
End Class
