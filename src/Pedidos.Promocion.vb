Imports System.Drawing.Printing
Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the product line typed in the form into dtDetalle and, while the order is being
    ''' edited, applies any promotion. The line's exempt or taxed amount, net price and IVA come
    ''' from the quantity, gross price and discount percentage. When EstadoDetalle is 2 the row
    ''' under the grid cursor is overwritten; otherwise a new row is appended. Promotions are then
    ''' looked up for the product and its subcategory, earlier bonus lines of the product are
    ''' deleted, and discounts or free bonus lines are added before MakeTotales runs.
    ''' </summary>
    Private Sub MakeDataSet()
        ' Index in dtDetalle of the line that a promotion discount is written to.
        Dim filaparapromocion As Integer
        Dim maxfila As Long
        Dim n As Long
        Dim subcategoriaproducto As Decimal
        Dim secambiobonificada As Integer
        Dim cantidadbonificada As Decimal
        Dim Decuentobonificada As Integer
        Dim cantidadingresada As Decimal
        Dim cantidad As Decimal
        ' Kept as a String. It stays Nothing when no line of the subcategory is summed, and it is
        ' passed as the quantity to the subcategory promotion search.
        Dim cantidadacumulada As String
        Dim PrecioBrutoingresado As Decimal
        Dim PorcentajeDescuento As Decimal
        Dim precionetobuscado As Decimal
        Dim Porcentaiva As Decimal
        Dim Exentatotal As Decimal
        Dim Exentaunit As Decimal
        Dim Ivatotal As Decimal
        Dim Gravadatotal As Decimal
        Dim Porcentaivamostrar As Decimal
        Dim tasaivaproducto As Decimal
        Dim Porcentaivaexento As Decimal
        Dim tasaivaexento As Decimal
        Dim tasaiva As Decimal
        Dim Contador As Long
        Dim LeePromocion As Integer
        Dim fila As System.Data.DataRow
        Dim Posicion As Integer

        ' TextBox9.Tag holds the product code. The subcategory found here is stored on the line
        ' and drives the subcategory promotion search and clean-up.
        subcategoriaproducto = funcion.Validar_Tabla("CODSUBCATEGORIA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        ' These text-to-Decimal conversions throw on empty or non-numeric text, so the quantity,
        ' price, discount, cost, IVA percentage and rate fields must all hold numbers.
        cantidadingresada = TxtMoneda3.Text
        PrecioBrutoingresado = TxtMoneda4.Text
        ' Exentaunit takes the discount percentage from TxtMoneda29, which is capped at 100 below.
        Exentaunit = TxtMoneda29.Text
        ' ultimocosto is kept at class level and is written back to TxtMoneda18 unchanged before
        ' the line is stored.
        ultimocosto = TxtMoneda18.Text
        Porcentaivamostrar = TxtMoneda19.Text
        tasaivaproducto = TxtMoneda20.Text
        ' The exempt case uses a factor of 1 and a percentage of 0, so dividing by it leaves a
        ' price unchanged and the IVA comes out 0.
        Porcentaivaexento = 0
        tasaivaexento = 1
        ' capacitacion

        If CALCIVA = 1 Then
            ' With CALCIVA at 1, a line with no taxed amount in TxtMoneda6 is priced with the
            ' exempt factor. Otherwise, and whenever CALCIVA is not 1, the product's values are
            ' used. tasaiva is a factor such as 1.1, and Porcentaiva is the matching 10.
            If TxtMoneda6.Text <> 0 Then
                tasaiva = tasaivaproducto
                Porcentaiva = Porcentaivamostrar
            Else
                tasaiva = tasaivaexento
                Porcentaiva = Porcentaivaexento
            End If
        Else
            tasaiva = tasaivaproducto
            Porcentaiva = Porcentaivamostrar
        End If
        Dim Porcentajeabuscar As Decimal
        Porcentajeabuscar = Exentaunit
        ' A discount above 100 percent is cut to 100, so 120 is treated as 100.
        If Porcentajeabuscar > 100 Then

            Porcentajeabuscar = 100

        End If

        ' fin capacitacion

        Dim descuentoline As Decimal
        Dim descuentobruto As Decimal
        ' With a gross price of 1100, 10 percent and 3 units, descuentobruto is 110 per unit and
        ' descuentoline is 330 for the line.
        descuentobruto = (PrecioBrutoingresado * Porcentajeabuscar) / 100
        descuentoline = (cantidadingresada * PrecioBrutoingresado * Porcentajeabuscar) / 100


        ' The line is treated as exempt when it has no taxed amount and is not fully discounted,
        ' or when the rate factor is 0. The totals use the gross price, and the discount is kept
        ' apart in descuentoline.
        If (TxtMoneda6.Text = 0 And (Exentaunit <> 100)) Or tasaiva = 0 Then
            'Descuento
            Exentatotal = cantidadingresada * PrecioBrutoingresado
            Gravadatotal = 0
            Ivatotal = 0
            ' precionetobuscado has not been set yet in this call, so the discounted unit price is
            ' always taken here.
            If precionetobuscado = 0 Then
                precionetobuscado = PrecioBrutoingresado - descuentobruto
            End If
        Else

            Exentatotal = 0
            Gravadatotal = cantidadingresada * PrecioBrutoingresado
            If precionetobuscado = 0 Then
                precionetobuscado = PrecioBrutoingresado - descuentobruto

            End If
            ' For a taxed line, the rate factor is taken out of the discounted price, which is
            ' then rounded to 2 decimals: (1100 - 110) / 1.1 gives 900. With 3 units at 10
            ' percent, the IVA is 270.
            precionetobuscado = funcion.Ajuste(precionetobuscado / tasaiva, 2)
            Ivatotal = funcion.Ajuste((cantidadingresada * precionetobuscado * Porcentaiva) / 100, 2)
        End If
        TxtMoneda18.Text = ultimocosto
        TxtMoneda5.TextoSQL(Exentatotal)
        TxtMoneda6.TextoSQL(Gravadatotal)
        ' EstadoDetalle 2 overwrites the row under the grid cursor, using the grid's current row
        ' index as the table row index. modsubcat keeps the 2 so the subcategory clean-up further
        ' down knows a line was edited, and EstadoDetalle goes back to 0.
        If EstadoDetalle = 2 Then
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Codigo") = TextBox9.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Descripcion") = TextBox10.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Cantidad") = TxtMoneda3.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("precioventabruto") = TxtMoneda4.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("precioventaneto") = precionetobuscado
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("precioventalista") = precioventalista
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Exenta") = TxtMoneda5.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Gravada") = TxtMoneda6.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Iva") = Ivatotal
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("DescuentoLinea") = TxtMoneda29.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("PorIva") = Porcentaiva
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("PorDesc") = Porcentajeabuscar
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Descuento") = descuentoline
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("UltimoCosto") = TxtMoneda18.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Costopromedio") = TxtMoneda28.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Eliminado") = 0
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Porcencomi") = TxtMoneda30.Text
            ' The product and currency codes are looked up by the barcode in TextBox9.Text, while
            ' the subcategory above was found with the product code in TextBox9.Tag.
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodProducto") = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodMoneda") = funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("codlista") = TextBox5.Tag
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("numlista") = TextBox5.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CODPRODUCTOPROMOCION") = codproductopromocion
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodSubCat") = subcategoriaproducto
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CantidadAux") = cantidadingresada
            ' 0 marks the ordered line itself. Only bonus lines get a subcategory in this column,
            ' which lets the clean-up delete them by it.
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodSubCatPromocion") = 0
            filaparapromocion = dgDetalle.CurrentRowIndex
            modsubcat = EstadoDetalle
            EstadoDetalle = 0
        Else
            ' Lin numbers lines from 1 and the new row is added last, so with 4 rows Posicion is 5
            ' and the row sits at index 4.
            Posicion = dtDetalle.Rows.Count + 1
            fila = dtDetalle.NewRow
            fila.Item("Lin") = Posicion
            dtDetalle.Rows.Add(fila)
            dtDetalle.Rows(Posicion - 1).Item("Codigo") = TextBox9.Text
            dtDetalle.Rows(Posicion - 1).Item("Descripcion") = TextBox10.Text
            dtDetalle.Rows(Posicion - 1).Item("Cantidad") = TxtMoneda3.Text
            dtDetalle.Rows(Posicion - 1).Item("precioventabruto") = TxtMoneda4.Text
            dtDetalle.Rows(Posicion - 1).Item("precioventaneto") = precionetobuscado
            dtDetalle.Rows(Posicion - 1).Item("precioventalista") = precioventalista
            dtDetalle.Rows(Posicion - 1).Item("Exenta") = TxtMoneda5.Text
            dtDetalle.Rows(Posicion - 1).Item("Gravada") = TxtMoneda6.Text
            dtDetalle.Rows(Posicion - 1).Item("Iva") = Ivatotal
            dtDetalle.Rows(Posicion - 1).Item("PorIva") = Porcentaiva
            dtDetalle.Rows(Posicion - 1).Item("PorDesc") = Porcentajeabuscar
            dtDetalle.Rows(Posicion - 1).Item("Descuento") = descuentoline
            dtDetalle.Rows(Posicion - 1).Item("DescuentoLinea") = TxtMoneda29.Text
            dtDetalle.Rows(Posicion - 1).Item("UltimoCosto") = TxtMoneda18.Text
            dtDetalle.Rows(Posicion - 1).Item("Costopromedio") = TxtMoneda28.Text
            dtDetalle.Rows(Posicion - 1).Item("Eliminado") = 0
            dtDetalle.Rows(Posicion - 1).Item("Porcencomi") = TxtMoneda30.Text
            dtDetalle.Rows(Posicion - 1).Item("CodProducto") = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            dtDetalle.Rows(Posicion - 1).Item("CodMoneda") = funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            dtDetalle.Rows(Posicion - 1).Item("codlista") = TextBox5.Tag
            dtDetalle.Rows(Posicion - 1).Item("numlista") = TextBox5.Text
            dtDetalle.Rows(Posicion - 1).Item("CODPRODUCTOPROMOCION") = codproductopromocion
            dtDetalle.Rows(Posicion - 1).Item("CodSubCat") = subcategoriaproducto
            dtDetalle.Rows(Posicion - 1).Item("CantidadAux") = cantidadingresada
            dtDetalle.Rows(Posicion - 1).Item("CodSubCatPromocion") = 0
            ' Remembers the new line so a promotion discount can be written to it.
            filaparapromocion = Posicion - 1

        End If


        ' Promotions are only looked up while the order is being edited. Otherwise the line is
        ' stored as it is and only MakeTotales runs.
        If Me.cmdGrabar.Enabled Then

            'DETECCION DE PROMOCION Y LUEGO MUESTRO
            LeePromocion = 0

            cantidad = TxtMoneda3.Text
            ' The client type from TextBox2.Tag narrows the product promotion search.
            cod_tipo_cliente = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
            subcategoriaproducto = funcion.Validar_Tabla("CODSUBCATEGORIA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            Dim obj As Object
            ' CantidadAux holds the quantity of each ordered line, so this sums every line of the
            ' subcategory, including the one just written: lines of 4 and 6 give 10. Sum returns
            ' DBNull when no line matches, and cantidadacumulada is then left unset.
            obj = dtDetalle.Compute("Sum(CantidadAux)", "CodSubCat=" & subcategoriaproducto & "")
            If Not obj Is DBNull.Value Then
                cantidadacumulada = obj
            End If


            ' dr_main is reset so a reader from an earlier call is not reused. It stays Nothing
            ' unless a promotion is chosen below.
            dr_main = Nothing
            ' When the MAX query finds no promotion for this product, branch, client type and
            ' date, the product search is made with client type 0 instead. The date text has its
            ' single quotes doubled before it goes into the SQL text.
            If funcion.ExecuteScalar("SELECT MAX(CODPROMOCION) FROM PROMOCIONES  WHERE CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox17.Tag & " " & " AND CODTIPOCLIENTE = " & cod_tipo_cliente & " AND '" & Replace(Fecha1.Text, "'", "''") & "' BETWEEN FECHADESDE AND FECHAHASTA ") = "" Then
                dr = sentpromociones.ExisteProductoEnPromocion(TextBox9.Tag, Fecha1.Text, TxtMoneda3.Text, TextBox5.Tag, TextBox17.Tag, 0)
            Else
                dr = sentpromociones.ExisteProductoEnPromocion(TextBox9.Tag, Fecha1.Text, TxtMoneda3.Text, TextBox5.Tag, TextBox17.Tag, cod_tipo_cliente)
            End If
            ' The subcategory search uses the accumulated quantity of the whole subcategory, not
            ' just this line.
            dr2 = sentpromociones.ExisteSubCategoriaEnPromocion(subcategoriaproducto, Fecha1.Text, cantidadacumulada, TextBox5.Tag, TextBox17.Tag, cod_tipo_cliente)

            'eliminar los productos bonificados
            ' The grid shows DefaultView: filtered to no line it would be left on row -1, where Mono's
            ' DataGrid fails and then ignores every change of row. It is released here; agregarDetalle
            ' and CargarDetalle bind it again.
            dgDetalle.DataSource = Nothing
            ' Selects the bonus lines tied to this product through CodProductopromocion, so they
            ' can be deleted and built again from the current promotion.
            dtDetalle.DefaultView.RowFilter = "CodProductopromocion = " & TextBox9.Tag & " "
            maxfila = dtDetalle.DefaultView.Count - 1
            ' The For bound is fixed when the loop starts, so the test on maxfila is what ends it.
            ' Each delete moves the next match into index 0, so n is stepped back. With three
            ' matches it deletes at 0 three times, and then 0 > -1 exits.
            For n = 0 To maxfila
                If n <= maxfila Then
                    dtDetalle.DefaultView.Delete(n)
                    maxfila = maxfila - 1
                    n = n - 1
                Else
                    Exit For
                End If
            Next

            ' Clearing the filter makes the view show every line again before promotions are
            ' applied.
            dtDetalle.DefaultView.RowFilter = ""

            ' The product promotion is used only when there is no subcategory promotion for this
            ' quantity and PROMOCIONES has none at all for the subcategory, branch and date. If
            ' one exists there, dr_main stays Nothing and no promotion is applied. Every other
            ' case uses the subcategory reader, even when it has no rows. LeePromocion records 1
            ' for a product promotion and 2 for a subcategory promotion.
            If dr.HasRows And dr2.HasRows = False Then
                If funcion.ExecuteScalar("SELECT MAX(CODPROMOCION) FROM PROMOCIONES  WHERE CODSUBCATEGORIA = " & subcategoriaproducto & " " & " AND CODSUCURSAL = " & TextBox17.Tag & " " & " AND '" & Replace(Fecha1.Text, "'", "''") & "' BETWEEN FECHADESDE AND FECHAHASTA ") = "" Then
                    dr_main = dr
                    LeePromocion = 1
                End If
            Else
                If dr.HasRows = False And dr2.HasRows = True Then
                    dr_main = dr2
                    LeePromocion = 2
                Else
                    dr_main = dr2
                    LeePromocion = 2

                End If
            End If


            Try
                If Not dr_main Is Nothing Then
                    If dr_main.HasRows Then


                        ' Each row of the chosen promotion is applied in turn, and later rows see
                        ' the rate, price and form values changed by earlier ones.
                        Do While dr_main.Read


                            ' A promotion row with both a bonus product and a discount lets the
                            ' user choose. Yes asks for a discount and a bonus quantity, while No
                            ' asks only for the discount.
                            If dr_main("codproductoref") > 0 And dr_main("PorcentajeDescuento") > 0 Then
                                secambiobonificada = 0
                                Decuentobonificada = 0
                                cantidadbonificada = 0
                                PorcentajeDescuento = 0

                                If MsgBox("El producto " + TextBox10.Text.Trim + " posee descuentos y bonificaciones." + vbCrLf + " ¿Desea ingresar los valores para ambos, o solo aplicar el descuento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Tipos de Gastos") = MsgBoxResult.Yes Then
                                    secambiobonificada = 1
                                    Decuentobonificada = 1
                                    Do
                                        ' The prompt repeats until the value is not above the
                                        ' promotion's. The suggested value is half of it, so a 20
                                        ' percent promotion offers 10 and rejects 25. Cancel or a
                                        ' blank answer gives 0.
                                        PorcentajeDescuento = LeerDecimal(InputBox("Ingrese el porcentaje de descuento a aplicar", "Porcentaje", CDec(dr_main("PorcentajeDescuento")) / 2))
                                    Loop While dr_main("PorcentajeDescuento") < PorcentajeDescuento

                                    Do
                                        ' The bonus quantity is likewise capped by CANTIDADBON,
                                        ' which is also the suggested value.
                                        cantidadbonificada = LeerDecimal(InputBox("Ingrese la cantidad del producto a bonificar", "Bonificación", CDec(dr_main("CANTIDADBON"))))
                                    Loop While dr_main("CANTIDADBON") < cantidadbonificada

                                Else
                                    Decuentobonificada = 1
                                    Do
                                        PorcentajeDescuento = LeerDecimal(InputBox("Ingrese el porcentaje de descuento a aplicar", "Porcentaje", dr_main("PorcentajeDescuento")))
                                    Loop While dr_main("PorcentajeDescuento") < PorcentajeDescuento

                                End If

                                ' Both answers set Decuentobonificada to 1, so the chosen discount
                                ' is always applied to the ordered line.
                                If Decuentobonificada > 0 Then
                                    Porcentajeabuscar = PorcentajeDescuento
                                    descuentobruto = (PrecioBrutoingresado * Porcentajeabuscar) / 100
                                    descuentobruto = Math.Round(descuentobruto, canDecimales)
                                    descuentoline = (cantidadingresada * PrecioBrutoingresado * Porcentajeabuscar) / 100
                                    descuentoline = Math.Round(descuentoline, canDecimales)
                                    ' As in the first pass, a line with no taxed amount is exempt.
                                    ' An exempt client keeps the net price without taking out the
                                    ' rate factor, and here the IVA is left unrounded.
                                    If TxtMoneda6.Text = 0 Then
                                        'Descuento
                                        Exentatotal = cantidadingresada * PrecioBrutoingresado
                                        Gravadatotal = 0
                                        Ivatotal = 0
                                        precionetobuscado = PrecioBrutoingresado - descuentobruto
                                    Else
                                        Exentatotal = 0
                                        Gravadatotal = cantidadingresada * PrecioBrutoingresado
                                        precionetobuscado = PrecioBrutoingresado - descuentobruto
                                        If ClienteExento <> 1 Then
                                            precionetobuscado = precionetobuscado / tasaiva
                                        Else
                                            precionetobuscado = precionetobuscado
                                        End If
                                        Ivatotal = (cantidadingresada * precionetobuscado * Porcentaiva) / 100
                                    End If
                                    TxtMoneda5.TextoSQL(Math.Round(Exentatotal, canDecimales))
                                    TxtMoneda6.TextoSQL(Math.Round(Gravadatotal, canDecimales))
                                    ' EstadoDetalle was already set back to 0 when an edited row
                                    ' was written, so this reaches filaparapromocion, which then
                                    ' holds that same row's index.
                                    If EstadoDetalle = 2 Then
                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("PorDesc") = Porcentajeabuscar
                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Descuento") = descuentoline
                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Exenta") = TxtMoneda5.Text
                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Gravada") = TxtMoneda6.Text
                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Iva") = Ivatotal
                                    Else
                                        dtDetalle.Rows(filaparapromocion).Item("PorDesc") = Porcentajeabuscar
                                        dtDetalle.Rows(filaparapromocion).Item("Descuento") = descuentoline
                                        dtDetalle.Rows(filaparapromocion).Item("Exenta") = TxtMoneda5.Text
                                        dtDetalle.Rows(filaparapromocion).Item("Gravada") = TxtMoneda6.Text
                                        dtDetalle.Rows(filaparapromocion).Item("Iva") = Ivatotal
                                    End If
                                End If


                                If secambiobonificada > 0 Then
                                    'Aplico la bonificación
                                    Dim cantelim As Decimal
                                    ' The new bonus is only added when cantelim, from
                                    ' funcion.TraeTotalBonificado for the bonus product, branch
                                    ' and promotion dates, plus the new quantity stays within the
                                    ' promotion's cantidadlimite.
                                    cantelim = funcion.TraeTotalBonificado(dr_main("codproductoref"), TextBox17.Tag, EmpCodigo, dr_main("desdefecha"), dr_main("hastafecha"), TextBox9.Tag)
                                    Dim NewCant As Decimal
                                    Dim Gdiv As Decimal
                                    Dim GCantBon As Decimal
                                    NewCant = cantidadbonificada
                                    Gdiv = dr_main("CANTIDADPRO")
                                    ' The bonus quantity is the accepted amount times the whole
                                    ' multiples of CANTIDADPRO ordered: 7 units with CANTIDADPRO 3
                                    ' give 2, so a bonus of 1 becomes 2. Below CANTIDADPRO the
                                    ' multiple is 0 and the bonus line is added with quantity 0. A
                                    ' CANTIDADPRO of 0 makes the Decimal division throw.
                                    GCantBon = Int(cantidad / Gdiv) 'solo numeros enteros
                                    NewCant = NewCant * GCantBon
                                    If cantelim + NewCant <= dr_main("cantidadlimite") Then
                                        'agregar un row con la cantidad
                                        n = dtDetalle.Rows.Count + 1
                                        fila = dtDetalle.NewRow
                                        fila.Item("Lin") = n
                                        dtDetalle.Rows.Add(fila)
                                        Contador = Contador + 1
                                        ' The form fields are overwritten with the bonus product's
                                        ' values. TxtMoneda35 is a scratch field that turns each
                                        ' promotion value into a number through TextoSQL. tasaiva
                                        ' and Porcentaiva keep the bonus product's values for the
                                        ' rest of this call.
                                        TxtMoneda3.TextoSQL(Math.Round(NewCant, 2))
                                        TxtMoneda31.Text = dr_main("COSTOPPREF")
                                        TxtMoneda18.Text = dr_main("COSTOULTIMOREF")
                                        TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                                        TxtMoneda35.Text = dr_main("COHEFIREF")
                                        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                        tasaiva = TxtMoneda35.Text
                                        TxtMoneda35.Text = dr_main("PRECIOVENTA")
                                        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                        Dim preciobruto As Decimal
                                        preciobruto = TxtMoneda35.Text
                                        TxtMoneda35.Text = dr_main("PORIVAREF")
                                        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                        Porcentaiva = TxtMoneda35.Text
                                        ' The bonus line's gross price is the promotion price
                                        ' times its rate factor, rounded to a whole number: 900 at
                                        ' 1.1 gives 990.
                                        TxtMoneda4.Text = Math.Round(preciobruto * tasaiva, 0)
                                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                                        cantidadingresada = TxtMoneda3.Text
                                        PrecioBrutoingresado = TxtMoneda4.Text
                                        ' The bonus line is exempt or taxed by its own IVA
                                        ' percentage, not by the ordered line's.
                                        If Porcentaiva = 0 Then
                                            Exentatotal = cantidadingresada * PrecioBrutoingresado
                                            Gravadatotal = 0
                                        Else
                                            Exentatotal = 0
                                            Gravadatotal = cantidadingresada * PrecioBrutoingresado
                                        End If
                                        TxtMoneda5.TextoSQL(Math.Round(Exentatotal, canDecimales))
                                        TxtMoneda6.TextoSQL(Math.Round(Gravadatotal, canDecimales))
                                        dtDetalle.Rows(n - 1).Item("Codigo") = dr_main("CODIGOBARRAREF")
                                        dtDetalle.Rows(n - 1).Item("Descripcion") = dr_main("DESPRODUCTOREF")
                                        dtDetalle.Rows(n - 1).Item("Cantidad") = TxtMoneda3.Text
                                        dtDetalle.Rows(n - 1).Item("precioventabruto") = TxtMoneda4.Text
                                        dtDetalle.Rows(n - 1).Item("precioventaneto") = preciobruto
                                        dtDetalle.Rows(n - 1).Item("precioventalista") = preciobruto
                                        dtDetalle.Rows(n - 1).Item("Exenta") = TxtMoneda5.Text
                                        dtDetalle.Rows(n - 1).Item("Gravada") = TxtMoneda6.Text
                                        ' An IVA of 0, a 100 percent discount and a Descuento
                                        ' equal to the full amount leave the bonus line at no
                                        ' charge: 2 units at 990 get a Descuento of 1980.
                                        dtDetalle.Rows(n - 1).Item("Iva") = 0
                                        dtDetalle.Rows(n - 1).Item("PorIva") = Porcentaiva
                                        dtDetalle.Rows(n - 1).Item("PorDesc") = 100
                                        dtDetalle.Rows(n - 1).Item("Descuento") = cantidadingresada * PrecioBrutoingresado
                                        dtDetalle.Rows(n - 1).Item("DescuentoLinea") = TxtMoneda29.Text
                                        dtDetalle.Rows(n - 1).Item("UltimoCosto") = TxtMoneda18.Text
                                        dtDetalle.Rows(n - 1).Item("Costopromedio") = TxtMoneda28.Text
                                        dtDetalle.Rows(n - 1).Item("Eliminado") = 0
                                        dtDetalle.Rows(n - 1).Item("Porcencomi") = TxtMoneda30.Text
                                        dtDetalle.Rows(n - 1).Item("CodProducto") = dr_main("CODPRODUCTOREF")
                                        dtDetalle.Rows(n - 1).Item("CodMoneda") = dr_main("CODMONEDAPRODUCTOREF")
                                        ' Linking the bonus line to the ordered product lets the
                                        ' next call for that product delete it before promotions
                                        ' are applied again. The subcategory stored below lets the
                                        ' subcategory clean-up find it.
                                        dtDetalle.Rows(n - 1).Item("CodProductoPromocion") = TextBox9.Tag
                                        dtDetalle.Rows(n - 1).Item("codlista") = TextBox5.Tag
                                        dtDetalle.Rows(n - 1).Item("numlista") = TextBox5.Text
                                        dtDetalle.Rows(n - 1).Item("CodSubCatPromocion") = subcategoriaproducto
                                    End If
                                End If
                            Else
                                ' A row with a bonus product but no discount adds the bonus
                                ' without asking.
                                If dr_main("codproductoref") > 0 Then
                                    Dim cantelim As Decimal
                                    cantelim = funcion.TraeTotalBonificado(dr_main("codproductoref"), TextBox17.Tag, EmpCodigo, dr_main("desdefecha"), dr_main("hastafecha"), TextBox9.Tag)
                                    Dim NewCant As Decimal
                                    Dim Gdiv As Decimal
                                    Dim GCantBon As Decimal
                                    GCantBon = dr_main("CANTIDADBON")
                                    Gdiv = dr_main("CANTIDADPRO")
                                    ' 7 units with CANTIDADPRO 3 give 2 multiples, so a
                                    ' CANTIDADBON of 1 becomes a bonus of 2.
                                    NewCant = Int(cantidad / Gdiv)
                                    ' The promotion was read only when its quantity was reached (for a subcategory,
                                    ' by the subcategory's lines together), so at least one bonus is due.
                                    If NewCant = 0 Then
                                        NewCant = 1
                                    End If

                                    GCantBon = GCantBon * NewCant
                                    ' As in the case above, the new bonus plus cantelim must stay
                                    ' within cantidadlimite.
                                    If cantelim + GCantBon <= dr_main("cantidadlimite") Then
                                        'agregar un row con la cantidad
                                        n = dtDetalle.Rows.Count + 1
                                        fila = dtDetalle.NewRow
                                        fila.Item("Lin") = n
                                        dtDetalle.Rows.Add(fila)
                                        Contador = Contador + 1
                                        ' As in the case above, the form fields, tasaiva and
                                        ' Porcentaiva now take the bonus product's values.
                                        TxtMoneda3.TextoSQL(Math.Round(GCantBon, 2))
                                        TxtMoneda31.Text = dr_main("COSTOPPREF")
                                        TxtMoneda18.Text = dr_main("COSTOULTIMOREF")
                                        TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                                        TxtMoneda35.Text = dr_main("COHEFIREF")
                                        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                        tasaiva = TxtMoneda35.Text
                                        TxtMoneda35.Text = dr_main("PRECIOVENTA")
                                        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                        Dim preciobruto As Decimal
                                        preciobruto = TxtMoneda35.Text
                                        TxtMoneda35.Text = dr_main("PORIVAREF")
                                        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                        Porcentaiva = TxtMoneda35.Text
                                        TxtMoneda4.Text = Math.Round(preciobruto * tasaiva, 0)
                                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                                        cantidadingresada = TxtMoneda3.Text
                                        PrecioBrutoingresado = TxtMoneda4.Text
                                        If Porcentaiva = 0 Then
                                            Exentatotal = cantidadingresada * PrecioBrutoingresado
                                            Gravadatotal = 0
                                        Else
                                            Exentatotal = 0
                                            Gravadatotal = cantidadingresada * PrecioBrutoingresado
                                        End If
                                        TxtMoneda5.TextoSQL(Math.Round(Exentatotal, canDecimales))
                                        TxtMoneda6.TextoSQL(Math.Round(Gravadatotal, canDecimales))
                                        dtDetalle.Rows(n - 1).Item("Codigo") = dr_main("CODIGOBARRAREF")
                                        dtDetalle.Rows(n - 1).Item("Descripcion") = dr_main("DESPRODUCTOREF")
                                        dtDetalle.Rows(n - 1).Item("Cantidad") = TxtMoneda3.Text
                                        dtDetalle.Rows(n - 1).Item("precioventabruto") = TxtMoneda4.Text
                                        dtDetalle.Rows(n - 1).Item("precioventaneto") = preciobruto
                                        dtDetalle.Rows(n - 1).Item("precioventalista") = preciobruto
                                        dtDetalle.Rows(n - 1).Item("Exenta") = TxtMoneda5.Text
                                        dtDetalle.Rows(n - 1).Item("Gravada") = TxtMoneda6.Text
                                        dtDetalle.Rows(n - 1).Item("Iva") = 0
                                        dtDetalle.Rows(n - 1).Item("PorIva") = Porcentaiva
                                        dtDetalle.Rows(n - 1).Item("PorDesc") = 100
                                        dtDetalle.Rows(n - 1).Item("Descuento") = cantidadingresada * PrecioBrutoingresado
                                        dtDetalle.Rows(n - 1).Item("DescuentoLinea") = TxtMoneda29.Text
                                        dtDetalle.Rows(n - 1).Item("UltimoCosto") = TxtMoneda18.Text
                                        dtDetalle.Rows(n - 1).Item("Costopromedio") = TxtMoneda28.Text
                                        dtDetalle.Rows(n - 1).Item("Eliminado") = 0
                                        dtDetalle.Rows(n - 1).Item("Porcencomi") = TxtMoneda30.Text
                                        dtDetalle.Rows(n - 1).Item("CodProducto") = dr_main("CODPRODUCTOREF")
                                        dtDetalle.Rows(n - 1).Item("CodMoneda") = dr_main("CODMONEDAPRODUCTOREF")
                                        dtDetalle.Rows(n - 1).Item("CodProductoPromocion") = TextBox9.Tag
                                        dtDetalle.Rows(n - 1).Item("codlista") = TextBox5.Tag
                                        dtDetalle.Rows(n - 1).Item("numlista") = TextBox5.Text
                                        dtDetalle.Rows(n - 1).Item("CodSubCatPromocion") = subcategoriaproducto
                                        ' filaparapromocion moves to the bonus line. A
                                        ' discount-only product promotion row read after this one
                                        ' then updates the bonus line rather than the ordered one.
                                        filaparapromocion = n - 1
                                    End If
                                Else
                                    ' A row with no bonus product carries only a discount
                                    ' percentage, which is applied with the same arithmetic as the
                                    ' first pass.
                                    Porcentajeabuscar = dr_main("PorcentajeDescuento")
                                    'Descuento
                                    If LeePromocion = 1 Then
                                        ' For a product promotion only the ordered line is
                                        ' repriced. 10 percent on 3 units at 1100 gives a
                                        ' Descuento of 330.
                                        descuentobruto = (PrecioBrutoingresado * Porcentajeabuscar) / 100
                                        descuentobruto = Math.Round(descuentobruto, canDecimales)
                                        descuentoline = (cantidadingresada * PrecioBrutoingresado * Porcentajeabuscar) / 100
                                        descuentoline = Math.Round(descuentoline, canDecimales)
                                        If TxtMoneda6.Text = 0 Then
                                            'Descuento
                                            Exentatotal = cantidadingresada * PrecioBrutoingresado
                                            Gravadatotal = 0
                                            Ivatotal = 0
                                            precionetobuscado = PrecioBrutoingresado - descuentobruto
                                        Else

                                            Exentatotal = 0
                                            Gravadatotal = cantidadingresada * PrecioBrutoingresado
                                            precionetobuscado = PrecioBrutoingresado - descuentobruto
                                            If ClienteExento <> 1 Then
                                                precionetobuscado = precionetobuscado / tasaiva

                                            Else

                                                precionetobuscado = precionetobuscado

                                            End If
                                            Ivatotal = (cantidadingresada * precionetobuscado * Porcentaiva) / 100
                                        End If
                                        TxtMoneda5.TextoSQL(Math.Round(Exentatotal, canDecimales))
                                        TxtMoneda6.TextoSQL(Math.Round(Gravadatotal, canDecimales))
                                        ' EstadoDetalle is 0 by now, so the filaparapromocion row
                                        ' is the one written.
                                        If EstadoDetalle = 2 Then
                                            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("PorDesc") = dr_main("PorcentajeDescuento")
                                            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Descuento") = descuentoline
                                            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Exenta") = TxtMoneda5.Text
                                            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Gravada") = TxtMoneda6.Text
                                            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Iva") = Ivatotal
                                        Else
                                            dtDetalle.Rows(filaparapromocion).Item("PorDesc") = dr_main("PorcentajeDescuento")
                                            dtDetalle.Rows(filaparapromocion).Item("Descuento") = descuentoline
                                            dtDetalle.Rows(filaparapromocion).Item("Exenta") = TxtMoneda5.Text
                                            dtDetalle.Rows(filaparapromocion).Item("Gravada") = TxtMoneda6.Text
                                            dtDetalle.Rows(filaparapromocion).Item("Iva") = Ivatotal
                                        End If
                                    Else
                                        ' For a subcategory promotion, every line of the
                                        ' subcategory is repriced with the promotion's percentage,
                                        ' each with its own gross price, quantity and PorIva.
                                        ' TxtMoneda5 and TxtMoneda6 serve as scratch fields and
                                        ' end up showing the last matching line.
                                        For i As Long = 0 To dtDetalle.Rows.Count - 1
                                            ' Bonus lines never get a CodSubCat, so this DBNull
                                            ' test skips them.
                                            If IsDBNull(dtDetalle.Rows(i).Item("CodSubCat")) = False Then
                                                If dtDetalle.Rows(i).Item("CodSubCat") = subcategoriaproducto Then
                                                    PrecioBrutoingresado = dtDetalle.Rows(i).Item("precioventabruto")
                                                    cantidadingresada = dtDetalle.Rows(i).Item("Cantidad")
                                                    descuentobruto = (PrecioBrutoingresado * Porcentajeabuscar) / 100
                                                    descuentobruto = Math.Round(descuentobruto, canDecimales)
                                                    descuentoline = (cantidadingresada * PrecioBrutoingresado * Porcentajeabuscar) / 100
                                                    descuentoline = Math.Round(descuentoline, canDecimales)
                                                    If dtDetalle.Rows(i).Item("Gravada") = 0 Then
                                                        'Descuento
                                                        Exentatotal = cantidadingresada * PrecioBrutoingresado
                                                        Gravadatotal = 0
                                                        Ivatotal = 0
                                                        precionetobuscado = PrecioBrutoingresado - descuentobruto
                                                    Else

                                                        Exentatotal = 0
                                                        Gravadatotal = cantidadingresada * PrecioBrutoingresado
                                                        precionetobuscado = PrecioBrutoingresado - descuentobruto
                                                        If ClienteExento <> 1 Then
                                                            ' The rate factor comes from the row's own PorIva:
                                                            ' 10 gives 1.1, so a discounted 990 becomes a net
                                                            ' 900.
                                                            precionetobuscado = precionetobuscado / (1 + (CDec(dtDetalle.Rows(i).Item("PorIva")) / 100))

                                                        Else

                                                            precionetobuscado = precionetobuscado

                                                        End If
                                                        Ivatotal = (cantidadingresada * precionetobuscado * CDec(dtDetalle.Rows(i).Item("PorIva"))) / 100
                                                    End If
                                                    TxtMoneda5.Text = Exentatotal
                                                    TxtMoneda6.Text = Gravadatotal
                                                    TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                                                    TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                                                    ' EstadoDetalle is 0 by now, so each matching row is
                                                    ' written in place.
                                                    If EstadoDetalle = 2 Then
                                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("PorDesc") = dr_main("PorcentajeDescuento")
                                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Descuento") = descuentoline
                                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Exenta") = TxtMoneda5.Text
                                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Gravada") = TxtMoneda6.Text
                                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Iva") = Ivatotal
                                                    Else
                                                        dtDetalle.Rows(i).Item("PorDesc") = dr_main("PorcentajeDescuento")
                                                        dtDetalle.Rows(i).Item("Descuento") = descuentoline
                                                        dtDetalle.Rows(i).Item("Exenta") = TxtMoneda5.Text
                                                        dtDetalle.Rows(i).Item("Gravada") = TxtMoneda6.Text
                                                        dtDetalle.Rows(i).Item("Iva") = Ivatotal
                                                    End If
                                                End If
                                            End If
                                        Next

                                    End If
                                End If

                            End If

                        Loop


                    Else
                        ' No subcategory (0), no promotion: its filter would take every ordinary line.
                        If dr2.HasRows = False And modsubcat = 2 And subcategoriaproducto <> 0 Then
                            ' When an edited line leaves its subcategory with no promotion, the
                            ' bonus lines built for that subcategory are deleted with the same
                            ' stepping-back loop. Each line of the subcategory then has its
                            ' discount removed.
                            dtDetalle.DefaultView.RowFilter = "CodSubCatPromocion = " & subcategoriaproducto & " "
                            maxfila = dtDetalle.DefaultView.Count - 1

                            For n = 0 To maxfila
                                If n <= maxfila Then
                                    dtDetalle.DefaultView.Delete(n)
                                    maxfila = maxfila - 1
                                    n = n - 1
                                Else
                                    Exit For
                                End If
                            Next
                            dtDetalle.DefaultView.RowFilter = ""

                            ' Every line is walked. The loop also sets the class-level ultimocosto
                            ' to each row's cost, so it ends holding the last row's.
                            For i As Long = 0 To dtDetalle.Rows.Count - 1
                                cantidadingresada = dtDetalle.Rows(i).Item("cantidad")
                                PrecioBrutoingresado = dtDetalle.Rows(i).Item("precioventabruto")
                                ' With the percentage forced to 0, descuentobruto and
                                ' descuentoline are 0. A taxed line of 3 units at 1100 with PorIva
                                ' 10 gets a net price of 1000 and an IVA of 300.
                                Exentaunit = 0
                                ultimocosto = dtDetalle.Rows(i).Item("UltimoCosto")
                                Porcentaivamostrar = dtDetalle.Rows(i).Item("PorIva")
                                tasaivaproducto = (1 + (Porcentaivamostrar / 100))
                                Porcentaivaexento = 0
                                tasaivaexento = 1
                                If IsDBNull(dtDetalle.Rows(i).Item("CodSubCat")) = False Then
                                    If dtDetalle.Rows(i).Item("CodSubCat") = subcategoriaproducto Then
                                        PrecioBrutoingresado = dtDetalle.Rows(i).Item("precioventabruto")
                                        cantidadingresada = dtDetalle.Rows(i).Item("Cantidad")
                                        descuentobruto = (PrecioBrutoingresado * Exentaunit) / 100
                                        descuentobruto = Math.Round(descuentobruto, canDecimales)
                                        descuentoline = (cantidadingresada * PrecioBrutoingresado * Exentaunit) / 100
                                        descuentoline = Math.Round(descuentoline, canDecimales)
                                        If dtDetalle.Rows(i).Item("Gravada") = 0 Then
                                            'Descuento
                                            Exentatotal = cantidadingresada * PrecioBrutoingresado
                                            Gravadatotal = 0
                                            Ivatotal = 0
                                            precionetobuscado = PrecioBrutoingresado - descuentobruto
                                        Else

                                            Exentatotal = 0
                                            Gravadatotal = cantidadingresada * PrecioBrutoingresado
                                            precionetobuscado = PrecioBrutoingresado - descuentobruto
                                            If ClienteExento <> 1 Then
                                                precionetobuscado = precionetobuscado / tasaivaproducto

                                            Else

                                                precionetobuscado = precionetobuscado

                                            End If
                                            Ivatotal = (cantidadingresada * precionetobuscado * Porcentaivamostrar) / 100
                                        End If
                                        TxtMoneda5.Text = Exentatotal
                                        TxtMoneda6.Text = Gravadatotal
                                        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                                        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                                        dtDetalle.Rows(i).Item("PorDesc") = 0
                                        dtDetalle.Rows(i).Item("Descuento") = descuentoline
                                        dtDetalle.Rows(i).Item("Exenta") = TxtMoneda5.Text
                                        dtDetalle.Rows(i).Item("Gravada") = TxtMoneda6.Text
                                        dtDetalle.Rows(i).Item("Iva") = Ivatotal
                                    End If
                                End If

                            Next
                            ' Clearing modsubcat stops the clean-up from running again until
                            ' another line is edited.
                            modsubcat = 0
                        End If

                    End If

                End If

            Finally
                ' The readers are closed however the block ends. dr_main is one of dr and dr2, or
                ' Nothing, and any error while closing is shown in a message box instead of being
                ' raised.
                Try
                    dr.Close()
                    dr2.Close()

                    If Not dr_main Is Nothing Then
                        dr_main.Close()
                    End If
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            End Try
        End If
        ' MakeTotales runs whether or not promotions were looked up.
        MakeTotales()


    End Sub

    ''' <summary>
    ''' Turns an InputBox answer into a number. Blank text, which includes Cancel, gives 0. Anything
    ''' else goes through CDec, which reads the current culture's number format and throws on text
    ''' that is not a number.
    ''' </summary>
    Private Function LeerDecimal(ByVal texto As String) As Decimal
        If texto.Trim = "" Then
            Return 0
        End If
        Return CDec(texto)
    End Function


End Class
