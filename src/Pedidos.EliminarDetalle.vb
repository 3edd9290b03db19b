Imports System.Data.SqlClient
Imports Funcion.ConvertirNumeroATexto
Imports vbWindowsUI.PopupEventos
Imports System.Drawing.Printing

Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

    Private Sub EliminarDetalle()

        Dim txtcantidadtemp As String
        Dim x As Integer
        Dim Codproductopromocion As Long
        Dim codsubcatpromocion As Long
        Dim AcumuladoCantidad As Object
        Dim cantidad As Decimal = 0
        Dim fila, ultimaFila As Long

        ' Deletion only proceeds on a selected row, not just the current one.
        If dgDetalle.CurrentRowIndex < 0 OrElse Not dgDetalle.IsSelected(dgDetalle.CurrentRowIndex) Then
            Exit Sub 'si no esta seleccionada una linea retorna...
        End If

        'PROMOCION TEMPORAL
        codsubcatpromocion = Principal.funcion.Validar_Tabla("CODSUBCATEGORIA", "PRODUCTOS", "CODPRODUCTO", Me.TextBox9.Tag, Principal.EmpCodigo)

        ' The client type is needed for the promotion lookup below.
        cod_tipo_cliente = Principal.funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", Me.TextBox2.Tag, Principal.EmpCodigo)

        If MsgBox("¿Desea eliminar el detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pedidos") = MsgBoxResult.No Then
            'Se cancelo eliminar el item...
            Me.dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            Me.TextBox9.Focus()
            Exit Sub
        End If

        Try

            'no eliminar todo sino solo las lineas que compondran la promocion 
            'Indicando la justificacion en la observacion

            Me.dtDetalle.Rows(dgDetalle.CurrentRowIndex).Delete()
            ' The grid is released while its view (DefaultView) is filtered below, as in MakeDataSet;
            ' the end of this sub binds it again.
            Me.dgDetalle.DataSource = Nothing

            '**** DESCUENTO TEMPORAL X RANGO DE CANTIDAD<-----------------
            'la eliminacion sera siempre de un producto 'simple'
            'el descuento sera del bruto actual sobre la linea eliminada
            '1) Si borramos del detalle el/los productos con descuento temporal x rango de cantidad
            'tambien eliminamos el descuento otorgado con la cantidad comprada total
            '2) Si al eliminar el descuento original el renglon (producto) DEBE reducir
            'la cantidad y los precios totales asignados al descuento actual 
            'si la cantidad actual es la que reditua un nuevo descuento para el mismo producto


            ' A bonus line clicked leaves TextBox9.Tag at 0 (limpiarDetalle), and every ordinary line
            ' carries CodProductopromocion 0: those are not bonus lines, so 0 matches none.
            Me.dtDetalle.DefaultView.RowFilter = "CodProductopromocion = " & Me.TextBox9.Tag & " AND CodProductopromocion <> 0 "

            ultimaFila = Me.dtDetalle.DefaultView.Count - 1
            ' Deleting a row drops it from the filtered view, so the index and the upper bound
            ' both step back after each delete. The loop keeps deleting at position 0 until the
            ' view is empty.
            For fila = 0 To ultimaFila
                If fila <= ultimaFila Then
                    Me.dtDetalle.DefaultView.Delete(fila)
                    ultimaFila = ultimaFila - 1
                    fila = fila - 1
                Else
                    Exit For
                End If
            Next

            ' The filter is cleared so the grid, which shows DefaultView, lists every line again.
            Me.dtDetalle.DefaultView.RowFilter = ""

            ' Sum of CantidadAux over the remaining lines of the same subcategory. Compute returns
            ' DBNull when no line matches, and then txtcantidadtemp is left unset.
            AcumuladoCantidad = Me.dtDetalle.Compute("Sum(CantidadAux)", "CodSubCat=" & codsubcatpromocion & "")
            If Not AcumuladoCantidad Is DBNull.Value Then
                txtcantidadtemp = AcumuladoCantidad
            End If


            'VERIFICO SI MODIFICO LAS CANTIDADES DE LOS PRODUCTOS QUE ESTAN EN PROMOCION ,SI ES ASI NO BORRO EL DESCUENTO
            'YA QUE EL MISMO CONTINUA,EN CASO CONTRARIO LO QUITO PORQUE YA NO CUMPLE LAS CONDICIONES..............
            dr2 = sentpromociones.ExisteSubCategoriaEnPromocion(codsubcatpromocion, Me.Fecha1.Text, txtcantidadtemp, Me.TextBox5.Tag, Me.TextBox17.Tag, cod_tipo_cliente)


            ' No promotion row for the new total quantity means the promotion no longer applies: its
            ' generated lines are removed and the discounts recomputed. No subcategory (0), no promotion.
            If Not dr2.HasRows And codsubcatpromocion <> 0 Then

                '** elimina solo el renglon/es asignados para promocion
                Me.dtDetalle.DefaultView.RowFilter = "CodSubCatPromocion = " & codsubcatpromocion & " "
                ultimaFila = Me.dtDetalle.DefaultView.Count - 1
                For fila = 0 To ultimaFila
                    If fila <= ultimaFila Then
                        Me.dtDetalle.DefaultView.Delete(fila)
                        ultimaFila = ultimaFila - 1
                        fila = fila - 1
                    Else
                        Exit For
                    End If
                Next
                Me.dtDetalle.DefaultView.RowFilter = ""


                '***reasigna: los descuentos x el total de la cantidad
                Dim porcentajeDescuento, porIva, bruto_unitario As Decimal
                Dim IVACOMP, tasaiva, tasaivaexento, Porcentaiva, Porcentaivaexento As Decimal
                Dim precio_descuento, MontoDescuento, Exe2, Gra2, Iva2, PrecioDL As Decimal

                For x = 0 To Me.dtDetalle.Rows.Count - 1


                    porcentajeDescuento = 0
                    cantidad = Me.dtDetalle.Rows(x)("cantidad")
                    bruto_unitario = Me.dtDetalle.Rows(x)("precioventabruto")
                    ultimocosto = Me.dtDetalle.Rows(x)("UltimoCosto")
                    porIva = Me.dtDetalle.Rows(x)("PorIva")
                    ' The rate with IVA included, e.g. porIva 10 gives 1.10. It is used to strip
                    ' IVA from a price that already contains it.
                    IVACOMP = 1 + (porIva / 100) 'iva comprendido...
                    Porcentaivaexento = 0
                    tasaivaexento = 1
                    ' With CALCIVA = 1 an exempt line (gravada 0) takes divisor 1 and rate 0. In every
                    ' other case the line's own IVA is used.
                    If Principal.CALCIVA = 1 Then
                        If CDec(Me.dtDetalle.Rows(x)("Gravada")) <> 0 Then
                            tasaiva = IVACOMP
                            Porcentaiva = porIva
                        Else
                            tasaiva = tasaivaexento
                            Porcentaiva = Porcentaivaexento
                        End If
                    Else
                        tasaiva = IVACOMP
                        Porcentaiva = porIva
                    End If


                    ' A bonus line has no CodSubCat (DBNull), so it is skipped rather than compared.
                    If Not IsDBNull(dtDetalle.Rows(x)("CodSubCat")) AndAlso dtDetalle.Rows(x)("CodSubCat") = codsubcatpromocion Then

                        'HALLO EL DEFINITIVO DEL DESCUENTO
                        bruto_unitario = Me.dtDetalle.Rows(x)("precioventabruto")
                        cantidad = Me.dtDetalle.Rows(x)("Cantidad")

                        ' The discount is a percentage of the unit price. With bruto 100 and 5%,
                        ' precio_descuento is 5 and MontoDescuento for 3 units is 15. Here
                        ' porcentajeDescuento stays 0, so both are 0 and PrecioDL equals bruto_unitario.
                        precio_descuento = (bruto_unitario * porcentajeDescuento) / 100
                        precio_descuento = Math.Round(precio_descuento, canDecimales)

                        MontoDescuento = ((cantidad * bruto_unitario) * porcentajeDescuento) / 100
                        MontoDescuento = Math.Round(MontoDescuento, canDecimales)

                        ' The line's own gravada, read before it is overwritten below, keeps an
                        ' exempt line exempt.
                        If Me.dtDetalle.Rows(x)("Gravada") = 0 Then
                            Exe2 = cantidad * bruto_unitario
                            Gra2 = 0
                            Iva2 = 0

                            PrecioDL = (bruto_unitario - precio_descuento)
                        Else
                            Exe2 = 0
                            Gra2 = cantidad * bruto_unitario

                            PrecioDL = (bruto_unitario - precio_descuento)

                            ' For an exempt client the price is kept whole, with no IVA taken out.
                            If ClienteExento <> 1 Then
                                PrecioDL = PrecioDL / tasaiva
                            End If

                            ' Example: bruto 100, cantidad 3, porIva 10, non-exempt client.
                            ' PrecioDL is 100 / 1.10 = 90.909, so Iva2 is 3 * 90.909 * 10 / 100 =
                            ' 27.27.
                            Iva2 = ((cantidad * PrecioDL) * Porcentaiva) / 100
                        End If


                        Me.TxtMoneda5.Text = Exe2
                        Me.TxtMoneda6.Text = Gra2
                        Me.TxtMoneda5.TextoSQL(Me.TxtMoneda5.Text)
                        Me.TxtMoneda6.TextoSQL(Me.TxtMoneda6.Text)
                        Me.dtDetalle.Rows(x)("PorDesc") = porcentajeDescuento 'PORCENTAJE DE DESCUENTO
                        Me.dtDetalle.Rows(x)("Descuento") = MontoDescuento 'SUMA DE DESCUENTOS DEL PRODUCTO
                        Me.dtDetalle.Rows(x)("Exenta") = Me.TxtMoneda5.Text
                        Me.dtDetalle.Rows(x)("Gravada") = Me.TxtMoneda6.Text
                        Me.dtDetalle.Rows(x)("Iva") = Iva2

                    End If

                Next


            End If


        Catch ex As Exception
            Mensaje(ex.Message)
        End Try

        ' Line numbers are rebuilt after every deletion attempt, even if it failed, so Lin stays
        ' consecutive from 1.
        For x = 0 To Me.dtDetalle.Rows.Count - 1
            Me.dtDetalle.Rows(x)("Lin") = x + 1
        Next

        EstadoDetalle = 0

        Me.MakeTotales()
        Me.limpiarDetalle()

        ' With no lines left the grid is unbound, and the client can be changed again. It stays
        ' locked while lines exist.
        If dtDetalle.Rows.Count = 0 Then
            dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
            Me.TextBox2.ReadOnly = False
        Else
            MakeDataStyle()
            Me.dgDetalle.DataSource = dtDetalle
            ' Leaves the cursor on the last line.
            Me.dgDetalle.CurrentRowIndex = Me.dtDetalle.Rows.Count - 1
        End If


    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        ' Volcar1/Volcar2 and Borrar1/Borrar2 are image pairs swapped on hover. Only the hover
        ' image Borrar2 handles the click.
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

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()

    End Sub

    Private Sub MonedaPredeterminadaMayorista()
        Try

            TextBox6.Text = "DL"
            TextBox6.Tag = Principal.funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo)
            Label21.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo)
            codmoneda = TextBox6.Tag
            ' Decimal settings are applied before MonedaCotizacion so the rate boxes already carry
            ' their decimal count when filled.
            DecimalCotizacion()
            DecimalMoneda()

            MonedaCotizacion()

        Catch ex As Exception
            ' If the currency lookup fails, currency code, text and description are reset
            ' together.
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally

        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            ds = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, Me.Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            ' Adding a binding copies the first row's value into Text or Tag. Clearing it right
            ' away keeps that value but detaches the box from ds. An empty result leaves the boxes
            ' blank.
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion2Venta"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.MONEDA1"))  ' 29/09/2009 para calculo de precios en factura por moneda 1 y 2 en la cotizaciòn
            TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.MONEDA2"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
        Catch
        Finally
            ' Finally runs even after an error, so the warning shows whenever either rate box is
            ' still empty.
            If TxtMoneda1.Text.Length() = 0 Or TxtMoneda2.Text.Length() = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Me.Fecha1.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet

        ds = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, moneda, Me.Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    Public Sub CotizacionMonedaProducto()
        TxtMoneda15.Text = ""
        Dim ds As New DataSet
        ds = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, Me.Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub


    Public Sub DecimalMoneda()
        decimales = Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)

        ' A currency with DECIMALES 0 shows whole amounts. Otherwise the global import decimal
        ' count applies.
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CInt(Principal.CANDECIMALESIMPORTE)
        End If
        Me.TxtMoneda4.TxtMonedaDecimales = canDecimales 'modifico el formato
        Me.TxtMoneda5.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda6.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda7.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda8.TxtMonedaDecimales = canDecimales 'modifico el formato
        Me.TxtMoneda9.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda10.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda11.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda12.TxtMonedaDecimales = canDecimales 'modifico el formato

        Me.TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        ' These boxes keep 2 decimals whatever the currency's setting.
        Me.TxtMonedaTemp2.TxtMonedaDecimales = 2  'MODOFICADO 01/09/2009
        Me.TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2

    End Sub
    Public Sub DecimalCotizacion()
        If Principal.funcion.DecimalPrincipal(Principal.EmpCodigo) Then
            Me.TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            Me.TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = 0
            Me.TxtMoneda2.TxtMonedaDecimales = 0
        End If
        'DECIMALES COTIZACION IVA
        Me.TxtMoneda35.TxtMonedaDecimales = 5
    End Sub


    Public Sub DecimalCotizacionProducto()
        ' The DECIMALES value is used as a Boolean. Any non-zero value selects the global decimal
        ' count.
        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo) Then
            Me.TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            Me.TxtMoneda18.TxtMonedaDecimales = 5
            Me.TxtMoneda28.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda15.TxtMonedaDecimales = 2
            Me.TxtMoneda18.TxtMonedaDecimales = 2
            Me.TxtMoneda28.TxtMonedaDecimales = 2
        End If
        'DECIMALES COTIZACION IVA
        Me.TxtMoneda35.TxtMonedaDecimales = 5
    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)
        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, Principal.EmpCodigo) Then
            Me.TxtMoneda24.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub


    Private Sub OrdenPrioridad()
        Try
            Dim ds As New DataSet
            Me.TextBox14.DataBindings.Clear()
            ds = sentPedidos.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", Principal.EmpCodigo)
            Me.TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("tag", ds, "Table.CODPRIORIDAD"))

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' A Tag that was never bound is Nothing, which compares equal to 0. So a failed load
            ' also shows this message.
            If Me.TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' While saving is disabled the grid is read-only, and clicks only move focus.
        If Not Me.cmdGrabar.Enabled Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If

        Try

            If Not (Me.dgDetalle.CurrentRowIndex = -1) Then
                ' Selecting the row here is what lets EliminarDetalle pass its IsSelected check.
                Me.dgDetalle.Select(Me.dgDetalle.CurrentRowIndex)
                ' Lines with a promotion or bonus code are generated from other lines, so they are
                ' never loaded for editing.
                If Me.dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CodProductopromocion") > 0 Or Me.dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CodSubcatPromocion") > 0 Then
                    Me.limpiarDetalle()
                    Mensaje("Esta línea no se puede modificar porque corresponde a un producto BONIFICADO...")
                Else
                    CargarLinea()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Me.TextBox9.Focus()
        End Try
    End Sub

    Private Sub DehabilitarPaneles()
        Me.GroupBox4.Enabled = False
        Me.Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        Me.GroupBox4.Enabled = True
        Me.Panel2.Enabled = True
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Public Sub Buscar()
        ' The date column uses SQL Server style 103, dd/mm/yyyy.
        MdBuscador.Buscar_Tabla("PEDIDO P INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON P.CODCLIENTE = C.CODCLIENTE INNER JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR", "P.NUMPEDIDO", "P.CODPEDIDO", "P.NUMPEDIDO", "Buscar Pedido", "P.CODSUCURSAL = " & Principal.SucCodigo & " AND P.CODEMPRESA = ", "", "", "V.DESVENDEDOR", "Vendedor", "RTRIM(C.APELLIDO)", "Cliente", "(CASE (SELECT ISNULL(CODPEDIDO,0) FROM VENTAS WHERE CODPEDIDO = P.CODPEDIDO) WHEN 0 THEN 'NO FACTURADO' ELSE 'FACTURADO' END)", "Estado", "CONVERT(VARCHAR(10), P.FECHAPEDIDO, 103)", "Fecha", "")

        ' A key of 0 means nothing was chosen in the search.
        If Not (MdBuscador.Campo_clave_tablas = 0) Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar()
            ' CargarDatos is set before CargarDetalle runs.
            CargarDatos = True
            CargarDetalle()
        End If
    End Sub

End Class
