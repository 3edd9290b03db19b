Imports Funcion
Imports Stock.BD
Imports System.Drawing.Printing


Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sums every detail row into the footer, so it must run again whenever a row or the discount
    ''' box changes. The running totals are named against their columns: totalgral collects the
    ''' "Exenta" values and itemexe collects the "Gravada" values, and the assignments below keep
    ''' that mapping.
    ''' </summary>
    Private Sub MakeTotales()
        'FUNCION QUE REALIZA LA SUMATORIA Y ACTUALIZA EL PIE CON LOS MONTOS TOTALES CONTANDO LAS LINEAS EN EL DETALLE

        Dim itemexe, itemgra, totaliva, iva, totalgral, descuento, cantidad, ivalin As Decimal
        Dim producto As String
        Dim k As Integer
        Dim ivaincluido As Integer

        ivaincluido = 1

        totalgral = 0
        iva = 0
        totaliva = 0
        descuento = 0
        cantidad = 0
        ' descuentogra and descuentoexe are form fields rather than locals, so they are reset here
        ' before the loop adds to them again.
        descuentogra = 0
        descuentoexe = 0

        For k = 1 To detVentas.Rows.Count
            ivalin = detVentas.Rows(k - 1).Item("Exenta")
            totalgral = totalgral + ivalin
            ivalin = detVentas.Rows(k - 1).Item("Gravada")
            itemexe = itemexe + ivalin
            ivalin = detVentas.Rows(k - 1).Item("Iva")
            totaliva = totaliva + ivalin

            ' Rows with an IVA amount above zero add their discount to the taxed-discount field;
            ' all others, including rows with zero IVA, add to the exempt-discount field.
            If detVentas.Rows(k - 1).Item("Iva") > 0 Then
                descuentogra += detVentas.Rows(k - 1).Item("Descuento")
            Else
                descuentoexe = CDec(descuentoexe + detVentas.Rows(k - 1).Item("Descuento"))
            End If
            ivalin = detVentas.Rows(k - 1).Item("Descuento")
            descuento = descuento + ivalin
            ivalin = detVentas.Rows(k - 1).Item("cantidad")
            cantidad = cantidad + ivalin
            ivalin = 0
        Next

        ' With CALCDESC = 1 the footer discount comes from the percentage typed in TxtMoneda17
        ' instead of the row discounts; for example, Exenta 100 plus Gravada 200 at 5 gives a
        ' discount of 15.
        If CALCDESC = 1 Then
            descuento = ((totalgral + itemexe) * CDec(TxtMoneda17.Text)) / 100
            descuento = Math.Round(descuento, canDecimales)
            ' The rows are rewritten only while the sale can still be saved, so a voucher opened
            ' just for viewing keeps its stored discounts and net prices.
            If cmdGrabar.Enabled = True Then
                For k = 0 To detVentas.Rows.Count - 1
                    ' Each row gets the same percentage applied to its own Exenta + Gravada,
                    ' rounded to canDecimales.
                    detVentas.Rows(k).Item("Descuento") = Math.Round(((CDec(detVentas.Rows(k).Item("Exenta")) + CDec(detVentas.Rows(k).Item("Gravada"))) * CDec(TxtMoneda17.Text)) / 100, canDecimales)
                    Dim vbruto As Decimal = 0
                    If detVentas.Rows(k).Item("PorIva") = "0" Then
                        vbruto = CDec(detVentas.Rows(k).Item("PrecioVentaBruto")) - CDec(Math.Round((CDec(detVentas.Rows(k).Item("PrecioVentaBruto")) * CDec(TxtMoneda17.Text)) / 100, canDecimales))
                    Else
                        vbruto = CDec(detVentas.Rows(k).Item("PrecioVentaBruto")) - CDec(Math.Round((CDec(detVentas.Rows(k).Item("PrecioVentaBruto")) * CDec(TxtMoneda17.Text)) / 100, canDecimales))
                        If ivaincluido = 1 Then
                            ' Takes the tax out of a price that includes it; for example, bruto
                            ' 110 at 10% discount gives 99, and at 10% IVA 99 / 1.1 = 90.
                            vbruto = vbruto / (1 + CDec(detVentas.Rows(k).Item("PorIva")) / 100)
                            vbruto = Math.Round(vbruto, canDecimales)
                        End If
                    End If
                    detVentas.Rows(k).Item("PrecioVentaNeto") = vbruto
                Next
            End If

        End If


        TxtMoneda10.Text = descuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        ' The sum of both columns is shown first as the gross subtotal; itemgra is reused
        ' afterwards for the taxable base.
        itemgra = totalgral + itemexe
        TxtMoneda9.Text = itemgra
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda7.Text = totalgral
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.Text = itemexe
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda26.Text = cantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        'si el iva va incluido en el precio, la formula debe cambiar a (precio*(porcentaje/(100+porcentaje))
        totaliva = Math.Round(totaliva, canDecimales)
        If ivaincluido = 0 Then
            totaliva = Math.Round(totaliva, canDecimales)
            TxtMoneda11.Text = totaliva
            iva = totaliva
        Else
            TxtMoneda11.Text = 0
            iva = totaliva
        End If
        TxtMoneda11.Text = iva
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        ' The Tag keeps the IVA as text with a dot as decimal mark. If the culture writes a comma
        ' as decimal separator, 1234,5 becomes 1234.5.
        producto = iva
        producto = producto.Replace(".", "")
        producto = producto.Replace(",", ".")
        TxtMoneda11.Tag = producto

        If ivaincluido = 1 Then
            ' The taxable base is the Gravada sum minus the IVA it contains; for example, 110 - 10
            ' = 100.
            itemgra = itemexe - totaliva
        Else
            itemgra = itemexe
        End If
        itemgra = Math.Round(itemgra, canDecimales)
        producto = itemgra
        producto = producto.Replace(".", "")
        producto = producto.Replace(",", ".")
        TxtMoneda8.Tag = producto

        ' Grand total = Exenta sum + Gravada sum - discount, for example 100 + 200 - 15 = 285. The
        ' change due is then recomputed from it.
        totalgral = totalgral + itemexe - descuento
        TxtMoneda12.Text = totalgral
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        CalcularVuelto()

    End Sub
    ''' <summary>
    ''' Runs when the barcode box loses focus. It looks up the product, loads its data, chooses a
    ''' price and fills the line amounts; an empty box means the user has finished entering lines.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim Cp As Long
        Dim estafactor As Boolean
        Dim iva As Decimal
        Dim seguirValidando As Boolean
        Dim CodigoLineaProducto As Long
        Dim tp As DataTable
        Dim di, dd As Decimal
        If Not TextBox9.Text = "" Then
            ' Only active products of the current company are matched; a result of 0 means no
            ' product was found.
            Cp = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1") 'apunta al codigo del producto con ese codigo de barra
            ' A non-empty TextBox39 marks the line as a fraction line, which changes how the price
            ' is chosen and skips the amount calculation below.
            estafactor = Not TextBox39.Text.Equals("")
            If Not Cp = 0 Then
                ' A new line (EstadoDetalle = 0) gets a default quantity of 1, or CantidadAux1
                ' when that holds a value greater than 1.
                If EstadoDetalle = 0 Then
                    If CantidadAux1 = 0 Or CantidadAux1 = 1 Then
                        TxtMoneda3.Text = 1
                    Else
                        TxtMoneda3.Text = CantidadAux1
                    End If
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If
                tp = New DataTable

                TextBox9.Tag = Cp

                tp.Rows.Clear()
                tp = sentVentas.Productos_Datos(TextBox9.Tag, EmpCodigo, TextBox17.Tag, TextBox11.Text, TextBox6.Tag, Fecha1.Text)
                Me.LimpiarDatabindsMoneda()
                Me.LimpiarDatabinds()

                ' Adding the bindings copies the first row of tp into the controls. The bindings
                ' are removed again right after, so the controls keep the values without staying
                ' tied to tp.
                TextBox10.DataBindings.Add(New Binding("Text", tp, "DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", tp, "CODMONEDA"))
                ' These two calls come after the currency code has been bound into TextBox10.Tag.
                DecimalCotizacionProducto()

                CotizacionMonedaProducto()

                TxtMoneda18.DataBindings.Add(New Binding("Text", tp, "ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", tp, "PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", tp, "COHEFICIENTEIVA"))
                TxtMoneda21.DataBindings.Add(New Binding("Text", tp, "PORCENTAJEDESCUENTO"))
                CodigoLinea.DataBindings.Add(New Binding("Text", tp, "CODLINEA"))
                TxtMoneda31.DataBindings.Add(New Binding("Text", tp, "COSTOPP"))

                LimpiarDatabindsMoneda()
                LimpiarDatabinds()

                'verificando si el producto tiene descuento
                dd = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(D.PORCENTAJEDESCUENTO,0", "DESCUENTOPRODUCTO D, DESCUENTOCLIENTEPRODUCTO DC WHERE DC.CODDESCUENTO = D.CODDESCUENTO AND DC.CODCLIENTE = " & TextBox2.Tag & " AND DC.CODPRODUCTO = " & TextBox9.Tag & " AND DC.CODEMPRESA = " & EmpCodigo & "--- ", "", "", EmpCodigo)
                ' With CALCDESC = 1 the line discount is the global percentage from TxtMoneda17;
                ' otherwise it is the client-specific discount for this product.
                If CALCDESC = 1 Then
                    TxtMoneda33.Text = TxtMoneda17.Text
                Else
                    TxtMoneda33.Text = dd
                End If
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                TxtMoneda33.TextoSQL(TxtMoneda33.Text)
                ' Checks the salesperson again; this refreshes TextBox35, which the next step uses
                ' as the branch for pricing.
                TextBox7_Validated(Nothing, Nothing)

                CodigoLineaProducto = 0
                ' Prices are looked up for the salesperson's product branch when one is set,
                ' otherwise for the form's branch.
                If TextBox35.Text.Trim.Length > 0 Then
                    CodigoLineaProducto = TextBox35.Tag
                Else
                    CodigoLineaProducto = TextBox17.Tag
                End If

                If estafactor = False Then
                    TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, CodigoLineaProducto, TextBox14.Tag)
                    ' When the price cannot be edited (MODIFICAPRECIO = 0) and no price was found
                    ' for the branch, it tries again with branch 0 and warns the user if that also
                    ' gives nothing.
                    If MODIFICAPRECIO = 0 And TxtMoneda4.Text = 0 And RetornarPrioridad = 0 Then
                        TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag)
                        If TxtMoneda4.Text = 0 Then
                            Mensajes("Atención...El Producto no tiene un Precio Cargado...")
                        End If
                    End If
                Else
                    ' On a fraction line, the labour product MANOOBRA takes the amount in
                    ' ImporteManoOBra instead of a list price.
                    If MANOOBRA <> TextBox9.Tag Then
                        TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, CodigoLineaProducto, TextBox14.Tag)
                        If MODIFICAPRECIO = 0 And TxtMoneda4.Text = 0 And RetornarPrioridad = 0 Then
                            TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag)
                            If TxtMoneda4.Text = 0 Then
                                Mensajes("Atención...El Producto no tiene un Precio Cargado...")
                            End If
                        End If
                    Else
                        TxtMoneda4.Text = ImporteManoOBra
                    End If
                End If

                PrecioSinIva = TxtMoneda4.Text
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                precioventalista = CDec(TxtMoneda4.Text)

                If CALCIVA = 0 Then
                    iva = CDec(TxtMoneda19.Text)
                Else
                    iva = CDec(TxtMoneda22.Text)
                End If

                If iva = 0 Then
                    iva = 1
                End If
                If Not ClienteExento = 1 Then
                    TxtMoneda4.Text = precioventalista
                Else
                    ' For a tax-exempt client the list price is divided by the IVA coefficient,
                    ' with 0 replaced by 1 so the division cannot fail; for example, 110 / 1.1 =
                    ' 100.
                    If CDec(TxtMoneda20.Text) = 0 Then
                        TxtMoneda20.Text = 1
                    End If
                    TxtMoneda4.Text = precioventalista / CDec(TxtMoneda20.Text)
                End If
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                precioventalista = CDec(TxtMoneda4.Text)

                If Not estafactor = True Then
                    ' The line amounts are filled only in edit mode and only when a quantity is
                    ' present.
                    seguirValidando = cmdGrabar.Enabled And Not TxtMoneda3.Text = ""
                    If seguirValidando = True Then
                        di = CDec(TxtMoneda3.Text)
                        dd = CDec(TxtMoneda4.Text)
                        If MODIFICAPRECIO = 2 Then
                            If dd < precioventalista Then
                                Mensajes("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.TextoSQL(precioventalista)
                                TxtMoneda4.Focus()
                            End If
                        End If
                        ' Exempt clients and products with 0% IVA put the amount in the exempt box
                        ' TxtMoneda5; all others put it in the taxed box TxtMoneda6, and the other
                        ' box is set to 0.
                        If Not ClienteExento = 1 Then
                            If CDec(TxtMoneda19.Text) = 0 Then
                                TxtMoneda5.TextoSQL(di * dd)
                                TxtMoneda6.Text = 0
                            Else
                                TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL(di * dd)
                            End If
                        Else
                            TxtMoneda5.TextoSQL(di * dd)
                            TxtMoneda6.Text = 0
                        End If
                    End If
                End If

                ' The express-load product opens Panel11. If TextBox38 is empty it is filled with
                ' its default prefix, and the caret is placed after the existing text.
                If TextBox9.Tag = CARGAEXPRES Then
                    Panel2.Enabled = True
                    Panel11.Visible = True
                    If TextBox38.Text.Trim.Length = 0 Then
                        TextBox38.Text = "098"
                    End If
                    TextBox38.Focus()
                    TextBox38.SelectionStart = TextBox38.Text.Trim.Length
                End If
            Else
                Call limpiarDetalle()
                Mensajes("El codigo de producto no existe...")
                TextBox9.Focus()
            End If
        Else
            ' An empty barcode ends line entry. Focus goes to payment when the sale is cash with
            ' no payment rows yet, otherwise to save, or to TextBox34 when the panel is shown.
            Call limpiarDetalle()
            If cmdCobro.Enabled = True And Val(TextBox13.Text) = 0 And dtFormaCobro.Rows.Count = 0 Then
                If Not MostrarPanel Then
                    cmdCobro.Focus()
                Else
                    TextBox34.Focus()
                End If
            Else
                If Not MostrarPanel Then
                    cmdGrabar.Focus()
                Else
                    TextBox34.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the line amount after the price is edited, only while the save button shows one
    ''' of its save captions.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        'Validado de cantidad multiplique por cantidad
        Dim cantidad, precio As Decimal
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                cantidad = CDec(TxtMoneda3.Text)
                precio = CDec(TxtMoneda4.Text)

                If MODIFICAPRECIO = 2 Then
                    ' In mode 2 a price below the suggested list price is put back to the list
                    ' price, and the amount is computed with the restored value.
                    If precio < precioventalista Then
                        Mensajes("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        precio = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If

                If Not ClienteExento = 1 Then
                    If CDec(TxtMoneda19.Text) = 0 Then
                        ' Amount = quantity × price rounded to canDecimales; for example, 3 × 12.5
                        ' = 37.5, placed in the exempt or the taxed box by the same rule as on
                        ' barcode entry.
                        TxtMoneda5.TextoSQL(Math.Round(cantidad * precio, canDecimales))
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round(cantidad * precio, canDecimales))
                    End If
                Else
                    TxtMoneda5.TextoSQL(Math.Round(cantidad * precio, canDecimales))
                    TxtMoneda6.Text = 0
                End If
            End If
        End If
    End Sub
    Private Sub txtmoneda10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyCode As Short = Asc(e.KeyChar)
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtMoneda11.Focus()
        End If
        ' A key char of 0 is swallowed so it never reaches the box.
        If KeyCode = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Clears the whole installment form and puts focus on the installment count.
    ''' </summary>
    Private Sub LimpiaFormaPago()
        NumericUpDown1.Value = 0
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = "" 'cuota
        TextBox22.Text = ""
        TextBox25.Text = ""
        NumericUpDown1.Focus()
    End Sub
    ''' <summary>
    ''' Clears only the fields for entering one installment row.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub
    ''' <summary>
    ''' Uses the text of textfocus2 as a step marker. After "linea" runs, the text is changed to
    ''' "agregarcuotas()", so the second If also matches in the same call and agregarcuotas runs
    ''' right after agregarNuevaCuota.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Builds the schema of detCobranza; it must run before MakeDataSetCobranza uses the table.
    ''' Importe and Vencimiento are held as text, and the function always returns Nothing.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim Cuota, ImporteFPago, VencFPago As DataColumn
        Dim Lin As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Cuota = New DataColumn("Cuota", GetType(System.Int64))
        ImporteFPago = New DataColumn("Importe", GetType(System.String))
        VencFPago = New DataColumn("Vencimiento", GetType(System.String))

        detCobranza.Columns.Add(Lin)
        detCobranza.Columns.Add(Cuota)
        detCobranza.Columns.Add(ImporteFPago)
        detCobranza.Columns.Add(VencFPago)

        Return Nothing
    End Function
    Private Function MakeDataSetCobranza()
        ' The table is added to myDataSet2 only once, so later calls do not try to add it twice.
        If myDataSet2.Tables.Contains("detCobranza") = False Then
            myDataSet2.Tables.Add(detCobranza)
        End If

        ' EstadoDetalle2 = 2 edits the existing row at 1-based position Linea_2 and then clears
        ' both markers so the next call adds a row.
        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim fila As Integer
            Dim newRows As DataRow
            ' New rows are numbered count + 1; with 2 rows the new one gets Lin 3 and sits at
            ' index 2.
            fila = detCobranza.Rows.Count + 1
            newRows = detCobranza.NewRow()
            newRows("Lin") = fila
            detCobranza.Rows.Add(newRows)
            detCobranza.Rows(fila - 1).Item("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(fila - 1).Item("Importe") = TxtMoneda13.Text
            detCobranza.Rows(fila - 1).Item("Vencimiento") = TextBox25.Text
        End If
        Return Nothing
    End Function

End Class
