' Loads exchange rates for the currency in TextBox6.Tag on the date in Fecha1, sets how many
' decimals each money box shows, and sums the detail table into the total boxes.
' MonedaPredeterminadaMayorista picks currency "DL" and then calls DecimalMoneda and
' MonedaCotizacion, both of which read TextBox6.Tag, so the Tag must be set first. DecimalMoneda
' fills the form-level Candecimales, which MakeTotales later uses to round the IVA total. Clicking
' a grid row stores its first-column value in Linea and hands off to CargarLinea.
Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form

    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            DecimalMoneda()
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            ' Rates are looked up by company, currency code and date, so changing the date or
            ' currency needs another call here.
            ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            ' Each binding is cleared before it is added again, because WinForms rejects a second
            ' binding on the same property of a control.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()
            ' Each binding takes the current row of the result's "Table", so every radio button's
            ' Tag holds one rate from the same row.
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Compra"))
            ' The sale ("Venta") rate is the default for both rate boxes, and each Tag is read
            ' straight after binding.
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            ' These currency-identifier bindings are left attached, unlike the rate values, which
            ' are copied into Text.
            TextBox15.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA2"))
        Catch
        Finally
            ' Finally runs even after the empty Catch has swallowed an error. Both rates are cleared
            ' before the query, so if either failed to load, the user still gets this message.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensajes("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The two rate boxes follow the company's main-currency decimal flag, while the amount boxes
    ''' follow the DECIMALES column of the selected currency.
    ''' </summary>
    Private Sub DecimalMoneda()
        Dim sino As Boolean
        sino = funcion.DecimalPrincipal(EmpCodigo)
        If sino = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' Only the exact string "0" means no decimals; any other result, including an empty one,
        ' gives CANDECIMALESIMPORTE.
        sino = (funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0")
        If sino = True Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        ' Candecimales also sets the rounding in MakeTotales. For example, with "0" an IVA sum of
        ' 12.6 is shown as 13.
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
            ' The Tag gets the currency code and the label its description, both looked up from
            ' the fixed number "DL".
            TextBox6.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            DecimalMoneda()
            MonedaCotizacion()

        Catch
            ' MonedaCotizacion swallows its own errors, so this Catch only sees failures from
            ' these lookups or DecimalMoneda.
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub
    Sub DecimalPrecio(ByVal moneda As Long)
        ' The DECIMALES text is converted to Boolean directly: "0" gives False and no decimals,
        ' and a nonzero number gives True.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        ' Adding the binding copies the rate into Text, and clearing it at once keeps that value
        ' while detaching the box from the local DataSet.
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    Sub CotizacionMonedaProducto()
        ' Emptying the box first means a rate left from an earlier product does not remain if the
        ' binding supplies nothing.
        TxtMoneda15.Text = ""
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    Sub DecimalCotizacionProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            ' TxtMoneda14 is also set by DecimalMoneda, so whichever of the two methods runs last
            ' decides its decimals.
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda14.TxtMonedaDecimales = 5
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda14.TxtMonedaDecimales = 0
        End If
    End Sub
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' Right clicks are ignored, and when saving is disabled no line is loaded.
        If e.Button = MouseButtons.Right Then
            Exit Sub
        End If
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim grid As DataGrid
            grid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = grid.HitTest(e.X, e.Y)
            ' If the hit test does not land on a data row, this throws, and the Catch below ends
            ' the handler quietly.
            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()

        Catch
            ' si el item clickeado no es una línea lanza una excepción
        Finally
        End Try
    End Sub
    Private Sub MakeTotales()
        Dim totalDescuento As Decimal = 0
        Dim totalExenta As Decimal = 0
        Dim totalGravada As Decimal = 0
        Dim totalIva As Decimal = 0
        Dim totalCantidad As Decimal = 0
        Dim totalCosto As Decimal = 0
        Dim valor As Decimal
        Dim costo As Decimal
        Dim subtotalCosto As Decimal
        Dim fila As Integer
        ' The loop runs from 1 to Count and reads row fila-1, so an empty table leaves every total
        ' at zero.
        For fila = 1 To detDevolucion.Rows.Count
            valor = detDevolucion.Rows(fila - 1).Item("Exenta")
            totalExenta = totalExenta + valor
            valor = detDevolucion.Rows(fila - 1).Item("Gravada")
            totalGravada = totalGravada + valor
            valor = detDevolucion.Rows(fila - 1).Item("Iva")
            totalIva = totalIva + valor
            valor = detDevolucion.Rows(fila - 1).Item("Descuento")
            totalDescuento = totalDescuento + valor
            valor = detDevolucion.Rows(fila - 1).Item("cantidad")
            totalCantidad = totalCantidad + valor
            costo = detDevolucion.Rows(fila - 1).Item("costopromedio")
            ' At this point valor still holds the row's quantity, so the cost is quantity times
            ' average cost. For example, rows (2, 10) and (3, 4) give a total cost of 32.
            subtotalCosto = costo * valor
            totalCosto = totalCosto + subtotalCosto
            valor = 0
        Next
        TxtMoneda10.Text = totalDescuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        ' The gross amount is taken before the discount. For example, exenta 100 and gravada 200
        ' give 300 here, and with a discount of 30 the net below is 270, with IVA not added.
        valor = totalExenta + totalGravada
        TxtMoneda9.Text = valor
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda7.Text = totalExenta
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.Text = totalGravada
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda26.Text = totalCantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        ' Only the IVA total is rounded, to the currency decimals set by DecimalMoneda.
        totalIva = Math.Round(totalIva, Candecimales)
        TxtMoneda11.Text = totalIva
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        valor = totalExenta + totalGravada - totalDescuento
        TxtMoneda12.Text = valor
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda13.Text = totalCosto
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)
    End Sub
End Class
