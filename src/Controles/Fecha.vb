Imports System.Globalization

Namespace Global.Fecha
    ''' <summary>
    ''' Date box, day first: it takes digits and separators ("25/12/2024", "25122024", "25-12-24")
    ''' and on validation shows the date as dd/MM/yyyy with Separador. An invalid date empties the
    ''' box and leaves its text in Mensaje; Mensaje is "0" (nothing to show) otherwise. FechaCadena
    ''' is "" and FechaDate 01/01/1900 while the box holds no valid date.
    ''' </summary>
    Public Class Fecha
        Inherits System.Windows.Forms.TextBox

        ''' <summary>
        ''' Sentinel for "no date": FechaDate returns it when the text can't be read, and setting
        ''' FechaDate to it or any earlier date empties the box.
        ''' </summary>
        Private Shared ReadOnly Vacia As New Date(1900, 1, 1)
        ''' <summary>
        ''' Written between the parts by Formato, and accepted along with "/", "-" and "." both when
        ''' typing and when reading.
        ''' </summary>
        Private sep As String = "/"
        Private msg As String = "0"

        Public Sub New()
            MyBase.New()
            MaxLength = 10
        End Sub

        Public Property Separador() As String
            Get
                Return sep
            End Get
            Set(ByVal value As String)
                ' The current text is rewritten before sep changes, so it stays readable;
                ' "25/12/2024" with value "-" becomes "25-12-2024".
                If String.IsNullOrEmpty(value) OrElse value = sep Then Exit Property
                Text = Text.Replace(sep, value)
                sep = value
            End Set
        End Property

        Public ReadOnly Property Mensaje() As String
            Get
                Return msg
            End Get
        End Property

        Public Property FechaDate() As Date
            Get
                Dim d As Date
                If Leer(Text, d) Then Return d
                Return Vacia
            End Get
            Set(ByVal value As Date)
                If value <= Vacia Then Text = "" Else Text = Formato(value)
            End Set
        End Property

        Public ReadOnly Property FechaCadena() As String
            Get
                Dim d As Date
                If Leer(Text, d) Then Return Formato(d)
                Return ""
            End Get
        End Property

        Private Function Formato(ByVal d As Date) As String
            ' The quotes make sep a literal, so a "/" is not swapped for the culture's date
            ' separator.
            Return d.ToString("dd'" & sep & "'MM'" & sep & "'yyyy", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Day first; text the code sets in the culture's own form (Now.ToShortDateString) is read too.</summary>
        Private Function Leer(ByVal texto As String, ByRef d As Date) As Boolean
            Dim t As String = texto.Trim()
            ' Every accepted separator becomes "/", so one list of formats covers all of them:
            ' "25-12-24" becomes "25/12/24" and matches "d/M/yy".
            For Each s As String In New String() {sep, "-", "."}
                t = t.Replace(s, "/")
            Next
            ' Text made only of separators and spaces is no date at all, not an invalid one.
            If t.Replace("/", "").Trim() = "" Then Return False
            ' The original text, not the normalised one, goes to the culture parse, and only when
            ' every day-first format has failed.
            If Not Date.TryParseExact(t, New String() {"d/M/yyyy", "d/M/yy", "ddMMyyyy", "ddMMyy"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) _
                AndAlso Not Date.TryParse(texto, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return False
            ' A date that parses but falls before year 1753 still counts as unreadable.
            Return d.Year >= 1753
        End Function

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            msg = "0"
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            ' Keys already handled by a screen's handler, control keys such as Backspace, and
            ' digits pass through unchanged.
            If e.Handled OrElse Char.IsControl(e.KeyChar) OrElse (e.KeyChar >= "0"c AndAlso e.KeyChar <= "9"c) Then Exit Sub
            e.Handled = Not (e.KeyChar = sep OrElse e.KeyChar = "/"c OrElse e.KeyChar = "-"c OrElse e.KeyChar = "."c)
        End Sub

        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            Dim d As Date
            If Leer(Text, d) Then
                ' Normalises what was typed, for example "25122024" becomes "25/12/2024".
                Text = Formato(d)
            ElseIf Text.Replace(sep, "").Trim() <> "" Then
                ' Setting Text runs OnTextChanged, which resets msg to "0". The message must
                ' therefore be assigned after the box is emptied, or it would be lost.
                Text = ""
                msg = "Fecha no válida, ingrese dd" & sep & "mm" & sep & "aaaa"
            Else
                Text = ""
            End If
            ' The base call comes after the text is rewritten, so Validating handlers see the
            ' final text and Mensaje.
            MyBase.OnValidating(e)
        End Sub
    End Class
End Namespace
