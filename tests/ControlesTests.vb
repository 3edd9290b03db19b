Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The rules of the product's amount and date boxes that the screens rely on. The culture is fixed
''' for each test: the boxes show amounts in the current culture and give them in SQL form.
''' </summary>
Public Class ControlesTests

    ''' <summary>An amount box as the user types into it and leaves it.</summary>
    Private Class Importe
        Inherits TxtMoneda.TxtMoneda

        ''' <summary>
        ''' Each character goes through the box's own key-press handler first, and only a key the
        ''' handler leaves unhandled is written over the current selection. A refused key therefore
        ''' leaves Text unchanged, as it would for a real keystroke.
        ''' </summary>
        Public Sub Teclear(ByVal teclas As String)
            For Each c As Char In teclas
                Dim e As New KeyPressEventArgs(c)
                OnKeyPress(e)
                If Not e.Handled Then SelectedText = c
            Next
        End Sub

        ''' <summary>
        ''' Raises the leave event directly, with no focus change. As the tests below show, this is
        ''' where the box reformats its text and fills TxtMonedaBase.
        ''' </summary>
        Public Sub Salir()
            OnLeave(EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>
    ''' A date box whose validation can be run on demand. Validar raises the validating event with a
    ''' fresh, uncancelled argument.
    ''' </summary>
    Private Class Dia
        Inherits Fecha.Fecha

        Public Sub Validar()
            OnValidating(New System.ComponentModel.CancelEventArgs())
        End Sub
    End Class

    ''' <summary>
    ''' Sets the thread culture by name for one test and restores the previous culture in Finally. A
    ''' failing assertion therefore cannot leave later tests running under another culture.
    ''' </summary>
    Private Shared Sub EnCultura(ByVal nombre As String, ByVal prueba As Action)
        Dim anterior As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo(nombre)
        Try
            prueba()
        Finally
            Thread.CurrentThread.CurrentCulture = anterior
        End Try
    End Sub

    <Fact>
    Public Sub Importe_AceptaDigitosUnSeparadorYSignoAlPrincipio()
        ' Trace of "-12a34.5.6-": the leading minus is kept and "a" is refused. The first "." is
        ' kept and the second refused. The trailing "-" is refused because the sign is only taken
        ' at the start, which leaves "-1234.56".
        EnCultura("en-US", Sub()
                               Dim caja As New Importe With {.TxtMonedaDecimales = "2"}
                               caja.Teclear("-12a34.5.6-")
                               Assert.Equal("-1234.56", caja.Text)
                           End Sub)
    End Sub

    <Fact>
    Public Sub Importe_SinDecimalesNoAceptaSeparador()
        ' With zero decimals the separator key is refused, so "12.5" ends as 125 rather than 12.5.
        EnCultura("en-US", Sub()
                               Dim caja As New Importe With {.TxtMonedaDecimales = "0"}
                               caja.Teclear("12.5")
                               Assert.Equal("125", caja.Text)
                           End Sub)
    End Sub

    <Fact>
    Public Sub Importe_AlSalirMuestraMilesYDecimalesYDaElValorEnFormaSQL()
        EnCultura("en-US", Sub()
                               Dim caja As New Importe With {.TxtMonedaDecimales = "2"}
                               caja.Teclear("1234567.5")
                               ' Leaving pads to two decimals and groups thousands in the
                               ' culture's form. The base keeps the invariant form with no
                               ' trailing zero: 1234567.5.
                               caja.Salir()
                               Assert.Equal("1,234,567.50", caja.Text)
                               Assert.Equal(1234567.5D, CDec(caja.Text))
                               Assert.Equal("1234567.5", caja.TxtMonedaBase)
                           End Sub)
    End Sub

    <Fact>
    Public Sub Importe_TextoSQLLeeLaFormaDeLaBaseYMuestraEnLaCultura()
        EnCultura("es-PY", Sub()
                               Dim caja As New Importe With {.TxtMonedaDecimales = "2"}
                               ' TextoSQL always reads "." as the decimal point, whatever the
                               ' culture. 1234.567 is rounded to two decimals, which is 1234.57,
                               ' shown as "1.234,57".
                               caja.TextoSQL("1234.567")
                               Assert.Equal("1.234,57", caja.Text)
                               Assert.Equal("1234.57", caja.TxtMonedaBase)
                               ' TextoText instead reads the culture's own form, so "1.500,5" is
                               ' 1500.5.
                               caja.TextoText("1.500,5")
                               Assert.Equal("1.500,50", caja.Text)
                               ' A database null empties the text, but the base becomes "0", not
                               ' empty.
                               caja.TextoSQL(DBNull.Value)
                               Assert.Equal("", caja.Text)
                               Assert.Equal("0", caja.TxtMonedaBase)
                           End Sub)
    End Sub

    ' In Paraguay "." groups thousands and "," starts the decimals: the box shows the culture's form,
    ' which CDec reads, and gives the SQL form without trailing zeros, which Val and SQL read.
    <Fact>
    Public Sub Importe_TecleadoEnParaguayDaElTextoEnLaCulturaYLaBaseConPunto()
        EnCultura("es-PY", Sub()
                               Dim caja As New Importe With {.TxtMonedaDecimales = "2"}
                               caja.Teclear("1.234,5")
                               caja.Salir()
                               Assert.Equal("1.234,50", caja.Text)
                               Assert.Equal(1234.5D, CDec(caja.Text))
                               Assert.Equal("1234.5", caja.TxtMonedaBase)
                               ' Val reads only "." as a decimal point, which is why the base must
                               ' never carry the culture's comma.
                               Assert.Equal(1234.5, Val(caja.TxtMonedaBase))
                           End Sub)
    End Sub

    <Fact>
    Public Sub Fecha_AceptaDiaPrimeroYLaMuestraConSeparador()
        ' Eight digits with no separators are read day first, as 25 December 2024. A Mensaje of
        ' "0" accompanies a date that was accepted.
        Dim caja As New Dia With {.Text = "25122024"}
        caja.Validar()
        Assert.Equal("25/12/2024", caja.Text)
        Assert.Equal("25/12/2024", caja.FechaCadena)
        Assert.Equal(New Date(2024, 12, 25), caja.FechaDate)
        Assert.Equal("0", caja.Mensaje)
        ' After Separador changes, "1/3/24" comes back with a zero-padded day and month, a
        ' four-digit year and the new separator.
        caja.Separador = "-"
        caja.Text = "1/3/24"
        caja.Validar()
        Assert.Equal("01-03-2024", caja.FechaCadena)
    End Sub

    <Fact>
    Public Sub Fecha_RechazaUnaFechaQueNoExiste()
        ' There is no 31 February, so the box clears its text and string. FechaDate falls back to
        ' 1 January 1900, and Mensaje is something other than "0".
        Dim caja As New Dia With {.Text = "31/02/2024"}
        caja.Validar()
        Assert.Equal("", caja.Text)
        Assert.Equal("", caja.FechaCadena)
        Assert.Equal(New Date(1900, 1, 1), caja.FechaDate)
        Assert.NotEqual("0", caja.Mensaje)
    End Sub
End Class
