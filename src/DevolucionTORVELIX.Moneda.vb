' Loads exchange-rate quotes and decimal precision for the currency chosen on a return form, and
' totals the form's detail lines. MonedaPredeterminadaMayorista fixes the currency number "DL",
' stores its looked-up code in TextBox6.Tag and then calls DecimalMoneda and MonedaCotizacion,
' which itself calls DecimalMoneda again before fetching quotes. Quotes come from
' funcion.Moneda_Cotizacion as a DataSet whose "Table" columns are bound to radio-button tags or
' text boxes, keyed by the currency code in TextBox6.Tag, or in TextBox10.Tag for the product
' quote. A left click on a grid row loads that line for editing, and MakeTotales sums
' detDevolucion into the total boxes.
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

    Private Sub MonedaCotizacion()

        Try
            Dim rsMoneda As New DataSet
            DecimalMoneda()
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            ' Quotes are fetched for the company, the currency code held in TextBox6.Tag and the
            ' form's date string; a Tag that cannot convert to Long throws here and lands in the
            ' empty Catch.
            rsMoneda = funcion.Moneda_Cotizacion(EmpCodigo, CType(TextBox6.Tag, Long), Fecha1.FechaCadena)
            ' Every binding is cleared before new ones are added, because Windows Forms raises an
            ' exception when a second binding targets a property that is already bound.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", rsMoneda, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", rsMoneda, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", rsMoneda, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", rsMoneda, "Table.Cotizacion2Compra"))
            ' The sell quote bound to the tag of the first row is copied into the box as plain
            ' text; with no row the tag stays empty and the box stays blank.
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = CStr(rbCotizacion1Venta.Tag)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = CStr(rbCotizacion2Venta.Tag)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New Binding("Tag", rsMoneda, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", rsMoneda, "Table.MONEDA2"))
        Catch
        Finally

            ' Finally runs after success and after a swallowed exception alike, so an empty first
            ' or second quote always produces the missing-quote warning for that date.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensajes("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
            End If
        End Try


    End Sub

    ''' <summary>
    ''' The two quote boxes take their precision from the company-wide DecimalPrincipal flag, while
    ''' the amount boxes follow the DECIMALES column of the currency in TextBox6.Tag; Candecimales
    ''' is later reused by MakeTotales to round IVA.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' Only the exact text "0" gives zero decimals; any other result, including an empty
        ' lookup, gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(TextBox6.Tag), CStr(EmpCodigo)) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda5.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda7.TxtMonedaDecimales = Candecimales
        TxtMoneda8.TxtMonedaDecimales = Candecimales
        TxtMoneda9.TxtMonedaDecimales = Candecimales
        TxtMoneda10.TxtMonedaDecimales = Candecimales
        TxtMoneda11.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales

        TxtMoneda13.TxtMonedaDecimales = Candecimales
        TxtMoneda14.TxtMonedaDecimales = Candecimales

        TxtMonedaTemp.TxtMonedaDecimales = Candecimales
        TxtMonedaTemp2.TxtMonedaDecimales = Candecimales
        TxtMonedaTemp3.TxtMonedaDecimales = Candecimales

        txtPrecio.TxtMonedaDecimales = Candecimales


    End Sub

    Private Sub MonedaPredeterminadaMayorista()

        Try
            TextBox6.Text = "DL"
            ' The fixed number is translated to the internal currency code through the NUMMONEDA
            ' column; the description is read the same way for Label21.
            TextBox6.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, CStr(EmpCodigo))
            Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, CStr(EmpCodigo))
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            ' Resets the currency to an empty state when a lookup or DecimalMoneda fails;
            ' MonedaCotizacion catches its own errors and never reaches here.
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally

        End Try

    End Sub
    Public Sub DecimalPrecio(ByVal moneda As Long)

        ' The looked-up text is converted to Boolean, so a numeric "0" gives zero decimals and any
        ' other number gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(moneda), CStr(EmpCodigo)) Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If

    End Sub
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)

        Dim rsMoneda As New DataSet
        rsMoneda = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        ' The binding is removed right after it is added, so the box keeps no link to rsMoneda and
        ' TextoSQL then works on whatever Text holds.
        TxtMoneda24.DataBindings.Add(New Binding("Text", rsMoneda, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)


    End Sub
    Public Sub CotizacionMonedaProducto()
        ' Text is blanked first so that, when no quote is found, the box does not keep the
        ' previous product's rate.
        TxtMoneda15.Text = ""
        Dim rsMoneda As New DataSet
        rsMoneda = funcion.Moneda_Cotizacion(EmpCodigo, CType(TextBox10.Tag, Long), Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", rsMoneda, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub
    Public Sub DecimalCotizacionProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(TextBox10.Tag), CStr(EmpCodigo)) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            ' TxtMoneda14 also gets a precision in DecimalMoneda, so whichever of the two methods
            ' runs last decides its decimals.
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda14.TxtMonedaDecimales = 5
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda14.TxtMonedaDecimales = 0

        End If
    End Sub
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Right Then

            Exit Sub
        End If
        ' While saving is disabled the grid is read-only, and focus moves to cmdNuevo instead of
        ' loading a line.
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim dg As DataGrid
            Dim hti As System.Windows.Forms.DataGrid.HitTestInfo
            dg = CType(sender, DataGrid)
            hti = dg.HitTest(e.X, e.Y)
            ' Column 0 of the clicked row is kept in Linea for CargarLinea; any error from the hit
            ' row or from loading is discarded by the empty Catch.
            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch
        Finally

        End Try
    End Sub

    Private Sub MakeTotales()
        Dim valor As Decimal
        Dim costo As Decimal
        Dim totexe As Decimal
        Dim totgra As Decimal
        Dim totiva As Decimal
        Dim totdes As Decimal
        Dim totentrega As Decimal
        Dim totcantidad As Decimal
        Dim totCosto As Decimal

        Dim totCostoUnitario As Decimal
        ' An empty detDevolucion skips the loop and leaves every total at zero.
        For i As Integer = 1 To detDevolucion.Rows.Count
            valor = CDec(detDevolucion.Rows(i - 1)("Exenta"))
            totexe = totexe + valor
            valor = CDec(detDevolucion.Rows(i - 1)("Gravada"))
            totgra = totgra + valor
            valor = CDec(detDevolucion.Rows(i - 1)("Iva"))
            totiva = totiva + valor
            valor = CDec(detDevolucion.Rows(i - 1)("Descuento"))
            totdes = totdes + valor
            'Costo promedio
            valor = CDec(detDevolucion.Rows(i - 1)("cantidad"))
            totcantidad = totcantidad + valor
            costo = CDec(detDevolucion.Rows(i - 1)("costopromedio"))
            ' Cost is weighted per row by quantity; rows of 2 units at 10 and 3 units at 5 give
            ' totCosto 35.
            totCostoUnitario = costo * valor
            totCosto = totCosto + totCostoUnitario
            valor = 0
        Next
        TxtMoneda10.Text = CStr(totdes)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        ' TxtMoneda9 shows the gross of exempt plus taxed amounts, and TxtMoneda12 shows that
        ' gross less discount; for example, 100, 200 and 30 give 300 and 270.
        valor = totexe + totgra
        TxtMoneda9.Text = CStr(valor)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda7.Text = CStr(totexe)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.Text = CStr(totgra)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda26.Text = CStr(totcantidad)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        ' Only IVA is rounded, using the default midpoint-to-even rule; with 2 decimals 12.345
        ' becomes 12.34.
        totiva = Math.Round(totiva, Candecimales)
        TxtMoneda11.Text = CStr(totiva)
        totentrega = totiva
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        valor = totexe + totgra - totdes
        TxtMoneda12.Text = CStr(valor)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda13.Text = CStr(totCosto)
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)

    End Sub


End Class
