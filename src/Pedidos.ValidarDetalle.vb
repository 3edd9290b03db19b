' Handles the order-detail entry of the Pedidos form. Entering a product barcode resolves the
' product code and checks that the product is active. It then loads the product's data, rejects a
' product already in dtDetalle while adding, and converts its costs. Entering a quantity picks the
' price list whose quantity range contains it, with a search dialog when several lists match, and
' then puts quantity times price into the exempt or the taxed total. MakeTable creates dtDetalle,
' which the duplicate check walks, so it has to run before any product is validated.
Imports Funcion.Funcion
Imports System.IO.File

Imports System.Data.OleDb

Imports [Stock].MdBuscador

Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form

    'determina si esta agregando un detalle o modificando uno (0 agregar, 1 modificar)



    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        'verifica si el producto existe
        If TextBox9.Text = "" Then

            'limpia posibles datos actuales
            limpiarDetalle()

        Else

            ' Looks up the internal product code by barcode for the current company; the code
            ' treats a result of 0 as no match.
            Dim Codigo As Long = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

            If Codigo = 0 Then
                Mensaje("Producto no existe")
                limpiarDetalle()
                TextBox9.Focus()
            ElseIf funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "PRODUCTOACTIVO = 1 AND CODPRODUCTO", Codigo, EmpCodigo) = 0 Then
                ' The second lookup puts the PRODUCTOACTIVO = 1 filter into the column argument,
                ' so 0 here means the product exists but is not active.
                Mensaje("Producto inactivo")
                limpiarDetalle()
                TextBox9.Focus()

            Else


                TextBox6.ReadOnly = True

                ' The internal code is kept in the Tag; the price-list queries in
                ' TxtMoneda3_Validated read it from here rather than from the barcode text.
                TextBox9.Tag = Codigo

                'ahora los datos
                Dim Datos As DataTable
                Dim Al As Integer

                ' Rows(0) is read without a row count, so this relies on the two existence checks
                ' above.
                Datos = sentPedidos.ProductosDatos(Codigo)

                TextBox10.Text = Datos.Rows(0).Item("DESPRODUCTO")
                ' The product currency is kept in the Tag and compared with TextBox6.Tag below to
                ' decide whether the costs need converting.
                TextBox10.Tag = Datos.Rows(0).Item("CODMONEDA")

                TxtMoneda18.TextoSQL(CDec(Datos.Rows(0).Item("ULTIMOCOSTO")))
                TxtMoneda28.TextoSQL(CDec(Datos.Rows(0).Item("COSTOPP")))

                TxtMoneda19.TextoSQL(CDec(Datos.Rows(0).Item("PORCENTAJEIVA")))
                TxtMoneda20.TextoSQL(CDec(Datos.Rows(0).Item("COHEFICIENTE")))
                TxtMoneda21.TextoSQL(CDec(Datos.Rows(0).Item("PORCENTAJEDESCUENTO")))

                TextBox19.Text = Datos.Rows(0).Item("NUMESTADO")

                'verifica errores
                For Al = 1 To dtDetalle.Rows.Count
                    ' Only blocks the product while adding (EstadoDetalle = 0); in modify mode the
                    ' same product may stay. The stored Codigo column holds the barcode string, so
                    ' it is compared with the typed text. The exit happens before the cotizacion
                    ' and the costs are worked out.
                    If dtDetalle.Rows(Al - 1).Item("Codigo") = TextBox9.Text And EstadoDetalle = 0 Then
                        MsgBox("El producto " & Datos.Rows(0).Item("DESPRODUCTO") & "  ya fue ingresado")
                        TextBox9.Text = ""
                        TextBox10.Text = ""
                        TxtMoneda3.Text = ""
                        TxtMoneda29.Text = ""
                        TxtMoneda30.Text = ""
                        TxtMoneda4.Text = ""
                        TxtMoneda5.Text = ""
                        TxtMoneda6.Text = ""

                        TextBox9.Focus()
                        Exit Sub
                    End If
                Next


                'calcula la cotizacion
                CotizacionMonedaProducto()

                'calculo decimales
                DecimalCotizacionProducto()

                ' codmoneda takes the form's main currency, not the product's.
                codmoneda = TextBox6.Tag

                'ultimo costo
                ultimocosto = TxtMoneda18.Text

                ' Converts only when the currencies differ, both rate fields are filled and the
                ' divisor is not zero. For example, a cost of 10 with TxtMoneda15 = 7000 and
                ' TxtMoneda1 = 1 gives 70000, rounded to 2 decimals.
                If TextBox10.Tag <> TextBox6.Tag AndAlso TxtMoneda15.Text.Length > 0 AndAlso TxtMoneda1.Text.Length > 0 AndAlso CDec(TxtMoneda1.Text) <> 0 Then
                    'busca si la monerda del producto es distinta a la principal y multiplica
                    ultimocosto = (ultimocosto * CDec(TxtMoneda15.Text)) / CDec(TxtMoneda1.Text)
                    ultimocosto = funcion.Ajuste(ultimocosto, 2)
                    TxtMoneda18.TextoSQL(ultimocosto)
                End If

                ' costoproorigen keeps the average cost before conversion, while costopro may be
                ' converted below.
                costopro = TxtMoneda28.Text
                costoproorigen = TxtMoneda28.Text

                If TextBox10.Tag <> TextBox6.Tag AndAlso TxtMoneda15.Text.Length > 0 AndAlso TxtMoneda1.Text.Length > 0 AndAlso CDec(TxtMoneda1.Text) <> 0 Then
                    'busca si la monerda del producto es distinta a la principal y multiplica
                    costopro = (costopro * CDec(TxtMoneda15.Text)) / CDec(TxtMoneda1.Text)
                    costopro = funcion.Ajuste(costopro, 2)
                    TxtMoneda28.TextoSQL(costopro)
                End If


                ' The commission field starts at comision, which TxtMoneda30_Validated also uses
                ' as the upper limit.
                TxtMoneda30.TextoSQL(comision)


            End If

        End If


    End Sub


    Private Sub pedidorepetido()

    End Sub


    Private Sub TxtMoneda29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.Validated


        ' Non-numeric text is set to 0 first, so the CDec calls below do not fail on it.
        If Not IsNumeric(TxtMoneda29.Text) Then
            TxtMoneda29.TextoSQL(0)
        End If

        If CDec(TxtMoneda29.Text) < 0 Then
            Mensaje("Ingrese un descuento")
            TxtMoneda29.Focus()
        ElseIf CDec(TxtMoneda29.Text) > 100 Or CDec(TxtMoneda29.Text) < 0 Then
            ' Accepted range is 0 to 100 inclusive; for example, 120 shows this message and sends
            ' focus back.
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda29.Focus()
        End If


    End Sub


    Private Sub TxtMoneda30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.Validated

        ' Same handling as the discount field, but the upper limit is the comision value rather
        ' than 100.
        If Not IsNumeric(TxtMoneda30.Text) Then
            TxtMoneda30.TextoSQL(0)
        End If

        If CDec(TxtMoneda30.Text) < 0 Then
            Mensaje("Ingrese un porcentaje correcto")
            TxtMoneda30.Focus()
        ElseIf CDec(TxtMoneda30.Text) > comision Then
            Mensaje("El porcentaje supera el maximo permitido")
            TxtMoneda30.Focus()
        End If


    End Sub


    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated

        ' The helper is given the save button, the text box and its label, along with the
        ' TIPOLISTA columns; the text it returns is shown as the message.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox21, Label39, "CODLISTA", "TIPOLISTA", "DESLISTA", "NUMLISTA", EmpCodigo))

        If cmdGrabar.Enabled = False Then
            Exit Sub
        ElseIf TextBox21.Tag = 0 Then
            Exit Sub
        End If


    End Sub
#Region "validaciones relacion de listas"

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim Preced As String


        ' Does nothing while the save button is disabled.
        If cmdGrabar.Enabled = False Then

            Exit Sub
        End If


        ' Empty fields become 0 so that the multiplication at the end does not fail on blank text.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.TextoSQL(0)
        End If

        If TxtMoneda4.Text = "" Then
            TxtMoneda4.TextoSQL(0)
        End If

        If TextBox5.Text = "" Then
            TextBox5.Tag = 0
        End If

        ' Turns a quantity typed as "1.234,5" into "1234.5" by dropping the thousands dots and
        ' making the comma the decimal point.
        Preced = TxtMoneda3.Text
        Preced = Preced.Replace(".", "")
        Preced = Preced.Replace(",", ".")

        'la cantidad se pega en la consulta, solo se admite un numero
        Dim precedValor As Decimal
        ' Parses with the invariant culture to match the dot produced above; anything else falls
        ' back to "0", which then usually matches no range.
        If Not Decimal.TryParse(Preced, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, precedValor) Then
            Preced = "0"
        End If

        ' Counts the price rows for this branch and product whose CANTIDADDESDE to CANTIDADHASTA
        ' range contains the quantity; more than one match means the user must choose.
        If funcion.Cantidad_De_Registros("PRECIO WHERE CODSUCURSAL = " & TextBox17.Tag & " AND CODPRODUCTO = " & TextBox9.Tag & " " & " AND CODSUCURSAL = " & TextBox17.Tag & " AND " & Preced & " BETWEEN CANTIDADDESDE AND CANTIDADHASTA") > 1 Then

            ' Opens the search dialog limited to the lists assigned to the seller in TextBox7.Tag,
            ' for this branch, this product and this quantity.
            Buscar_Tabla("TIPOLISTA TL INNER JOIN VENDEDORLISTAPRECIO VL ON TL.CODLISTA = VL.CODLISTA  " & _
                         " INNER JOIN PRECIO PR ON PR.CODLISTA = TL.CODLISTA " & _
                         " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PR.CODPRODUCTO ", "TL.DESLISTA", "TL.CODLISTA", "TL.NUMLISTA", _
                         "Buscar Lista de Precios", " VL.CODVENDEDOR = " & TextBox7.Tag & " " & " AND PR.CODSUCURSAL = " & TextBox17.Tag & _
                             " " & " AND P.CODPRODUCTO = " & TextBox9.Tag & " " & " AND " & Preced & " BETWEEN PR.CANTIDADDESDE AND PR.CANTIDADHASTA " & _
                             " AND TL.CODEMPRESA = ", _
                         "", "", "", "", "", "", "", "", "", "", "")

            ' The dialog's choice is read from the shared MdBuscador fields; "0" means nothing was
            ' chosen, and TextBox5 then keeps what it had.
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox5.Tag = Val(Campo_clave_tablas)
                TextBox5.Text = Campo_numero_tablas
            End If
        Else
            ' With one or no matching rows, the list code is read directly; Val turns an empty
            ' result into 0.
            TextBox5.Tag = Val(funcion.Validar_Tabla_Con_Rangos("CODLISTA", "PRECIO", "CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox17.Tag & " AND " & Preced & " ", "CANTIDADDESDE AND CANTIDADHASTA"))
        End If


        If TextBox5.Tag <> 0 Then
            ' Fills the list number and runs the list's own validation directly; if that leaves
            ' the text empty, the totals are not computed.
            TextBox5.Text = funcion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", TextBox5.Tag, EmpCodigo)
            TextBox5_Validated(Nothing, Nothing)
            If TextBox5.Text = "" Then
                Exit Sub

            End If

        Else

            ' No list covers the quantity, so the detail is cleared and focus returns to the
            ' product.
            Mensaje("La cantidad pedida no se encuentra dentro de ninguna lista para éste vendedor.")
            TextBox9.Focus()
            limpiarDetalle()
            Exit Sub
        End If


        ' TxtMoneda19 holds the product VAT percentage. At 0 the line total goes to TxtMoneda5 and
        ' TxtMoneda6 is zeroed, otherwise the reverse. For example, 3 units at 12.50 with
        ' canDecimales = 2 give 37.50.
        If TxtMoneda19.Text = 0 Then

            TxtMoneda5.TextoSQL(funcion.Ajuste(CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text), canDecimales))
            TxtMoneda6.Text = 0

        Else

            TxtMoneda5.Text = 0
            TxtMoneda6.TextoSQL(funcion.Ajuste(CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text), canDecimales))

        End If


    End Sub


    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated

        ' Recomputes only the total; changing this field does not reselect the price list as the
        ' quantity field does.
        If cmdGrabar.Enabled = False Then

            Exit Sub
        End If

        If TxtMoneda3.Text = "" Then
            TxtMoneda3.TextoSQL(0)
        End If

        If TxtMoneda4.Text = "" Then
            TxtMoneda4.TextoSQL(0)
        End If

        If TxtMoneda19.Text = 0 Then

            TxtMoneda5.TextoSQL(funcion.Ajuste(CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text), canDecimales))
            TxtMoneda6.Text = 0

        Else

            TxtMoneda5.Text = 0
            TxtMoneda6.TextoSQL(funcion.Ajuste(CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text), canDecimales))

        End If

    End Sub

#End Region

    'hace la tabla temporal para el detalle
    Private Sub MakeTable()

        'nueva instancia
        dtDetalle = New DataTable("dtDetalle")

        ' Declaro las columnas de mi tabla
        Dim Lin As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        ' Creating a new instance throws away any previous detail rows. Most amount columns are
        ' strings; only Lin, CodProducto, CodMoneda, CodLista, Eliminado and CantidadAux have
        ' numeric types.
        Dim Codigo As DataColumn = New DataColumn("Codigo", GetType(System.String))
        Dim CodProducto As DataColumn = New DataColumn("CodProducto", GetType(System.Int64))
        Dim Descripcion As DataColumn = New DataColumn("Descripcion", GetType(System.String))
        Dim FECHAVCTO As DataColumn = New DataColumn("FECHAVCTO", GetType(System.String))
        Dim LOTE As DataColumn = New DataColumn("LOTE", GetType(System.String))
        Dim Cantidad As DataColumn = New DataColumn("Cantidad", GetType(System.String))
        Dim DescuentoLinea As DataColumn = New DataColumn("DescuentoLinea", GetType(System.String))
        Dim Exenta As DataColumn = New DataColumn("Exenta", GetType(System.String))
        Dim Gravada As DataColumn = New DataColumn("Gravada", GetType(System.String))
        Dim Iva As DataColumn = New DataColumn("Iva", GetType(System.String))
        Dim PorIva As DataColumn = New DataColumn("PorIva", GetType(System.String))
        Dim PorDesc As DataColumn = New DataColumn("PorDesc", GetType(System.String))
        Dim Descuento As DataColumn = New DataColumn("Descuento", GetType(System.String))
        Dim Eliminado As DataColumn = New DataColumn("Eliminado", GetType(System.Int16))
        Dim colUltimoCosto As DataColumn = New DataColumn("UltimoCosto", GetType(System.String))
        Dim colCodMoneda As DataColumn = New DataColumn("CodMoneda", GetType(System.Int64))
        Dim Precioventabruto As DataColumn = New DataColumn("Precioventabruto", GetType(System.String))
        Dim Precioventaneto As DataColumn = New DataColumn("Precioventaneto", GetType(System.String))
        Dim Precioventalista As DataColumn = New DataColumn("Precioventalista", GetType(System.String))
        Dim Costopromedio As DataColumn = New DataColumn("Costopromedio", GetType(System.String))
        Dim Porcencomi As DataColumn = New DataColumn("Porcencomi", GetType(System.String))
        Dim Numlista As DataColumn = New DataColumn("Numlista", GetType(System.String))
        Dim CodLista As DataColumn = New DataColumn("CodLista", GetType(System.Int64))
        Dim CodProductoPromocion As DataColumn = New DataColumn("CodProductoPromocion", GetType(System.String))
        Dim CodSubCat As DataColumn = New DataColumn("CodSubCat", GetType(System.String))
        Dim CantidadAux As DataColumn = New DataColumn("CantidadAux", GetType(System.Decimal))
        Dim CodSubCatPromocion As DataColumn = New DataColumn("CodSubCatPromocion", GetType(System.String))

        ' agrego las columnas a ls tabla
        dtDetalle.Columns.Add(Lin)
        ' The column order of the table is the order of these Add calls, not the order of the
        ' declarations above.
        dtDetalle.Columns.Add(Codigo)
        dtDetalle.Columns.Add(Descripcion)
        dtDetalle.Columns.Add(FECHAVCTO)
        dtDetalle.Columns.Add(LOTE)
        dtDetalle.Columns.Add(Cantidad)
        dtDetalle.Columns.Add(Precioventabruto)
        dtDetalle.Columns.Add(Precioventaneto)
        dtDetalle.Columns.Add(Precioventalista)
        dtDetalle.Columns.Add(Exenta)
        dtDetalle.Columns.Add(Gravada)
        dtDetalle.Columns.Add(Eliminado)
        dtDetalle.Columns.Add(CodProducto)
        dtDetalle.Columns.Add(Iva)
        dtDetalle.Columns.Add(PorIva)
        dtDetalle.Columns.Add(PorDesc)
        dtDetalle.Columns.Add(Costopromedio)
        dtDetalle.Columns.Add(colUltimoCosto)
        dtDetalle.Columns.Add(DescuentoLinea)
        dtDetalle.Columns.Add(Descuento)
        dtDetalle.Columns.Add(colCodMoneda)
        dtDetalle.Columns.Add(Porcencomi)
        dtDetalle.Columns.Add(CodProductoPromocion)
        dtDetalle.Columns.Add(CodLista)
        dtDetalle.Columns.Add(Numlista)
        dtDetalle.Columns.Add(CodSubCat)
        dtDetalle.Columns.Add(CantidadAux)
        dtDetalle.Columns.Add(CodSubCatPromocion)


    End Sub
End Class
