Imports System.Data
Imports System.Data.SqlClient
Imports BD.Datos
Imports System.Drawing.Printing
Imports System

Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form


    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Validates the origin branch code against the SUCURSAL table, passing cmdGrabar, the box
        ' and Label2 to the helper, and shows the returned text through Mensajes. TextBox1.Tag is
        ' then used as CODSUCURSAL in the DETPC queries below.
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label3, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
        ' Origin and destination are compared by their Tag values, not by the typed text. On a
        ' match the destination is fully cleared (text, tag and label) and focus returns to it.
        If TextBox2.Tag = TextBox1.Tag Then
            Mensajes("Sucursal Destino tiene que ser diferente a la Sucursal Origen")
            TextBox2.Text = ""
            TextBox2.Tag = ""
            Label3.Text = ""
            TextBox2.Focus()
        Else

        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label5, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        ' The printer and number lookup runs only while the form allows saving and the comprobante
        ' box is editable.
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False Then

            ' A Tag of 0 means no valid comprobante type was resolved; the Else branch then clears
            ' the printer, the number and the suggestion.
            If Not TextBox3.Tag = 0 Then

                ' Reset first so a printer found for a previously chosen type cannot carry over
                ' when this lookup finds nothing.
                nomImpresora = ""

                Dim huboError As Boolean = False
                Try
                    ' DETPC rows are keyed by origin branch, comprobante type and this machine's
                    ' IP. When an ULTIMO row matches, the printer name is read from that same key.
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then

                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    Else

                        ' Without a DETPC match for the origin, only users at level 2 get a
                        ' fallback that repeats the lookup with the destination branch
                        ' (TextBox2.Tag).
                        If UsuNivel = 2 Then

                            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                        End If

                    End If
                Catch ex As Exception
                    ' The flag lets the Finally block skip its own "no range" message, so the user
                    ' sees only one message for a single failure.
                    huboError = True

                    Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante")

                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label5.Text = ""

                    TextBox4.Text = ""
                    NumeroSugerido = ""

                Finally
                    ' Finally runs on both the success and error paths. An empty TextBox4 here is
                    ' treated as a comprobante with no number range, and the type selection is
                    ' wiped. Focus returns to it so another type can be chosen.
                    If TextBox4.Text = "" Then
                        If Not huboError Then Mensajes("Este comprobante no tiene un rango de número asignado")

                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label5.Text = ""

                        TextBox4.Text = ""
                        NumeroSugerido = ""

                        TextBox3.Focus()
                    Else

                        ' "0" is handled like an empty name, matching how this file compares
                        ' Descripcion_Tabla results with "0" elsewhere.
                        If nomImpresora = "" Or nomImpresora = "0" Then

                            Mensajes("Esta maquina no tiene definida una impresora válida")

                        Else

                            ' A temporary PrintDocument checks, through PrinterSettings.IsValid,
                            ' that the stored name matches an installed printer. If it does not,
                            ' nomImpresora is cleared so later code sees no printer. The document
                            ' is disposed as soon as the check ends.
                            Dim _dPrintDocument As New PrintDocument
                            _dPrintDocument.PrinterSettings.PrinterName = nomImpresora

                            If Not _dPrintDocument.PrinterSettings.IsValid Then
                                Mensajes("La impresora especificada no es válida")
                                nomImpresora = ""
                            End If

                            _dPrintDocument.Dispose()

                        End If


                    End If
                End Try

            Else
                nomImpresora = ""

                TextBox4.Text = ""


                NumeroSugerido = ""

            End If

        End If
    End Sub


    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        ' The duplicate-number check applies only in edit mode and only when a number was typed.
        If cmdGrabar.Enabled = True Then
            If TextBox4.Text <> "" Then
                Dim validacod As Long
                ' Searches for another transfer with the same NUMTRANSFERENCIA, company and
                ' comprobante type. The CODTRANSFERENCIA <> Val(TextBox8.Text) condition leaves
                ' out the record being edited, so re-saving it is not flagged. Val of an empty box
                ' gives 0.
                validacod = funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND CODTRANSFERENCIA <> " & Val(TextBox8.Text) & " ")
                ' Any code above zero counts as a clash. Focus returns to the number, but the
                ' value is kept for correction.
                If validacod > 0 Then
                    Mensajes("Número de Comprobante ya Existe.!!!")
                    TextBox4.Focus()
                End If

            End If

        End If

    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated

        ' Reads FECHAVALIDEZ from the active range whose RANGO1..RANGO2 contains the typed number
        ' for this comprobante type. For example, number 150 with an active range 101–200 returns
        ' that range's date. "0" is the not-found value tested next.
        validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)

        If validez <> "0" Then

            FechaValidez = CDate(validez)

            HOY = CDate(Fecha1.Text)

            ' The stamp counts as expired only when its validity date is earlier than the document
            ' date. A document dated on the validity day itself still passes.
            If FechaValidez < HOY Then
                Mensajes("El timbrado del comprobante ya vencio")
                Fecha1.Focus()
                Exit Sub
            End If
        Else
            Mensajes("El comprobante no tiene fecha de validez")

            TextBox3.Focus()

            Exit Sub
        End If

        ' PERIODO1 and PERIODO2 are form-level strings, and "0" in either means no period is
        ' loaded. In that case focus goes back to the origin branch.
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then


            FechaPeriodo1 = CDate(PERIODO1)
            FechaPeriodo2 = CDate(PERIODO2)
            FECHA_temp = CDate(Fecha1.Text)

            ' Both period bounds are inclusive. A date equal to PERIODO1 or PERIODO2 is accepted.
            If FECHA_temp < FechaPeriodo1 Or FECHA_temp > FechaPeriodo2 Then
                Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                Fecha1.Focus()
                Exit Sub
            End If

        Else

            Mensajes("No se cuenta con el periodo de validez de comprobantes")

            TextBox1.Focus()
            Exit Sub

        End If

        ' This line is reached only after every check has passed. It shows whatever message the
        ' date control itself holds.
        Mensajes(Fecha1.Mensaje)

    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        ' After the currency is validated, an empty box loads the default currency, while a filled
        ' box fetches rates for the chosen one. Both paths end in MonedaCotizacion.
        If cmdGrabar.Enabled Then
            If TextBox5.Text = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
            End If
        End If
    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim oDs As DataSet = Nothing
            oDs = New DataSet

            ' Predeterminado is asked for the MONEDA row chosen by PRIORIDAD for this company.
            oDs = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")


            TextBox5.DataBindings.Clear()
            Label9.DataBindings.Clear()

            ' Adding each Binding fills Text or Tag from the current row of Table. Clearing the
            ' bindings straight after leaves those values as plain property values, with no live
            ' link to the DataSet.
            Label9.DataBindings.Add(New Binding("Text", oDs, "Table.DESMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Text", oDs, "Table.NUMMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Tag", oDs, "Table.CODMONEDA"))

            TextBox5.DataBindings.Clear()
            Label9.DataBindings.Clear()

            MonedaCotizacion()

        Catch ex As Exception

            ' Any failure, such as an empty result, leaves the currency unresolved with Tag 0.
            TextBox5.Tag = 0
            TextBox5.Text = ""
            Label9.Text = ""

        Finally

        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            ' Both rate boxes are emptied first, so that if the lookup fails or returns no row,
            ' the length test in Finally detects the missing rate.
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            ' Decimal places are set before the rates are written, so the values are formatted
            ' with the precision of the current currency.
            DecimalMonedas()

            Dim dtCotizacion As New DataSet
            dtCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox5.Tag, Fecha1.FechaCadena)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            ' Uses the same add-then-clear binding copy as MonedaPredeterminada, taking the two
            ' sale rates for TextBox5.Tag on the document date.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtCotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtCotizacion, "Table.Cotizacion2Venta"))

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch ex As Exception
        Finally
            ' This check runs even after a swallowed exception, so any failure surfaces as a
            ' "missing rate" message.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensajes("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Copies the first sale rate for the product's currency (TextBox7.Tag) into TxtMoneda15. There
    ''' is no Try here, so errors reach TextBox6_Validated. An empty result leaves the box blank,
    ''' and that caller's TryParse guard rejects it.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()

        TxtMoneda15.Text = ""
        Dim dtCotizacion As New DataSet
        dtCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, Fecha1.FechaCadena)

        TxtMoneda15.DataBindings.Clear()

        TxtMoneda15.DataBindings.Add(New Binding("Text", dtCotizacion, "Table.Cotizacion1Venta"))

        TxtMoneda15.DataBindings.Clear()

        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub


    ''' <summary>
    ''' The rate boxes follow the company-wide DecimalPrincipal setting. The amount and total boxes
    ''' follow the selected currency's DECIMALES flag, where "0" means none and anything else means
    ''' CANDECIMALESIMPORTE. Candecimales is shared form state.
    ''' </summary>
    Private Sub DecimalMonedas()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If


        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda5.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda7.TxtMonedaDecimales = Candecimales
        txtPrecio.TxtMonedaDecimales = Candecimales

    End Sub

    ''' <summary>
    ''' Applies the same rule to the boxes showing the product's cost and rate, based on the
    ''' product's own currency rather than the document's.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo) <> "0" Then

            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda8.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Else

            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda8.TxtMonedaDecimales = 0

        End If

    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' A right click, or a form that is not editable, moves focus away without loading any
        ' line.
        If cmdGrabar.Enabled = False Or e.Button = Windows.Forms.MouseButtons.Right Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            Dim _oGrid As DataGrid = CType(sender, DataGrid)
            ' HitTest maps the click to a grid row, and column 0 of that row is stored in Linea
            ' before CargarLinea runs. A click outside the rows fails in the item lookup, and the
            ' empty Catch ignores it.
            Dim _oHittest As DataGrid.HitTestInfo = _oGrid.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(_oHittest.Row, 0)
            dgDetalle.Select(_oHittest.Row)
            CargarLinea()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Totals the detail table: the value is the sum of CANTIDAD × COSTOULTIMO per row, plus the
    ''' sum of quantities. For example, rows 2×10 and 3×5 give 35 and 5. An empty table yields 0 and
    ''' 0.
    ''' </summary>
    Private Sub MakeTotales()
        Dim celcosto As Decimal
        Dim celtotal As Decimal
        Dim celcantidad As Decimal

        Dim totalgeneral As Decimal = 0
        Dim totalcantidad As Decimal = 0

        Dim lastrow As Integer = detTransferencias.Rows.Count

        For i As Integer = 1 To lastrow
            celcosto = detTransferencias.Rows(i - 1).Item("COSTOULTIMO")
            celcantidad = detTransferencias.Rows(i - 1).Item("CANTIDAD")
            celtotal = celcantidad * celcosto

            totalgeneral += celtotal
            totalcantidad += celcantidad

        Next i

        TxtMoneda6.Text = totalgeneral
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)


        TxtMoneda7.Text = totalcantidad
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)


    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        If TextBox6.Text <> "" Then

            ' The barcode must belong to an active product of this company. A result of 0 means it
            ' was not found.
            Dim validacod As Long = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
            ' The destination branch is read from the saved transfer identified by TextBox8, not
            ' from the TextBox2 box.
            CodSucursalDestino = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox8.Text), EmpCodigo)
            If validacod <> 0 Then

                ' With EstadoDetalle 0, the quantity defaults to 1 and the duplicate scan below
                ' applies. Other values skip both, so an existing line can be re-entered with its
                ' own code.
                If EstadoDetalle = 0 Then
                    TxtMoneda3.Text = 1
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If

                For i As Integer = 1 To detTransferencias.Rows.Count

                    If detTransferencias.Rows(i - 1).Item("Codigo") = TextBox6.Text And EstadoDetalle = 0 Then
                        Mensajes("Este producto ya fue ingresado")

                        TextBox6.Text = ""
                        TextBox7.Text = ""
                        TxtMoneda3.Text = ""
                        TxtMoneda4.Text = ""
                        TxtMoneda5.Text = ""
                        TextBox6.Focus()

                        Exit Sub

                    End If

                Next

                TextBox6.Tag = validacod

                If dtDatos.Rows.Count > 0 Then
                    dtDatos.Rows.Clear()
                End If

                ' The product data is requested with the typed origin branch text (TextBox1.Text),
                ' not its Tag.
                dtDatos = SentTransferencias.Productos_Datos(validacod, EmpCodigo, TextBox1.Text)

                TextBox7.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                TextBox7.Tag = dtDatos.Rows(0).Item("CODMONEDA")

                ' Decimal places must follow the product's currency before the costs are written
                ' into the boxes they configure.
                DecimalCotizacionProducto()

                TxtMoneda18.Text = dtDatos.Rows(0).Item("ULTIMOCOSTO")
                TxtMoneda8.Text = dtDatos.Rows(0).Item("COSTOPP")
                CodigoLinea.Text = dtDatos.Rows(0).Item("CODLINEA")

                CotizacionMonedaProducto()

                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)

                Dim celcantidad As Decimal = TxtMoneda3.Text
                Dim celcosto As Decimal = TxtMoneda18.Text
                Dim celultimocosto As Decimal = TxtMoneda8.Text

                ' The column argument closes the helper's expression and appends
                ' ISNULL(CANTIDADMAXIMA,0). The trailing --- starts a SQL comment, so whatever the
                ' helper adds afterwards is ignored. Both the limit and the stock below are read
                ' for TextBox2.Tag.
                cantidadmaxima = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(CANTIDADMAXIMA,0", "SUCURSALLIMITEPROD WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox2.Tag & " AND CODEMPRESA = " & EmpCodigo & " ---", "", "", EmpCodigo)
                Dim ExistenciaOrigen As String = ""

                ExistenciaOrigen = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(CANTIDAD,0", "PRODUCTOSUCURSAL", "CODPRODUCTO = " & TextBox6.Tag & " " & "AND CODSUCURSAL = " & TextBox2.Tag & " ---", "", EmpCodigo)

                ' The room left is the maximum minus the current stock. For example, a maximum of
                ' 100 and stock of 60 gives 40.
                TxtMoneda9.Text = CDec(cantidadmaxima) - CDec(ExistenciaOrigen)
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)

                ' When the product's currency differs from the document's, each cost is multiplied
                ' by the product rate and divided by the document rate. For example, a cost of 10
                ' at 7000 over 1 becomes 70000. Non-numeric rates or a zero document rate abort
                ' the line.
                If TextBox7.Tag <> TextBox5.Tag Then

                    Dim conversion As Decimal
                    Dim conversionSucursal As Decimal
                    If Not Decimal.TryParse(Me.TxtMoneda15.Text, conversion) OrElse Not Decimal.TryParse(Me.TxtMoneda1.Text, conversionSucursal) OrElse conversionSucursal = 0 Then
                        limpiarDetalle()
                        Mensajes("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
                        TextBox6.Focus()
                        Exit Sub
                    End If

                    celcosto = (celcosto * conversion) / conversionSucursal

                    celultimocosto = (celultimocosto * conversion) / conversionSucursal
                End If

                ' The converted ULTIMOCOSTO goes to the price box, and the converted COSTOPP is
                ' written back into TxtMoneda8.
                TxtMoneda4.TextoSQL(celcosto)
                TxtMoneda8.TextoSQL(celultimocosto)

            Else

                limpiarDetalle()

                Mensajes("El codigo de producto no existe")

                TextBox6.Focus()

            End If

        Else

            ' An empty code ends detail entry: the line is cleared and focus moves to saving.
            limpiarDetalle()

            cmdGrabar.Focus()

        End If

    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated

        If cmdGrabar.Enabled Then

            ' Blank boxes are set to 0 so that the Decimal conversions below do not fail on empty
            ' text.
            If TxtMoneda3.Text.Length = 0 Then
                TxtMoneda3.Text = 0
            End If
            If TxtMoneda4.Text.Length = 0 Then
                TxtMoneda4.Text = 0
            End If

            Dim celcantidad As Decimal = TxtMoneda3.Text
            Dim celimporte As Decimal = TxtMoneda4.Text

            ' The line total is quantity × price. For example, 3 × 12.5 gives 37.5.
            TxtMoneda5.TextoSQL(celcantidad * celimporte)

        End If
    End Sub


End Class
