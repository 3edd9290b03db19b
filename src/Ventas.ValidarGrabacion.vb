Partial Public Class Ventas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds the only table style for dgDsn. It applies only while the table bound to the grid is
    ''' named "detEsn". Width 0 hides CodProducto and Descripcion, so the grid shows line, ESN and
    ''' quantity.
    ''' </summary>
    Private Function MakeStyleDSN1()

        ' Sorting is turned off so the rows stay in the order they were added.
        Dim ts As DataGridTableStyle = New DataGridTableStyle()
        ts.MappingName = "detEsn"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False

        'Lin
        Dim tbcol As DataGridTextBoxColumn
        tbcol = New DataGridTextBoxColumn()
        tbcol.MappingName = "Lin"
        tbcol.HeaderText = "Línea"
        tbcol.Width = 50
        ts.GridColumnStyles.Add(tbcol)

        'CodProducto
        tbcol = New DataGridTextBoxColumn()
        tbcol.MappingName = "CodProducto"
        tbcol.HeaderText = "CodProducto"
        tbcol.Width = 0
        ts.GridColumnStyles.Add(tbcol)

        'Descripcion
        tbcol = New DataGridTextBoxColumn()
        tbcol.MappingName = "Descripcion"
        tbcol.HeaderText = "Descripcion"
        tbcol.Width = 0
        ts.GridColumnStyles.Add(tbcol)

        'ESN
        tbcol = New DataGridTextBoxColumn()
        tbcol.MappingName = "ESN"
        tbcol.HeaderText = "ESN"
        ' ESN takes whatever width the two fixed columns leave: a form 800 wide gives 800 - 330 =
        ' 470.
        tbcol.Width = Me.Width - 330
        ts.GridColumnStyles.Add(tbcol)

        'Cantidad
        tbcol = New DataGridTextBoxColumn()
        tbcol.MappingName = "Cantidad"
        tbcol.HeaderText = "Cantidad"
        tbcol.Width = 55
        ts.GridColumnStyles.Add(tbcol)

        ts.SelectionBackColor = Color.PaleGreen

        ' Clearing first leaves this style as the only one on the grid, even when the method runs
        ' again.
        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(ts)
    End Function
    ''' <summary>
    ''' Rebuilds the installment grid for the document number in TextBox1. Each installment read is
    ''' loaded into the payment fields, turned into a row, and the fields are cleared again.
    ''' </summary>
    Public Sub CargaFacturaCobrar()


        myDataSet2 = New DataSet()

        ' Val turns the number in TextBox1 into a numeric key, and text that is not a number gives
        ' 0.
        dr = sentVentas.drfaccob(Val(TextBox1.Text))
        ' The payment fields and the payment table are reset before reading, so no earlier
        ' document's values mix in.
        LimpiaFormaPago()
        MakeTableFpago()
        Try
            While dr.Read()


                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")

                ' The amount read from the database is passed through TextoSQL so the control
                ' holds it in the format it expects before the row is built.
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                ' Counts each installment read, one per row of the reader.
                cuentacuota += 1


                ' Called only after cuota, importe and vencimiento are all in place.
                ' LimpiaFormaPago then blanks them so the next installment starts empty.
                MakeDataSetCobranza()
                LimpiaFormaPago()
            End While
        Finally
            dr.Close()
            MakeDataStyleCobranza()
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the income-type table structure first, then replaces dtTipoIngreso with the rows
    ''' for the document in TextBox1.
    ''' </summary>
    Private Sub CargarTipoIngreso()

        MakeTableTipoIngreso()
        dtTipoIngreso = sentVentas.DsRecorrerDetalleTipoIngreso(Val(TextBox1.Text))

    End Sub
    ''' <summary>
    ''' Loads the saved detail lines of the document in TextBox1. It does this by replaying each
    ''' line through the same entry controls and the same MakeDataSet step used for manual entry,
    ''' then binding detVentas to dgDetalle.
    ''' </summary>
    Public Sub CargarDetalle()

        ' The entry fields start blank so that no line typed before the load leaks into the first
        ' row.
        limpiarDetalle()

        dr = sentVentas.drDetalle(Val(TextBox1.Text))

        MakeTable()
        Try
            While dr.Read()
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox9.Tag = dr("CODPRODUCTO")
                TextBox10.Text = dr("DESPRODUCTO")
                TextBox10.Tag = dr("CODMONEDA")
                TextBox35.Tag = dr("CODSUCURSAL")
                TextBox35.Text = dr("NUMSUCURSAL")
                TextBox38.Text = dr("NUMCELULAR")
                ClienteExento = dr("CLIENTEEXENTO")
                CodigoLinea.Text = dr("CODLINEA")
                TextBox36.Tag = dr("CODPRIORIDAD")
                TextBox36.Text = dr("NUMPRIORIDAD")
                ' These run once the product, currency, branch and priority of the row are set,
                ' and before quantity and price are loaded.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                Dim CAnTIDAD As Decimal = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                Dim preciov As Decimal = TxtMoneda4.Text

                ' A positive IVA sends the line amount to TxtMoneda6 and zeroes TxtMoneda5;
                ' otherwise the reverse. Example: price 10, quantity 3, IVA 10 gives TxtMoneda6 =
                ' 30 and TxtMoneda5 = 0.
                If dr("IVA") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(preciov * CAnTIDAD)
                Else
                    TxtMoneda5.TextoSQL(preciov * CAnTIDAD)
                    TxtMoneda6.Text = 0
                End If
                ' Both amounts are converted back to display format after the SQL-format
                ' assignment above.
                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                TxtMoneda18.TextoSQL(dr("COSTOULTIMO"))
                TxtMoneda19.TextoSQL(dr("IVA"))
                TxtMoneda33.TextoSQL(dr("DESC"))
                PrecioVentaLista = dr("PRECIOVENTALISTA")
                TxtMoneda31.Text = dr("COSTOPROMEDIO")
                Fecha3.Text = dr("FECHAVCTO")
                TextBox45.Text = dr("LOTE")
                ' Adds the row from the current control values; limpiarDetalle then clears them
                ' for the next line.
                MakeDataSet(0)
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            MakeDataStyle()
            Try
                ' With rows present, the current cell moves to the last line: 4 rows select row
                ' index 3, column 0. With none, the styles and data source are removed so the grid
                ' shows nothing.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detVentas
                    Dim selected As Integer = detVentas.Rows.Count - 1
                    Dim selectedCell As New DataGridCell(selected, 0)
                    dgDetalle.CurrentCell = selectedCell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Any binding error is shown to the user instead of leaving the load half done.
                MsgBox(ex.ToString)
            End Try
        End Try
        cmdNuevo.Focus()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()

    End Sub
    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click

    End Sub

    ''' <summary>
    ''' Validates the header, then the per-line detail tables, then the date range, then the credit
    ''' limit. Each failed check shows a message, focuses the field and leaves without saving. Only
    ''' when every check passes does it either open the payment panel or call Grabar.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        If TextBox3.Text = "" Then
            Mensajes("Ingrese un Comprobante")
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox4.Text = "" Then
            Mensajes("Ingrese un Numero")
            TextBox4.Focus()
            Exit Sub
        End If

        If Not IsDate(Fecha1.FechaCadena) Then
            Mensajes("Ingrese una fecha")
            Exit Sub
        End If
        If TextBox6.Text = "" Then
            Mensajes("Ingrese una Moneda")
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensajes("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' Val rejects a rate that reads as zero, which the empty-text check before it does not
        ' catch.
        If Val(TxtMoneda1.Text) = 0 Then
            Mensajes("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensajes("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If Val(TxtMoneda2.Text) = 0 Then
            Mensajes("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        ' An empty total is replaced by a value above VentasMinimo, which forces the customer
        ' check below.
        If TxtMoneda12.Text = "" Then
            TxtMoneda12.Text = VentasMinimo + 100
        End If
        ' Above the minimum a customer is required. At or below it, a blank customer falls back to
        ' CodClienteGeneral. Example: with a minimum of 500 and a total of 300, the general
        ' customer is used.
        If CDec(TxtMoneda12.Text) > VentasMinimo Then
            If TextBox2.Text = "" Then
                Mensajes("Ingrese un Cliente...")
                TextBox2.Focus()
                Exit Sub
            End If
        Else
            If TextBox2.Text.Trim.Length = 0 Then
                TextBox2.Tag = CodClienteGeneral
            End If
        End If
        If TextBox7.Text.Length = 0 Then
            Mensajes("Ingrese un Vendedor")
            TextBox7.Focus()
            Exit Sub
        End If

        ' For GIRC a transaction reference is required. If the field is empty the user is prompted
        ' once, and the value is stored with its label prefix.
        If TextBox3.Text = "GIRC" Then
            If TextBox18.Text.Length = 0 Then
                Dim Valor As String = ""
                Valor = InputBox("Ingrese el Nro de Referencia de la Transaccion")
                TextBox18.Text = "NºRef.Trans.: " + Valor
            End If
            Dim stra As String = "NºREF.TRANS.: "
StartCheck:
            ' The comparison is upper-cased, so a field holding only the prefix matches in any
            ' letter case. Cancelling InputBox also returns an empty value, so the prompt keeps
            ' coming back until something is typed after the prefix.
            If TextBox18.Text.ToUpper = stra Then
                Dim Valor As String = ""
                Valor = InputBox("Ingrese el Nro de Referencia de la Transaccion")
                TextBox18.Text = "NºRef.Trans.: " + Valor
                GoTo StartCheck
            End If

        End If
        ' The same prompt-and-repeat rule applies to RC, with an operation number instead of a
        ' reference.
        If TextBox3.Text = "RC" Then
            If TextBox18.Text.Length = 0 Then
                Dim Valor As String = ""
                Valor = InputBox("Ingrese el Nro de Operación")
                TextBox18.Text = "NºOperacion.: " + Valor
            End If
            Dim stra As String = "NºOPERACION.: "
StartCheck2:
            If TextBox18.Text.ToUpper = stra Then
                Dim Valor As String = ""
                Valor = InputBox("Ingrese el Nro de Operación")
                TextBox18.Text = "NºOperacion.: " + Valor
                GoTo StartCheck2
            End If

        End If
        ' A document with no detail lines is never saved.
        If detVentas.Rows.Count = 0 Then
            Mensajes("El comprobante número " + TextBox4.Text + " no contiene lineas de Detalle ")
            TextBox9.Focus()
            Exit Sub
        End If

        ' The detail checks run only while the button reads "&Grabar". Any other caption goes
        ' straight to Grabar at the end.
        If cmdGrabar.Text = "&Grabar" Then
            For intFila As Long = 0 To detVentas.Rows.Count - 1
                ' Every card-line product except CARGAEXPRES must have at least one row in
                ' detTarjeta. The filter compares CodProducto as a number built from the row
                ' value.
                If detVentas.Rows(intFila)("CodLinea") = CodLineaTarjeta And detVentas.Rows(intFila)("CodProducto") <> CARGAEXPRES Then
                    detTarjeta.DefaultView.RowFilter = "CodProducto = " & detVentas.Rows(intFila)("CodProducto")
                    If detTarjeta.DefaultView.Count = 0 Then
                        Mensajes("El Producto " & detVentas.Rows(intFila)("Descripcion") & " es de la Linea Tarjeta y no Tiene Detalle de TPY Cargado..")
                        ' Each filter is reset before leaving or moving on, because DefaultView
                        ' belongs to the table and a leftover filter would hide rows from other
                        ' code that reads the view.
                        detTarjeta.DefaultView.RowFilter = ""
                        dgDetalle.Select(intFila)
                        Exit Sub
                    End If
                    detTarjeta.DefaultView.RowFilter = ""
                End If
            Next

            ' Device-line products must have at least one ESN row in detDsn.
            For intFila As Long = 0 To detVentas.Rows.Count - 1
                If detVentas.Rows(intFila)("CodLinea") = CodLineaDsn Then
                    detDsn.DefaultView.RowFilter = "CodProducto = " & detVentas.Rows(intFila)("CodProducto")
                    If detDsn.DefaultView.Count = 0 Then
                        Mensajes("El Producto " & detVentas.Rows(intFila)("Descripcion") & " es de la Linea Aparatos y no Tiene Detalle de ESN generado..")
                        detDsn.DefaultView.RowFilter = ""
                        dgDetalle.Select(intFila)
                        Exit Sub
                    End If
                    detDsn.DefaultView.RowFilter = ""
                End If
            Next


            'TELEFONIA
            For intFila As Long = 0 To detVentas.Rows.Count - 1
                ' SIM card products must have at least one number row in detSimcard.
                If detVentas.Rows(intFila)("CodLinea") = CodLineaSimCard Then
                    detSimcard.DefaultView.RowFilter = "CodProducto = " & detVentas.Rows(intFila)("CodProducto")
                    If detSimcard.DefaultView.Count = 0 Then
                        Mensajes("El Producto " & detVentas.Rows(intFila)("Descripcion") & " es de la Linea SIMCARD y no Tiene Detalle de Números")
                        detSimcard.DefaultView.RowFilter = ""
                        dgDetalle.Select(intFila)
                        Exit Sub
                    End If
                    detSimcard.DefaultView.RowFilter = ""
                End If
            Next

            ''TARJETA
            Dim ValorMac As Decimal = 0
            ' Card quantities are matched by summing the Cantidad column of detTarjeta rows for
            ' the product. Example: rows of 5 and 3 match a sale line of 8.
            For intFila As Long = 0 To detVentas.Rows.Count - 1
                ValorMac = 0
                If detVentas.Rows(intFila)("CodLinea") = CodLineaTarjeta And detVentas.Rows(intFila)("CodProducto") <> CARGAEXPRES Then

                    For intRec As Long = 0 To detTarjeta.Rows.Count - 1
                        If detTarjeta.Rows(intRec)("CodProducto") = detVentas.Rows(intFila)("CodProducto") Then
                            ValorMac = ValorMac + detTarjeta.Rows(intRec)("Cantidad")
                        End If
                    Next
                    If IsDBNull(ValorMac) Then
                        ValorMac = 0
                    End If

                    If ValorMac <> detVentas.Rows(intFila)("Cantidad") Then
                        Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de la Venta...")
                        dgDetalle.Select(intFila)
                        Exit Sub
                    End If
                End If
            Next

            ' For devices each detDsn row is one code, so the count of filtered rows must equal
            ' the line's Cantidad.
            For intFila As Long = 0 To detVentas.Rows.Count - 1
                ValorMac = 0
                If detVentas.Rows(intFila)("CodLinea") = CodLineaDsn Then
                    detDsn.DefaultView.RowFilter = " CodProducto = " & detVentas.Rows(intFila)("CodProducto")
                    If detDsn.DefaultView.Count <> detVentas.Rows(intFila)("Cantidad") Then
                        Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de la Venta...")
                        detDsn.DefaultView.RowFilter = ""
                        dgDetalle.Select(intFila)
                        Exit Sub
                    End If
                    detDsn.DefaultView.RowFilter = ""
                End If
            Next

            ' SIM cards follow the same rule: one detSimcard row per unit sold.
            For intFila As Long = 0 To detVentas.Rows.Count - 1
                ValorMac = 0
                If detVentas.Rows(intFila)("CodLinea") = CodLineaSimCard Then
                    detSimcard.DefaultView.RowFilter = " CodProducto = " & detVentas.Rows(intFila)("CodProducto")
                    If detSimcard.DefaultView.Count <> detVentas.Rows(intFila)("Cantidad") Then
                        Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de la Venta...")
                        detSimcard.DefaultView.RowFilter = ""
                        dgDetalle.Select(intFila)
                        Exit Sub
                    End If
                    detSimcard.DefaultView.RowFilter = ""
                End If
            Next

            ' Counts records as one per detail line, plus blocks of the extra tables: 5 card rows
            ' or 10 SIM/ESN rows per block. From 1 to 5 card rows count as 1. Above that the
            ' integer part is used, so 12 card rows add Int(2.4) = 2. An empty table adds 0.
            Dim TotalRegistro As Long = 0
            TotalRegistro = TotalRegistro + detVentas.Rows.Count
            If detTarjeta.Rows.Count <= 5 And detTarjeta.Rows.Count > 0 Then
                TotalRegistro = TotalRegistro + 1
            Else
                TotalRegistro = TotalRegistro + Int((detTarjeta.Rows.Count / 5))
            End If

            If detSimcard.Rows.Count <= 10 And detSimcard.Rows.Count > 0 Then
                TotalRegistro = TotalRegistro + 1
            Else
                TotalRegistro = TotalRegistro + Int((detSimcard.Rows.Count / 10))
            End If

            If detDsn.Rows.Count <= 10 And detDsn.Rows.Count > 0 Then
                TotalRegistro = TotalRegistro + 1
            Else
                TotalRegistro = TotalRegistro + Int((detDsn.Rows.Count / 10))
            End If


            ' The date window applies unless CondicionGrabar is set or the user level is 1. The
            ' Else branch resets CondicionGrabar, so that bypass lasts for a single save.
            If Not CondicionGrabar And Not Principal.UsuNivel = 1 Then
                ' A past date may lag today by at most FechaMenor days. Example: today is the 10th
                ' and the invoice date is the 3rd, a 7-day lag, which is blocked when FechaMenor
                ' is 5.
                If FechaActual > Fecha1.FechaCadena Then
                    Dim resultado As New TimeSpan
                    resultado = FechaActual.Subtract(Fecha1.FechaDate)
                    Dim Dias As Long
                    Dias = resultado.Days
                    If Dias > FechaMenor Then
                        MsgBox("No se puede Facturar con diferencia de fecha menor a " & FechaMenor & " dia/s...." & vbCrLf & "¡¡¡Consulte con el Administrador!!!..", MsgBoxStyle.Critical, "Advertencia")
                        Fecha1.Focus()
                        Exit Sub
                    End If
                ElseIf FechaActual < Fecha1.FechaCadena Then
                    Dim resultado As New TimeSpan
                    resultado = CDate(Fecha1.FechaCadena).Subtract(FechaActual)
                    Dim Dias2 As Long
                    Dias2 = resultado.Days
                    If Dias2 > FechaMayor Then
                        MsgBox("No se puede Facturar con diferencia de fecha mayor a " & FechaMayor & " dia/s...." & vbCrLf & "¡¡¡Consulte con el Administrador!!! ", MsgBoxStyle.Critical, "Advertencia")
                        Fecha1.Focus()
                        Exit Sub
                    End If
                End If
            Else
                CondicionGrabar = False
            End If
            '
            If TextBox13.Text = 1 Then
                ' The credit check runs only when TextBox13 is 1 and CONTROLLIMITE is 1. It takes
                ' the customer's balance, adds the invoice converted by the rate in TxtMoneda1,
                ' and compares the sum with the limit.
                If CONTROLLIMITE = 1 Then
                    totalsaldo = funcion.TraeSaldoCliente(TextBox2.Tag, EmpCodigo, Fecha1.Text)
                    LimiteCredito = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(LIMCREDITO,0", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                    Dim Saldoant As Decimal
                    Dim Saldoant2 As Decimal
                    Dim ImporteFactura As Decimal
                    Dim CotizacionFactura As Decimal
                    Saldoant = 0
                    CotizacionFactura = TxtMoneda1.Text
                    ImporteFactura = TxtMoneda12.Text
                    ' Example: a balance of 1000 plus an invoice of 50 at a rate of 7 gives 1350,
                    ' which is rejected against a limit of 1200.
                    Saldoant = totalsaldo + ImporteFactura * CotizacionFactura

                    If Saldoant > LimiteCredito Then
                        Mensajes("Este cliente supera su límite de crédito definido")
                        Exit Sub
                    End If
                    ' The unconverted invoice amount alone must also not exceed the limit.
                    Saldoant2 = LimiteCredito
                    If Saldoant2 < ImporteFactura Then
                        MessageBox.Show("Este cliente supera su límite de crédito definido!!" & vbCrLf & "Consulte con el Administrador.", _
                            Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If

                End If
                ' This path sets up the first due date and shows Panel1. The save then continues
                ' from btAceptar instead of here.
                PrimerVencimiento()
                Panel1.Visible = True
                btAceptar.Focus()
            Else
                Grabar()
            End If
        Else
            ' Reached when the button caption is not "&Grabar", skipping every detail, date and
            ' credit check above.
            Grabar()
        End If
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click

        Cancelar()

    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click

        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

End Class
