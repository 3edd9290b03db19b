Partial Public Class DevolucionCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the barcode in TextBox9 and fills the line's product, price and tax fields. If a
    ''' purchase is selected in TextBox7 and the product appears on it, values come from that
    ''' purchase and are limited to what is still unreturned. Otherwise product master defaults are
    ''' used and duplicates in the return detail are checked.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim a, i As Integer
        a = 0
        If TextBox9.Text <> "" Then
            ' CodigoLinea is looked up without the active-product condition, while the product
            ' code and the stock flag below only match active products.
            CodigoLinea.Text = funcion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo)
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            a = funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            ' Products flagged 1 in MANEJAVENC unlock the expiry date and lot boxes, which
            ' Fecha3_Validated then requires. Any other value locks both.
            If funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) = 1 Then
                Fecha3.ReadOnly = False
                TextBox45.ReadOnly = False
            Else
                Fecha3.ReadOnly = True
                TextBox45.ReadOnly = True
            End If
            If TextBox7.Text <> "" Then
                ' Narrows the code to the lines of the chosen purchase. A nonzero result means the
                ' product was bought on that document.
                TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "COMPRASDETALLE", "CODCOMPRA = " & TextBox7.Tag & " AND CODPRODUCTO = " & TextBox9.Tag & "---", TextBox9.Tag, EmpCodigo)
                If Val(TextBox9.Tag) <> 0 Then
                    ' The price is locked because it is taken from the purchase line.
                    TxtMoneda4.ReadOnly = True
                    dtDatos.Rows.Clear()
                    dtDatos = sentDevolucion.ProductoDatos(TextBox9.Tag)
                    TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                    TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                    TxtMoneda14.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))
                    TxtMoneda21.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEDESCUENTO"))
                    TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEIVA"))
                    TxtMoneda20.Text = CDec(dtDatos.Rows(0).Item("COHEFICIENTE"))
                    CodigoLinea.Text = dtDatos.Rows(0).Item("CODLINEA")
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                    ' Finds the product's row in the loaded purchase detail; the GoTo leaves the
                    ' loop after the first match. The remaining quantity is bought minus already
                    ' returned: for 10 bought, 4 returned and a gross cost of 2.5, the quantity
                    ' becomes 6 and the amount 15, rounded to canDecimales.
                    For i = 0 To dtCompra.Rows.Count - 1
                        If Val(TextBox9.Tag) = dtCompra.Rows(i).Item("CODPRODUCTO") Then
                            canCompra = dtCompra.Rows(i).Item("CANTIDADCOMPRA")
                            cantidadDevuelta = sentDevolucion.cantidad_devuelta(TextBox7.Tag, TextBox9.Tag)
                            prebruCompra = dtCompra.Rows(i).Item("COSTOBRUTO")
                            prenetCompra = dtCompra.Rows(i).Item("COSTOUNITARIO")
                            cosCompra = dtCompra.Rows(i).Item("COSTOUNITARIO")
                            ivaCompra = dtCompra.Rows(i).Item("IVA")
                            descCompra = 0
                            costopromedio = dtCompra.Rows(i).Item("COSTOPROMEDIO")
                            If (canCompra - cantidadDevuelta) > 0 Then
                                TxtMoneda3.TextoSQL(canCompra - cantidadDevuelta)
                                TxtMoneda4.TextoSQL(prebruCompra)
                                ' With IVA 0 the amount goes to TxtMoneda5 and TxtMoneda6 is set
                                ' to 0; with any other IVA the two swap.
                                If ivaCompra = 0 Then
                                    TxtMoneda5.TextoSQL(Math.Round((canCompra - cantidadDevuelta) * prebruCompra, canDecimales))
                                    TxtMoneda6.Text = 0
                                Else
                                    TxtMoneda5.Text = 0
                                    TxtMoneda6.TextoSQL(Math.Round((canCompra - cantidadDevuelta) * prebruCompra, canDecimales))
                                End If
                                TxtMoneda17.TextoSQL(descCompra)
                                TxtMoneda18.TextoSQL(cosCompra)
                                TxtMoneda19.TextoSQL(ivaCompra)
                                TxtMoneda21.TextoSQL(descCompra)
                                TxtMoneda14.TextoSQL(costopromedio)
                            Else
                                ' Nothing is left to return, so the line is cleared and entry
                                ' starts over.
                                Mensaje("Este producto ya fue completamente devuelto")
                                LimpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                            GoTo M
                        End If
                    Next
M:
                Else
                    'se le pone un adicional de verificacion para 
                    'comprobar l existeiudad del producto antes de asignarle un cdigo...
                    If a = 0 And funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1") <> 0 Then
                        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
                        ' The price becomes editable because no purchase line supplies it, and all
                        ' purchase-derived figures are reset to 0.
                        TxtMoneda4.ReadOnly = False
                        canCompra = 0
                        cantidadDevuelta = 0
                        prebruCompra = 0
                        prenetCompra = 0
                        cosCompra = 0
                        ivaCompra = 0
                        descCompra = 0
                        costopromedio = 0
                        ' Rejects a barcode already in the return detail. In edit mode
                        ' (estadoDetalle 2) the line being edited (linea, 1-based) is skipped, so
                        ' it can keep its own code. In new mode every line is checked.
                        For i = 1 To detDevolucion.Rows.Count
                            If estadoDetalle = 2 And i <> linea Then
                                If detDevolucion.Rows(i - 1).Item("Codigo") = TextBox9.Text Then
                                    Mensaje("Ya existe este codigo en el detalle...!")
                                    TextBox9.Focus()
                                    Exit Sub
                                End If
                            ElseIf estadoDetalle = 0 Then
                                If detDevolucion.Rows(i - 1).Item("Codigo") = TextBox9.Text Then
                                    Mensaje("Ya existe este codigo en el detalle...!")
                                    TextBox9.Focus()
                                    Exit Sub
                                End If
                            End If
                        Next
                        dtDatos.Rows.Clear()
                        dtDatos = sentDevolucion.ProductoDatos(TextBox9.Tag)
                        TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                        TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                        DecimalCotizacionProducto()
                        CotizacionMonedaProducto()
                        ' Defaults come from the product master: the last cost serves as both the
                        ' editable price and the cost.
                        TxtMoneda4.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                        TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                        TxtMoneda14.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))
                        TxtMoneda21.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEDESCUENTO"))
                        TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEIVA"))
                        TxtMoneda20.Text = CDec(dtDatos.Rows(0).Item("COHEFICIENTE"))
                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                        TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                        TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                        If cmdGrabar.Enabled And TxtMoneda3.Text <> "" Then
                            ' These local variables shadow the form-level purchase values, which
                            ' stay at 0 here. The amount is recomputed from the quantity and price
                            ' on screen only while saving is enabled and a quantity has been
                            ' entered.
                            Dim canCompra, cosCompra As Decimal
                            canCompra = CDec(TxtMoneda3.Text)
                            cosCompra = CDec(TxtMoneda4.Text)
                            If CDbl(TxtMoneda19.Text) = 0 Then
                                TxtMoneda5.TextoSQL(Math.Round(canCompra * cosCompra, canDecimales))
                                TxtMoneda6.Text = 0
                            Else
                                TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL(Math.Round(canCompra * cosCompra, canDecimales))
                            End If
                        End If
                    Else
                        Mensaje("El codigo de producto no existe")
                        LimpiarDetalle()
                        TextBox9.Focus()
                    End If
                End If
            Else
                ' With no purchase selected, the previous purchase detail and figures are
                ' discarded and the line is built from the master defaults. A zero product code is
                ' treated as not found.
                dtCompra.Rows.Clear()
                canCompra = 0
                cantidadDevuelta = 0
                prebruCompra = 0
                prenetCompra = 0
                cosCompra = 0
                ivaCompra = 0
                descCompra = 0
                costopromedio = 0
                If Val(TextBox9.Tag) <> 0 Then
                    For i = 1 To detDevolucion.Rows.Count
                        If estadoDetalle = 2 And i <> linea Then
                            If detDevolucion.Rows(i - 1).Item("Codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!")
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        ElseIf estadoDetalle = 0 Then
                            If detDevolucion.Rows(i - 1).Item("Codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!")
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    Next
                    dtDatos.Rows.Clear()
                    dtDatos = sentDevolucion.ProductoDatos(TextBox9.Tag)
                    TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                    TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    TxtMoneda4.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                    TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                    TxtMoneda14.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))
                    TxtMoneda21.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEDESCUENTO"))
                    TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEIVA"))
                    TxtMoneda20.Text = CDec(dtDatos.Rows(0).Item("COHEFICIENTE"))
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                    If cmdGrabar.Enabled And TxtMoneda3.Text <> "" Then
                        Dim canCompra, cosCompra As Decimal
                        canCompra = CDec(TxtMoneda3.Text)
                        cosCompra = CDec(TxtMoneda4.Text)
                        If CDbl(TxtMoneda19.Text) = 0 Then
                            TxtMoneda5.TextoSQL(Math.Round(canCompra * cosCompra, canDecimales))
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(Math.Round(canCompra * cosCompra, canDecimales))
                        End If
                    End If
                Else
                    Mensaje("El codigo de producto no existe")
                    LimpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Checks the branch code and fills its description label; the validation enables or disables
    ''' cmdGrabar as its dependent control.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox11, Label30, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo)
    End Sub
    ''' <summary>
    ''' Loads the detail of the purchase in TextBox7.Tag into dtCompra, which TextBox9_Validated
    ''' later searches. It sets the document currency from that purchase and can copy the whole
    ''' detail at once.
    ''' </summary>
    Sub CargarDetalleCompra()
        Try
            dtCompra = sentCompras.DsRecorrerDetalle(Val(TextBox7.Tag), 0)
            If dtCompra.Rows.Count > 0 Then
                ' The currency is read from the purchase header. TextBox6.Tag must be set before
                ' DecimalMoneda and MonedaCotizacion run, since both follow the currency.
                TextBox6.Tag = funcion.Validar_Tabla("CODMONEDA", "COMPRAS", "CODCOMPRA", dtCompra.Rows(0).Item("CODCOMPRA"), EmpCodigo)
                TextBox6.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)
                DecimalMoneda()
                MonedaCotizacion()
                If MsgBox("¿Desea agregar todo el detalle de la Factura?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Devolución") = MsgBoxResult.Yes Then
                    CargarDetalle(1)
                End If
            Else
                ' With no detail rows, the currency is still resolved, this time from the purchase
                ' key itself.
                TextBox6.Tag = funcion.Validar_Tabla("CODMONEDA", "COMPRAS", "CODCOMPRA", Val(TextBox7.Tag), EmpCodigo)
                TextBox6.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)
                DecimalMoneda()
                MonedaCotizacion()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Moves focus out of the grid when it scrolls: to the product code while editing, or to the
    ''' New button otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Only while saving is enabled, takes the line number from column 0 of the clicked row and
    ''' loads that line. A click off the rows throws, and the empty Catch ignores it.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled Then
            Try
                Dim DataG As DataGrid = sender
                Dim hti As DataGrid.HitTestInfo
                hti = DataG.HitTest(e.X, e.Y)
                linea = dgDetalle(hti.Row, 0)
                dgDetalle.Select(hti.Row)
                CargarLinea()
            Catch
            Finally
            End Try
        Else
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Volcar1 and Volcar2 form a pair that swaps on hover, and Borrar1 and Borrar2 work the same
    ''' way.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub
    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub
    ''' <summary>
    ''' Shows the text in an auto-hiding popup. The literal "0" shows nothing.
    ''' </summary>
    Private Sub Mensaje(ByVal mensaje_desplegar As String)
        'ESTE PROCEDIMIENTO PERMITE AYUDAR A LA PERSONA QUE UTILIZA LA APLICACION...! :)
        If mensaje_desplegar <> "0" Then
            With WinPopup1
                .WinPopupTitulo = "ElriVo"
                .WinPopupMensaje = mensaje_desplegar
                .WinPopupAutoHide = True
                .WinPopupGosthSpeed = 25
                .WinPopupAutoShow = True
                .WinPopupGosth = True
            End With
        End If
    End Sub
End Class
