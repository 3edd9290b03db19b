' Handles the header and detail entry of a purchase order form. Validating the comprobante type
' looks up this machine's printer and next document number. Validating the currency sets the
' decimal places and loads the exchange rates for the form's date. Entering a barcode loads a
' product, converts its last cost into the order currency using the two rates, and adds VAT. The
' handlers share state through control Tags (codes) and Texts (numbers), plus nomImpresora,
' Candecimales and the tables detOrdenCompra and dtDatos, so the currency and its rate
' (TxtMoneda1) must be loaded before product lines are entered.
Imports System.Drawing.Printing

Partial Public Class OrdenCompra
    Inherits System.Windows.Forms.Form

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The helper's message is shown as is. The code below treats TextBox3.Tag as the selected
        ' comprobante code, with 0 meaning none.
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", _
                "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        ' Numbering and printer checks run only while an order is being recorded and the type
        ' field is editable.
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False Then
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Dim huboError As Boolean = False
                Try
                    ' Each DETPC lookup filters by branch (TextBox17.Tag), comprobante and this
                    ' machine. The condition string ends with "IP" and IpMaquina is passed
                    ' separately as the value for it.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    ' ULTIMO is read only when a matching record exists; otherwise the number
                    ' stays blank and Finally reports that no range is assigned.
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND" _
                    & " CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then

                        Textbox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        Textbox4.Text = ""
                    End If

                    If Textbox4.Text <> "" Then
                        ' The next number is the last one plus one. For example, ULTIMO 150 gives
                        ' 151. If RANGO2 is 150, the range is used up and the number is blanked.
                        Textbox4.Text = Val(Textbox4.Text) + 1
                        If Val(Textbox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            Textbox4.Text = ""
                        End If
                    End If
                Catch
                    ' huboError lets Finally skip the "no range" message, so only the error
                    ' message is shown.
                    huboError = True
                    Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    Textbox4.Text = ""
                Finally
                    ' This also runs after the Catch has blanked Textbox4. A lookup error
                    ' then shows only the error message.
                    If Textbox4.Text = "" Then
                        ' A blank number means no usable range, so the whole comprobante selection
                        ' is reset and focus returns to it.
                        If Not huboError Then Mensajes("Este comprobante no tiene un rango de número asignado")
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        Textbox4.Text = ""
                        TextBox3.Focus()
                    Else
                        ' A printer name of "" or "0" is treated as not configured. The number is
                        ' kept in both cases.
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensajes("Esta maquina no tiene definida una impresora válida")
                        Else
                            ' A PrintDocument is created only to test the name through
                            ' PrinterSettings.IsValid, and it is disposed right after. An invalid
                            ' name clears nomImpresora.
                            Dim impresora As New System.Drawing.Printing.PrintDocument
                            impresora.PrinterSettings.PrinterName = nomImpresora
                            If impresora.PrinterSettings.IsValid = False Then
                                Mensajes("La impresora especificada no es válida")
                                nomImpresora = ""
                            End If
                            impresora.Dispose()
                        End If
                    End If
                End Try
            Else
                ' With no comprobante selected, the printer and the number are cleared together.
                nomImpresora = ""
                Textbox4.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = True Then
            If TextBox4.Text <> "" Then

                Dim IDCOMPRO, cant As Long
                IDCOMPRO = TextBox3.Tag

                ' The company argument carries an extra condition, so the search is limited to
                ' this comprobante type. A non-zero result is treated as an existing order with
                ' the same number.
                cant = funcion.Validar_Tabla("CODORDENCOMPRA", "ORDENCOMPRA", "NUMORDENCOMPRA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & IDCOMPRO & " ")
                If cant > 0 Then
                    Mensajes("Número de Comprobante ya Existe.!!!")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If

            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label21, "CODMONEDA", _
        "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        ' An empty currency falls back to the default currency. Either way the same three calls
        ' run: decimals for the rate fields, decimals for the amounts, then the rates.
        If cmdGrabar.Enabled = True Then
            If TextBox6.Text = "" Then
                MonedaPredeterminada()
            Else
                DecimalCotizacion()
                DecimalMoneda()
                MonedaCotizacion()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Binding the controls to the DataSet's "Table" and clearing the bindings straight away copies
    ''' the first row's values in without leaving the controls bound. Any failure leaves the
    ''' currency empty with Tag 0.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dtF As New DataSet
            dtF = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", _
            "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dtF, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dtF, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dtF, "Table.CODMONEDA"))
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Loads the two rates for the currency in TextBox6.Tag on the Fecha1 date. TextBox15 and
    ''' TextBox16 receive the related currency codes in their Tags.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dtF As New DataSet
            ' Blanking the fields first lets Finally warn about a missing rate even when the
            ' lookup throws, because the empty Catch swallows the error.
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            dtF = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtF, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtF, "Table.Cotizacion2Venta"))
            TextBox15.DataBindings.Add(New Binding("Tag", dtF, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dtF, "Table.MONEDA2"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or _
               TxtMoneda2.Text.Length = 0 Then
                Mensajes("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fetches only the first rate of the product's currency (TextBox10.Tag) into TxtMoneda15.
    ''' There is no Try, so a failure propagates to the caller.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        TxtMoneda15.Text = ""
        Dim dtF As New DataSet
        dtF = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dtF, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    Public Sub DecimalMoneda()
        ' Val turns an empty or non-numeric lookup into 0. The currency then gets no decimals, and
        ' every other value gets CANDECIMALESIMPORTE.
        decimales = Val(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo))
        If decimales = 0 Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        ' Candecimales is also used by the barcode handler to round the VAT, so it must be set
        ' before lines are entered.
        txtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda5.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales
        TxtMonedaTemp.TxtMonedaDecimales = Candecimales
        TxtMonedaTemp2.TxtMonedaDecimales = Candecimales
        TxtMonedaTemp3.TxtMonedaDecimales = Candecimales
        txtPrecio.TxtMonedaDecimales = Candecimales
    End Sub
    Public Sub DecimalCotizacion()
        ' The company-level flag alone decides the decimals of both rate fields, whatever the
        ' chosen currency.
        If funcion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub
    Public Sub DecimalCotizacionProducto()
        ' The looked-up DECIMALES text is converted to Boolean. A stored 0 selects no decimals;
        ' any other number selects CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If

    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        ' On Yes, this handler only shows a message.
        If e.KeyCode = Windows.Forms.Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensajes("Borrando")
            End If
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' Outside recording mode a click on the grid just moves focus to cmdNuevo.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim dgCaja As DataGrid
            dgCaja = CType(sender, DataGrid)
            ' The hit row's first-column value goes into Linea and CargarLinea loads that line.
            ' Any exception from the hit test or row lookup is ignored by the empty Catch.
            Dim hti As System.Windows.Forms.DataGrid.HitTestInfo = dgCaja.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Sums CANTIDAD × COSTO over all detail rows. For example, rows 2 × 10.5 and 3 × 4 give 33. An
    ''' empty table gives 0.
    ''' </summary>
    Private Sub MakeTotales()
        Dim Canti, costo, total As Decimal
        For i As Integer = 1 To detOrdenCompra.Rows.Count
            costo = detOrdenCompra.Rows(i - 1).Item("COSTO")
            Canti = detOrdenCompra.Rows(i - 1).Item("CANTIDAD")
            total += Canti * costo
        Next
        TxtMoneda12.Text = total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub

    '-------------------CODIGO BARRA----------------------
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim coincidencia As Long
        Dim Canti, costo, porciva, Tarifa, preciov, costoiva As Decimal
        Dim tasaold As Decimal
        If TextBox9.Text <> "" Then
            ' The result is the product code for the barcode; 0 means no product.
            coincidencia = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            If coincidencia <> 0 Then
                'si la linea se esta ingresando
                If EstadoDetalle = 0 Then
                    Tarifa = 1
                    TxtMoneda3.Text = Tarifa
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If
                Dim i As Integer
                For i = 1 To detOrdenCompra.Rows.Count
                    ' A repeated barcode only produces a warning; loading the product still goes
                    ' ahead.
                    If detOrdenCompra.Rows(i - 1).Item("codigo") = TextBox9.Text And EstadoDetalle = 0 Then
                        Mensajes("Este producto ya fue ingresado")
                    End If
                Next
                TextBox9.Tag = coincidencia
                If dtDatos.Rows.Count > 0 Then dtDatos.Rows.Clear()
                dtDatos = sentOrdenCompra.Productos_Datos(coincidencia, EmpCodigo)
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                ' The bind-then-clear pattern copies the product's description, currency code,
                ' last cost and VAT percentage into the fields.
                TextBox10.DataBindings.Add(New Binding("Text", dtDatos, "DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", dtDatos, "CODMONEDA"))
                TxtMoneda18.DataBindings.Add(New Binding("Text", dtDatos, "ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", dtDatos, "PORCENTAJEIVA"))
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                ' Decimals and the rate of the product's currency must be loaded before the
                ' conversion below reads TxtMoneda15.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                ''''''''''''''''''''''''''''sacar cosotxiva
                Tarifa = TxtMoneda3.Text
                preciov = TxtMoneda18.Text
                ' Only a product in another currency is converted: cost × product rate ÷ order
                ' rate. For example, 100 × 20 ÷ 1 gives 2000.
                If TextBox10.Tag <> TextBox6.Tag Then
                    ' Without both rates for the form's date the cost cannot be converted.
                    If TxtMoneda15.Text.Length = 0 OrElse TxtMoneda1.Text.Length = 0 OrElse CDec(TxtMoneda1.Text) = 0 Then
                        Mensajes("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una")
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    tasaold = TxtMoneda15.Text
                    Dim xtasa As Decimal = TxtMoneda1.Text
                    preciov = (preciov * tasaold) / xtasa
                End If
                ' The converted cost is stored in TxtMoneda4 and read back, so the VAT is computed
                ' on the value that field holds.
                TxtMoneda4.TextoSQL(preciov)
                costo = TxtMoneda4.Text
                porciva = TxtMoneda19.Text
                'calculo el precio con iva
                If Candecimales > 0 Then
                    ' With decimals the VAT part is rounded to 5 places. Otherwise Candecimales is
                    ' 0, so it is rounded to whole units. For example, cost 15 at 21% gives 3.15;
                    ' Math.Round's default midpoint rule gives 3, for a total of 18.
                    costoiva = costo + Math.Round(((costo * porciva) / 100), 5)
                Else
                    costoiva = costo + Math.Round(((costo * porciva) / 100), Candecimales)
                End If
                ' TxtMoneda4 ends up holding the VAT-inclusive unit cost.
                TxtMoneda4.TextoSQL(costoiva)
            Else
                limpiarDetalle()
                Mensajes("El codigo de producto no existe")
                TextBox9.Focus()
            End If
        Else
            ' An empty barcode ends line entry: the line fields are cleared and focus moves to the
            ' save button.
            limpiarDetalle()
            cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The line amount is quantity × unit cost, with empty fields taken as 0. For example, 3 × 242
    ''' gives 726.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled = True Then
            Dim Canti, costo As Decimal
            If TxtMoneda3.Text.Length = 0 Then
                TxtMoneda3.Text = 0
            End If
            If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
            Canti = TxtMoneda3.Text
            costo = TxtMoneda4.Text


            TxtMoneda5.TextoSQL(Canti * costo)
        End If

    End Sub

    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' NUL characters are swallowed, a pattern repeated in the other KeyPress handlers.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The order total is recomputed from the detail table, not from the line being edited.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        MakeTotales()
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        ' The Up and Down arrows move focus between header fields in a fixed order, here and in
        ' the other KeyDown handlers.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha1.Focus()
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
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensajes(Fecha1.Mensaje)
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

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
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub DehabilitarPaneles()
        Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        Panel2.Enabled = True

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter moves on to the currency field.
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        ' The asterisk opens the transport search. A non-zero key copies the code to Tag and the
        ' trimmed number to Text, and the asterisk itself is not typed.
        If KeyAscii = 42 Then 'Asterisco  
            mdBuscador.Buscar_Tabla("TIPOTRANSPORTE", "DESTRANSPORTE", "CODTRANSPORTE", "NUMTRANSPORTE", "Buscar Transporte", _
                                    "", "", "", "", "", "", "", "", "", "", "", "")
            If mdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = mdBuscador.Campo_clave_tablas
                TextBox7.Text = mdBuscador.Campo_numero_tablas
                TextBox7.Text = TextBox7.Text.Trim
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Validates the transport code the same way as the comprobante and currency codes, with
        ' Label29 showing its description.
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODTRANSPORTE", "TIPOTRANSPORTE", "DESTRANSPORTE", "NUMTRANSPORTE", EmpCodigo))
    End Sub


    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        ' A value of 2 checks CheckBox1; any other value, including empty text, unchecks it.
        If Val(TextBox8.Text.Trim) = 2 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If

    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' While recording with no detail lines the change is allowed silently.
        If cmdGrabar.Enabled And (detOrdenCompra.Rows.Count = 0) Then
            Exit Sub
        End If

        ' With a save caption on cmdGrabar and detail lines loaded, only a warning is shown; the
        ' selection itself is left as is.
        If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
            If Me.detOrdenCompra.Rows.Count > 0 Then
                Mensajes("Solo puede definir antes de cargar el detalle...")
            End If
        End If
    End Sub
End Class
