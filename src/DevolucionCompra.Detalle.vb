' Manages the detail lines of a purchase return: entry controls are checked, turned into a row of
' the in-memory table detDevolucion, shown in dgDetalle and finally passed with the header to
' sentDevolucion for saving. AgregarDetalle validates the entry and calls MakeDataSet, which
' computes discount, net cost and tax and either overwrites the row picked earlier by CargarLinea
' or appends a new one. The shared fields linea and estadoDetalle carry that choice: CargarLinea
' sets estadoDetalle to 2 and MakeDataSet resets both to 0 after the overwrite. MakeTable builds
' the table and its columns. Grabar validates the header and the ESN detail, inserts the return,
' removes it again if Aplicacion fails, and ends by calling Nuevo to clear the form.
Partial Public Class DevolucionCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies row linea - 1 (linea is 1-based) into the entry controls. It reads mixed-case names
    ''' such as "CodProducto" while MakeTable declares "CODPRODUCTO"; DataRow lookup by name is
    ''' case-insensitive when no two columns differ only in case, so both resolve to the same
    ''' column.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = detDevolucion.Rows(linea - 1).Item("CodProducto")
        TextBox9.Text = detDevolucion.Rows(linea - 1).Item("Codigo")
        TextBox10.Text = detDevolucion.Rows(linea - 1).Item("Descripcion")
        Fecha3.Text = detDevolucion.Rows(linea - 1).Item("FechaVcto")
        TextBox45.Text = detDevolucion.Rows(linea - 1).Item("Lote")
        Dim Cantidad As Decimal = detDevolucion.Rows(linea - 1).Item("Cantidad")
        Dim CostoBruto As Decimal = detDevolucion.Rows(linea - 1).Item("COSTOBRUTO")
        Dim Exenta As Decimal = detDevolucion.Rows(linea - 1).Item("Exenta")
        Dim Gravada As Decimal = detDevolucion.Rows(linea - 1).Item("Gravada")

        TxtMoneda3.TextoSQL(Cantidad)
        TxtMoneda4.TextoSQL(CostoBruto)
        TxtMoneda5.TextoSQL(Exenta)
        TxtMoneda6.TextoSQL(Gravada)
        CodigoLinea.Text = detDevolucion.Rows(linea - 1).Item("CodLinea")
        TextBox9.Focus()
        ' Edit mode: the next MakeDataSet overwrites this row instead of appending one.
        estadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Validates the entry controls in order and stops at the first failure with a message and
    ''' focus on that field. Only when all checks pass does it write the row, rebind the grid and
    ''' possibly open a serial-number panel for the product's line.
    ''' </summary>
    Public Sub AgregarDetalle()
        Dim aux As System.Windows.Forms.DataGridCell
        Dim nroFila As Integer
        Dim ultFilaVisible As System.Windows.Forms.DataGridCell
        If TextBox9.Text = "" Then
            Mensaje("Ingrese el Producto")
            TextBox9.Focus()
        Else
            ' Products whose MANEJAVENC value is 1, looked up by the product key in TextBox9.Tag,
            ' need an expiry date; other products may leave it blank.
            If Principal.funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo) = 1 Then
                If Fecha3.Text = "" Then
                    Mensaje("Ingrese Fecha de Vencimiento")
                    Fecha3.Focus()
                    Exit Sub
                End If
            End If
            ' Blank quantity and cost become 0 so CDec below does not fail on empty text; the
            ' checks then reject them. Quantity must be positive, while cost only has to be
            ' nonzero, so a negative cost passes.
            If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
            If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
            If CDec(TxtMoneda3.Text) <= 0 Then
                Mensaje("Ingrese la cantidad")
                txtFocus.Text = "nolimpia"
                TxtMoneda3.Focus()
            ElseIf CDec(TxtMoneda4.Text) = 0 Then
                Mensaje("Ingrese el Costo")
                txtFocus.Text = "nolimpia"
                TxtMoneda4.Focus()
            ElseIf TextBox10.Tag <> TextBox6.Tag AndAlso Val(TxtMoneda1.Text) = 0 Then
                Mensaje("Ingrese una Cotizacion")
                txtFocus.Text = "nolimpia"
                TxtMoneda1.Focus()
            ElseIf TextBox10.Tag <> TextBox6.Tag AndAlso Not IsNumeric(TxtMoneda15.Text) Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
                txtFocus.Text = "nolimpia"
                TextBox9.Focus()
            Else
                ' MakeDataSet adds or updates the row; the grid is then restyled and rebound, and
                ' the current cell moves to the last row, e.g. row index 2 when there are three
                ' rows.
                MakeDataSet()
                MakeDataStyle()
                dgDetalle.DataSource = detDevolucion
                If detDevolucion.Rows.Count > 0 Then
                    nroFila = detDevolucion.Rows.Count - 1
                    aux = New DataGridCell(nroFila, 0)
                    dgDetalle.CurrentCell = aux
                Else
                    ' With no rows the grid loses its styles and source, so it shows nothing.
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
                ' CantidadAux keeps the entered quantity before LimpiarDetalle resets the entry
                ' controls; CodigoLinea is read after that call.
                CantidadAux = TxtMoneda3.Text
                LimpiarDetalle()

                'INICIO DE LA VERIFICACION DE SIMCARD

                If MostrarPaneles Then
                    ' Val on both sides compares the codes as numbers, so " 12" and "12" match; a
                    ' blank value gives 0.
                    If Val(CodigoLinea.Text.Trim) = Val(CodLineaSimCard) Then
                        Mensaje("Series de SIMCARD a devolver")
                        ' Each panel is opened by disabling the others through DeshabilitarPaneles
                        ' and enabling Panel2 plus its own panel. The three line checks are
                        ' separate Ifs, so more than one can run in a single call if the line
                        ' codes coincide.
                        DeshabilitarPaneles()

                        Panel2.Enabled = True
                        Panel9.Visible = True
                        TextBox19.Text = ""
                        TextBox19.Focus()
                        TextBox19.Enabled = True
                    End If
                End If

                'FIN DE LA VERIFICACION DE LA SIMCARD

                If MostrarPaneles Then
                    If YaMostroPrimerPanel = False Then
                        If Val(CodigoLinea.Text.Trim) = Val(CodLineaDsn) Then
                            Mensaje("Estas Ingresando la Linea Aparatos")
                            DeshabilitarPaneles()
                            Panel2.Enabled = True
                            Panel8.Visible = True
                            TextBox21.Text = ""
                            TextBox21.Enabled = True
                            TextBox21.Focus()
                        End If

                        ' Whichever branch runs, YaMostroPrimerPanel ends False.
                        YaMostroPrimerPanel = False
                    Else
                        YaMostroPrimerPanel = False
                    End If
                End If
                If MostrarPaneles Then
                    ' The card panel is skipped for the product Principal.CARGAEXPRES; And
                    ' evaluates both conditions.
                    If Val(CodigoLinea.Text.Trim) = Val(CodLineaTarjeta) And TextBox9.Tag <> Principal.CARGAEXPRES Then
                        Mensaje("Estas Ingresando la Linea Tarjeta...")
                        DeshabilitarPaneles()
                        Panel2.Enabled = True
                        Panel4.Visible = True
                        TextBox5.Text = ""
                        TextBox20.Text = ""
                        TextBox5.Enabled = True
                        TextBox20.Enabled = True
                        TextBox5.Focus()
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Computes the line amounts from the entry controls and hidden cost fields, then writes them
    ''' into detDevolucion. Implicit conversion of each control's text to Decimal throws on blank or
    ''' non-numeric text; AgregarDetalle defaults only quantity and cost.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim Cantidad As Decimal = TxtMoneda3.Text
        Dim CostoBruto As Decimal = TxtMoneda4.Text
        Dim CostoNeto, Cotizacion As Decimal
        Dim Exenta, Gravada, IvaFila As Decimal
        Dim PorIva, PorDesc, Descuento As Decimal
        Dim DivisorIva As Decimal
        Dim CostonetoM As Decimal
        Dim UltimoCosto As Decimal
        UltimoCosto = TxtMoneda19.Text
        CostonetoM = TxtMoneda22.Text
        Dim GravadaM As Decimal
        Dim ExentaM As Decimal
        GravadaM = TxtMoneda20.Text
        ExentaM = TxtMoneda23.Text
        Dim Ultimo1 As Decimal
        Dim Ultimo2 As Decimal
        Ultimo1 = TxtMoneda17.Text
        Ultimo2 = TxtMoneda21.Text
        ' With CALCIVA = 1 a taxed line takes the GravadaM / UltimoCosto pair (its own rate) and an
        ' exempt one ExentaM / CostonetoM. Otherwise the GravadaM / UltimoCosto pair is always used.
        If Principal.CALCIVA = 1 Then
            If TxtMoneda6.Text <> "0" Then
                DivisorIva = GravadaM
                PorIva = UltimoCosto
            Else
                DivisorIva = ExentaM
                PorIva = CostonetoM
            End If
        Else
            DivisorIva = GravadaM
            PorIva = UltimoCosto
        End If
        ' CALCDESC chooses which hidden field supplies the discount percentage.
        If Principal.CALCDESC = 1 Then
            PorDesc = Ultimo1
        Else
            PorDesc = Ultimo2
        End If
        ' Cotizacion here holds the per-unit discount. Example: cost 100 and discount 10 give 10
        ' per unit, CostoNeto 90, and for quantity 2 Descuento 20.
        Cotizacion = CostoBruto * PorDesc / 100
        Descuento = Math.Round(Cantidad * CostoBruto * PorDesc / 100, canDecimales)
        CostoNeto = CostoBruto - Cotizacion
        ' The test is textual, so only the exact text "0" in the taxed-amount field takes the
        ' exempt path; any other text counts as taxed.
        If TxtMoneda6.Text = "0" Then
            Exenta = Math.Round(Cantidad * CostoBruto, canDecimales)
            Gravada = 0
            IvaFila = 0
        Else
            Exenta = 0
            ' Exempt and taxed amounts use the gross cost times quantity; the discount is not
            ' subtracted from them.
            Gravada = Math.Round(Cantidad * CostoBruto, canDecimales)
            ' Continuing the example, divisor 1.1 and rate 10 give CostoNeto 81.8181…, and IvaFila
            ' = 2 × 81.8181… × 10 / 100 = 16.3636…, stored unrounded. A divisor of 0 throws
            ' DivideByZeroException.
            CostoNeto = CostoNeto / DivisorIva
            IvaFila = Cantidad * CostoNeto * PorIva / 100
        End If
        ' Net cost is rounded only after the tax division, so the IVA above uses the unrounded
        ' value.
        CostoNeto = Math.Round(CostoNeto, canDecimales)
        ' Blank last and average costs become "0" so CDec does not fail.
        If TxtMoneda18.Text = "" Then TxtMoneda18.Text = "0"
        If TxtMoneda14.Text = "" Then TxtMoneda14.Text = "0"
        Dim ultimo As Decimal = CDec(TxtMoneda18.Text)
        Dim promedio As Decimal = CDec(TxtMoneda14.Text)
        Dim cotizacion2, cotizacionNueva As Decimal
        ' Costs are rescaled only when the line currency differs from the document currency.
        ' Example: ultimo 50, cotizacion2 4, cotizacionNueva 2 gives 100. AgregarDetalle
        ' rejects a blank or zero rate before calling this; a purchase being loaded is checked here.
        If TextBox10.Tag <> TextBox6.Tag Then
            If Not Decimal.TryParse(TxtMoneda15.Text, cotizacion2) OrElse Not Decimal.TryParse(TxtMoneda1.Text, cotizacionNueva) OrElse cotizacionNueva = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
                Exit Sub
            End If
            TxtMoneda18.TextoSQL(Math.Round(ultimo * cotizacion2 / cotizacionNueva, canDecimales))
            TxtMoneda14.TextoSQL(Math.Round(promedio * cotizacion2 / cotizacionNueva, canDecimales))
        End If
        ' The amounts are written back to the controls first so the row stores the same text the
        ' controls show.
        TxtMoneda5.TextoSQL(Exenta)
        TxtMoneda6.TextoSQL(Gravada)
        ' estadoDetalle 2 replaces the row chosen in CargarLinea; any other value appends a row.
        If estadoDetalle = 2 Then
            detDevolucion.Rows(linea - 1).Item("CODPRODUCTO") = TextBox9.Tag
            detDevolucion.Rows(linea - 1).Item("CODIGO") = TextBox9.Text
            detDevolucion.Rows(linea - 1).Item("DESCRIPCION") = TextBox10.Text
            detDevolucion.Rows(linea - 1).Item("CANTIDAD") = TxtMoneda3.Text
            detDevolucion.Rows(linea - 1).Item("COSTOBRUTO") = TxtMoneda4.Text
            detDevolucion.Rows(linea - 1).Item("COSTONETO") = CostoNeto
            detDevolucion.Rows(linea - 1).Item("EXENTA") = TxtMoneda5.Text
            detDevolucion.Rows(linea - 1).Item("GRAVADA") = TxtMoneda6.Text
            detDevolucion.Rows(linea - 1).Item("IVA") = IvaFila
            detDevolucion.Rows(linea - 1).Item("PORIVA") = PorIva
            detDevolucion.Rows(linea - 1).Item("PORDESC") = PorDesc
            detDevolucion.Rows(linea - 1).Item("DESCUENTO") = Descuento
            detDevolucion.Rows(linea - 1).Item("ULTIMOCOSTO") = TxtMoneda18.Text
            detDevolucion.Rows(linea - 1).Item("COSTOPROMEDIO") = TxtMoneda14.Text
            detDevolucion.Rows(linea - 1).Item("ELIMINADO") = 0
            ' The commission percentage is looked up by CODIGOBARRA using the visible code,
            ' whereas the expiry flag in AgregarDetalle uses CODPRODUCTO with the key in the Tag.
            detDevolucion.Rows(linea - 1).Item("PORCENCOMI") = Principal.funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detDevolucion.Rows(linea - 1).Item("CODMONEDA") = TextBox10.Tag
            detDevolucion.Rows(linea - 1).Item("CodLinea") = CodigoLinea.Text
            detDevolucion.Rows(linea - 1).Item("FECHAVCTO") = Fecha3.Text
            detDevolucion.Rows(linea - 1).Item("LOTE") = TextBox45.Text
            ' Resetting both fields makes the next line an append.
            linea = 0
            estadoDetalle = 0
        Else
            Dim NumFila As Integer
            Dim Fila As DataRow
            ' Lin is 1-based as Count + 1; Rows.Add appends at the end, so index NumFila - 1 is
            ' the row just added.
            NumFila = detDevolucion.Rows.Count + 1
            Fila = detDevolucion.NewRow
            Fila.Item("Lin") = NumFila
            detDevolucion.Rows.Add(Fila)
            detDevolucion.Rows(NumFila - 1).Item("CODPRODUCTO") = TextBox9.Tag
            detDevolucion.Rows(NumFila - 1).Item("CODIGO") = TextBox9.Text
            detDevolucion.Rows(NumFila - 1).Item("DESCRIPCION") = TextBox10.Text
            detDevolucion.Rows(NumFila - 1).Item("CANTIDAD") = TxtMoneda3.Text
            detDevolucion.Rows(NumFila - 1).Item("COSTOBRUTO") = TxtMoneda4.Text
            detDevolucion.Rows(NumFila - 1).Item("COSTONETO") = CostoNeto
            detDevolucion.Rows(NumFila - 1).Item("EXENTA") = TxtMoneda5.Text
            detDevolucion.Rows(NumFila - 1).Item("GRAVADA") = TxtMoneda6.Text
            detDevolucion.Rows(NumFila - 1).Item("IVA") = IvaFila
            detDevolucion.Rows(NumFila - 1).Item("PORIVA") = PorIva
            detDevolucion.Rows(NumFila - 1).Item("PORDESC") = PorDesc
            detDevolucion.Rows(NumFila - 1).Item("DESCUENTO") = Descuento
            detDevolucion.Rows(NumFila - 1).Item("ULTIMOCOSTO") = TxtMoneda18.Text
            detDevolucion.Rows(NumFila - 1).Item("COSTOPROMEDIO") = TxtMoneda14.Text
            detDevolucion.Rows(NumFila - 1).Item("ELIMINADO") = 0
            detDevolucion.Rows(NumFila - 1).Item("PORCENCOMI") = Principal.funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detDevolucion.Rows(NumFila - 1).Item("CODMONEDA") = TextBox10.Tag
            detDevolucion.Rows(NumFila - 1).Item("CodLinea") = CodigoLinea.Text
            detDevolucion.Rows(NumFila - 1).Item("FECHAVCTO") = Fecha3.Text
            detDevolucion.Rows(NumFila - 1).Item("LOTE") = TextBox45.Text
        End If
        ' Totals are recalculated after every add or edit.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Creates an empty detDevolucion. Keys and ELIMINADO are integer columns; quantities, amounts
    ''' and percentages are String columns, so they hold text and must be converted for arithmetic.
    ''' Column order follows the Add calls, not the declarations.
    ''' </summary>
    Private Sub MakeTable()
        detDevolucion = New DataTable("detDevolucion")
        Dim Lin As New DataColumn("LIN", GetType(System.Int64))
        Dim Codigo As New DataColumn("CODIGO", GetType(System.String))
        Dim CodProducto As New DataColumn("CODPRODUCTO", GetType(System.Int64))
        Dim CodLinea As New DataColumn("CODLINEA", GetType(System.Int64))
        Dim Descripcion As New DataColumn("DESCRIPCION", GetType(System.String))
        Dim FechaVcto As New DataColumn("FECHAVCTO", GetType(System.String))
        Dim Lote As New DataColumn("LOTE", GetType(System.String))
        Dim Cantidad As New DataColumn("CANTIDAD", GetType(System.String))
        Dim ExentaFila As New DataColumn("EXENTA", GetType(System.String))
        Dim GravadaFila As New DataColumn("GRAVADA", GetType(System.String))
        Dim IvaFila As New DataColumn("IVA", GetType(System.String))
        Dim PorIva As New DataColumn("PORIVA", GetType(System.String))
        Dim PorDesc As New DataColumn("PORDESC", GetType(System.String))
        Dim Descuento As New DataColumn("DESCUENTO", GetType(System.String))
        Dim Eliminado As New DataColumn("ELIMINADO", GetType(System.Int16))
        Dim UltimoCosto As New DataColumn("ULTIMOCOSTO", GetType(System.String))
        Dim CodMoneda As New DataColumn("CODMONEDA", GetType(System.Int64))
        Dim CostoBruto As New DataColumn("COSTOBRUTO", GetType(System.String))
        Dim CostoNeto As New DataColumn("COSTONETO", GetType(System.String))
        Dim CostoPromedio As New DataColumn("COSTOPROMEDIO", GetType(System.String))
        Dim COMI As New DataColumn("PORCENCOMI", GetType(System.String))
        detDevolucion.Columns.Add(Lin)
        detDevolucion.Columns.Add(Codigo)
        detDevolucion.Columns.Add(Descripcion)
        detDevolucion.Columns.Add(FechaVcto)
        detDevolucion.Columns.Add(Lote)
        detDevolucion.Columns.Add(Cantidad)
        detDevolucion.Columns.Add(CostoBruto)
        detDevolucion.Columns.Add(CostoNeto)
        detDevolucion.Columns.Add(ExentaFila)
        detDevolucion.Columns.Add(GravadaFila)
        detDevolucion.Columns.Add(Eliminado)
        detDevolucion.Columns.Add(CodProducto)
        detDevolucion.Columns.Add(CodLinea)
        detDevolucion.Columns.Add(IvaFila)
        detDevolucion.Columns.Add(PorIva)
        detDevolucion.Columns.Add(PorDesc)
        detDevolucion.Columns.Add(CostoPromedio)
        detDevolucion.Columns.Add(UltimoCosto)
        detDevolucion.Columns.Add(Descuento)
        detDevolucion.Columns.Add(CodMoneda)
        detDevolucion.Columns.Add(COMI)
    End Sub

    ''' <summary>
    ''' Resets the form for a new return: clears header and detail, fills the current branch,
    ''' today's date, the default currency and the user, then puts focus on the provider field.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        LimpiarDetalle()
        TextBox11.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        TextBox11.Tag = Principal.SucCodigo
        Label30.Text = Principal.SucDescripcion
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        Label7.Text = Principal.UsuDescripcion
        HabilitarPaneles()
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Saves the return. Header fields are checked in order, and the first missing or zero value
    ''' gets a message and focus. Both exchange rates must be nonzero, and at least one detail line
    ''' is required.
    ''' </summary>
    Private Sub Grabar()
        If TextBox2.Text = "" Then
            Mensaje("Ingrese un Proveedor")
            TextBox2.Focus()
        ElseIf TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante")
            TextBox3.Focus()
        ElseIf TextBox4.Text = "" Then
            Mensaje("Ingrese un Número")
            TextBox4.Focus()
        ElseIf Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("Ingrese una fecha")
            Fecha1.Focus()
        ElseIf TextBox6.Text = "" Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
        ElseIf detDevolucion.Rows.Count = 0 Then
            System.Windows.Forms.MessageBox.Show("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            TextBox9.Focus()
        Else
            Dim count, i As Long
            count = detDevolucion.Rows.Count - 1
            For i = 0 To count
                ' Each line whose line code equals Principal.ESN needs at least one row for its
                ' product in detDsn. Otherwise saving stops and that grid row is selected.
                If detDevolucion.Rows(i).Item("CodLinea") = Principal.ESN Then
                    detDsn.DefaultView.RowFilter = "CodProducto = " & detDevolucion.Rows(i).Item("CodProducto")
                    If detDsn.DefaultView.Count = 0 Then
                        Mensaje("El Producto " & detDevolucion.Rows(i).Item("Descripcion") & " es de la Linea Aparatos y no Tiene Detalle de ESN Cargado..")
                        ' The filter is cleared on both branches so detDsn's default view is left
                        ' unfiltered.
                        detDsn.DefaultView.RowFilter = ""
                        dgDetalle.Select(i)
                        Exit Sub
                    Else
                        detDsn.DefaultView.RowFilter = ""
                    End If
                End If
            Next
            ' Only the "&Grabar" caption inserts. With "&Grabar Mod." this method performs no
            ' insert and goes straight to resetting the form.
            If cmdGrabar.Text = "&Grabar" Then
                ' Both period bounds must be set (neither "0"). A date outside them resets Fecha1
                ' to today and aborts.
                If Principal.PERIODO1 <> "0" And Principal.PERIODO2 <> "0" Then
                    FechaPeriodo1 = Principal.PERIODO1
                    FechaPeriodo2 = Principal.PERIODO2
                    FECHA = Fecha1.Text

                    If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                        Mensaje("La Fecha no se encuentra dentro del periodo establecido")
                        Fecha1.Text = Now.ToShortDateString
                        Fecha1.Focus()
                        Exit Sub
                    End If
                Else
                    Mensaje("No se cuenta con el periodo de validez de comprobantes")
                    TextBox11.Focus()
                    Exit Sub
                End If
                ' insertar returns the new key, shown in TextBox1; "0" means the insert failed.
                TextBox1.Text = sentDevolucion.insertar(TextBox6.Tag, Principal.UsuCodigo, Principal.EmpCodigo, TextBox11.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text.Trim, TextBox12.Text.Trim, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TextBox7.Tag, TxtMoneda17.TxtMonedaBase, detDevolucion, Principal.IpMaquina, detSimcard, detDsn, detTarjeta)
                If TextBox1.Text = "0" Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If
                ' When Aplicacion fails, eliminar is called with the same key, branch, detail and
                ' header values to remove the return just inserted.
                If Aplicacion() Then
                    Mensaje("Registro grabado correctamente")
                Else
                    sentDevolucion.eliminar(Val(TextBox1.Text), TextBox11.Tag, detDevolucion, Principal.UsuCodigo, Principal.EmpCodigo, TextBox6.Tag, TextBox3.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Fecha1.FechaCadena, TxtMoneda12.TxtMonedaBase, TextBox4.Text)
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If
            End If
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            SoloLectura()
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                ' After a new save the form is bound to the stored record by its key; Nuevo then
                ' clears the form for the next entry.
                AsignarDataBindsBuscar(Val(TextBox1.Text))
            End If
            Nuevo()
        End If
    End Sub

End Class
