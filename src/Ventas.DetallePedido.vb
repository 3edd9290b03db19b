' Turns a sales order, or the unfilled rest of one, into invoice lines in the Ventas form's detail
' grid. Each source row is copied into the form's shared entry fields (TextBox9, TextBox10 and the
' TxtMoneda boxes). MakeDataSet is then called to add a row to detVentas, and limpiarDetalle
' clears the fields for the next row, so every line passes through the same controls one at a
' time. For orders, ValidarCantidad checks branch stock first, and products that track expiry are
' split across their lots. When loading ends the grid is styled and bound, or, when an order
' yields no line at all, the form is reset to a new sale.
Imports System.Data.SqlClient
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

#Region " Windows Forms Designer generated code "

#End Region

    ''' <summary>
    ''' Fills detVentas from order codPedido, using the branch code in TextBox35.Tag for the stock
    ''' and lot lookups. There is no Catch, so an exception leaves the loop, runs the Finally block
    ''' and then reaches the caller.
    ''' </summary>
    Private Sub CargarDetallePedido(ByVal codPedido As Long)
        Try
            Dim k, Total As Integer
            Dim precio, cant, canttemp, stockDisponible As Decimal
            Dim controlStockpro, controlStock As Long

            ' detallePedido holds one row per ordered product, and its columns (CODPRODUCTO,
            ' CANTIDADPEDIDO, prices, IVA, DESC and so on) feed every field filled below.
            detallePedido = sentVentas.RecorrerDetallePedido(codPedido)
            'limpiar la grilla
            limpiarDetalle()

            ' Shows the branch number for the code kept in the Tag; with a Tag of zero or less the
            ' text is left unchanged.
            If TextBox35.Tag > 0 Then TextBox35.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", _
                                                        "CODSUCURSAL", TextBox35.Tag, Principal.EmpCodigo)

            ' Drops lines built earlier so the grid holds only this order.
            detVentas.Rows.Clear()

            For k = 0 To detallePedido.Rows.Count - 1
                ' The product code goes into TextBox9.Tag first because the lookups below read it
                ' from there.
                TextBox9.Tag = detallePedido.Rows(k).Item("CODPRODUCTO")

                ' controlStock is the product's actualizarstock flag; the stock messages and the
                ' cap on quantity apply only when it is 1.
                controlStock = Principal.funcion.Validar_Tabla("actualizarstock", _
                                        "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), Principal.EmpCodigo)

                ' ValidarCantidad returns the branch stock, or 0, not the ordered quantity, which
                ' is why the comparisons below check it against CANTIDADPEDIDO.
                stockDisponible = ValidarCantidad(detallePedido.Rows(k).Item("CODPRODUCTO"), Val(TextBox35.Tag), _
                           detallePedido.Rows(k).Item("CANTIDADPEDIDO"))

                ' With no stock (zero or below) and stock control on, the product adds no line but
                ' the loop goes on with the next product.
                If stockDisponible <= 0 And controlStock = 1 Then
                    MsgBox("El Producto " & detallePedido.Rows(k).Item("CODIGOBARRA") & " " & _
                            detallePedido.Rows(k).Item("DESPRODUCTO") & vbCrLf & "no tiene stock para cubrir este pedido." & _
                            vbCrLf & "El Producto no se incluirá en la factura.",
                          MsgBoxStyle.Information, "Verificación de Stock")
                Else
                    ' canttemp holds the ordered quantity only for this comparison; further down
                    ' it is reused as the quantity of each line.
                    canttemp = detallePedido.Rows(k).Item("CANTIDADPEDIDO")
                    ' Example: 8 ordered with stock 5 and the flag at 1 gives cant = 5; with stock
                    ' 20, or with the flag off, cant is the full 8.
                    If stockDisponible < canttemp And controlStock = 1 Then
                        MsgBox("El Producto " & detallePedido.Rows(k).Item("CODIGOBARRA") & " " & _
                              detallePedido.Rows(k).Item("DESPRODUCTO") & vbCrLf & _
                              "no tiene stock suficiente para cubrir este pedido." & _
                              vbCrLf & _
                              "El Producto se incluirá igual en la factura, pero solo con la cantidad disponible.",
                         MsgBoxStyle.Information, "Verificación de Stock")
                        cant = stockDisponible
                    Else
                        cant = detallePedido.Rows(k).Item("CANTIDADPEDIDO")
                    End If

                    ' With MANEJAVENC at 1 the product is sold by lot with an expiry date, so one
                    ' grid line is made for each lot used.
                    controlStockpro = Principal.funcion.Validar_Tabla("MANEJAVENC", _
                                                "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)
                    If controlStockpro = 1 Then
                        ' Lots of this product in the branch, taken in the order the query returns
                        ' them.
                        detVencimientos = sentVentas.RecorrerDetalleVencimientos(TextBox9.Tag, TextBox35.Tag)

                        For Total = 0 To detVencimientos.Rows.Count - 1

                            ' Each lot line gets the smaller of the remaining quantity and the
                            ' lot's quantity. Example: cant 10 with lots of 4 and 8 gives a line
                            ' of 4 (cant becomes 6), then a line of 6 (cant becomes -2), and the
                            ' loop stops. If the lots together hold less than cant, the lines add
                            ' up to only the lots' total.
                            If cant > detVencimientos.Rows(Total).Item("Cantidad") Then
                                TxtMoneda3.TextoSQL(detVencimientos.Rows(Total).Item("Cantidad"))
                                ' The quantity is read back from TxtMoneda3 after TextoSQL fills
                                ' it, so the line uses what the control holds.
                                canttemp = TxtMoneda3.Text
                            Else
                                TxtMoneda3.TextoSQL(cant)
                                canttemp = TxtMoneda3.Text
                            End If

                            cant = cant - detVencimientos.Rows(Total).Item("Cantidad")

                            Fecha3.Text = detVencimientos.Rows(Total).Item("fechavcto")
                            TextBox45.Text = detVencimientos.Rows(Total).Item("lote")

                            TextBox9.Text = detallePedido.Rows(k).Item("CODIGOBARRA")

                            TextBox10.Text = detallePedido.Rows(k).Item("DESPRODUCTO")
                            ' This value in TxtMoneda19 is replaced by the IVA column a few steps
                            ' further down, before MakeDataSet runs.
                            TxtMoneda19.Text = detallePedido.Rows(k).Item("PORCENTAJEIVA")

                            TxtMoneda4.TextoSQL(CDec(detallePedido.Rows(k).Item("PRECIOVENTABRUTO")))

                            precio = TxtMoneda4.Text

                            ' Only one of the two amount boxes carries quantity times price,
                            ' chosen by IVA: above zero it goes to TxtMoneda6 and TxtMoneda5 is 0,
                            ' otherwise the reverse. Example: 4 at 2.50 puts 10 in one box and 0
                            ' in the other.
                            If detallePedido.Rows(k).Item("IVA") > 0 Then
                                TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL(canttemp * precio)
                            Else
                                TxtMoneda5.TextoSQL(canttemp * precio)
                                TxtMoneda6.Text = 0
                            End If
                            TextBox10.Tag = detallePedido.Rows(k).Item("CODMONEDA")

                            TxtMoneda18.TextoSQL(CDec(detallePedido.Rows(k).Item("COSTOULTIMO")))
                            TxtMoneda31.TextoSQL(CDec(detallePedido.Rows(k).Item("COSTOPROMEDIO")))
                            TxtMoneda19.TextoSQL(CDec(detallePedido.Rows(k).Item("IVA")))
                            TxtMoneda29.TextoSQL(CDec(detallePedido.Rows(k).Item("DESC")))
                            TxtMoneda33.TextoSQL(CDec(detallePedido.Rows(k).Item("DESC")))
                            TxtMoneda20.TextoSQL(CDec(detallePedido.Rows(k).Item("COHEFICIENTE")))
                            TxtMoneda30.TextoSQL(CDec(detallePedido.Rows(k).Item("PORCENCOMI")))

                            ' The price priority is the PRECIOPRIORIDAD row whose ORDEN is 1; its
                            ' code goes in the Tag and its NUMPRIORIDAD in the text.
                            TextBox36.Tag = Principal.funcion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "ORDEN", _
                                           "1", Principal.EmpCodigo)
                            TextBox36.Text = Principal.funcion.Descripcion_Tabla("NUMPRIORIDAD", "PRECIOPRIORIDAD", _
                                           "CODPRIORIDAD", TextBox36.Tag, Principal.EmpCodigo)

                            ' Called once every field of the line is filled and before MakeDataSet
                            ' adds it.
                            DecimalCotizacionProducto()
                            CotizacionMonedaProducto()

                            cmdAceptaFormaCobro.Enabled = True

                            ' Each lot line is added with the order's LINEANUMERO, so several
                            ' lines of one product share that number.
                            MakeDataSet(detallePedido.Rows(k).Item("LINEANUMERO"))
                            ' Stops taking lots once the remaining quantity is zero or below.
                            If cant <= 0 Then Exit For
                        Next
                    Else
                        ' A product without lots makes a single line with the quantity settled
                        ' above.
                        TxtMoneda3.TextoSQL(cant)
                        canttemp = TxtMoneda3.Text

                        TextBox9.Text = detallePedido.Rows(k).Item("CODIGOBARRA")
                        TextBox9.Tag = detallePedido.Rows(k).Item("codproducto")
                        TextBox10.Text = detallePedido.Rows(k).Item("DESPRODUCTO")

                        TxtMoneda19.Text = detallePedido.Rows(k).Item("PORCENTAJEIVA")

                        TxtMoneda4.TextoSQL(CDec(detallePedido.Rows(k).Item("PRECIOVENTABRUTO")))
                        precio = TxtMoneda4.Text

                        If detallePedido.Rows(k).Item("IVA") > 0 Then
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(canttemp * precio)
                        Else
                            TxtMoneda5.TextoSQL(canttemp * precio)
                            TxtMoneda6.Text = 0
                        End If

                        TextBox10.Tag = detallePedido.Rows(k).Item("CODMONEDA")

                        TxtMoneda18.TextoSQL(CDec(detallePedido.Rows(k).Item("COSTOULTIMO")))
                        TxtMoneda31.TextoSQL(CDec(detallePedido.Rows(k).Item("COSTOPROMEDIO")))
                        TxtMoneda19.TextoSQL(CDec(detallePedido.Rows(k).Item("IVA")))
                        TxtMoneda29.TextoSQL(CDec(detallePedido.Rows(k).Item("DESC")))
                        TxtMoneda33.TextoSQL(CDec(detallePedido.Rows(k).Item("DESC")))
                        TxtMoneda20.TextoSQL(CDec(detallePedido.Rows(k).Item("COHEFICIENTE")))
                        TxtMoneda30.TextoSQL(CDec(detallePedido.Rows(k).Item("PORCENCOMI")))
                        TextBox36.Tag = Principal.funcion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "ORDEN", _
                                          "1", Principal.EmpCodigo)
                        TextBox36.Text = Principal.funcion.Descripcion_Tabla("NUMPRIORIDAD", "PRECIOPRIORIDAD", _
                                       "CODPRIORIDAD", TextBox36.Tag, Principal.EmpCodigo)

                        DecimalCotizacionProducto()
                        CotizacionMonedaProducto()

                        cmdAceptaFormaCobro.Enabled = True

                        MakeDataSet(detallePedido.Rows(k).Item("LINEANUMERO"))
                    End If
                End If
                ' Clears the entry fields after each ordered product, whether or not it added a
                ' line.
                limpiarDetalle()
            Next

        Finally
            ' Runs even after an exception. With no line added (every product without stock, or a
            ' failure before the first line) the user is told and the form goes back to a new,
            ' unlocked sale; otherwise the grid is styled, bound and moved to the last line.
            If detVentas.Rows.Count = 0 Then
                MsgBox("No se dispone del stock suficiente para cubrir este Pedido", MsgBoxStyle.Critical, "Ventas")
                dgDetalle.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
                DesBloquearDatosDePedido()
                limpiar()
                Nuevo()
                TextBox3.Focus()
            Else
                MakeDataStyle()
                dgDetalle.DataSource = detVentas
                dgDetalle.CurrentRowIndex = (detVentas.Rows.Count - 1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Replaces detPedidoNo with the unfilled lines of the order in TextBox2.Tag for the current
    ''' branch and company. If the call fails, the error text is shown and detPedidoNo stays the new
    ''' empty table.
    ''' </summary>
    Public Sub cargardetallePedidoNoCubierto()
        'carga la grilla con los productos que no se cubrieron en un pedido
        detPedidoNo = New DataTable("detPedidoNo")

        detPedidoNo.Rows.Clear()
        Try
            detPedidoNo = sentVentas.DsDetallePedidoNoCubierto(TextBox2.Tag, Principal.SucCodigo, Principal.EmpCodigo)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub CargarPedidosNOcubiertos()

        Dim f As New frmPedidoNoCubierto
        Try
            ' The order code is handed to the dialog before ShowDialog; its detPedidoNo is read
            ' after the dialog closes and before Dispose runs in the Finally block.
            f.TextBox2.Tag = TextBox2.Tag
            f.ShowDialog()
            detPedidoNo = f.detPedidoNo
            CargarDetalleVentaPedidoNoCubierto()
        Finally
            f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds grid lines from detPedidoNo, which one of the two methods above must set beforehand.
    ''' </summary>
    Public Sub CargarDetalleVentaPedidoNoCubierto()
        Dim i As Integer
        Dim precio, cant As Decimal
        Dim cbCell As DataGridCell

        limpiarDetalle()

        detVentas.Rows.Clear()

        Try
            For i = 0 To detPedidoNo.Rows.Count - 1
                ' Only rows whose Estado is A become lines; the rest are skipped.
                If detPedidoNo.Rows(i).Item("Estado") = "A" Then
                    TextBox9.Tag = detPedidoNo.Rows(i).Item("CODPRODUCTO")

                    TextBox9.Text = detPedidoNo.Rows(i).Item("CODIGOBARRA")

                    TextBox10.Text = detPedidoNo.Rows(i).Item("DESPRODUCTO")

                    ' Lines use the pending quantity CANTIDADPEN, not the amount first ordered.
                    cant = detPedidoNo.Rows(i).Item("CANTIDADPEN")
                    TxtMoneda3.TextoSQL(cant)

                    precio = detPedidoNo.Rows(i).Item("PRECIOVENTABRUTO")
                    TxtMoneda4.TextoSQL(precio)

                    If detPedidoNo.Rows(i).Item("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        ' Unlike order loading, the amount is rounded to canDecimales here.
                        ' Example: 3 at 12.345 with canDecimales 2 gives 37.04.
                        TxtMoneda6.TextoSQL(Math.Round(precio * cant, canDecimales))
                    Else
                        TxtMoneda5.TextoSQL(Math.Round(precio * cant, canDecimales))
                        TxtMoneda6.Text = 0
                    End If

                    TextBox10.Tag = detPedidoNo.Rows(i).Item("CODMONEDA")
                    TxtMoneda18.TextoSQL(CDec(detPedidoNo.Rows(i).Item("COSTOULTIMO")))
                    ' The target fields differ from order loading: average cost goes in
                    ' TxtMoneda28 and the second copy of the discount in TxtMoneda21.
                    TxtMoneda28.TextoSQL(CDec(detPedidoNo.Rows(i).Item("COSTOPROMEDIO")))
                    TxtMoneda19.TextoSQL(CDec(detPedidoNo.Rows(i).Item("IVA")))
                    TxtMoneda29.TextoSQL(CDec(detPedidoNo.Rows(i).Item("DESCUENTO")))
                    TxtMoneda21.TextoSQL(CDec(detPedidoNo.Rows(i).Item("DESCUENTO")))
                    TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                    TxtMoneda20.TextoSQL(CDec(detPedidoNo.Rows(i).Item("COHEFICIENTE")))
                    TxtMoneda30.TextoSQL(CDec(detPedidoNo.Rows(i).Item("PORCENCOMI")))

                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()

                    ' precioventalista is set for each row before MakeDataSet, like the entry
                    ' fields.
                    precioventalista = detPedidoNo.Rows(i).Item("PRECIOVENTALISTA")

                    MakeDataSet(0)
                    limpiarDetalle()
                End If
            Next
        Finally
            ' MakeDataStyle runs whether or not lines were added. With lines, the grid is bound
            ' and the current cell moves to the first column of the last row; without them, styles
            ' are cleared and the grid unbound. Errors here are shown, not thrown.
            MakeDataStyle()
            Try
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detVentas
                    Dim r As Integer = detVentas.Rows.Count - 1
                    cbCell = New DataGridCell(r, 0)
                    dgDetalle.CurrentCell = cbCell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Makes five order header fields read-only while an order is loaded.
    ''' </summary>
    Private Sub BloquearDatosDePedido()
        TextBox17.ReadOnly = True
        TextBox6.ReadOnly = True
        TextBox7.ReadOnly = True
        TextBox18.ReadOnly = True
        TextBox47.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Opens the header fields again, together with TextBox2 and the product entry fields TextBox9,
    ''' TextBox10 and TxtMoneda3; CargarDetallePedido calls it when an order yields no line.
    ''' </summary>
    Private Sub DesBloquearDatosDePedido()
        TextBox17.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox7.ReadOnly = False
        TextBox18.ReadOnly = False
        TextBox9.ReadOnly = False
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda3.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the stock figure that CargarDetallePedido compares with the ordered quantity: 0 when
    ''' the product has no row for the branch, otherwise a value set by Principal.STOCKNEGATIVO. The
    ''' shared reader dr is closed before every return.
    ''' </summary>
    Private Function ValidarCantidad(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal cantidad As Decimal) As Decimal
        Dim stock As Decimal
        dr = sentVentas.Producto_Sucursal(codProducto, codSucursal)
        If Not dr.HasRows Then
            dr.Close()
            Return 0
        End If

        dr.Read()
        stock = dr.Item("cantidad")
        ' With STOCKNEGATIVO at 0, stock of 0 or less returns 0; otherwise the stock itself is
        ' returned. Example: stock 5 with cantidad 8 returns 5, and stock 20 with cantidad 8
        ' returns 20.
        If Principal.STOCKNEGATIVO = 0 Then
            If stock <= 0 Then
                dr.Close()
                Return 0
            Else
                If cantidad > stock Then
                    dr.Close()
                    Return stock
                End If
            End If
        Else
            ' With STOCKNEGATIVO not 0, a shortfall asks the user through
            ' confirmarVentaMercaderiaSinStock and then reads sino; NO or an empty answer returns
            ' 0. A yes returns the stock figure, which CargarDetallePedido still caps or skips
            ' when the product's actualizarstock flag is 1.
            If cantidad > stock Then
                confirmarVentaMercaderiaSinStock()
                If sino = "NO" Or sino = "" Then
                    dr.Close()
                    Return 0
                End If
            End If
        End If

        dr.Close()
        Return stock
    End Function

End Class
