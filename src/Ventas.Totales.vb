' Partial form code that sets how many decimals the sale's amount fields show, loads the default
' IVA rate and the price priority order, handles clicks and keys on the detail grid, and
' recalculates the sale totals. DecimalMoneda sets canDecimales, which MakeTotales then uses for
' all its rounding, so DecimalMoneda has to run first for totals to round to the sale currency.
' The grid handlers and MakeTotales share the detVentas table and the Linea field. MakeTotales
' renumbers the "Lin" column 1..n, and the grid handler relies on that to turn a clicked line
' number into a row index. MakeTotales ends by calling CalcularVuelto, which receives the freshly
' written total.
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form



    Public Sub DecimalMoneda()
        ' The currency's DECIMALES value is found by matching NUMMONEDA against TextBox6. Any
        ' nonzero value gives CANDECIMALESIMPORTE decimals, and zero gives whole amounts.
        decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)

        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMoneda13.TxtMonedaDecimales = canDecimales
        TxtMoneda14.TxtMonedaDecimales = canDecimales
        TxtMoneda25.TxtMonedaDecimales = canDecimales
        TxtMoneda27.TxtMonedaDecimales = canDecimales
        TxtMoneda32.TxtMonedaDecimales = canDecimales
        ' canDecimalesRedondeo is kept equal to the display decimals.
        canDecimalesRedondeo = canDecimales
    End Sub
    Public Sub DecimalCotizacion()


        ' The exchange-rate fields use full importe decimals or none, depending on the company's
        ' main-currency decimal setting.
        If funcion.DecimalPrincipal(EmpCodigo) Then

            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda30.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda29.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
            TxtMoneda30.TxtMonedaDecimales = 0
            TxtMoneda29.TxtMonedaDecimales = 0
        End If
        ' TxtMoneda35 always gets 5 decimals, whichever branch ran.
        TxtMoneda35.TxtMonedaDecimales = 5

    End Sub

    Public Sub DecimalCotizacionProducto()

        ' The currency is looked up by CODMONEDA from TextBox10.Tag, and the DECIMALES result is
        ' used as a condition: nonzero means decimals.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda31.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda31.TxtMonedaDecimales = 0

        End If
        TxtMoneda35.TxtMonedaDecimales = 5

    End Sub
    Public Sub DecimalPrecio(ByVal moneda As Long)

        ' The same rule as DecimalCotizacionProducto, but for the currency passed in, applied to
        ' the price fields.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
            txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Else
            TxtMoneda24.TxtMonedaDecimales = 0
            txtPrecio.TxtMonedaDecimales = 0
        End If


    End Sub

    Private Sub IvaPredeterminado()

        Try
            Dim Datos As New DataSet
            Dim dat As New DataTable

            ' Old bindings are cleared first, because adding a second binding for the same
            ' property would fail.
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            Datos = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            ' TextBox12 takes the CODIVA of the dataset's current row, which is the default IVA
            ' code by PRIORIDAD.
            TextBox12.DataBindings.Add(New Binding("Text", Datos, "Table.CODIVA"))

            dat = sentIva.DsRecorrerDescripcion(Val(TextBox12.Text))
            ' Binding and then at once clearing the bindings copies the current PORCENTAJEIVA and
            ' COHEFICIENTE into the fields one time, so later edits are not written back to the
            ' table.
            TxtMoneda22.DataBindings.Add(New Binding("Text", dat, "PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dat, "COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As SqlClient.SqlException
            MsgBox(ex.ToString)
        Finally
            ' This runs even after an error. An empty rate means no default IVA was found.
            If TxtMoneda22.Text = "" Then
                Mensajes("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try

    End Sub

    Private Sub OrdenPrioridad()
        Try
            Dim dat As New DataTable
            TextBox14.DataBindings.Clear()

            ' The returned table holds the price priority order for the company, and its current
            ' row's CODPRIORIDAD goes into TextBox14.Tag.
            dat = sentVentas.OrdenPrioridad("CODPRIORIDAD", _
                                            "NUMPRIORIDAD", _
                                            "DESPRIORIDAD", _
                                            "PRECIOPRIORIDAD", _
                                            EmpCodigo)

            TextBox14.DataBindings.Add(New Binding("Tag", dat, "CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
            ' When nothing was bound, Tag stays unset. Under late-bound comparison, an unset Tag
            ' equals 0, so the warning shows.
            If TextBox14.Tag = 0 Then
                Mensajes("No existe orden en Precio Prioridad, por favor verifique")
            End If

        End Try

    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        Select Case e.KeyCode

            ' Delete only asks for confirmation and shows a message. No row is removed here.
            Case Is = Keys.Delete
                If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Mensajes("Borrando")
                End If
        End Select
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If e.Button = MouseButtons.Right Then
            Try
                Dim myDataGrid As DataGrid = sender
                ' Get the row/column coordinates from the mouse coordinates.
                Dim myHitTest As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
                ' Column 0 holds the 1-based line number ("Lin"). A click outside the rows makes
                ' the lookup throw, and the empty Catch ignores that.
                Linea = dgDetalle.Item(myHitTest.Row, 0)
                'Seleccionar la fila
                dgDetalle.Select(myHitTest.Row)
            Catch ex As Exception
            End Try
        Else
            ' Editing lines is allowed only while saving is enabled. Otherwise focus goes to the
            ' new-sale button.
            If cmdGrabar.Enabled = False Then
                cmdNuevo.Focus()
                Exit Sub
            End If
            Try
                Dim myDataGrid As DataGrid = sender
                ' Get the row/column coordinates from the mouse coordinates.
                Dim myHitTest As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
                Linea = dgDetalle.Item(myHitTest.Row, 0)
                'Seleccionar la fila
                dgDetalle.Select(myHitTest.Row)

                ' Linea - 1 turns the 1-based line number into a detVentas index. Bonus rows,
                ' those with a CodProductopromocion, can't be loaded for editing.
                If Not IsDBNull(detVentas.Rows(Linea - 1).Item("CodProductopromocion")) Then
                    limpiarDetalle()
                    Mensajes("Esta línea no se puede modificar porque corresponde a un producto BONIFICADO...")
                Else
                    CargarLinea()
                End If
            Catch ex As Exception
            Finally
                ' Focus returns to TextBox9 whether or not the line loaded.
                TextBox9.Focus()
            End Try
        End If
    End Sub
    Private Sub MakeTotales()
        Dim a As Decimal
        Dim i, Exento As Integer
        Dim montoexe, montoexeD, montograd, iva As Decimal
        Dim MontoIva As Decimal
        Dim Porciento As String
        Dim gravada As Decimal
        Dim MontoGravada As String
        Dim VALOR As Long
        Dim totalFilas As Long
        Dim descuento As Decimal
        Dim cantidadbonifica As Decimal
        Dim PrecioNeto As Decimal
        ' Exento is fixed at 1, so in this method the IVA is always treated as included in the
        ' taxed amounts.
        Exento = 1

        'agregado para comprobar is un codproducto lo uso en bonificar
        Dim comprobar As Long
        montoexe = 0
        montograd = 0
        montoexeD = 0
        iva = 0
        descuentogra = 0
        descuentoexe = 0
        totalFilas = detVentas.Rows.Count
        '** bucle que borra las dobonificaciones que existen sobrantes
        'verificando en dcumento detalle el codproducto y codproductopromociono ( el codproductopromocion es el aduuerente por asi decirlo)
        For i = totalFilas To 1 Step -1
            If Not IsDBNull(detVentas.Rows(i - 1).Item("CodProductopromocion")) Then
                comprobar = 0
                For VALOR = 1 To detVentas.Rows.Count
                    If detVentas.Rows(i - 1).Item("CodProductopromocion") = detVentas.Rows(VALOR - 1).Item("CodProducto") Then   'la comprobacion valia codproductopromocion
                        comprobar = 1
                        Exit For
                    End If
                Next
                If comprobar = 0 Then detVentas.Rows(i - 1).Delete()
            End If
        Next
        ' Lines are renumbered 1..n after the deletions, so the grid's Lin value minus 1 stays a
        ' valid row index.
        For i = 0 To detVentas.Rows.Count - 1
            detVentas.Rows(i).Item("Lin") = i + 1
        Next

        For i = 1 To detVentas.Rows.Count
            a = detVentas.Rows(i - 1).Item("Exenta")
            montoexe = montoexe + a
            a = detVentas.Rows(i - 1).Item("Gravada")
            montograd = montograd + a
            a = detVentas.Rows(i - 1).Item("Iva")
            iva = iva + a
            ' Each row's discount goes to descuentogra when the row carries IVA and to
            ' descuentoexe otherwise. descuento also sums every row's discount, and
            ' cantidadbonifica sums the quantities.
            If detVentas.Rows(i - 1).Item("Iva") > 0 Then
                descuentogra = descuentogra + detVentas.Rows(i - 1).Item("Descuento")
            Else
                descuentoexe = descuentoexe + detVentas.Rows(i - 1).Item("Descuento")
            End If
            a = detVentas.Rows(i - 1).Item("Descuento")
            descuento = descuento + a
            a = detVentas.Rows(i - 1).Item("cantidad")
            cantidadbonifica = cantidadbonifica + a
            a = 0
        Next
        If CALCDESC = 1 Then

            ' With a global discount, the row discounts are replaced by a percentage of exempt
            ' plus taxed. Example: 100 exempt + 200 taxed at 10% gives 30.
            descuento = (montoexe + montograd) * CDec(TxtMoneda17.Text) / 100

            descuento = Math.Round(descuento, canDecimales)
            ' Rows are rewritten only while the sale can still be saved.
            If Me.cmdGrabar.Enabled = True Then
                For i = 0 To detVentas.Rows.Count - 1
                    detVentas.Rows(i).Item("Descuento") = Math.Round((CDec(detVentas.Rows(i).Item("Exenta")) + CDec(detVentas.Rows(i).Item("Gravada"))) * CDec(TxtMoneda17.Text) / 100, canDecimales)

                    PrecioNeto = 0
                    If detVentas.Rows(i).Item("PorIva") = "0" Then

                        ' The net price is the gross price minus the rounded percentage. For taxed
                        ' rows it is then divided by 1 + PorIva/100. Example: gross 121, 10%,
                        ' PorIva 21: 121 − 12.1 = 108.9, and 108.9 / 1.21 = 90.
                        PrecioNeto = CDec(detVentas.Rows(i).Item("PrecioVentaBruto")) - Math.Round(CDec(detVentas.Rows(i).Item("PrecioVentaBruto")) * CDec(TxtMoneda17.Text) / 100, canDecimales)
                    Else
                        PrecioNeto = CDec(detVentas.Rows(i).Item("PrecioVentaBruto")) - Math.Round(CDec(detVentas.Rows(i).Item("PrecioVentaBruto")) * CDec(TxtMoneda17.Text) / 100, canDecimales)
                        If Exento = 1 Then
                            PrecioNeto = Math.Round(PrecioNeto / (1 + (CDec(detVentas.Rows(i).Item("PorIva")) / 100)), canDecimales)
                        End If
                    End If
                    detVentas.Rows(i).Item("PrecioVentaNeto") = PrecioNeto
                Next
            End If

        End If
        TxtMoneda10.Text = descuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        ' The subtotal before discount is exempt + taxed, e.g. 100 + 200 = 300.
        montoexeD = montoexe + montograd
        TxtMoneda9.Text = montoexeD
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)


        TxtMoneda7.Text = montoexe
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.Text = montograd
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        'Agrego reporte          23/04/2007               
        TxtMoneda26.Text = cantidadbonifica
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        iva = Math.Round(iva, canDecimales)

        If Exento = 0 Then
            iva = Math.Round(iva, canDecimales)
            TxtMoneda11.Text = iva
            MontoIva = iva
        Else
            TxtMoneda11.Text = 0
            MontoIva = iva
        End If

        ' Whichever branch ran, the field ends up showing the rounded IVA sum.
        TxtMoneda11.Text = MontoIva
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        Porciento = iva
        ' The Tag holds the amount as dot-decimal text. Under a comma-decimal culture, "1234,56"
        ' becomes "1234.56".
        Porciento = Porciento.Replace(".", "")
        Porciento = Porciento.Replace(",", ".")
        TxtMoneda11.Tag = Porciento
        If Exento = 1 Then
            ' Taxed amounts include IVA, so the net taxed base is gross taxed minus IVA. Example:
            ' 121 − 21 = 100. Text shows the gross, and Tag holds this net base.
            gravada = montograd - iva
        Else
            gravada = montograd
        End If
        gravada = Math.Round(gravada, canDecimales)

        MontoGravada = gravada
        MontoGravada = MontoGravada.Replace(".", "")
        MontoGravada = MontoGravada.Replace(",", ".")
        TxtMoneda8.Tag = MontoGravada
        ' The final total is exempt + taxed − discount, e.g. 100 + 200 − 30 = 270.
        montoexeD = montoexe + montograd - descuento
        TxtMoneda12.Text = montoexeD
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        ' The change owed is recalculated from the new total.
        CalcularVuelto()
    End Sub

End Class
