Namespace Global.TextConta
    ''' <summary>
    ''' Account-code box. Mask gives the levels of the chart of accounts: '#' is a digit and any
    ''' other character the point between levels, so "#&amp;##&amp;##&amp;##&amp;###" shows
    ''' "1.01.01.01.001". Cuenta is the account number without points ("1010101001"), "0" while the
    ''' box is empty, and NivelCuenta the number of levels it reaches.
    ''' </summary>
    Public Class TxtConta
        Inherits System.Windows.Forms.TextBox

        Private mascara As String = "#&##&##&##&###"
        Private numero As String = "0"
        Private nivel As Long
        Private limpio As Boolean

        Public Property Mask() As String
            Get
                Return mascara
            End Get
            Set(ByVal value As String)
                mascara = value
                SetText(Text)
            End Set
        End Property

        Public Property Cuenta() As String
            Get
                Return numero
            End Get
            Set(ByVal value As String)
                numero = value
            End Set
        End Property

        Public Property NivelCuenta() As Long
            Get
                Return nivel
            End Get
            Set(ByVal value As Long)
                nivel = value
            End Set
        End Property

        ''' <summary>Setting it to True empties the box.</summary>
        Public Property Reset() As Boolean
            Get
                Return limpio
            End Get
            Set(ByVal value As Boolean)
                limpio = value
                If value Then Text = ""
            End Set
        End Property

        ''' <summary>Shows an account number, with or without its points, laid out by Mask.</summary>
        Public Sub SetText(ByVal texto As String)
            Dim d As String = Digitos(texto)
            Dim salida As String = ""
            Dim i As Integer = 0
            For Each m As Char In mascara
                If i >= d.Length Then Exit For
                If m = "#"c Then
                    salida &= d.Chars(i)
                    i += 1
                Else
                    salida &= "."
                End If
            Next
            Text = salida
        End Sub

        Private Shared Function Digitos(ByVal texto As String) As String
            Dim salida As String = ""
            For Each c As Char In CStr(texto)
                If c >= "0"c AndAlso c <= "9"c Then salida &= c
            Next
            Return salida
        End Function

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            Dim d As String = Digitos(Text)
            If d = "" Then numero = "0" Else numero = d
            nivel = 0
            Dim i As Integer = 0
            Dim grupo As Boolean = True
            For Each m As Char In mascara
                If m <> "#"c Then
                    grupo = True
                ElseIf i < d.Length Then
                    If grupo Then nivel += 1
                    grupo = False
                    i += 1
                End If
            Next
            MyBase.OnTextChanged(e)
        End Sub

        ''' <summary>Digits only; typed at the end, the points between levels are put in as they come.</summary>
        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) Then Exit Sub
            If e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
                e.Handled = True
            ElseIf SelectionStart = TextLength AndAlso SelectionLength = 0 Then
                e.Handled = True
                SetText(Text & e.KeyChar)
                SelectionStart = TextLength
            End If
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            SetText(Text)
            MyBase.OnLeave(e)
        End Sub
    End Class
End Namespace
