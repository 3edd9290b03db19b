Imports System.ComponentModel
Imports System.Globalization

Namespace Global.TxtMoneda
    ''' <summary>
    ''' Amount box. It takes digits, one decimal separator (none when TxtMonedaDecimales is 0) and a
    ''' leading minus sign; on leaving, the amount is shown with thousands separators and
    ''' TxtMonedaDecimales decimals. Text is in the current culture, TxtMonedaBase holds the same
    ''' value in SQL form without trailing zeros ("1234.5"; "10" for 10,00), so that a whole amount
    ''' reads alike to Val, CDec and SQL; "0" when the box holds no number.
    ''' </summary>
    Public Class TxtMoneda
        Inherits System.Windows.Forms.TextBox

        Private base As String = "0"
        Private decimales As String

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property TxtMonedaBase() As String
            Get
                Return base
            End Get
            Set(ByVal value As String)
                base = value
            End Set
        End Property

        ''' <summary>Decimals shown; Nothing or "" keeps the decimals the value has.</summary>
        Public Property TxtMonedaDecimales() As String
            Get
                Return decimales
            End Get
            Set(ByVal value As String)
                decimales = value
            End Set
        End Property

        ''' <summary>Shows a value given in database form: a number, or text with a point as decimal separator.</summary>
        Public Sub TextoSQL(ByVal valor As Object)
            Mostrar(valor, True)
        End Sub

        ''' <summary>Shows a value given as a number or as text in the current culture.</summary>
        Public Sub TextoText(ByVal valor As Object)
            Mostrar(valor, False)
        End Sub

        Private Sub Mostrar(ByVal valor As Object, ByVal sql As Boolean)
            Dim numero As Decimal
            If valor Is Nothing OrElse IsDBNull(valor) Then
                Text = ""
            ElseIf Not TypeOf valor Is String Then
                Text = Formatear(Convert.ToDecimal(valor))
            ElseIf (sql AndAlso Decimal.TryParse(CStr(valor), NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite Or NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, numero)) _
                OrElse Decimal.TryParse(CStr(valor), NumberStyles.Number, CultureInfo.CurrentCulture, numero) Then
                Text = Formatear(numero)
            Else
                Text = ""
            End If
        End Sub

        Private Function Formatear(ByVal valor As Decimal) As String
            Dim n As Integer
            If Integer.TryParse(decimales, n) AndAlso n >= 0 AndAlso n <= 28 Then
                Return Math.Round(valor, n, MidpointRounding.AwayFromZero).ToString("N" & n, CultureInfo.CurrentCulture)
            End If
            Return valor.ToString("#,##0.############################", CultureInfo.CurrentCulture)
        End Function

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            Dim numero As Decimal
            If Decimal.TryParse(Text, NumberStyles.Number, CultureInfo.CurrentCulture, numero) Then
                base = numero.ToString("0.############################", CultureInfo.InvariantCulture)
            Else
                base = "0"
            End If
            MyBase.OnTextChanged(e)
        End Sub

        ''' <summary>The screens' handlers see the key first; what they leave unhandled is filtered here.</summary>
        ' Mono leaves a removed Binding listening to Validating: it pushes the text to a table the box no longer
        ' shows and, failing, keeps the focus here. Without a binding the event has nothing to do.
        Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
            If DataBindings.Count > 0 Then MyBase.OnValidating(e)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) OrElse (e.KeyChar >= "0"c AndAlso e.KeyChar <= "9"c) Then Exit Sub
            Dim formato As NumberFormatInfo = CultureInfo.CurrentCulture.NumberFormat
            Dim resto As String = Text.Remove(SelectionStart, SelectionLength)
            If e.KeyChar = formato.NegativeSign Then
                e.Handled = SelectionStart <> 0 OrElse resto.Contains(formato.NegativeSign)
            ElseIf e.KeyChar = formato.NumberDecimalSeparator Then
                e.Handled = decimales = "0" OrElse resto.Contains(formato.NumberDecimalSeparator)
            Else
                e.Handled = True
            End If
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            If Not [ReadOnly] Then TextoText(Text)
            MyBase.OnLeave(e)
        End Sub
    End Class
End Namespace
