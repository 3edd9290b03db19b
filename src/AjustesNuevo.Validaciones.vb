' Handles field validation and lookups for the AjustesNuevo entry form. When the user leaves a
' field, the handlers check branch, voucher type, concept and product codes through funcion, fill
' in labels and derived values, or blank the field and show a popup through Mensaje. Each
' control's Tag holds the internal code and its Text holds the visible number. Later lookups read
' those Tags, so the voucher-type, currency and product Tags must be set first. Currency and
' product selection set decimal places and exchange rates. A product's cost is converted into the
' form's currency with the two rates.
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

    'creamos la fecha donde se guardará la fecha actual

    '******** 'ojo esto lo he agregado que no debe estar es para llampar un metodo del  DataTable ajustes

    'guardan las cifras con decimales para despues calcular el porcentaje de aumento

#Region " Windows Forms Designer generated code "

#End Region

    ''' <summary>
    ''' The shared helper first checks the typed voucher type against TIPOCOMPROBANTE and fills
    ''' Label20. A next number is proposed only for a new record whose field is editable. A Tag of 0
    ''' means no voucher type was resolved, so the printer and number are just cleared.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        'en caso de ser modificacion de un comprobante no debe auto generar el numero de comprobante
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        ' The "&Grabar Mod." caption marks editing an existing record, and then the stored number
        ' is kept.
        If cmdGrabar.Enabled = True And (TextBox3.ReadOnly = False And cmdGrabar.Text <> "&Grabar Mod.") Then
            If TextBox3.Tag <> 0 Then
                'Traemos el nombre de la impresora predeterminada
                nomImpresora = ""
                Dim Resultado As Boolean
                Dim huboError As Boolean = False
                ' Every DETPC lookup filters on the branch Tag, the voucher Tag and the IP column
                ' matched with IpMaquina. This gives each machine its own printer and counter.
                Try
                    'guardo el tipo de impresora predeterminada para esta maquina y este comprobante
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    'Busco el último número de comprobante
                    Resultado = funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    ' If there is no ULTIMO row, Textbox4 stays empty, and the Finally block
                    ' reports that no number range is assigned.
                    If Resultado = True Then
                        Textbox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        Textbox4.Text = ""
                    End If
                    If Textbox4.Text <> "" Then
                        ' Val reads the stored last number, and the next one is assigned back as
                        ' text, for example "120" becomes 121.
                        Textbox4.Text = Val(Textbox4.Text) + 1
                        ' Resultado is reused for the range check. It is True when the proposed
                        ' number is above RANGO2, for example 501 against RANGO2 = 500. The number
                        ' is then blanked and treated as having no range.
                        Resultado = Val(Textbox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        If Resultado = True Then
                            'el numerocomprobante se quedo sin rango disponible
                            Textbox4.Text = ""
                        End If
                    End If
                Catch
                    ' The flag lets the Finally block skip its own "no range" message, so only the
                    ' error message appears.
                    huboError = True
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    Textbox4.Text = ""
                Finally
                    ' This also runs after the Catch has blanked Textbox4; a lookup error then shows
                    ' only the error message.
                    If Textbox4.Text = "" Then
                        ' Clearing the Tag, Text and label forces the user to choose another
                        ' voucher type before saving, and focus goes back to that field.
                        If Not huboError Then Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        Textbox4.Text = ""
                        TextBox3.Focus()
                    Else
                        ' A printer name of "0" is treated like a missing one. The proposed number
                        ' stays, and only a warning is shown.
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            'si el tipo de impresora es 0= sin impresora o no tiene definido una impresora le asigno el tipo vacío
                            Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                        Else
                            'inciamos la instancia del control
                            Dim PD As New Printing.PrintDocument()
                            ' establecemos el nombre de la impresora con la que trabajaremos
                            PD.PrinterSettings.PrinterName = nomImpresora
                            ' comprobamos que sea una impresora válida
                            If Not PD.PrinterSettings.IsValid Then
                                ' An invalid printer name is cleared, so nomImpresora never holds
                                ' a name the system rejected.
                                Mensaje("La impresora especificada no es válida", WinPopup1)
                                nomImpresora = ""
                            End If
                            ' liberamos recursos
                            PD.Dispose()
                        End If
                    End If
                End Try
            Else
                'si el tipo de impresora es 0= sin impresora o no tiene definido una impresora le asigno el tipo vacío
                nomImpresora = ""
                ' With no voucher type resolved there is nothing to number, so the number field is
                ' emptied.
                Textbox4.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks that the typed number is not already used by another AJUSTE row. Validar_Tabla
    ''' returns that row's CODAJUSTE, and any value above 0 counts as a duplicate. The extra filter
    ''' joins the company code with the voucher Tag, so numbers must be unique per voucher type
    ''' within the company.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox4.Validated
        If cmdGrabar.Enabled = True Then
            If Textbox4.Text <> "" Then
                Dim Resultado As Long
                Resultado = funcion.Validar_Tabla("CODAJUSTE", "AJUSTE", "NUMAJUSTE", Textbox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ")
                If Resultado > 0 Then
                    Mensaje("Número de Comprobante ya Existe.!!!", WinPopup1)
                    Textbox4.Text = ""
                    Textbox4.Focus()
                End If
            End If
        End If
    End Sub
    'PARA CARGAR EL CONCEPTO PREDERTEMINADO
    Private Sub ConceptoPredeterminado()
        Try
            'para llenar el concepto predeterminado de una factura
            Dim ds1 As New DataSet
            ds1 = funcion.Predeterminado("CODCONCEPTO", "NUMCONCEPTO", "DESCONCEPTO", "CONCEPTO", EmpCodigo, "PRIORIDAD")
            ' Existing bindings are removed first. Adding a second binding to the same property of
            ' a control throws, and this routine may run more than once.
            TextBox7.DataBindings.Clear()
            Label29.DataBindings.Clear()
            Label29.DataBindings.Add(New Binding("Text", ds1, "Table.DESCONCEPTO"))
            TextBox7.DataBindings.Add(New Binding("Text", ds1, "Table.NUMCONCEPTO"))
            TextBox7.DataBindings.Add(New Binding("Tag", ds1, "Table.CODCONCEPTO"))
        Catch
        Finally
            ' The Catch is empty, so a failed lookup and an empty result both end here. Each shows
            ' the same request to enter a concept.
            If TextBox7.Text = "" Then
                Mensaje("No existe un concepto predeterminado, por favor ingrese uno", WinPopup1)
            End If
        End Try
    End Sub
    'PARA TRAER LA MONEDA PREDETERMINADA
    Private Sub MonedaPredeterminada()
        Try
            ' ahora buscamos la moneda predeterminada
            Dim ds1 As New DataSet
            ' The currency Tag gets CODMONEDA from the first row of the default-currency query.
            ' DecimalMoneda and MonedaCotizacion read that Tag, which is why MonedaCotizacion is
            ' called only after the binding.
            ds1 = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", ds1, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds1, "Table.CODMONEDA"))
            MonedaCotizacion()
        Catch
            ' On any failure the currency is reset to code 0 with empty text, and no exchange rate
            ' is loaded.
            TextBox6.Tag = 0
            TextBox6.Text = ""
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The decimals of the two exchange-rate fields follow the company setting from
    ''' DecimalPrincipal. The amount fields follow the DECIMALES column of the selected currency,
    ''' where "0" means whole numbers. The result is kept in Candecimales for later use.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        'Comprobar los decimales al ingresar el producto
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales
        TxtMoneda18.TxtMonedaDecimales = Candecimales
    End Sub
    ''' <summary>
    ''' Loads the two sale exchange rates of the form currency for the date in Fecha1. Both fields
    ''' are cleared first, so a missing row or an exception leaves them empty. DecimalMoneda runs
    ''' before the binding, so decimal places are set before the rates arrive.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            Dim ds1 As New DataSet
            DecimalMoneda()
            ds1 = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds1, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds1, "Table.Cotizacion2venta"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            ' The check runs in Finally, so it also warns after an exception. Either rate missing
            ' is enough to ask for one.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Gets the first exchange rate of the product's currency, taken from TextBox10.Tag, for the
    ''' form date. The binding is cleared right after it is added, so TxtMoneda15 does not stay tied
    ''' to ds1. There is no Try here, so errors reach the product validation that calls it.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        TxtMoneda15.Text = ""
        Dim ds1 As New DataSet
        ds1 = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds1, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    Public Sub DecimalCotizacionProducto()
        ' The DECIMALES text is converted to Boolean, so "0" selects whole numbers and another
        ' numeric value selects CANDECIMALESIMPORTE. This overrides the decimals DecimalMoneda
        ' gave TxtMoneda18, so after a product is chosen its currency rules apply.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda19.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda19.TxtMonedaDecimales = 0
        End If
    End Sub
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' While saving is disabled the grid is read-only for the user, so focus moves to the New
        ' button.
        If cmdGrabar.Enabled = False Then cmdNuevo.Focus() : Exit Sub
        Try
            Dim dg As DataGrid = DirectCast(sender, DataGrid)
            ' The row under the mouse is found by hit test, and column 0 of that row gives the
            ' line number kept in Linea for CargarLinea. A click outside any row gives Row -1, and
            ' the exception that follows is ignored by the empty Catch.
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea = CInt(dgDetalle.Item(hti.Row, 0))
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Adds up the Total column of every detAjustes row into TxtMoneda12. An empty table gives 0,
    ''' and rows 10.50 and 4.25 give 14.75.
    ''' </summary>
    Private Sub MakeTotales()
        Dim I As Integer
        Dim total As Decimal
        Dim Fila As Decimal
        For I = 1 To detAjustes.Rows.Count
            Fila = CDec(detAjustes.Rows(I - 1).Item("Total"))
            total = total + Fila
        Next
        TxtMoneda12.Text = total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then
            Dim dtP As DataTable
            ' The barcode is resolved to CODPRODUCTO among active products of the company. A
            ' product with MANEJAVENC = 1 unlocks the expiry date and the related field.
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            'pregunto si el producto tiene control de vencimiento para habilitar el campo de acuerdo a eso
            If funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) = 1 Then
                Fecha3.ReadOnly = False
                TextBox45.ReadOnly = False
            Else
                Fecha3.ReadOnly = True
                TextBox45.ReadOnly = True
            End If


            If Val(TextBox9.Tag) <> 0 Then
                'verifica si existen registros cargados en la tabla
                dtP = New DataTable
                If dtP.Rows.Count > 0 Then dtP.Rows.Clear()
                ' The product data depend on the branch, the client type and the form currency in
                ' TextBox6.Tag. The new table replaces the empty one created above.
                dtP = sentAjustes.Productos_Datos((TextBox9.Tag), EmpCodigo, SucCodigo, tipocliente, TextBox6.Tag)
                ' Old bindings on the detail fields are removed first, because binding the same
                ' property twice throws.
                LimpiarDatabinds()
                LimpiarDatabindsMoneda()
                'llnar datos del producto
                TextBox10.DataBindings.Add(New Binding("Text", dtP, "DESPRODUCTO")) : TextBox10.DataBindings.Add(New Binding("Tag", dtP, "CODMONEDA"))
                ' TextBox10.Tag must already hold the product currency, because both of these
                ' calls read it to pick decimals and the rate.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda18.DataBindings.Add(New Binding("Text", dtP, "ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", dtP, "COSTOPP"))
                CodigoLinea.DataBindings.Add(New Binding("Text", dtP, "CODLINEA"))
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                'Pregunto si el costo del producto es en otra moneda que la predeterminada
                'se suma al detalle el costo del ajuste en la moneda de la ventana
                If TextBox10.Tag <> TextBox6.Tag Then
                    If Not Decimal.TryParse(TxtMoneda15.Text, cotiproducto) OrElse Not Decimal.TryParse(TxtMoneda1.Text, cotizacion) OrElse cotizacion = 0 Then
                        limpiarDetalle()
                        Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    costo = CDec(TxtMoneda18.Text)
                    TxtMoneda4.Text = CDec(costo * cotiproducto / cotizacion)
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)

                    costo = CDec(TxtMoneda19.Text)
                    TxtMoneda19.Text = CDec(costo * cotiproducto / cotizacion)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)

                    ' The last cost shown is replaced by its converted value, so both cost fields
                    ' display the form currency.
                    TxtMoneda18.Text = TxtMoneda4.Text
                Else
                    ' With the same currency no conversion is needed, and the adjustment cost is
                    ' the product's last cost.
                    TxtMoneda4.Text = TxtMoneda18.Text 'costo de ajuste = costo del producto.
                End If
            Else
                Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            ' An empty barcode ends line entry: the detail is cleared and focus moves to the save
            ' button.
            limpiarDetalle()
            cmdGrabar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows move between header fields in form order.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' A PERIODO value of "0" means no validity period is configured, so no date can be
        ' accepted and focus returns to the branch. A date outside the period is replaced by
        ' today's date.
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = PERIODO1
            FechaPeriodo2 = PERIODO2
            FECHA = Fecha1.Text
            If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                Fecha1.Text = Now.ToShortDateString
                Fecha1.Focus()
                Exit Sub
            End If
        Else
            Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If
        ' Only a date that passed the period check shows the date control's own message.
        Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Uses the same helper as the other code fields, against SUCURSAL, to fill Label1 and the
        ' branch Tag.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label1, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' Enter moves on. An asterisk opens the CONCEPTO search, and a chosen result with a key
        ' other than "0" fills the Tag, number and description. Handled keeps the asterisk from
        ' being typed.
        Select Case Asc(e.KeyChar)
            Case 13
                txtFocus.Focus()
            Case 42
                Buscar_Tabla("CONCEPTO", "DESCONCEPTO", "CODCONCEPTO", "NUMCONCEPTO", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then TextBox7.Tag = MdBuscador.Campo_clave_tablas : TextBox7.Text = MdBuscador.Campo_numero_tablas : Label29.Text = MdBuscador.Campo_descripcion_tablas
                e.Handled = True
            Case 0
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                txtFocus.Focus()
        End Select
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODCONCEPTO", "CONCEPTO", "DESCONCEPTO", "NUMCONCEPTO", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        ' A value of 1 checks RadioButton1. Any other text, including empty, checks RadioButton2.
        If Val(TextBox13.Text.Trim) = 1 Then
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        Else
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        End If
    End Sub
    Private Sub RadioButton1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress
        ' Enter on either option moves to the concept field.
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox7.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub
    Private Sub RadioButton2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox7.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' The arrow order is Fecha1, RadioButton1, RadioButton2, then the concept field.
    ''' </summary>
    Private Sub RadioButton1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles RadioButton1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                RadioButton2.Focus()
        End Select
    End Sub
    Private Sub RadioButton2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles RadioButton2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                RadioButton1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        ' The search button only delegates to BuscarXNumero.
        BuscarXNumero()
    End Sub
End Class
