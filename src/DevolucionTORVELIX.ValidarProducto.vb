Imports System.Data.SqlClient
Imports System.Math
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form
#Region "Validacion"
    ''' <summary>
    ''' Resolves a typed or scanned barcode to a product and fills the detail line with the
    ''' product's data, its costs converted to the document currency, and the quantity, price and
    ''' amount from the referenced sale when there is one. On each refusal it shows a message, puts
    ''' focus back on a field and exits, so later steps never run for a rejected product.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim codprod As Long
        Dim i As Integer
        ' An empty barcode ends line entry and sends focus to cmdGrabar.
        If TextBox9.Text <> "" Then
            ' Validar_Tabla gives 0 when no PRODUCTOS row has this CODIGOBARRA, which leads to the
            ' "does not exist" branch at the end.
            codprod = funcion.Validar_Tabla("CODPRODUCTO", _
                                            "PRODUCTOS", _
                                            "CODIGOBARRA", _
                                            TextBox9.Text, _
                                            EmpCodigo)
            If codprod <> 0 Then
                ' i is 1-based, hence the - 1. When editing (EstadoDetalle = 2) the row being
                ' edited, Linea, is skipped, so re-entering its own code is not a duplicate. When
                ' adding, every row is checked. The codigo column is compared with the text
                ' exactly as typed.
                For i = 1 To detDevolucion.Rows.Count
                    If EstadoDetalle = 2 And i <> Linea Then
                        If detDevolucion.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                            Mensajes("Este producto ya fue ingresado")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    ElseIf EstadoDetalle = 0 Then
                        If detDevolucion.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                            Mensajes("Este producto ya fue ingresado")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                Next
                ' A new line starts with quantity 1, and an edited line keeps its quantity.
                If EstadoDetalle = 0 Then
                    TxtMoneda3.Text = 1
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If
                Dim dtProducto As New DataTable

                ' TextBox9.Tag holds the product code for the rest of the form, for example the
                ' card filters in CargarTpy and in the TextBox17 lookup.
                TextBox9.Tag = codprod

                If dtProducto.Rows.Count > 0 Then

                    dtProducto.Rows.Clear()

                End If
                dtProducto = sentDevolucion.Productos_Datos(codprod, EmpCodigo)

                ' Old bindings are cleared first, because adding a second Text binding to the same
                ' control property throws.
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()

                activotxt.DataBindings.Clear()

                ' TextBox10.Tag receives the product's currency. It is bound before the two
                ' quotation calls below, and later compared with TextBox6.Tag to decide whether
                ' costs and prices must be converted.
                TextBox10.DataBindings.Add(New Binding("Text", dtProducto, "DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", dtProducto, "CODMONEDA"))
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                TxtMoneda18.DataBindings.Add(New Binding("Text", dtProducto, "ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", dtProducto, "PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", dtProducto, "COHEFICIENTEIVA"))
                TxtMoneda21.DataBindings.Add(New Binding("Text", dtProducto, "PORCENTAJEDESCUENTO"))
                TxtMoneda14.DataBindings.Add(New Binding("Text", dtProducto, "COSTOPROMEDIO"))
                TextBox19.DataBindings.Add(New Binding("Tag", dtProducto, "PRODUCTOACTIVO"))
                CodigoLinea.DataBindings.Add(New Binding("Text", dtProducto, "CODLINEA"))
                ' The inactive check runs after binding, so the refused product's data stays in
                ' the bound controls while TextBox9 is cleared.
                If TextBox19.Tag = 0 Then
                    Mensajes("Este producto ya está INACTIVO...")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)

                Dim precioactual As Decimal
                Dim precioventalista As Decimal

                ' The price from SugerirPrecio, based on the product and the tags of TextBox11 and
                ' TextBox14, is the default when no sale line supplies one.
                TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, TextBox11.Tag, TextBox14.Tag)

                precioventalista = TxtMoneda4.Text

                Dim costoprom As Decimal

                ' When the product's currency differs from TextBox6.Tag, TxtMoneda15 and
                ' TxtMoneda1 must both parse and TxtMoneda1 must not be 0, since it is the divisor
                ' of every conversion below. Otherwise the line is cleared and the product
                ' refused.
                If TextBox10.Tag <> TextBox6.Tag Then
                    Dim coti, nuev As Decimal
                    If Not Decimal.TryParse(TxtMoneda15.Text, coti) OrElse Not Decimal.TryParse(TxtMoneda1.Text, nuev) OrElse nuev = 0 Then
                        Mensajes("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
                        LimpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    Dim costo As Decimal = CDec(TxtMoneda18.Text)
                    costoprom = CDec(TxtMoneda14.Text)

                    Dim precioactual2 As Decimal = 0

                    precioactual2 = costo * coti
                    precioactual2 = precioactual2 / nuev
                    costo = precioactual2

                    precioactual2 = 0

                    precioactual2 = costoprom * coti
                    precioactual2 = precioactual2 / nuev
                    costoprom = precioactual2

                End If
                ' ULTIMOCOSTO is converted as cost × TxtMoneda15 / TxtMoneda1 and passed through
                ' funcion.Ajuste with Candecimales. With cost 10, TxtMoneda15 = 7000 and
                ' TxtMoneda1 = 1, the field shows 70000.
                precioactual = CDec(TxtMoneda18.Text)

                If TextBox10.Tag <> TextBox6.Tag Then
                    precioactual = funcion.Ajuste(precioactual * TxtMoneda15.Text / TxtMoneda1.Text, Candecimales)
                End If
                TxtMoneda18.Text = precioactual
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                ' COSTOPROMEDIO gets the same conversion as the last cost.
                precioactual = CDec(TxtMoneda14.Text)

                If TextBox10.Tag <> TextBox6.Tag Then
                    precioactual = funcion.Ajuste(precioactual * TxtMoneda15.Text / TxtMoneda1.Text, Candecimales)
                End If
                TxtMoneda14.Text = precioactual
                TxtMoneda14.TextoSQL(TxtMoneda14.Text)

                Dim dr As SqlDataReader
                Dim canventa As Decimal = 0
                Dim prebruventa As Decimal = 0
                Dim prenetventa As Decimal = 0
                Dim prelisventa As Decimal = 0
                Dim cosventa As Decimal = 0
                Dim ivaventa As Decimal = 0
                Dim descventa As Decimal = 0
                Dim porcomiventa As Decimal = 0
                Dim encontro As Integer = 0

                ' Without a reference sale in TextBox7 the sale lines are dropped, so the search
                ' below finds nothing and the line takes the no-sale branch.
                If TextBox7.Text.Trim().Length = 0 Then
                    detVentas.Rows.Clear()
                End If
                ' Only the first sale line for this product is used. The returnable balance is the
                ' sold quantity minus what cantidad_devuelta reports as already returned for this
                ' sale and product. With 5 sold and 2 returned, the balance is 3.
                For i = 1 To detVentas.Rows.Count
                    If codprod = detVentas.Rows(i - 1).Item("codproducto") Then
                        encontro = 1
                        canventa = CDec(detVentas.Rows(i - 1).Item("cantidad"))
                        dr = sentDevolucion.cantidad_devuelta(TextBox7.Tag, TextBox9.Tag)
                        Dim canventasdevueltas As Decimal
                        ' If the reader yields several rows the last one wins. With no rows the
                        ' returned amount stays 0, and the whole sold quantity is returnable.
                        While dr.Read
                            canventasdevueltas = CDec(dr("cantidaddevuelta"))
                        End While
                        dr.Close()
                        canventa = canventa - canventasdevueltas
                        prebruventa = CDec(detVentas.Rows(i - 1).Item("precioventabruto"))
                        prenetventa = CDec(detVentas.Rows(i - 1).Item("precioventaneto"))
                        prelisventa = CDec(detVentas.Rows(i - 1).Item("precioventalista"))
                        cosventa = CDec(detVentas.Rows(i - 1).Item("ultimocosto"))
                        ivaventa = CDec(detVentas.Rows(i - 1).Item("poriva"))
                        descventa = CDec(detVentas.Rows(i - 1).Item("pordesc"))
                        porcomiventa = CDec(detVentas.Rows(i - 1).Item("precioventalista"))
                        costoprom = CDec(detVentas.Rows(i - 1).Item("costopromedio"))
                        Exit For
                    End If
                Next
                ' A sale line with a positive balance sets the quantity to that balance, and takes
                ' the price, discount, cost, IVA and average cost from the sale. These override
                ' the product values loaded above.
                If encontro = 1 Then
                    If canventa > 0 Then
                        TxtMoneda3.Text = canventa.ToString
                        TxtMoneda4.Text = prebruventa

                        ' The amount goes to TxtMoneda5 when the sale's IVA percentage is 0 and to
                        ' TxtMoneda6 otherwise. The other field is set to 0.
                        If ivaventa = 0 Then
                            TxtMoneda5.Text = prebruventa * canventa
                            TxtMoneda6.Text = 0

                        Else

                            TxtMoneda5.Text = 0
                            TxtMoneda6.Text = prebruventa * canventa
                        End If

                        ' TxtMoneda17 and TxtMoneda21 both receive the sale's discount percentage.
                        TxtMoneda17.Text = descventa
                        TxtMoneda18.Text = cosventa
                        TxtMoneda19.Text = ivaventa
                        TxtMoneda21.Text = descventa
                        TxtMoneda14.Text = costoprom
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                        TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
                    Else
                        ' A balance of 0 or less means everything sold on this sale was already
                        ' returned.
                        Mensajes("Este producto ya fue completamente devuelto")
                        LimpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                Else
                    ' An empty sale list means there is no sale to check against, so any product
                    ' is accepted. A non-empty list that lacks this product refuses it.
                    If detVentas.Rows.Count = 0 Then
                        CotizacionMonedaProducto()
                        If TextBox10.Tag <> TextBox6.Tag Then
                            Dim precio As Decimal = CDec(TxtMoneda4.Text)
                            Dim cotpro As Decimal = CDec(TxtMoneda15.Text)
                            Dim cotnue As Decimal = CDec(TxtMoneda1.Text)
                            Dim precioaventa As Decimal = 0

                            precioaventa = precio * cotpro
                            precioaventa = precioaventa / cotnue

                        End If
                        ' The client's discount for this product, looked up by TextBox2.Tag and
                        ' TextBox9.Tag, replaces the PORCENTAJEDESCUENTO bound to TxtMoneda21
                        ' earlier.
                        TxtMoneda21.Text = CDec(funcion.Descripcion_Tabla("'') AS NADA,ISNULL(D.PORCENTAJEDESCUENTO,0", "DESCUENTOPRODUCTO D, DESCUENTOCLIENTEPRODUCTO DC WHERE DC.CODDESCUENTO = D.CODDESCUENTO AND DC.CODCLIENTE = " & TextBox2.Tag & " AND DC.CODPRODUCTO = " & TextBox9.Tag & " AND DC.CODEMPRESA = " & EmpCodigo & "--- ", "", "", EmpCodigo))
                        TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                    Else
                        Mensajes("Este producto no se encuentra en la venta especificada...!")
                        LimpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub

                    End If
                End If
                If encontro = 1 Then
                    ' An empty quantity defaults to 1 before the balance check. That check only
                    ' warns and moves focus to TxtMoneda3, and the amounts below are still filled.
                    If TxtMoneda3.Text.Length = 0 Then
                        TxtMoneda3.Text = 1
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If

                    Dim cantidad As Decimal = CDec(TxtMoneda3.Text)

                    If cantidad > canventa Then
                        Mensajes("La cantidad ingresada es mayor al saldo")
                        TxtMoneda3.Focus()
                    End If

                End If

                ' An empty price counts as 0, so the CDec below gets a number.
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If

                ' The amount is quantity × price, and TxtMoneda19, the IVA percentage, picks its
                ' field. For example, 3 × 1500 puts 4500 in TxtMoneda5 when the percentage is 0
                ' and in TxtMoneda6 otherwise.
                Dim cant As Decimal = CDec(TxtMoneda3.Text)
                Dim prec As Decimal = CDec(TxtMoneda4.Text)
                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoText(cant * prec)

                    TxtMoneda6.Text = CStr(0)
                Else
                    TxtMoneda6.TextoText(cant * prec)

                    TxtMoneda5.Text = CStr(0)
                End If
            Else
                Mensajes("El codigo de producto no existe")

                LimpiarDetalle()
                TextBox9.Focus()

            End If
        Else
            cmdGrabar.Focus()
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Recomputes the line amount after a price edit with the same rule as TextBox9_Validated. An
    ''' empty quantity or price counts as 0, so the amount becomes 0 instead of CDec failing on
    ''' empty text.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, _
                               ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text.Length = 0 Then
            TxtMoneda3.Text = CStr(0)
        End If
        If TxtMoneda4.Text.Length = 0 Then
            TxtMoneda4.Text = CStr(0)
        End If
        Dim cant As Decimal = CDec(TxtMoneda3.Text)
        Dim prec As Decimal = CDec(TxtMoneda4.Text)
        If CDbl(TxtMoneda19.Text) = 0 Then
            TxtMoneda5.TextoText(cant * prec)

            TxtMoneda6.Text = CStr(0)
        Else
            TxtMoneda6.TextoText(cant * prec)

            TxtMoneda5.Text = CStr(0)
        End If

    End Sub

    ''' <summary>
    ''' Enter moves on to TxtMoneda11, and the null character is swallowed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim Ascii As Short = CShort(Asc(e.KeyChar))
        If Ascii = 13 Then
            TxtMoneda11.Focus()
        End If
        If Ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Totals are recomputed each time TxtMoneda10 passes validation.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Up and Down step through the header fields in the order TextBox11, TextBox2, TextBox3,
    ''' TextBox13. Other keys behave as usual.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The date must be complete. The empty mask or fewer than 10 characters asks for DD/MM/AAAA
    ''' and stops before the checks below.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated

        Dim FechaVal As String
        FechaVal = Fecha1.Text
        Dim lg As Integer
        lg = FechaVal.Length
        If FechaVal = "  /  /    " Or lg < 10 Then
            Mensajes("Ingrese la fecha (DD/MM/AAAA)")

            Fecha1.Focus()

            Exit Sub
        End If

        ' Gets the validity date for this voucher type and seller, where "0" means no date was
        ' found. An expired stamp clears Label61 and moves focus to TextBox3, but does not stop
        ' the period check.
        validez = funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox13.Tag, EmpCodigo)
        If validez <> "0" Then
            FechaValidez = CDate(validez)
            HOY = CDate((Fecha1.Text))
            If CDate(FechaValidez) < HOY Then
                Mensajes("El timbrado del comprobante ya vencio")
                Label61.Text = ""
                TextBox3.Focus()

            End If
        Else
            Mensajes("El comprobante de este vendedor no tiene fecha de validez")
            TextBox3.Focus()
        End If

        ' When cmdGrabar reads "&Grabar", the date must lie within PERIODO1..PERIODO2 inclusive,
        ' and an out-of-range date is reset to today. Otherwise the check runs only if the date
        ' differs from FEC_TEM1, and the date is left as typed. If either period is "0", no check
        ' is possible and focus goes to TextBox11.
        If cmdGrabar.Text = "&Grabar" Then
            If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                FechaPeriodo1 = CDate(PERIODO1)
                FechaPeriodo2 = CDate(PERIODO2)
                FECHA = CDate(Fecha1.Text)
                If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                    Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                    Fecha1.Text = Now.ToShortDateString
                    Fecha1.Focus()

                    Exit Sub
                End If
            Else
                Mensajes("No se cuenta con el periodo de validez de comprobantes")
                TextBox11.Focus()

                Exit Sub
            End If
        Else

            If FEC_TEM1 <> Fecha1.Text Then
                If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                    FechaPeriodo1 = CDate(PERIODO1)
                    FechaPeriodo2 = CDate(PERIODO2)
                    FECHA = CDate(Fecha1.Text)
                    If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                        Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                        Fecha1.Focus()

                        Exit Sub
                    End If
                Else
                    Mensajes("No se cuenta con el periodo de validez de comprobantes")
                    TextBox11.Focus()

                    Exit Sub
                End If
            End If

        End If
        ' Shows the date control's own message. Mensajes shows nothing when it is "0".
        Mensajes(Fecha1.Mensaje)

    End Sub

    ''' <summary>
    ''' TextBox6 sits between TextBox20 and TextBox8 in arrow navigation.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The arrow chain runs TextBox6, TxtMoneda1, TxtMoneda2, TextBox7.
    ''' </summary>
    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                   Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select

    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                 Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The rate is copied from the radio button's Tag into TxtMoneda1 only while cmdGrabar is
    ''' enabled. Otherwise the shown rate is kept. TxtMoneda1 is the divisor of the currency
    ''' conversions in TextBox9_Validated.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    ''' <summary>
    ''' The same rule applies to the second rate, TxtMoneda2, chosen by rbCotizacion2Compra or
    ''' rbCotizacion2Venta.
    ''' </summary>
    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, _
                                             ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

End Class
