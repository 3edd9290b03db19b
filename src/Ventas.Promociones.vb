Imports System.Data.SqlClient
Imports Funcion.Funciones
Imports Stock.EntidadTablas
Imports Funcion
Imports System.ComponentModel
Imports LaMarvin.Windows.Forms.ColorPicker
Imports Stock.Fechas
Imports Stock.EntidadVentas
Imports Stock.LineaDetalleVenta
Imports SentAuditoria.Auditoria
Imports sentProducto.Producto
Imports Stock.CuentasCorrientes.EstadoCliente
Imports sentCategoria.categoria
Imports SentLinea.Linea
Imports SentRubro.Rubro
Imports SentClientes.SentClientes
Imports sentpromociones.promociones

Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the product being entered as a row of detVentas, or overwrites the row being edited,
    ''' from the entry boxes. When saving is enabled and no order line is given, it then applies any
    ''' product or subcategory promotion, which can change discounts on existing rows and append
    ''' bonus rows. It ends by recalculating totals.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal lineaPedido As Integer = 0)

        Dim principal As Decimal
        Dim i As Long

        ' A lineaPedido of 0 takes the line code from CodigoLinea. Any other value is used as the
        ' line code as given, and it also skips the promotion block further down.
        If lineaPedido = 0 Then
            i = CodigoLinea.Text
        Else
            i = lineaPedido
        End If

        ' The product's subcategory is stored in CodSubCat on the row. Later, rows are summed and
        ' matched by that column to find subcategory promotions.
        principal = funcion.Validar_Tabla("CODSUBCATEGORIA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)

        'Cantidad
        Dim Cantidad As Decimal = TxtMoneda3.Text
        'Precio
        Dim Precio As Decimal = TxtMoneda4.Text
        Dim precioAux As Decimal
        'Exentas
        Dim Exentas As Decimal = TxtMoneda6.Text
        Dim UltimoCosto As Decimal = TxtMoneda18.Text
        ' An empty TxtMoneda31 is read as 0 here. It is set to 0 in the box below so the later
        ' conversion and rounding get a number.
        Dim CostoPromedio As Decimal = If(TxtMoneda31.Text = "", 0D, CDec(TxtMoneda31.Text))

        'Iva al producto
        Dim PorIva As Decimal = TxtMoneda19.Text
        Dim PorIva3 As Decimal = TxtMoneda22.Text
        Dim PorIva2 As Decimal = TxtMoneda20.Text
        Dim PorcentajeDescuento1 As Decimal = TxtMoneda17.Text
        Dim PorcentajeDescuento2 As Decimal = TxtMoneda33.Text
        Dim PorIva4 As Decimal = TxtMoneda23.Text


        'Iva
        Dim PorIva_ As Decimal
        Dim IvaSinDecuento As Decimal

        ' Exempt clients get a VAT rate and divisor of 0. Otherwise, when CALCIVA is 1, a zero
        ' TxtMoneda6 picks TxtMoneda19 and TxtMoneda20, and a nonzero one picks TxtMoneda22 and
        ' TxtMoneda23. When CALCIVA is not 1, TxtMoneda19 and TxtMoneda20 are always used.
        If ClienteExento <> 1 Then
            If CALCIVA = 1 Then

                If TxtMoneda6.Text = 0 Then
                    PorIva_ = PorIva
                    IvaSinDecuento = PorIva2
                Else
                    PorIva_ = PorIva3
                    IvaSinDecuento = PorIva4
                End If
            Else

                PorIva_ = PorIva
                IvaSinDecuento = PorIva2
            End If
        Else
            PorIva_ = 0
            IvaSinDecuento = 0
        End If

        Dim PorcentajeDes As Decimal

        ' CALCDESC chooses which box supplies the discount percentage: TxtMoneda17 when it is 1,
        ' TxtMoneda33 otherwise.
        If CALCDESC = 1 Then
            PorcentajeDes = PorcentajeDescuento1
        Else
            PorcentajeDes = PorcentajeDescuento2
        End If

        'Total Descuento 
        Dim Descuentos As Decimal = (Precio * PorcentajeDes) / 100
        ' Descuentos is the discount per unit and Descuentos2 is the discount for the whole line.
        ' Both are rounded to canDecimales. With a price of 110, 10% and a quantity of 3, they
        ' come to 11 and 33.
        Descuentos = Math.Round(Descuentos, canDecimales)

        Dim Descuentos2 As Decimal = (Cantidad * Precio * PorcentajeDes) / 100
        Descuentos2 = Math.Round(Descuentos2, canDecimales)

        'Importes.
        Dim Exenta As Decimal
        Dim Gravada As Decimal
        Dim Iva As Decimal

        ' A zero TxtMoneda6 makes the whole line exempt with no VAT. Otherwise the line amount is
        ' taxed.
        If TxtMoneda6.Text = 0 Then

            Exenta = Cantidad * Precio
            Gravada = 0
            Iva = 0

            ' precioAux has not been assigned yet, so it is at its Decimal default of 0 and takes
            ' the discounted unit price: 110 less 11 gives 99.
            If precioAux = 0 Then
                precioAux = Precio - Descuentos
            End If

        Else

            Exenta = 0
            Gravada = Cantidad * Precio

            If precioAux = 0 Then
                precioAux = Precio - Descuentos
            End If


            If ClienteExento <> 1 Then
                ' For non-exempt clients, the discounted price is divided by the divisor and
                ' rounded to 5 places. Iva is then quantity × net price × rate / 100. With 99, a
                ' divisor of 1.1 and a rate of 10, the net price is 90 and Iva for 3 units is 27.
                precioAux = Math.Round(precioAux / IvaSinDecuento, 5)
            Else
                precioAux = precioAux
            End If

            Iva = (Cantidad * precioAux * PorIva_) / 100

        End If

        If TxtMoneda31.Text = "" Then
            TxtMoneda31.Text = 0
        End If

        ' When the product currency in TextBox10.Tag differs from the invoice currency in
        ' TextBox6.Tag, both costs are converted as cost × TxtMoneda15 / TxtMoneda1. For example,
        ' 5 × 7000 / 1 gives 35000.
        If TextBox10.Tag <> TextBox6.Tag Then
            TxtMoneda18.Text = Math.Round(CDec(TxtMoneda18.Text) * TxtMoneda15.Text / TxtMoneda1.Text, 5)
            TxtMoneda31.Text = Math.Round(CDec(TxtMoneda31.Text) * TxtMoneda15.Text / TxtMoneda1.Text, 5)

        End If

        ' Costs are rounded to canDecimales and then formatted by TextoSQL before they are written
        ' into the row.
        TxtMoneda18.Text = Math.Round(CDbl(TxtMoneda18.Text), canDecimales) 'Asignacion del redondeo al precio promedio
        TxtMoneda31.Text = Math.Round(CDbl(TxtMoneda31.Text), canDecimales) 'Asignacion del redondeo al precio promedio

        TxtMoneda18.TextoSQL(TxtMoneda18.Text) 'Formato SQl del precio promedio 
        TxtMoneda31.TextoSQL(TxtMoneda31.Text) 'Formato SQl del precio promedio 
        'Nuevo datarow.

        TxtMoneda5.TextoSQL(Math.Round(Exenta, canDecimales)) 'Formato SQl
        TxtMoneda6.TextoSQL(Math.Round(Gravada, canDecimales)) 'Formato SQl

        Dim NProducto As System.Data.DataRow
        Dim principal_ As Integer
        Dim LineaMaximo As Integer

        ' An EstadoDetalle of 2 overwrites the existing row at Me.Linea - 1, since Linea is
        ' 1-based. Any other value appends a new row.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Me.Linea - 1).Item("CodProducto") = TextBox9.Tag
            detVentas.Rows(Me.Linea - 1).Item("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Me.Linea - 1).Item("CodLinea") = i
            detVentas.Rows(Me.Linea - 1).Item("CodPrioridad") = TextBox36.Tag
            detVentas.Rows(Me.Linea - 1).Item("NumPrioridad") = TextBox36.Text
            detVentas.Rows(Me.Linea - 1).Item("Descripcion") = TextBox10.Text
            detVentas.Rows(Me.Linea - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Me.Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Me.Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            ' precioventaneto holds the discounted price. For taxed lines of non-exempt clients,
            ' it is already divided by the VAT divisor.
            detVentas.Rows(Me.Linea - 1).Item("precioventaneto") = precioAux
            detVentas.Rows(Me.Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Me.Linea - 1).Item("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Me.Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Me.Linea - 1).Item("PorIva") = PorIva_
            detVentas.Rows(Me.Linea - 1).Item("PorDesc") = PorcentajeDes
            ' The commission percentage is looked up by barcode, not by product code.
            detVentas.Rows(Me.Linea - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(Me.Linea - 1).Item("Descuento") = Descuentos2
            detVentas.Rows(Me.Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Me.Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Me.Linea - 1).Item("Iva") = Iva
            detVentas.Rows(Me.Linea - 1).Item("CodSucursal") = TextBox35.Tag
            detVentas.Rows(Me.Linea - 1).Item("DesSucursal") = TextBox35.Text
            detVentas.Rows(Me.Linea - 1).Item("Rangos") = ""
            detVentas.Rows(Me.Linea - 1).Item("NumCelular") = TextBox38.Text
            detVentas.Rows(Me.Linea - 1).Item("CodSubCat") = principal
            detVentas.Rows(Me.Linea - 1).Item("CantidadAux") = Cantidad
            detVentas.Rows(Me.Linea - 1).Item("FechaVcto") = Fecha3.Text
            detVentas.Rows(Me.Linea - 1).Item("Lote") = TextBox45.Text
            ' principal_ remembers the index of the row just written, so the promotion code can
            ' update that row's discount fields.
            principal_ = Me.Linea - 1
            ' Linea and EstadoDetalle are reset so the next entry appends instead of editing.
            ' LineaMaximo keeps the value 2 so the promotion block knows this call edited a row.
            Linea = 0
            LineaMaximo = EstadoDetalle
            EstadoDetalle = 0
        Else
            ' This local Linea shadows the form's Linea field inside the Else block. The new row's
            ' Lin is one past the current row count, so it matches its index plus 1.
            Dim Linea As Integer = detVentas.Rows.Count + 1

            NProducto = detVentas.NewRow
            NProducto.Item("Lin") = Linea
            detVentas.Rows.Add(NProducto)

            detVentas.Rows(Linea - 1).Item("CodProducto") = TextBox9.Tag
            detVentas.Rows(Linea - 1).Item("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Linea - 1).Item("CodLinea") = i
            detVentas.Rows(Linea - 1).Item("CodPrioridad") = TextBox36.Tag
            detVentas.Rows(Linea - 1).Item("NumPrioridad") = TextBox36.Text
            detVentas.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1).Item("precioventaneto") = precioAux
            detVentas.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1).Item("PorIva") = PorIva_ 'Iva Normal
            detVentas.Rows(Linea - 1).Item("PorDesc") = PorcentajeDes
            detVentas.Rows(Linea - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(Linea - 1).Item("Descuento") = Descuentos2
            detVentas.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1).Item("Iva") = Iva
            detVentas.Rows(Linea - 1).Item("CodSucursal") = TextBox35.Tag
            detVentas.Rows(Linea - 1).Item("DesSucursal") = TextBox35.Text
            detVentas.Rows(Linea - 1).Item("Rangos") = ""
            detVentas.Rows(Linea - 1).Item("NumCelular") = TextBox38.Text
            detVentas.Rows(Linea - 1).Item("CodSubCat") = principal
            detVentas.Rows(Linea - 1).Item("CantidadAux") = Cantidad
            detVentas.Rows(Linea - 1).Item("FechaVcto") = Fecha3.Text
            detVentas.Rows(Linea - 1).Item("Lote") = TextBox45.Text
            principal_ = Linea - 1
        End If

        ' Promotions are evaluated only while saving is enabled and the call is not for an order
        ' line.
        If Me.cmdGrabar.Enabled = True And lineaPedido = 0 Then


            Dim principalClientes As Decimal
            Dim auxCantidad As Object
            Dim CantidadAux As String
            Dim bandera2 As Integer = 0


            Try
                ' Cantidad2 keeps the quantity the user entered. TxtMoneda3 is later overwritten
                ' with bonus quantities, and Cantidad2 is still needed to count promotion sets.
                Dim Cantidad2 As Decimal = TxtMoneda3.Text

                ' The client type selects promotions that are limited to a type of client.
                principalClientes = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo) 'obtiene el tipo de cliente al que pertenece el cliente

                principal = funcion.Validar_Tabla("CODSUBCATEGORIA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
                'Obtiene la subcategoria a la cual pertenece el producto

                'CALCULO DE CANTIDAD BONIFICADA EN PROMOCIONES PARA EL PRODUCTO INGRESADO

                auxCantidad = detVentas.Compute("Sum(CantidadAux)", "CodSubCat=" & principal & "")
                'saca la suma de las cantidades vendidas de productos pertenecientes a la SubCategoria de EL PRODUCTO ACTUAL
                'es decir se cargan principal ( codigo de subcategoria ) y CantidadAux ( campo de cantidades )

                If auxCantidad IsNot DBNull.Value Then
                    ' If no row has this CodSubCat, Compute returns DBNull and CantidadAux stays
                    ' Nothing. Otherwise, it holds the total quantity sold in the subcategory,
                    ' including the row just written.
                    CantidadAux = CStr(auxCantidad)
                End If

                'VERIFICA SI EL PRODUCTO ES VALIDO PARA PROMOCION.
                If funcion.ExecuteScalar("SELECT MAX(CODPROMOCION) FROM PROMOCIONES  WHERE CODPRODUCTO = " & _
                     (TextBox9.Tag) & " AND CODSUCURSAL = " & TextBox17.Tag & " " & _
                     " AND CODTIPOCLIENTE = " & principalClientes & " AND '" & Fecha1.Text.Replace("'", "''") & "' BETWEEN FECHADESDE AND FECHAHASTA ") = "" Then

                    dr = sentpromociones.ExisteProductoEnPromocion(TextBox9.Tag, Fecha1.Text, Val(TxtMoneda3.Text), TextBox36.Tag, TextBox17.Tag, 0)
                Else
                    dr = sentpromociones.ExisteProductoEnPromocion(TextBox9.Tag, Fecha1.Text, Val(TxtMoneda3.Text), TextBox36.Tag, TextBox17.Tag, principalClientes)

                End If

                'verifica si la subcategoria en la que esta el producto es válida para promocion.
                dr2 = sentpromociones.ExisteSubCategoriaEnPromocion(principal, Fecha1.Text, CantidadAux, TextBox36.Tag, TextBox17.Tag, principalClientes)


                'si el producto y la subcategoria estan en el mismo rango de FECHA Y HORA de PROMOCION , trae productos bonificados
                detVentas.DefaultView.RowFilter = "CodProductopromocion = " & TextBox9.Tag & " "
                ' Bonus rows created for this product on an earlier call are removed before
                ' promotions are applied again, so they are not duplicated. Each delete drops a
                ' row out of the filtered view, so i3 is stepped back to keep reading index 0. The
                ' For bound is fixed at the start, so Exit For stops the loop once fila falls
                ' below i3.
                Dim fila As Int64 = detVentas.DefaultView.Count - 1
                For i3 As Int64 = 0 To fila
                    If i3 <= fila Then
                        detVentas.DefaultView.Delete(i3)
                        fila = fila - 1
                        i3 = i3 - 1
                    Else
                        Exit For
                    End If
                Next
                ' The filter is cleared so the later filtered delete starts from the full view.
                detVentas.DefaultView.RowFilter = ""


                ' dr_main is not declared in this method. It is cleared here so a reader left from
                ' an earlier call is never read again.
                dr_main = Nothing
                ' A product promotion with no subcategory promotion is used only when no current
                ' promotion exists for the subcategory in this branch. In that case dr_main stays
                ' Nothing. Every other case uses the subcategory reader with bandera2 set to 2,
                ' even when it has no rows.
                If dr.HasRows And Not dr2.HasRows Then

                    If funcion.ExecuteScalar("SELECT MAX(CODPROMOCION) FROM PROMOCIONES  WHERE CODSUBCATEGORIA = " & (principal) & " " & _
                          " AND CODSUCURSAL = " & TextBox17.Tag & " " & _
                            " AND '" & Fecha1.Text.Replace("'", "''") & "' BETWEEN FECHADESDE AND FECHAHASTA ") = "" Then

                        dr_main = dr : bandera2 = 1

                    End If

                ElseIf Not dr.HasRows And dr2.HasRows Then

                    dr_main = dr2 : bandera2 = 2
                Else

                    dr_main = dr2 : bandera2 = 2

                End If


                Try
                    If dr_main IsNot Nothing Then
                        If dr_main.HasRows Then
                            ' Each promotion row is handled in turn. There are three kinds:
                            ' discount plus bonus product, bonus product only, and discount only.
                            While dr_main.Read
                                ' A row with both a reference product and a discount lets the user
                                ' choose. Yes enters both a discount and a bonus quantity. No
                                ' enters only the discount.
                                If dr_main("codproductoref") > 0 And dr_main("PorcentajeDescuento") > 0 Then
                                    Dim bandera3 As Integer = 0
                                    Dim bandera4 As Integer = 0
                                    Dim cantidadbon2 As Decimal = 0
                                    Dim porcentajeDes4 As Decimal = 0
                                    If MsgBox("El producto " & TextBox10.Text.Trim & " posee descuentos y bonificaciones." & vbCrLf & " ¿Desea ingresar los valores para ambos, o solo aplicar el descuento?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Tipos de Gastos") = MsgBoxResult.Yes Then
                                        bandera3 = 1
                                        bandera4 = 1
                                        Do
                                            ' The suggested discount is half the promotion's. The
                                            ' prompt repeats until the value entered does not
                                            ' exceed the promotion's percentage. An empty or
                                            ' non-numeric entry fails the Decimal conversion, and
                                            ' the outer handler shows the exception.
                                            porcentajeDes4 = InputBox("Ingrese el porcentaje de descuento a aplicar", "Porcentaje", CDec(dr_main("PorcentajeDescuento")) / 2)
                                        Loop While dr_main("PorcentajeDescuento") < porcentajeDes4

                                        Do
                                            ' The bonus quantity per set is prompted until it does
                                            ' not exceed the promotion's CANTIDADBON.
                                            cantidadbon2 = InputBox("Ingrese la cantidad del producto a bonificar", "Bonificación", CDec(dr_main("CANTIDADBON")))
                                        Loop While dr_main("CANTIDADBON") < cantidadbon2
                                    Else
                                        bandera4 = 1
                                        Do
                                            porcentajeDes4 = InputBox("Ingrese el porcentaje de descuento a aplicar", "Porcentaje", dr_main("PorcentajeDescuento"))
                                        Loop While dr_main("PorcentajeDescuento") < porcentajeDes4
                                    End If

                                    If bandera4 > 0 Then
                                        ' The line is recalculated with the percentage just
                                        ' entered, using the same formulas as the first pass
                                        ' above.
                                        PorcentajeDes = porcentajeDes4

                                        'Total Descuento 
                                        Descuentos = (Precio * PorcentajeDes) / 100
                                        Descuentos = Math.Round(Descuentos, canDecimales)

                                        Descuentos2 = (Cantidad * Precio * PorcentajeDes) / 100
                                        Descuentos2 = Math.Round(Descuentos2, canDecimales)

                                        'Importes.
                                        If TxtMoneda6.Text = 0 Then

                                            Exenta = Cantidad * Precio
                                            Gravada = 0
                                            Iva = 0
                                            precioAux = Precio - Descuentos

                                        Else

                                            Exenta = 0
                                            Gravada = Cantidad * Precio
                                            precioAux = Precio - Descuentos

                                            If ClienteExento <> 1 Then
                                                precioAux = precioAux / IvaSinDecuento
                                            Else
                                                precioAux = precioAux
                                            End If

                                            Iva = (Cantidad * precioAux * PorIva_) / 100

                                        End If

                                        TxtMoneda5.TextoSQL(Math.Round(Exenta, canDecimales)) 'Formato SQl
                                        TxtMoneda6.TextoSQL(Math.Round(Gravada, canDecimales)) 'Formato SQl

                                        If EstadoDetalle = 2 Then
                                            detVentas.Rows(Me.Linea - 1).Item("PorDesc") = dr_main("PorcentajeDescuento")
                                            detVentas.Rows(Me.Linea - 1).Item("Descuento") = Descuentos2
                                            detVentas.Rows(Me.Linea - 1).Item("Exenta") = TxtMoneda5.Text
                                            detVentas.Rows(Me.Linea - 1).Item("Gravada") = TxtMoneda6.Text
                                            detVentas.Rows(Me.Linea - 1).Item("Iva") = Iva
                                        Else
                                            detVentas.Rows(principal_).Item("PorDesc") = PorcentajeDes
                                            detVentas.Rows(principal_).Item("Descuento") = Descuentos2
                                            detVentas.Rows(principal_).Item("Exenta") = TxtMoneda5.Text
                                            detVentas.Rows(principal_).Item("Gravada") = TxtMoneda6.Text
                                            detVentas.Rows(principal_).Item("Iva") = Iva
                                        End If
                                    End If

                                    If bandera3 > 0 Then
                                        ' total3 is the quantity of the reference product already
                                        ' given as bonus. It is passed the branch, the promotion's
                                        ' date range and the sold product.
                                        Dim total3 As Decimal = funcion.TraeTotalBonificado(dr_main("codproductoref"), TextBox17.Tag, EmpCodigo, dr_main("desdefecha"), dr_main("hastafecha"), TextBox9.Tag)
                                        'Cantidad ingresada en bonificado
                                        Dim Cantidad_XBON As Decimal = cantidadbon2
                                        Dim cantidad_xPRO As Decimal = dr_main("CANTIDADPRO")
                                        Dim CantBon As Decimal = Int(Cantidad2 / cantidad_xPRO)
                                        ' The number of sets is the sold quantity divided by
                                        ' CANTIDADPRO, truncated by Int. Selling 7 with
                                        ' CANTIDADPRO 3 gives 2 sets, so an entered bonus of 1
                                        ' becomes 2. Selling 2 gives 0 sets.
                                        Cantidad_XBON = Cantidad_XBON * (CantBon)


                                        ' The bonus row is added only if the bonus already given
                                        ' plus this one stays within cantidadlimite.
                                        If (total3 + Cantidad_XBON) <= dr_main("cantidadlimite") Then
                                            Dim NProducto_2 As System.Data.DataRow

                                            Dim Linea As Long = detVentas.Rows.Count + 1

                                            NProducto_2 = detVentas.NewRow
                                            NProducto_2.Item("Lin") = Linea
                                            detVentas.Rows.Add(NProducto_2)

                                            ' The bonus row gets the next line code after the sold
                                            ' product's line.
                                            i = i + 1
                                            ' The entry boxes are reused for the bonus line. After
                                            ' this point, TxtMoneda3, TxtMoneda4, TxtMoneda5,
                                            ' TxtMoneda6, TxtMoneda18 and TxtMoneda31 hold the
                                            ' bonus product's values, not the sold product's.
                                            TxtMoneda3.TextoSQL(Math.Round(Cantidad_XBON, 2))


                                            TxtMoneda31.Text = dr_main("COSTOPPREF")
                                            TxtMoneda18.Text = dr_main("COSTOULTIMOREF")

                                            TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                                            TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                                            ' TxtMoneda35 serves as a scratch box, so each
                                            ' reference value passes through TextoSQL before
                                            ' conversion. The divisor and VAT rate are replaced by
                                            ' the reference product's values.
                                            TxtMoneda35.Text = dr_main("COHEFIREF")
                                            TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                            IvaSinDecuento = CDec(TxtMoneda35.Text)

                                            TxtMoneda35.Text = dr_main("PRECIOVENTA")
                                            TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                            Dim precioventaprimer As Decimal = CDec(TxtMoneda35.Text)

                                            TxtMoneda35.Text = dr_main("PORIVAREF")
                                            TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                            PorIva_ = CDec(TxtMoneda35.Text)


                                            ' The bonus price is the reference price times its
                                            ' coefficient, rounded to whole units. For example, 90
                                            ' × 1.1 gives 99.
                                            TxtMoneda4.Text = Math.Round(precioventaprimer * IvaSinDecuento, 0)
                                            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                                            Cantidad = TxtMoneda3.Text
                                            Precio = TxtMoneda4.Text


                                            'Importes.
                                            If PorIva_ = 0 Then

                                                Exenta = Cantidad * Precio
                                                Gravada = 0

                                            Else

                                                Gravada = Cantidad * Precio
                                                Exenta = 0

                                            End If

                                            TxtMoneda5.TextoSQL(Math.Round(Exenta, canDecimales)) 'Formato SQl
                                            TxtMoneda6.TextoSQL(Math.Round(Gravada, canDecimales)) 'Formato SQl

                                            detVentas.Rows(Linea - 1).Item("CodProducto") = dr_main("CODPRODUCTOREF")
                                            detVentas.Rows(Linea - 1).Item("CodigoBarra") = dr_main("CODIGOBARRAREF")
                                            detVentas.Rows(Linea - 1).Item("CodLinea") = i
                                            detVentas.Rows(Linea - 1).Item("CodPrioridad") = TextBox36.Tag
                                            detVentas.Rows(Linea - 1).Item("NumPrioridad") = TextBox36.Text
                                            detVentas.Rows(Linea - 1).Item("Descripcion") = dr_main("DESPRODUCTOREF")
                                            detVentas.Rows(Linea - 1).Item("CodMonedaProducto") = dr_main("CODMONEDAPRODUCTOREF")
                                            detVentas.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
                                            detVentas.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
                                            ' The net and list prices of the bonus row keep the
                                            ' reference PRECIOVENTA, without the coefficient
                                            ' applied.
                                            detVentas.Rows(Linea - 1).Item("precioventaneto") = precioventaprimer
                                            detVentas.Rows(Linea - 1).Item("precioventalista") = precioventaprimer
                                            detVentas.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda31.Text
                                            detVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
                                            detVentas.Rows(Linea - 1).Item("PorIva") = PorIva_
                                            ' The bonus row carries a 100% discount, and Descuento
                                            ' equals its full amount, for example 2 × 99 = 198.
                                            ' Its Iva is 0.
                                            detVentas.Rows(Linea - 1).Item("PorDesc") = 100
                                            detVentas.Rows(Linea - 1).Item("Porcencomi") = 0
                                            detVentas.Rows(Linea - 1).Item("Descuento") = Cantidad * Precio
                                            detVentas.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
                                            detVentas.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
                                            detVentas.Rows(Linea - 1).Item("Iva") = 0
                                            detVentas.Rows(Linea - 1).Item("CodSucursal") = TextBox35.Tag
                                            detVentas.Rows(Linea - 1).Item("DesSucursal") = TextBox35.Text
                                            detVentas.Rows(Linea - 1).Item("Rangos") = ""
                                            detVentas.Rows(Linea - 1).Item("NumCelular") = ""
                                            ' CodProductoPromocion ties the bonus row to the sold
                                            ' product, which lets the filtered delete at the start
                                            ' remove it on the next call. CodSubCatPromocion ties
                                            ' it to the subcategory for the removal in the
                                            ' no-promotion branch.
                                            detVentas.Rows(Linea - 1).Item("CodProductoPromocion") = TextBox9.Tag
                                            detVentas.Rows(Linea - 1).Item("CodSubCatPromocion") = principal
                                        End If
                                    End If

                                    'PARA PRODUCTOS SELECCIONADOS QUE NO POSEEN DESCUENTO
                                ElseIf dr_main("codproductoref") > 0 Then
                                    ' A bonus-only promotion uses the promotion's CANTIDADBON
                                    ' directly, with no prompt.
                                    Dim total3 As Decimal = funcion.TraeTotalBonificado(dr_main("codproductoref"), TextBox17.Tag, EmpCodigo, dr_main("desdefecha"), dr_main("hastafecha"), TextBox9.Tag)
                                    'Cantidad ingresada en bonificado
                                    Dim Cantidad_XBON As Decimal = dr_main("CANTIDADBON")
                                    Dim cantidad_xPRO As Decimal = dr_main("CANTIDADPRO")
                                    ' Here the set count is rounded before Int. Decimal rounding
                                    ' is to even, so 8 / 3 gives 3 sets and 7.5 / 3 gives 2. A
                                    ' count of 0 is raised to 1, so any sale earns at least one
                                    ' set of bonus.
                                    Dim CantBon As Decimal = Int(Math.Round(Cantidad2 / cantidad_xPRO))

                                    If CantBon = 0 Then
                                        CantBon = 1
                                    End If

                                    Cantidad_XBON = Cantidad_XBON * (CantBon)


                                    If (total3 + Cantidad_XBON) <= dr_main("cantidadlimite") Then
                                        Dim NProducto_2 As System.Data.DataRow

                                        Dim Linea As Long = detVentas.Rows.Count + 1

                                        NProducto_2 = detVentas.NewRow
                                        NProducto_2.Item("Lin") = Linea
                                        detVentas.Rows.Add(NProducto_2)

                                        i = i + 1
                                        TxtMoneda3.TextoSQL(Math.Round(Cantidad_XBON, 2))


                                        TxtMoneda31.Text = dr_main("COSTOPPREF")
                                        TxtMoneda18.Text = dr_main("COSTOULTIMOREF")

                                        TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                                        TxtMoneda35.Text = dr_main("COHEFIREF")
                                        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                        IvaSinDecuento = CDec(TxtMoneda35.Text)

                                        TxtMoneda35.Text = dr_main("PRECIOVENTA")
                                        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                        Dim precioventaprimer As Decimal = CDec(TxtMoneda35.Text)

                                        TxtMoneda35.Text = dr_main("PORIVAREF")
                                        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                        PorIva_ = CDec(TxtMoneda35.Text)


                                        TxtMoneda4.Text = Math.Round(precioventaprimer * IvaSinDecuento, 0)
                                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                                        Cantidad = TxtMoneda3.Text
                                        Precio = TxtMoneda4.Text


                                        'Importes.
                                        If PorIva_ = 0 Then

                                            Exenta = Cantidad * Precio
                                            Gravada = 0

                                        Else

                                            Gravada = Cantidad * Precio
                                            Exenta = 0

                                        End If

                                        TxtMoneda5.TextoSQL(Math.Round(Exenta, canDecimales)) 'Formato SQl
                                        TxtMoneda6.TextoSQL(Math.Round(Gravada, canDecimales)) 'Formato SQl

                                        detVentas.Rows(Linea - 1).Item("CodProducto") = dr_main("CODPRODUCTOREF")
                                        detVentas.Rows(Linea - 1).Item("CodigoBarra") = dr_main("CODIGOBARRAREF")
                                        detVentas.Rows(Linea - 1).Item("CodLinea") = i
                                        detVentas.Rows(Linea - 1).Item("CodPrioridad") = TextBox36.Tag
                                        detVentas.Rows(Linea - 1).Item("NumPrioridad") = TextBox36.Text
                                        detVentas.Rows(Linea - 1).Item("Descripcion") = dr_main("DESPRODUCTOREF")
                                        detVentas.Rows(Linea - 1).Item("CodMonedaProducto") = dr_main("CODMONEDAPRODUCTOREF")
                                        detVentas.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
                                        detVentas.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
                                        detVentas.Rows(Linea - 1).Item("precioventaneto") = precioventaprimer
                                        detVentas.Rows(Linea - 1).Item("precioventalista") = precioventaprimer
                                        detVentas.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda31.Text
                                        detVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
                                        detVentas.Rows(Linea - 1).Item("PorIva") = PorIva_
                                        detVentas.Rows(Linea - 1).Item("PorDesc") = 100
                                        detVentas.Rows(Linea - 1).Item("Porcencomi") = 0
                                        detVentas.Rows(Linea - 1).Item("Descuento") = Cantidad * Precio
                                        detVentas.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
                                        detVentas.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
                                        detVentas.Rows(Linea - 1).Item("Iva") = 0
                                        detVentas.Rows(Linea - 1).Item("CodSucursal") = TextBox35.Tag
                                        detVentas.Rows(Linea - 1).Item("DesSucursal") = TextBox35.Text
                                        detVentas.Rows(Linea - 1).Item("Rangos") = ""
                                        detVentas.Rows(Linea - 1).Item("NumCelular") = ""
                                        detVentas.Rows(Linea - 1).Item("CodProductoPromocion") = TextBox9.Tag

                                        ' principal_ now points at the bonus row, so any later
                                        ' update through principal_ in this read loop writes to
                                        ' it.
                                        principal_ = Linea - 1

                                    End If

                                Else
                                    ' A promotion with no reference product is a discount only. A
                                    ' product promotion (bandera2 = 1) reprices just the current
                                    ' line. A subcategory promotion reprices every row of the
                                    ' subcategory.
                                    PorcentajeDes = dr_main("PorcentajeDescuento")
                                    If bandera2 = 1 Then

                                        'Total Descuento 
                                        Descuentos = (Precio * PorcentajeDes) / 100
                                        Descuentos = Math.Round(Descuentos, canDecimales)

                                        Descuentos2 = (Cantidad * Precio * PorcentajeDes) / 100
                                        Descuentos2 = Math.Round(Descuentos2, canDecimales)

                                        'Importes.
                                        If TxtMoneda6.Text = 0 Then

                                            Exenta = Cantidad * Precio
                                            Gravada = 0
                                            Iva = 0
                                            precioAux = Precio - Descuentos

                                        Else

                                            Exenta = 0
                                            Gravada = Cantidad * Precio
                                            precioAux = Precio - Descuentos

                                            If ClienteExento <> 1 Then
                                                precioAux = precioAux / IvaSinDecuento
                                            Else
                                                precioAux = precioAux
                                            End If

                                            Iva = (Cantidad * precioAux * PorIva_) / 100

                                        End If

                                        TxtMoneda5.TextoSQL(Math.Round(Exenta, canDecimales)) 'Formato SQl
                                        TxtMoneda6.TextoSQL(Math.Round(Gravada, canDecimales)) 'Formato SQl

                                        If EstadoDetalle = 2 Then
                                            detVentas.Rows(Me.Linea - 1).Item("PorDesc") = dr_main("PorcentajeDescuento")
                                            detVentas.Rows(Me.Linea - 1).Item("Descuento") = Descuentos2
                                            detVentas.Rows(Me.Linea - 1).Item("Exenta") = TxtMoneda5.Text
                                            detVentas.Rows(Me.Linea - 1).Item("Gravada") = TxtMoneda6.Text
                                            detVentas.Rows(Me.Linea - 1).Item("Iva") = Iva
                                        Else
                                            detVentas.Rows(principal_).Item("PorDesc") = dr_main("PorcentajeDescuento")
                                            detVentas.Rows(principal_).Item("Descuento") = Descuentos2
                                            detVentas.Rows(principal_).Item("Exenta") = TxtMoneda5.Text
                                            detVentas.Rows(principal_).Item("Gravada") = TxtMoneda6.Text
                                            detVentas.Rows(principal_).Item("Iva") = Iva
                                        End If
                                    Else

                                        ' Each row with the same CodSubCat is recalculated from
                                        ' its own stored price and quantity, so lines entered
                                        ' earlier also get the subcategory discount. Bonus rows
                                        ' never set CodSubCat, so the DBNull test skips them.
                                        For i2 As Long = 0 To detVentas.Rows.Count - 1
                                            If Not IsDBNull(detVentas.Rows(i2).Item("CodSubCat")) Then
                                                If Val(detVentas.Rows(i2).Item("CodSubCat")) = Val(principal) Then

                                                    Precio = detVentas.Rows(i2).Item("PrecioVentaBruto")
                                                    Cantidad = detVentas.Rows(i2).Item("Cantidad")

                                                    'Total Descuento 
                                                    Descuentos = (Precio * PorcentajeDes) / 100
                                                    Descuentos = Math.Round(Descuentos, canDecimales)

                                                    Descuentos2 = (Cantidad * Precio * PorcentajeDes) / 100
                                                    Descuentos2 = Math.Round(Descuentos2, canDecimales)

                                                    'Importes.
                                                    If detVentas.Rows(i2).Item("Gravada") = 0 Then

                                                        Exenta = Cantidad * Precio
                                                        Gravada = 0
                                                        Iva = 0
                                                        precioAux = Precio - Descuentos

                                                    Else

                                                        Exenta = 0
                                                        Gravada = Cantidad * Precio
                                                        precioAux = Precio - Descuentos

                                                        If ClienteExento <> 1 Then
                                                            ' The VAT divisor here is built from the row's own
                                                            ' rate, for example 1 + 10 / 100 = 1.1. With 99,
                                                            ' this gives a net price of 90.
                                                            precioAux = precioAux / (1 + CDec(detVentas.Rows(i2).Item("PorIva")) / 100)
                                                        Else
                                                            precioAux = precioAux
                                                        End If

                                                        Iva = (Cantidad * precioAux * CDec(detVentas.Rows(i2).Item("PorIva"))) / 100

                                                    End If

                                                    ' Exenta and Gravada are written without rounding to
                                                    ' canDecimales before TextoSQL formats them.
                                                    TxtMoneda5.Text = Exenta
                                                    TxtMoneda6.Text = Gravada

                                                    TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                                                    TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                                                    If EstadoDetalle = 2 Then
                                                        detVentas.Rows(Me.Linea - 1).Item("PorDesc") = dr_main("PorcentajeDescuento")
                                                        detVentas.Rows(Me.Linea - 1).Item("Descuento") = Descuentos2
                                                        detVentas.Rows(Me.Linea - 1).Item("Exenta") = TxtMoneda5.Text
                                                        detVentas.Rows(Me.Linea - 1).Item("Gravada") = TxtMoneda6.Text
                                                        detVentas.Rows(Me.Linea - 1).Item("Iva") = Iva
                                                    Else
                                                        detVentas.Rows(i2).Item("PorDesc") = dr_main("PorcentajeDescuento")
                                                        detVentas.Rows(i2).Item("Descuento") = Descuentos2
                                                        detVentas.Rows(i2).Item("Exenta") = Exenta
                                                        detVentas.Rows(i2).Item("Gravada") = Gravada
                                                        detVentas.Rows(i2).Item("Iva") = Iva
                                                    End If
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            End While
                        Else
                            ' When an edited line has no promotion rows and no subcategory
                            ' promotion applies, bonus rows tied to the subcategory are deleted
                            ' with the same step-back loop used above. The subcategory's rows then
                            ' have their discount reset.
                            If Not dr2.HasRows And LineaMaximo = 2 Then
                                detVentas.DefaultView.RowFilter = "CodSubCatPromocion = " & principal & " "
                                fila = detVentas.DefaultView.Count - 1
                                For i3 As Int64 = 0 To fila
                                    If i3 <= fila Then
                                        detVentas.DefaultView.Delete(i3)
                                        fila = fila - 1
                                        i3 = i3 - 1
                                    Else
                                        Exit For
                                    End If
                                Next
                                detVentas.DefaultView.RowFilter = ""

                                For i4 As Integer = 0 To detVentas.Rows.Count - 1

                                    ' The percentage is set to 0 for each row, so the formulas
                                    ' below yield no discount, and precioAux equals the row's
                                    ' price before any VAT division.
                                    PorcentajeDes = 0

                                    If Not IsDBNull(detVentas.Rows(i4).Item("CodSubCat")) Then

                                        If Val(detVentas.Rows(i4).Item("CodSubCat")) = Val(principal) Then

                                            Precio = detVentas.Rows(i4).Item("PrecioVentaBruto")
                                            Cantidad = detVentas.Rows(i4).Item("Cantidad")

                                            'Total Descuento 
                                            Descuentos = (Precio * PorcentajeDes) / 100
                                            Descuentos = Math.Round(Descuentos, canDecimales)

                                            Descuentos2 = (Cantidad * Precio * PorcentajeDes) / 100
                                            Descuentos2 = Math.Round(Descuentos2, canDecimales)

                                            'Importes.
                                            If detVentas.Rows(i4).Item("Gravada") = 0 Then

                                                Exenta = Cantidad * Precio
                                                Gravada = 0
                                                Iva = 0
                                                precioAux = Precio - Descuentos

                                            Else

                                                Exenta = 0
                                                Gravada = Cantidad * Precio
                                                precioAux = Precio - Descuentos

                                                If ClienteExento <> 1 Then
                                                    precioAux = precioAux / (1 + CDec(detVentas.Rows(i4).Item("PorIva")) / 100)
                                                Else
                                                    precioAux = precioAux
                                                End If

                                                Iva = (Cantidad * precioAux * CDec(detVentas.Rows(i4).Item("PorIva"))) / 100

                                            End If
                                            detVentas.Rows(i4).Item("PorDesc") = 0
                                            detVentas.Rows(i4).Item("Descuento") = Descuentos2
                                            detVentas.Rows(i4).Item("Exenta") = Exenta
                                            detVentas.Rows(i4).Item("Gravada") = Gravada
                                            detVentas.Rows(i4).Item("Iva") = Iva
                                        End If
                                    End If

                                Next
                            End If
                        End If
                    End If
                Finally
                    ' The readers are closed whether or not the promotion processing fails.
                    dr.Close()
                    dr2.Close()
                    If dr_main IsNot Nothing Then
                        dr_main.Close()
                    End If
                End Try

            Catch b As Exception
                ' Any failure in the promotion block is shown as the full exception text. The
                ' method then continues and still recalculates totals.
                MsgBox(b.ToString)
            End Try
        End If

        ' Totals are recalculated after all row changes, including bonus rows and subcategory
        ' repricing.
        MakeTotales()

        ' With a MODIFICAPRECIO of 0, the price box is locked. Any other value leaves it editable.
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        TextBox7.ReadOnly = True
    End Sub

End Class
