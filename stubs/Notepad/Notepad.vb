' Stand-in for Windows Notepad (a host program that can't be had here): Shell("Notepad.exe file")
' shows the text file named on the command line, read-only. Like Notepad, the whole command line
' is the file name (unquoted spaces included). It closes when the program that started it ends.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

Public Class Notepad
    Inherits Form

    Private padre As String = PadreActual()

    Public Shared Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Application.Run(New Notepad(String.Join(" ", args).Trim().Trim(""""c)))
    End Sub

    Public Sub New(ByVal archivo As String)
        Dim texto As New TextBox With {.Multiline = True, .ReadOnly = True, .WordWrap = False, .Dock = DockStyle.Fill,
            .ScrollBars = ScrollBars.Both, .BackColor = Color.White, .Font = New Font(FontFamily.GenericMonospace, 10)}
        If archivo <> "" AndAlso Not File.Exists(archivo) AndAlso File.Exists(archivo & ".txt") Then archivo &= ".txt"
        If archivo = "" Then
            Text = "Sin título - Bloc de notas"
        ElseIf File.Exists(archivo) Then
            texto.Text = File.ReadAllText(archivo).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
            Text = Path.GetFileName(archivo) & " - Bloc de notas"
        Else
            Text = "Bloc de notas"
            texto.Text = "No se encuentra el archivo " & archivo & "."
        End If
        texto.Select(0, 0)
        Controls.Add(texto)
        Size = New Size(760, 540)
        Dim reloj As New Timer With {.Interval = 1000}
        AddHandler reloj.Tick, Sub() If PadreActual() <> padre Then Close()
        reloj.Start()
    End Sub

    ' The parent's pid from /proc/self/stat (field 4); it changes when the parent ends.
    Private Shared Function PadreActual() As String
        Try
            Dim s As String = File.ReadAllText("/proc/self/stat")
            Return s.Substring(s.LastIndexOf(")"c) + 2).Split(" "c)(1)
        Catch
            Return ""
        End Try
    End Function
End Class
