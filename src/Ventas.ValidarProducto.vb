Imports BD.Datos
Imports System.Data.SqlClient
Imports System.Data
Imports Stock.Funcion
Imports Utilidades

Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after the product code box passes validation. A non-empty code is looked up as an
    ''' active barcode of the current company. On a match, the product's data goes into the detail
    ''' fields, and the method sets the default quantity and discount, expiry handling, whether the
    ''' price can be edited, the suggested price with VAT or exemption applied, and the line amount.
    ''' An unknown code clears the detail and refocuses the box. An empty code clears the detail and
    ''' moves focus to the next step of the sale.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        If TextBox9.Text <> "" Then
            ' The company filter string also carries the extra condition, so only products with
            ' PRODUCTOACTIVO = 1 match. A result of 0 is treated as "not found" below.
            Dim codigoProducto As Long = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo & " AND PRODUCTOACTIVO = 1")
            Dim kit As New Boolean
            ' Any text in TextBox39 marks the line as a kit. Kit lines take the labor-price branch
            ' of the pricing below and skip the amount calculation at the end.
            kit = Not TextBox39.Text.Equals("")
            If codigoProducto <> 0 Then
                ' The 40-line limit applies only to documents of type RANGOCOMPROBANTE while a new
                ' line is being added (EstadoDetalle = 0). The check is for exactly 40 rows, so
                ' the 41st line is refused.
                If TextBox3.Tag = RANGOCOMPROBANTE And EstadoDetalle = 0 Then
                    If detVentas.Rows.Count = 40 Then
                        Mensaje("Ha llegado al limite de lineas de detalle para este tipo de comprobante")
                        Exit Sub
                    End If
                End If
                If EstadoDetalle = 0 Then
                    ' Default quantity for a new line: CantidadAux1 of 0 or 1 gives 1, and any
                    ' other value is carried over, e.g. 3 stays 3. When an existing line is being
                    ' edited, the quantity is left as it was.
                    If CantidadAux1 = 0 Or CantidadAux1 = 1 Then
                        TxtMoneda3.Text = 1
                    Else
                        TxtMoneda3.Text = CantidadAux1

                    End If
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If

                Dim dtProd As New DataTable
                ' The product code is kept in the Tag, where the rest of this method and
                ' TxtMoneda3_Validated read it.
                TextBox9.Tag = codigoProducto
                dtProd.Rows.Clear()

                ' dtProd is filled for this product, company, branch (TextBox17.Tag), TextBox11
                ' text, TextBox6.Tag and the document date.
                dtProd = sentVentas.Productos_Datos(TextBox9.Tag, EmpCodigo, TextBox17.Tag, TextBox11.Text, TextBox6.Tag, Fecha1.Text)

                ' Bindings are cleared before being added because Windows Forms refuses a second
                ' binding to the same control property. Binding copies the first row's values into
                ' the controls; clearing the bindings again afterwards leaves those values as
                ' plain text, no longer tied to dtProd.
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                TextBox10.DataBindings.Add(New Binding("Text", dtProd, "DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", dtProd, "CODMONEDA"))
                ' These two run right after the currency code has been placed in TextBox10.Tag and
                ' before the cost fields are bound.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda18.DataBindings.Add(New Binding("Text", dtProd, "ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", dtProd, "PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", dtProd, "COHEFICIENTEIVA"))
                TxtMoneda21.DataBindings.Add(New Binding("Text", dtProd, "PORCENTAJEDESCUENTO"))
                CodigoLinea.DataBindings.Add(New Binding("Text", dtProd, "CODLINEA"))
                TxtMoneda31.DataBindings.Add(New Binding("Text", dtProd, "COSTOPP"))
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                ' desc1 receives the discount percentage assigned to this client (TextBox2.Tag)
                ' for this product in the company, through the DESCUENTOCLIENTEPRODUCTO to
                ' DESCUENTOPRODUCTO join, with ISNULL giving 0 when the percentage is null.
                Dim desc1 As Decimal

                'cliente sin lista
                desc1 = Funcion.Descripcion_Tabla("'') AS NADA, ISNULL(D.PORCENTAJEDESCUENTO, 0", _
                  "DESCUENTOPRODUCTO D, DESCUENTOCLIENTEPRODUCTO DC WHERE DC.CODDESCUENTO = D.CODDESCUENTO AND DC.CODCLIENTE = " & TextBox2.Tag & " AND DC.CODPRODUCTO = " & TextBox9.Tag & " AND DC.CODEMPRESA = " & EmpCodigo & "--- ", "", "", EmpCodigo)

                ' With CALCDESC = 1 the line discount is copied from TxtMoneda17; otherwise the
                ' client-product discount found above is used.
                If CALCDESC = 1 Then
                    TxtMoneda33.Text = TxtMoneda17.Text
                Else
                    TxtMoneda33.Text = desc1
                End If

                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                TxtMoneda33.TextoSQL(TxtMoneda33.Text)

                ' Re-running the salesperson validation refreshes TextBox35, which must hold the
                ' salesperson's stock branch before sucursalCarga is chosen below.
                TextBox7_Validated(Nothing, Nothing)

                'Obtenemos la sucursal a cargo
                Dim sucursalCarga As Long = 0
                ' Stock, expiry dates and telephony prices use the salesperson's product branch
                ' when one is set, otherwise the current branch.
                If TextBox35.Text.Trim.Length > 0 Then
                    sucursalCarga = TextBox35.Tag
                Else
                    sucursalCarga = TextBox17.Tag
                End If

                ' For products that track expiry, manejavenc = 1 makes TxtMoneda3_Validated check
                ' stock per expiry date. Fecha3 is opened and filled with the expiry date (style
                ' 103, dd/mm/yyyy) from the first row with positive quantity in that branch.
                If Funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) = 1 Then
                    manejavenc = 1
                    Fecha3.ReadOnly = False
                    Fecha3.Text = funcion.ExecuteScalar("SELECT ISNULL(CONVERT(VARCHAR(10),FECHAVCTO,103),'') AS FECHAVCTO FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & sucursalCarga & " AND CANTIDAD > 0")
                    CargarLote()
                Else
                    manejavenc = 0
                    Fecha3.ReadOnly = True
                End If

                ' Products that do not update stock keep the price editable. For the rest,
                ' MODIFICAPRECIO = 0 locks it and any other value unlocks it.
                If Funcion.Validar_Tabla("actualizarstock", "productos", " codproducto", TextBox9.Tag, EmpCodigo) = 0 Then
                    TxtMoneda4.ReadOnly = False
                Else
                    If MODIFICAPRECIO = 0 Then
                        TxtMoneda4.ReadOnly = True

                    Else
                        TxtMoneda4.ReadOnly = False
                    End If
                End If


                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Dim LINEADENEGOS As String = Funcion.Validar_Tabla("CODLINEANEGOCIO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
                If Not kit Then
                    If LINEADENEGOS = 1 Then
                        TxtMoneda4.Text = SugerirPrecioTelefonia(TextBox9.Tag, sucursalCarga, TextBox14.Tag)
                    Else
                        TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox36.Tag)
                    End If

                    'precio cero
                    If MODIFICAPRECIO = 0 And CDbl(TxtMoneda4.Text) = 0 Then
                        If Funcion.Validar_Tabla("CODLINEANEGOCIO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) = 1 Then
                            TxtMoneda4.Text = SugerirPrecioTelefonia(TextBox9.Tag, sucursalCarga, TextBox14.Tag)
                        Else
                            TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox36.Tag)
                        End If
                        'PRECIO SIN STOCK
                        If CDbl(TxtMoneda4.Text) = 0 Then
                            Mensajes("Atención...El Producto no tiene un Precio Cargado...")
                        End If
                    End If
                Else
                    ' On kit lines, the product equal to MANOOBRA takes the fixed ImporteManoOBra.
                    ' Any other component is priced as above, but a zero price is retried with
                    ' branch 0 before the warning.
                    If MANOOBRA <> TextBox9.Tag Then 'sin mano de obra
                        If Funcion.Validar_Tabla("CODLINEANEGOCIO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) = 1 Then
                            TxtMoneda4.Text = SugerirPrecioTelefonia(TextBox9.Tag, sucursalCarga, TextBox14.Tag)
                        Else
                            TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox36.Tag)
                        End If

                        'precio cero
                        If MODIFICAPRECIO = 0 And CDbl(TxtMoneda4.Text) = 0 Then

                            TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, 0, TextBox36.Tag)

                            'PRECIO SIN STOCK
                            If CDbl(TxtMoneda4.Text) = 0 Then
                                Mensajes("Atención...El Producto no tiene un Precio Cargado...")
                            End If
                        End If
                    Else
                        TxtMoneda4.Text = ImporteManoOBra

                    End If

                End If

                ' Both hold the suggested price before VAT; precioventalista is overwritten later
                ' with the final rounded price.
                PrecioSinIva = CDec(TxtMoneda4.Text)
                precioventalista = CDec(TxtMoneda4.Text)

                Dim ivacalculo As Decimal


                ' CALCIVA picks the VAT percentage from the product (TxtMoneda19) or from
                ' TxtMoneda22. A 0 becomes 1, and since VAT is only added when the value exceeds
                ' 1, both 0 and 1 leave the price unchanged.
                If CALCIVA = 0 Then
                    ivacalculo = TxtMoneda19.Text
                Else
                    ivacalculo = TxtMoneda22.Text
                End If


                If ivacalculo = 0 Then
                    ivacalculo = 1
                End If

                If LINEADENEGOS = 1 Then
                    If ClienteExento <> 1 Then
                        TxtMoneda4.Text = precioventalista
                    Else
                        If CDec(TxtMoneda20.Text) = 0 Then
                            TxtMoneda20.Text = 1
                        End If

                        TxtMoneda4.Text = (precioventalista / CDec(TxtMoneda20.Text))
                    End If
                Else
                    If ClienteExento <> 1 Then
                        If ivacalculo > 1 Then
                            TxtMoneda4.Text = precioventalista + (precioventalista * ivacalculo / 100)
                        Else
                            TxtMoneda4.Text = precioventalista
                        End If
                    Else
                        If CDec(TxtMoneda20.Text) = 0 Then
                            TxtMoneda20.Text = 1
                        End If

                        TxtMoneda4.Text = (precioventalista / CDec(TxtMoneda20.Text))
                    End If
                End If
                ' The result is rounded to canDecimales and stored back into precioventalista,
                ' which txtmoneda4_Validated then uses as the minimum price when MODIFICAPRECIO =
                ' 2.
                TxtMoneda4.Text = Math.Round(CDec(TxtMoneda4.Text), canDecimales)

                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                precioventalista = CDec(TxtMoneda4.Text)

                ' Amounts are computed here only for non-kit lines while saving is enabled and a
                ' quantity is present.
                If Not kit Then
                    If cmdGrabar.Enabled And TxtMoneda3.Text <> "" Then

                        Dim cantidad, precioventa As Decimal

                        cantidad = TxtMoneda3.Text
                        precioventa = TxtMoneda4.Text

                        'Verificar el precio inferior
                        If MODIFICAPRECIO = 2 Then
                            'precio de lista del producto en cliente
                            If precioventa < precioventalista Then
                                Mensajes("No puede ingresar precio menor al precio de lista sugerido")
                                Me.TxtMoneda4.TextoSQL(precioventalista)
                                TxtMoneda4.Focus()
                            End If
                        End If

                        ' The amount goes to TxtMoneda5 when the product has 0% VAT or the client
                        ' is exempt, and to TxtMoneda6 otherwise; the other field is set to 0. For
                        ' example, 2 units at 110 put 220 in TxtMoneda6.
                        If ClienteExento <> 1 Then
                            If CDbl(TxtMoneda19.Text) = 0 Then
                                TxtMoneda5.TextoSQL((cantidad * precioventa))
                                TxtMoneda6.Text = 0
                            Else
                                TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL((cantidad * precioventa))
                            End If
                        Else
                            TxtMoneda5.TextoSQL((cantidad * precioventa))
                            TxtMoneda6.Text = 0
                        End If
                    End If
                End If
            Else
                ' No active product of the company has this barcode.
                Call limpiarDetalle()
                Mensajes("El codigo de producto no existe...")
                TextBox9.Focus()

            End If

        Else
            ' An empty code ends line entry. Focus goes to the payment button when it is enabled,
            ' TextBox13 is 0 and no payment rows exist yet; otherwise it goes to the save button.
            ' When MostrarPanel is set, TextBox34 gets focus in either case.
            Call limpiarDetalle()
            If cmdCobro.Enabled And Val(TextBox13.Text) = 0 And Me.dtFormaCobro.Rows.Count = 0 Then
                If Not MostrarPanel Then
                    cmdCobro.Focus()
                Else
                    TextBox34.Focus()
                End If
            Else
                If Not MostrarPanel Then
                    Me.cmdGrabar.Focus()
                Else
                    TextBox34.Focus()
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Recomputes the line amount after the price is typed, but only while the save button shows
    ''' one of its two save captions. With MODIFICAPRECIO = 2, a price below precioventalista is
    ''' reset: with a list price of 110 and a typed 100, the field returns to 110 and the amount
    ''' uses 110. The amount is rounded to canDecimales and placed in TxtMoneda5 or TxtMoneda6 by
    ''' the same VAT and exemption rule used in TextBox9_Validated.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated

        If cmdGrabar.Enabled Then
            'validamos el precio
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                Dim cantidad, precioventa As Decimal


                cantidad = TxtMoneda3.Text
                precioventa = TxtMoneda4.Text
                'precio de lista del producto en cliente
                If MODIFICAPRECIO = 2 Then
                    If precioventa < precioventalista Then
                        Mensajes("No puede ingresar precio menor al precio de lista sugerido")
                        Me.TxtMoneda4.TextoSQL(precioventalista)
                        precioventa = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
                If ClienteExento <> 1 Then
                    If CDbl(TxtMoneda19.Text) = 0 Then
                        TxtMoneda5.TextoSQL(Math.Round((cantidad * precioventa), canDecimales))
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round((cantidad * precioventa), canDecimales))
                    End If
                Else
                    TxtMoneda5.TextoSQL(Math.Round((cantidad * precioventa), canDecimales))
                    TxtMoneda6.Text = 0
                End If

            End If


        End If
    End Sub

    ''' <summary>
    ''' Enter (character code 13, the same value as Keys.Enter) moves to TxtMoneda11; a NUL
    ''' character is swallowed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim ascChar As Short = Asc(e.KeyChar)

        If ascChar = System.Windows.Forms.Keys.Enter Then
            TxtMoneda11.Focus()
        End If
        If ascChar = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Totals are recalculated every time this field is validated.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        Call MakeTotales()
    End Sub
#Region " Metodo's para cuotas, Series,nro. Certificados "
    ''' <summary>
    ''' Resets the installment count and all payment-plan inputs, then focuses the count.
    ''' RadioButton2 calls it when it becomes unchecked.
    ''' </summary>
    Private Sub LimpiaFormaPago()
        NumericUpDown1.Value = 0
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""
        TextBox22.Text = ""
        TextBox25.Text = ""
        NumericUpDown1.Focus()
    End Sub
    ''' <summary>
    ''' Clears only the per-installment inputs (number, amount, due date), leaving the installment
    ''' count and TextBox22 as they are.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""

    End Sub
    ''' <summary>
    ''' textfocus2's text acts as a step marker. Text "linea" calls agregarNuevaCuota and switches
    ''' the marker. Because the second test reads the updated text, the same call then also runs
    ''' agregarcuotas and moves focus to the installment number.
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
    ''' Creates a new detCobranza table in which Lin and Cuota are Int64 while Importe and
    ''' Vencimiento are kept as strings. It replaces the table object held in detCobranza, so
    ''' earlier rows are not carried over.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim Column0 As New DataColumn("Lin", GetType(System.Int64))
        Dim Column1 As DataColumn
        Column1 = New DataColumn("Cuota", GetType(System.Int64))
        Dim Column2 As DataColumn
        Column2 = New DataColumn("Importe", GetType(System.String))
        Dim Column3 As DataColumn
        Column3 = New DataColumn("Vencimiento", GetType(System.String))
        detCobranza.Columns.Add(Column0)
        detCobranza.Columns.Add(Column1)
        detCobranza.Columns.Add(Column2)
        detCobranza.Columns.Add(Column3)
    End Function

    ''' <summary>
    ''' Adds the table to myDataSet2 only if no table of that name is there. In modify mode the
    ''' entered values overwrite row Linea_2 - 1 (Linea_2 is 1-based), and the state returns to
    ''' adding. Otherwise a row numbered Count + 1 is appended; e.g. with 2 rows the new Lin is 3 at
    ''' index 2. The Cuota text must convert to Int64, or the assignment throws.
    ''' </summary>
    Private Function MakeDataSetCobranza()
        If myDataSet2.Tables.Contains("detCobranza") = False Then
            myDataSet2.Tables.Add(detCobranza)
        End If
        If EstadoDetalle2 = estadoP.Modificar Then
            detCobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim Renglon As Integer
            Renglon = detCobranza.Rows.Count + 1
            Dim RMAXDETALLE As DataRow
            RMAXDETALLE = detCobranza.NewRow
            RMAXDETALLE("Lin") = Renglon
            detCobranza.Rows.Add(RMAXDETALLE)
            detCobranza.Rows(Renglon - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Renglon - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Renglon - 1)("Vencimiento") = TextBox25.Text


        End If
    End Function
    ''' <summary>
    ''' Styles the installment grid: Lin has width 0 so it is hidden, the grid is read-only and rows
    ''' alternate light gray. Existing styles are cleared first because a style with the same
    ''' mapping name cannot be added twice.
    ''' </summary>
    Private Function MakeDataStyleCobranza()
        Dim DgCuotacab As New DataGridTableStyle

        DgCuotacab.MappingName = "detCobranza"
        DgCuotacab.AlternatingBackColor = Color.LightGray
        Dim TextCol3 As DataGridTextBoxColumn
        TextCol3 = New DataGridTextBoxColumn()

        TextCol3.MappingName = "Lin" : TextCol3.HeaderText = "Lin"
        TextCol3.Width = 0
        DgCuotacab.GridColumnStyles.Add(TextCol3)

        TextCol3 = New DataGridTextBoxColumn()

        TextCol3.MappingName = "Cuota" : TextCol3.HeaderText = "Cuota"
        TextCol3.Width = 50
        DgCuotacab.GridColumnStyles.Add(TextCol3)

        TextCol3 = New DataGridTextBoxColumn()
        TextCol3.MappingName = "Importe" : TextCol3.HeaderText = "Importe"
        TextCol3.Width = 100
        DgCuotacab.GridColumnStyles.Add(TextCol3)

        TextCol3 = New DataGridTextBoxColumn()

        TextCol3.MappingName = "Vencimiento" : TextCol3.HeaderText = "Vencimiento"
        TextCol3.Width = 100
        DgCuotacab.GridColumnStyles.Add(TextCol3)

        DgCuotacab.SelectionBackColor = Color.PaleGreen

        '******************************************************
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()



        DgCuotas.TableStyles.Add(DgCuotacab)


        '******************************************************
    End Function

    ''' <summary>
    ''' Prepares entry of another installment by clearing its inputs and focusing the installment
    ''' number.
    ''' </summary>
    Private Function agregarcuotas()

        Call Limpiardetallepago()

        TxtMoneda16.Focus()


    End Function
    ''' <summary>
    ''' Loads row Linea_2 (1-based, so it must be at least 1) into the inputs. It then switches to
    ''' modify mode, so the next MakeDataSetCobranza call overwrites that row instead of adding one.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = estadoP.Modificar
    End Function

#End Region



End Class
