' A WinForms dialog that asks for the number of days until a voucher expires. It keeps its window
' state and background gradient colours in ElriVo.xml, next to the executing assembly. On load it
' clears the days box and then reads that file. On closing it reads the file again, overwrites the
' matching entries and saves it. ColorChanged copies the two gradient colour names into fields so
' the closing handler can write them back.
Option Explicit On 

Imports System.xml

Public Class frmVencimiento

    ''' <summary>
    ''' color1 and color2 hold the colour names of TopLeftColor and BottomRightColor as last
    ''' captured by ColorChanged, and are written to the Color1 and Color2 entries when the form
    ''' closes.
    ''' </summary>
    Private color1 As String
    Private color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Reads window state and gradient colours from ElriVo.xml next to the executing assembly.
    ''' Entries under configuration/Usuario are matched by key: the form name holds "1" for
    ''' maximized (anything else means normal), and the name plus "Color1"/"Color2" hold colour
    ''' names for ColorGuardado.
    ''' </summary>
    Private Sub Configuraciones()

        Dim oFile As System.Reflection.Assembly
        oFile = System.Reflection.Assembly.GetExecutingAssembly


        Dim fi As System.IO.FileInfo
        Dim sPath As String = oFile.Location
        ' The settings file is looked up in the folder of the executing assembly, not the current
        ' working directory.
        sPath = System.IO.Path.GetDirectoryName(sPath)
        fi = New System.IO.FileInfo(sPath & "\" & "ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument()
        doc.XmlResolver = Nothing
        doc.Load(fi.FullName)
        Dim child As System.Xml.XmlNode
        For Each child In doc("configuration")("Usuario")
            If child.Name = "add" Then
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If child.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(child.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Reloads the file instead of reusing the copy read at load time, changes only the values of
    ''' add entries whose key already exists, and saves the whole document back, so keys missing
    ''' from the file are never created.
    ''' </summary>
    Private Sub frmVencimiento_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim oFile As System.Reflection.Assembly
        oFile = System.Reflection.Assembly.GetExecutingAssembly


        Dim fi As System.IO.FileInfo
        Dim sPath As String = oFile.Location
        sPath = System.IO.Path.GetDirectoryName(sPath)
        fi = New System.IO.FileInfo(sPath & "\" & "ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument()
        doc.XmlResolver = Nothing
        doc.Load(fi.FullName)
        Dim child As System.Xml.XmlNode
        For Each child In doc("configuration")("Usuario")
            If child.Name = "add" Then
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        child.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        ' Any state other than maximized, including minimized, is stored as 0,
                        ' which Configuraciones later restores as normal.
                        child.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    child.Attributes.GetNamedItem("value").Value = color1
                End If

                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    child.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        doc.Save(fi.FullName)

    End Sub


    ''' <summary>
    ''' Asc of the typed character is compared with Keys.Escape because the Esc character code, 27,
    ''' equals that enum value.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim intKey As Short
        intKey = Asc(e.KeyChar)
        If intKey = System.Windows.Forms.Keys.Escape Then Me.Close()
    End Sub
    ''' <summary>
    ''' Repaints so the new gradient shows at once, then records both colour names for the closing
    ''' handler.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor at the top-left corner to
    ''' BottomRightColor at the bottom-right, and disposes the brush in Finally whether or not
    ''' painting succeeds.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim linearBrush As Drawing.Brush = Nothing
        Try
            linearBrush = New Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(linearBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not linearBrush Is Nothing Then linearBrush.Dispose()
        End Try

    End Sub
    Public Sub Limpiar()
        TextBox19.Text = ""
    End Sub
    ''' <summary>
    ''' AsignarEventos runs first, then the box is cleared and the saved window state and colours
    ''' are applied before the form is first shown.
    ''' </summary>
    Private Sub frmVencimiento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)

        Call Limpiar()
        Call Configuraciones()
    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a repaint on every resize stretches it to the
    ''' new size.
    ''' </summary>
    Private Sub frmVencimiento_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim intKey As Short
        Dim Permitidos
        intKey = Asc(e.KeyChar)
        Permitidos = "0123456789" & vbCr & Chr(8)
        ' Example: typing a gives InStr = 0, so intKey becomes 0 and the key is marked handled and
        ' dropped, while 7 or backspace passes through unchanged.
        If InStr(Permitidos, Chr(intKey)) = 0 Then
            intKey = 0
        ElseIf intKey = Keys.Enter Then
            btAceptarVe.Focus()
        End If
        If intKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btAceptarVe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptarVe.Click
        If TextBox19.Text = "" Then
            Call Principal.Mensaje("Debe ingresar la cantidad de días para el vencimiento del comprobante", Nothing)
            TextBox19.Focus()
        Else
            ' Closing raises frmVencimiento_Closing, which saves the settings.
            Me.Close()
        End If
    End Sub
End Class
