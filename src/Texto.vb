' Displays a document in RichTextBox1 and lets the user open, export or clear it. The caller sets
' direccion before the form loads. On Load, s reads that path and attaches the Escape handler. The
' menu handlers then replace, save or empty the content, and Abrir and MenuItem8 keep direccion in
' step with what is shown.
#Region "Imports"
Imports System.IO
#End Region

Public Class Texto

    ''' <summary>
    ''' Path of the shown document, where an empty string means a blank box.
    ''' </summary>
    Public direccion As String
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Asc returns 27 for the Escape character, so pressing Esc closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim codigo As Short
        codigo = Asc(e.KeyChar)
        If codigo = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Picks the stream type by extension, ignoring case: "notas.TXT" loads as plain text, while
    ''' "carta.rtf" or any other name loads as RTF. If LoadFile throws, the AddHandler line below it
    ''' is not reached.
    ''' </summary>
    Private Sub s()
        If direccion = "" Then
            RichTextBox1.Text = ""
        ElseIf String.Equals(Path.GetExtension(direccion), ".txt", StringComparison.OrdinalIgnoreCase) Then
            RichTextBox1.LoadFile(direccion, RichTextBoxStreamType.PlainText)
        Else
            RichTextBox1.LoadFile(direccion, RichTextBoxStreamType.RichText)
        End If
        AddHandler Me.KeyPress, AddressOf Me.Salir
    End Sub
    Private Sub Limpiar()
        RichTextBox1.Text = ""
        direccion = ""
    End Sub

    Private Sub Texto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before s, so the document is loaded only after AsignarEventos returns.
        Call Principal.AsignarEventos(Me)
        Call s()
    End Sub

    Private Sub Abrir()
        OpenFileDialog1.CheckPathExists = True
        OpenFileDialog1.Title = "Seleccione un archivo..."
        OpenFileDialog1.Filter = "Archivos de Texto Enriquecido(*.rtf)|*.rtf"
        OpenFileDialog1.FileName = ""

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                Select Case OpenFileDialog1.FilterIndex
                    Case 1
                        RichTextBox1.LoadFile(OpenFileDialog1.FileName, RichTextBoxStreamType.RichText)
                    Case 2
                        RichTextBox1.LoadFile(OpenFileDialog1.FileName, RichTextBoxStreamType.PlainText)
                End Select
                ' direccion changes only after LoadFile succeeds, so an ArgumentException leaves
                ' the old path, and the message goes to Mensaje.
                direccion = OpenFileDialog1.FileName
            Catch ex As ArgumentException
                Mensaje(ex.Message)
            End Try
        End If
    End Sub
    Private Sub Exportar()
        SaveFileDialog1.CheckPathExists = True
        SaveFileDialog1.Title = "Exportar como..."
        SaveFileDialog1.Filter = "Archivos de Texto Enriquecido(*.rtf)|*.rtf|Archivos de Microsoft Word(*.doc)|*.doc|Archivos de Texto(*.txt)|*.txt"
        ' A .txt name (typed, or added by the text filter) is written as plain text, any other as RTF.
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then RichTextBox1.SaveFile(SaveFileDialog1.FileName, If(String.Equals(Path.GetExtension(SaveFileDialog1.FileName), ".txt", StringComparison.OrdinalIgnoreCase), RichTextBoxStreamType.PlainText, RichTextBoxStreamType.RichText))
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Call Abrir()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Call Exportar()
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        ' Clears the path together with the text, so the form no longer refers to the earlier
        ' file.
        direccion = ""
        RichTextBox1.Text = ""
    End Sub

End Class
