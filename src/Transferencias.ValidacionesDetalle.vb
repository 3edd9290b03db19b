Imports System.data
Imports System.Data.SqlClient
Imports Funcion


Partial Public Class Transferencias
    Inherits System.Windows.Forms.Form

#Region "Programacion UI"

    ''' <summary>
    ''' Checks the date in a fixed order: a complete mask, then the stamp validity for "TR"
    ''' receipts, then the allowed period. Each failure shows a message, puts focus back and stops,
    ''' so a later check runs only on a date that passed the earlier ones.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        
        Dim textoFecha As String = Fecha1.Text
        Dim longitud As Integer = textoFecha.Length
        ' An untouched mask still holds only its separators, "  /  /    ", and a length under 10
        ' rejects any text shorter than DD/MM/AAAA.
        If textoFecha = "  /  /    " Or longitud < 10 Then
            Mensajes("Ingrese la fecha (DD/MM/AAAA)")
            Fecha1.Focus()
            Exit Sub
        End If

        If TextBox3.Text = "TR" Then

            ' Looks up the validity date of the active range for this receipt type whose
            ' RANGO1..RANGO2 holds the number in TextBox4. The code treats a "0" result as no such
            ' range.
            validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)
            If validez <> "0" Then

                FechaValidez = CDate(validez)
                HOY = Fecha1.Text
                ' The stamp counts as expired only when its validity date is earlier than the
                ' document date, so a validity date equal to the document date still passes.
                If CDate(FechaValidez) < HOY Then
                    Mensajes("El timbrado ya vencio")
                    Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensajes("El comprobante no tiene fecha de validez")
                TextBox3.Focus()
                Exit Sub

            End If
        End If

        ' When the save button reads "&Grabar", the date is always checked against
        ' PERIODO1..PERIODO2. Under any other caption it is checked only when it differs from
        ' FEC_TEM1.
        If cmdGrabar.Text = "&Grabar" Then
            ' A "0" in either bound means no period was loaded, and the date is blocked rather
            ' than let through unchecked.
            If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                FechaPeriodo1 = PERIODO1
                FechaPeriodo2 = PERIODO2
                FECHA = Fecha1.Text
                ' Both bounds are inclusive, so a date equal to PERIODO1 or PERIODO2 is accepted.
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
        Else
            If FEC_TEM1 <> Fecha1.Text Then
                If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                    FechaPeriodo1 = PERIODO1
                    FechaPeriodo2 = PERIODO2
                    FECHA = Fecha1.Text
                    If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                        Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                        ' Putting FEC_TEM1 back makes the box equal to it again, so leaving the
                        ' field a second time skips the period check.
                        Fecha1.Text = FEC_TEM1
                        Fecha1.Focus()
                        Exit Sub
                    End If
                Else
                    Mensajes("No se cuenta con el periodo de validez de comprobantes")
                    TextBox1.Focus()
                    Exit Sub
                End If
            End If
        End If
        ' Reached only when every check passed, and shows whatever message the date control itself
        ' reports.
        Mensajes(Fecha1.Mensaje)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' Validates the currency number against MONEDA, fills Label9 and shows the helper's
        ' message. Rates load only while saving is enabled: an empty box falls back to the default
        ' currency, and any other value loads that currency's rates.
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If cmdGrabar.Enabled = True Then
            If TextBox5.Text = "" Then
                MonedaPredeterminada()

            Else
                MonedaCotizacion()
            End If

        End If
    End Sub

    Private Sub MonedaPredeterminada()

        Try
            Dim dtDatos As New DataSet
            ' Gets the default currency row, passing PRIORIDAD as the last argument. The binding
            ' paths below read columns of the DataSet's table named "Table".
            dtDatos = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            TextBox5.DataBindings.Clear()
            Label9.DataBindings.Clear()

            ' Adding each binding copies the first row's DESMONEDA, NUMMONEDA and CODMONEDA into
            ' the controls. Clearing the bindings right after keeps those values but leaves the
            ' controls untied from the DataSet.
            Label9.DataBindings.Add(New Binding("Text", dtDatos, "Table.DESMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Text", dtDatos, "Table.NUMMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Tag", dtDatos, "Table.CODMONEDA"))
            TextBox5.DataBindings.Clear()
            Label9.DataBindings.Clear()

            ' Runs only after TextBox5.Tag holds the default currency code, because the rate
            ' lookup reads that tag.
            MonedaCotizacion()


        Catch
            ' Any failure leaves no currency selected: tag 0 and a blank number and description.
            TextBox5.Tag = 0
            TextBox5.Text = ""
            Label9.Text = ""
        Finally

        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            ' Both rate boxes are blanked first, so a failed lookup leaves them empty and the
            ' check in Finally reports it.
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            ' Decimal places are set before the rates are written into the boxes.
            DecimalMonedas()
            Dim dtCotizacion As New DataSet
            ' The lookup reads TextBox5.Tag and Fecha1.FechaCadena, so the rates match those two
            ' values only as they stood at the time of this call.
            dtCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox5.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.DataBindings.Add(New Binding("Text", dtCotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtCotizacion, "Table.Cotizacion2Venta"))

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()


            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            ' Finally runs even after the empty Catch swallows an error, so a missing rate and a
            ' failed lookup end in the same prompt. One blank rate is enough to show it.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensajes("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills TxtMoneda15 with the first rate of the product's currency (TextBox7.Tag) on the
    ''' document date, which TextBox6_Validated later uses to convert prices. It has no error
    ''' handling, so a failure reaches the caller.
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


    Private Sub DecimalMonedas()
        ' The two rate boxes get CANDECIMALESIMPORTE places only when DecimalPrincipal is true for
        ' the company; otherwise they get none.
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0

        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE

        End If


        ' The amount boxes follow the DECIMALES setting of the document currency in TextBox5.Tag:
        ' "0" means whole numbers, and any other value means CANDECIMALESIMPORTE places, also kept
        ' in Candecimales.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        ' TxtMoneda3, read as the quantity elsewhere, always takes three decimals whatever the
        ' currency.
        TxtMoneda3.TxtMonedaDecimales = 3
        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda5.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales

        TxtMoneda7.TxtMonedaDecimales = Candecimales
        txtPrecio.TxtMonedaDecimales = Candecimales

    End Sub


    ''' <summary>
    ''' Sets decimals for the product's rate and cost boxes from the DECIMALES setting of the
    ''' product currency in TextBox7.Tag. That tag must already be filled, as it is when
    ''' TextBox6_Validated calls this.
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

#End Region

#Region "Programacion Grilla"

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' A click loads a line only while saving is enabled and the button is not the right one.
        ' Otherwise focus goes to cmdNuevo.
        If cmdGrabar.Enabled = False Or e.Button = MouseButtons.Right Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        ' Any error here, for example from a click that hits no row, is ignored and no line is
        ' loaded.
        Try
            Dim Donde As DataGrid = sender
            ' HitTest maps the click position to a row. The value in column 0 of that row is
            ' stored in Linea before the row is selected and CargarLinea runs.
            Dim Where As DataGrid.HitTestInfo = Donde.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(Where.Row, 0)
            dgDetalle.Select(Where.Row)
            CargarLinea()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Scrolling the grid moves the focus off it: to the product box while saving, else to
    ''' cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox6.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Totals the lines in detTransferencias: the value is the sum of CANTIDAD times COSTOULTIMO,
    ''' and the quantity is the sum of CANTIDAD. Lines (2, 1500) and (3, 1000) give a value of 6000
    ''' and a quantity of 5; an empty table gives 0 and 0.
    ''' </summary>
    Private Sub MakeTotales()
        Dim Total As Decimal
        Dim sumacantidades, Cant, Costo As Decimal
        sumacantidades = 0
        For Fila As Integer = 1 To detTransferencias.Rows.Count
            Costo = detTransferencias.Rows(Fila - 1).Item("COSTOULTIMO")
            Cant = detTransferencias.Rows(Fila - 1).Item("CANTIDAD")
            Total += Cant * Costo
            sumacantidades += Cant
        Next
        ' TxtMoneda6 takes the value total and TxtMoneda7 the quantity total, each shown with the
        ' decimals DecimalMonedas gave it.
        TxtMoneda6.Text = Total
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda7.Text = sumacantidades
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

    End Sub

#End Region

#Region "Programacion Detalle"

    ''' <summary>
    ''' Turns the typed barcode into an active product and prepares the line. It rejects duplicates
    ''' and products without stock at the origin branch, sets up expiry entry, loads description,
    ''' currency, costs and rate, shows the destination's remaining room, and converts price and
    ''' cost to the document currency. An empty box clears the line and moves focus to cmdGrabar.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim Codigo As Long

        If TextBox6.Text <> "" Then
            '____________________________________________aqui tira el codigo en el codigo en el detalle
            Codigo = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
            ' MANEJAVENC for the same barcode decides below whether the product may repeat on
            ' several lines and whether the expiry date box is editable.
            manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

            ' A code of 0 means no active product has this barcode.
            If Codigo <> 0 Then
                ' With EstadoDetalle at 0, a new line starts with a quantity of 1.
                If EstadoDetalle = 0 Then
                    TxtMoneda3.Text = 1D
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If
                ' A barcode already on a line is rejected only when EstadoDetalle is 0 and
                ' MANEJAVENC is 0. Products with MANEJAVENC set may appear on several lines.
                For Fila As Integer = 1 To detTransferencias.Rows.Count ' buscar codigos repetidos
                    If detTransferencias.Rows(Fila - 1).Item("Codigo") = TextBox6.Text And EstadoDetalle = 0 And manejavenc = 0 Then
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
                'asigno el valor al descativado
                TextBox6.Tag = Codigo
                '_________________________________________________________________________________________
                If manejavenc = 0 Then
                    ' For products with MANEJAVENC 0, Fecha3 and TextBox45 become read-only. The
                    ' product's stock at the origin branch (TextBox1.Tag) must then be above 0, or
                    ' the line stops here.
                    Fecha3.ReadOnly = True
                    TextBox45.ReadOnly = True
                    'aca control el requisito para sacar existencia del sistema , si no es igual a cero debe mostrar el aviso 
                    If funcion.ExecuteScalar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & TextBox1.Tag & " AND CODPRODUCTO = " & TextBox6.Tag & " ") <= 0 Then
                        MessageBox.Show("Atención!! Este producto no tiene existencia en esta Sucursal, favor verifique!!", "Transferencias", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        TextBox6.Focus()
                        Exit Sub

                    End If


                Else
                    Fecha3.ReadOnly = False
                    TextBox45.ReadOnly = False
                End If

                ' MANEJAVENC is read again by product code. When it is 1, Fecha3 gets the earliest
                ' expiry date with stock left at the origin branch, formatted dd/mm/yyyy by style
                ' 103, and CargarLote runs.
                If funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", TextBox6.Tag, EmpCodigo) = 1 Then
                    manejavenc = 1
                    Fecha3.ReadOnly = False
                    Fecha3.Text = funcion.ExecuteScalar("SELECT ISNULL(CONVERT(VARCHAR(10),FECHAVCTO,103),'') AS FECHAVCTO FROM " _
                                                        & "PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox6.Tag & " AND " _
                                                        & "CODSUCURSAL = " & TextBox1.Tag & " AND CANTIDAD > 0 ORDER BY FECHAVCTO")
                    CargarLote()

                Else
                    manejavenc = 0
                    Fecha3.ReadOnly = True

                End If

                ' Old rows are dropped before dtDatos is replaced with this product's data for the
                ' origin branch.
                If dtDatos.Rows.Count > 0 Then dtDatos.Rows.Clear()

                dtDatos = Me.SentTransferencias.Productos_Datos(Codigo, EmpCodigo, TextBox1.Tag)

                LimpiarDatabinds()

                ' The bindings copy the description and currency code into TextBox7, ULTIMOCOSTO
                ' and COSTOPP into TxtMoneda18 and TxtMoneda8, and the line code into CodigoLinea.
                TextBox7.DataBindings.Add(New Binding("Text", dtDatos, "DESPRODUCTO"))
                TextBox7.DataBindings.Add(New Binding("Tag", dtDatos, "CODMONEDA"))

                ' Runs only after TextBox7.Tag is bound, because both this call and
                ' CotizacionMonedaProducto read the product currency from that tag.
                DecimalCotizacionProducto()
                TxtMoneda18.DataBindings.Add(New Binding("Text", dtDatos, "ULTIMOCOSTO"))
                TxtMoneda8.DataBindings.Add(New Binding("Text", dtDatos, "COSTOPP"))

                CodigoLinea.DataBindings.Add(New Binding("Text", dtDatos, "CODLINEA"))

                CotizacionMonedaProducto()
                LimpiarDatabinds()

                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                Dim Cant, Precio, Costo As Decimal

                Cant = TxtMoneda3.Text
                ' Precio starts as ULTIMOCOSTO and Costo as COSTOPP, both still in the product's
                ' currency.
                Precio = TxtMoneda18.Text
                Costo = TxtMoneda8.Text

                Dim Campo As String
                Campo = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(SUM(TD.CANTIDADTRANFERENCIA),0", "TRANFERENCIA T " & _
                                                  "INNER JOIN TRANSFERENCIASDETALLE TD ON T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA " & _
                                                  "WHERE TD.CODPRODUCTO = " & TextBox6.Tag & " AND T.SUCURSALDESTINO = " & TextBox2.Tag & " AND CODEMPRESA = " & EmpCodigo & "" & _
                                                  " AND T.FECHATRANSFERENCIA = CAST('" & Fecha1.FechaCadena & "' AS DATETIME) " & _
                                                  "" & _
                                                  "GROUP BY TD.CODPRODUCTO " & _
                                                  " ---", "", "", EmpCodigo)

                ' Reads the destination branch's maximum for this product from SUCURSALLIMITEPROD,
                ' using 0 when the value is null. The trailing --- opens a SQL line comment, so
                ' nothing placed after this text in the statement takes effect.
                cantidadmaxima = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(CANTIDADMAXIMA,0", "SUCURSALLIMITEPROD " _
                                                           & "WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox2.Tag & " AND CODEMPRESA = " & EmpCodigo & " ---", "", "", EmpCodigo)
                Dim porhacer As String
                porhacer = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(CANTIDAD,0", "PRODUCTOSUCURSAL", "CODPRODUCTO = " & TextBox6.Tag & " " _
                                                     & "AND CODSUCURSAL = " & TextBox2.Tag & " ---", "", EmpCodigo)

                ' TxtMoneda9 shows the room left at the destination, computed as the maximum minus
                ' the current stock there. A limit of 100 with 30 in stock shows 70, and the
                ' result goes negative when stock exceeds the limit.
                TxtMoneda9.Text = CDec(cantidadmaxima) - CDec(porhacer)

                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                ' Price and cost are converted only when the product's currency differs from the
                ' document's, as value times product rate over document rate. A cost of 10 with a
                ' product rate of 7000 and a document rate of 1 becomes 70000.
                If TextBox7.Tag <> TextBox5.Tag Then
                    ' Both rates must be present before the division. A blank rate stops the line
                    ' with the same prompt MonedaCotizacion uses.
                    If TxtMoneda15.Text.Length = 0 Or TxtMoneda1.Text.Length = 0 Then
                        Mensajes("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
                        TextBox6.Focus()
                        Exit Sub
                    End If
                    Dim CotizacionProd As Decimal = TxtMoneda15.Text 'cotizacion del producto respectode la moneda extranjera
                    Dim CotizacionPrincipal As Decimal = TxtMoneda1.Text
                    Precio = (Precio * CotizacionProd) / CotizacionPrincipal
                    Costo = (Costo * CotizacionProd) / CotizacionPrincipal

                End If
                ' TxtMoneda4 receives the converted ULTIMOCOSTO as the line price, and TxtMoneda8
                ' the converted COSTOPP.
                TxtMoneda4.TextoSQL(Precio)
                TxtMoneda8.TextoSQL(Costo)

            Else
                ' A barcode with no active product clears the line and keeps focus on the barcode
                ' box.
                limpiarDetalle()
                Mensajes("El codigo de producto no existe")
                TextBox6.Focus()
            End If
        Else
            limpiarDetalle()

            cmdGrabar.Focus()


        End If
    End Sub

    ''' <summary>
    ''' The quantity must fit the origin branch's stock (TextBox1.Tag); the line total is then
    ''' quantity by cost, as txtmoneda4_Validated gives it.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If cmdGrabar.Enabled = True Then
            ' Nothing is checked until both the quantity and the cost are filled in.
            If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub
            Try
                ' Reads the stock rows for the product at the origin branch; the requested
                ' quantity must not exceed the cantidad of any row.
                dr = SentTransferencias.Producto_Sucursal(Val(TextBox6.Tag), TextBox1.Tag)
                Dim cantidad1 As Decimal = TxtMoneda3.Text
                Dim cantidad2 As Decimal
                If Not dr.HasRows Then
                    Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TxtMoneda3.Text = ""
                    TxtMoneda3.Focus()
                    Exit Sub
                End If
                Do While dr.Read
                    cantidad2 = dr("cantidad")
                    If cantidad1 > cantidad2 Then
                        ' The stock is shown rounded to whole units, so a request for 12 against a
                        ' stock of 10 reports 10 units.
                        Mensajes("Este producto no tiene suficiente existencia en esta Sucursal, " & "solamente posee " & Math.Round(cantidad2, 0) & " und.")
                        TxtMoneda3.Text = ""
                        TxtMoneda3.Focus()
                        Exit Sub
                    End If
                Loop
            Finally
                ' The reader is closed in Finally, so the early Exit Sub paths do not leave it
                ' open.
                If dr IsNot Nothing Then dr.Close()
            End Try

            Dim Cantidad, Costo As Decimal
            Cantidad = TxtMoneda3.Text
            Costo = TxtMoneda4.Text
            ' The line total is the quantity times the cost in TxtMoneda4: 3 units at 1500 give
            ' 4500.
            TxtMoneda5.TextoSQL(Cantidad * Costo)
        End If
    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled = True Then
            ' A blank quantity or cost is written back as 0 so the product can always be computed;
            ' a blank quantity with a cost of 1500 gives a total of 0.
            If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
            If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0

            Dim Cantidad, Costo As Decimal

            Cantidad = TxtMoneda3.Text
            Costo = TxtMoneda4.Text

            TxtMoneda5.TextoSQL(Cantidad * Costo)

        End If

    End Sub


#End Region

#Region "Teclas de funcion"
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' The Up and Down arrows walk the header fields; Up from the origin branch wraps to the
        ' second rate box, TxtMoneda2.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox12.Focus()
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

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' From the barcode box, Up goes to the description in TextBox7 and Down goes back to the first
    ''' rate box.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        ' Enter moves on to the quantity. A NUL character is swallowed by marking the event
        ' handled.
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

   
End Class
