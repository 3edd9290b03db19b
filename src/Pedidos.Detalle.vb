' Holds the order form's line-item logic: a detail grid bound to dtDetalle, an entry area of text
' boxes that stages one line at a time, and the totals below the grid. Lines are typed into the
' entry area or copied there from the database by CargarDetalle, checked by agregarDetalle, handed
' to MakeDataSet, then shown again through MakeDataStyle. The entry area is shared state:
' limpiarDetalle empties it after each line, and CargarLinea fills it back from the selected grid
' row. A hidden txtFocus box tells the focus handler whether to add the line, clear the area and
' open the product search, or just return to the product box.
Imports System.Data.SqlClient

Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    Private Sub MakeDataStyle()

        ' The style only applies while the bound table's TableName equals this MappingName, so the
        ' grid falls back to default columns if they differ.
        Dim ts1 As New System.Windows.Forms.DataGridTableStyle
        'Propiedades Generales
        ts1.MappingName = "dtDetalle"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False

        'Lin
        Dim MyCol1 As New System.Windows.Forms.DataGridTextBoxColumn
        MyCol1.MappingName = "Lin"
        MyCol1.HeaderText = "Nº"
        MyCol1.Width = 30

        'Código
        Dim MyCol2 As New System.Windows.Forms.DataGridTextBoxColumn
        MyCol2.MappingName = "Codigo"
        MyCol2.HeaderText = "Producto"
        MyCol2.Width = 100

        Dim MyCol3 As New System.Windows.Forms.DataGridTextBoxColumn
        MyCol3.MappingName = "NumLista"
        MyCol3.HeaderText = "Lista Precio"
        MyCol3.Width = 50


        'Producto
        Dim MyCol4 As New System.Windows.Forms.DataGridTextBoxColumn
        MyCol4.MappingName = "Descripcion"
        MyCol4.HeaderText = ""
        ' The other nine columns take 640 pixels, so the description gets what is left of the form
        ' width minus 700; a 1000-pixel form gives it 300.
        MyCol4.Width = Me.Width - 700

        'Cantidad
        Dim MyCol5 As New System.Windows.Forms.DataGridTextBoxColumn
        MyCol5.MappingName = "Cantidad"
        MyCol5.HeaderText = "Cantidad"
        MyCol5.Width = 80
        MyCol5.Alignment = HorizontalAlignment.Right

        'PorDesc
        Dim MyCol6 As New System.Windows.Forms.DataGridTextBoxColumn
        MyCol6.MappingName = "PorDesc"
        MyCol6.HeaderText = "Desc.(%)"
        MyCol6.Width = 70
        MyCol6.Alignment = HorizontalAlignment.Right

        'Porcencomi
        Dim MyCol7 As New System.Windows.Forms.DataGridTextBoxColumn
        MyCol7.MappingName = "Porcencomi"
        MyCol7.HeaderText = "Comis.(%)"
        MyCol7.Width = 70
        MyCol7.Alignment = HorizontalAlignment.Right

        'precio
        Dim MyCol8 As New System.Windows.Forms.DataGridTextBoxColumn
        MyCol8.MappingName = "Precioventabruto"
        MyCol8.HeaderText = "Precio"
        MyCol8.Width = 80
        MyCol8.Alignment = HorizontalAlignment.Right

        'Exenta
        Dim MyCol9 As New System.Windows.Forms.DataGridTextBoxColumn
        MyCol9.MappingName = "Exenta"
        MyCol9.HeaderText = "Exenta"
        MyCol9.Width = 80
        MyCol9.Alignment = HorizontalAlignment.Right

        'Gravada
        Dim MyCol10 As New System.Windows.Forms.DataGridTextBoxColumn
        MyCol10.MappingName = "Gravada"
        MyCol10.HeaderText = "Gravada"
        MyCol10.Width = 80
        MyCol10.Alignment = HorizontalAlignment.Right

        'Agregar Columnas

        With ts1
            .GridColumnStyles.Add(MyCol1)
            .GridColumnStyles.Add(MyCol2)
            .GridColumnStyles.Add(MyCol3)
            .GridColumnStyles.Add(MyCol4)
            .GridColumnStyles.Add(MyCol5)
            .GridColumnStyles.Add(MyCol6)
            .GridColumnStyles.Add(MyCol7)
            .GridColumnStyles.Add(MyCol8)
            .GridColumnStyles.Add(MyCol9)
            .GridColumnStyles.Add(MyCol10)
            .SelectionBackColor = Color.PaleGreen
        End With
        dgDetalle.ReadOnly = True

        ' A DataGrid will not take two table styles with the same mapping name, so the old one is
        ' cleared first; this lets the method run again after every added line.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts1)

    End Sub

    ''' <summary>
    ''' Resets the entry area for a new line and puts EstadoDetalle back to 0, against the 2 that
    ''' CargarLinea sets.
    ''' </summary>
    Private Sub limpiarDetalle()

        ' Swaps which of the two overlapping controls is on top.
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox5.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        ' Clearing the tag drops the product key left from the previous line, not just the visible
        ' code.
        TextBox9.Tag = 0
        TxtMoneda29.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda31.Text = ""
        TxtMoneda35.Text = ""
        TextBox35.Text = ""
        TextBox36.Text = ""
        EstadoDetalle = 0
        ' Undoes the lock CargarLinea may have put on the discount field.
        TxtMoneda29.ReadOnly = False

    End Sub

    Public Sub agregarNuevoDetalle()

        limpiarDetalle()
        TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Copies the grid's current row back into the entry area. Every read uses
    ''' dgDetalle.CurrentRowIndex, so a row must be selected.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = dtDetalle.Rows(dgDetalle.CurrentRowIndex)("codproducto")
        TextBox9.Text = dtDetalle.Rows(dgDetalle.CurrentRowIndex)("Codigo")
        TextBox10.Text = dtDetalle.Rows(dgDetalle.CurrentRowIndex)("Descripcion")
        TxtMoneda3.TextoSQL(CType(dtDetalle.Rows(dgDetalle.CurrentRowIndex)("Cantidad"), Decimal))
        TxtMoneda29.TextoSQL(CType(dtDetalle.Rows(dgDetalle.CurrentRowIndex)("DescuentoLinea"), Decimal))
        TextBox5.Tag = dtDetalle.Rows(dgDetalle.CurrentRowIndex)("codlista")
        TextBox5.Text = dtDetalle.Rows(dgDetalle.CurrentRowIndex)("numlista")
        ' Two lookups: the product's state key, then that state's number. The discount stays
        ' editable only when the number is "NOR".
        Dim estadoproducto As Long = funcion.Descripcion_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        If funcion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", estadoproducto, EmpCodigo) = "NOR" Then
            TxtMoneda29.ReadOnly = False
        Else
            TxtMoneda29.ReadOnly = True
        End If
        TxtMoneda4.TextoSQL(CType(dtDetalle.Rows(dgDetalle.CurrentRowIndex)("Precioventabruto"), Decimal))
        TxtMoneda5.TextoSQL(CType(dtDetalle.Rows(dgDetalle.CurrentRowIndex)("Exenta"), Decimal))
        TxtMoneda6.TextoSQL(CType(dtDetalle.Rows(dgDetalle.CurrentRowIndex)("Gravada"), Decimal))
        codproductopromocion = dtDetalle.Rows(dgDetalle.CurrentRowIndex)("codproductopromocion")
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Checks the entry area before MakeDataSet runs, so a line is only added with a product, a
    ''' price list, and a quantity and price that are not zero.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox9.Text = "" Then
            Mensaje("Ingrese Producto")
            TextBox9.Focus()
            Exit Sub
        End If

        If TextBox5.Text = "" Then
            Mensaje("Tipo de Lista no Existe..")
            TextBox5.Text = ""
            TextBox5.Focus()
            Exit Sub
        End If

        ' Blank amounts become 0 first, because the comparisons below turn the text into a number,
        ' and an empty string can't be converted.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If

        If TxtMoneda3.Text = 0 Then 'Cantidad
            Mensaje("Ingrese Cantidad")
            ' Leaves a marker for txtFocus_GotFocus.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If TxtMoneda4.Text = 0 Then 'Precio
            Mensaje("Ingrese Precio")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        MakeDataSet()
        dgDetalle.DataSource = dtDetalle

        ' With no rows the grid is unbound and unstyled. Otherwise the last line is selected and
        ' TextBox2 is locked, so it can't change once the order has lines.
        If dtDetalle.Rows.Count = 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            MakeDataStyle()
            dgDetalle.CurrentRowIndex = dtDetalle.Rows.Count - 1
            TextBox2.ReadOnly = True
        End If
        limpiarDetalle()

    End Sub

    ''' <summary>
    ''' Rebuilds the detail from the saved order whose number is in TextBox1. Each stored line is
    ''' written into the entry area as if typed, then passed through MakeDataSet.
    ''' </summary>
    Public Sub CargarDetalle()
        Dim Dt As DataTable
        Dim Cantidad As Decimal
        Dim Precio As Decimal
        Try
            Dt = sentPedidos.RecorrerDetalle(Val(TextBox1.Text))
            limpiarDetalle()
            ' Existing lines are removed first, so reloading replaces the detail instead of
            ' appending to it. The grid is released first, as in limpiar (see MakeDataSet).
            dgDetalle.DataSource = Nothing
            dtDetalle.Rows.Clear()

            For i As Integer = 0 To Dt.Rows.Count - 1
                TextBox9.Text = Dt.Rows(i)("CODIGOBARRA")
                TextBox10.Text = Dt.Rows(i)("DESPRODUCTO")
                TextBox5.Tag = Dt.Rows(i)("codlista")
                TextBox5.Text = Dt.Rows(i)("numlista")
                TxtMoneda3.TextoSQL(CType(Dt.Rows(i)("CANTIDADPEDIDO"), Decimal))
                ' Quantity and price are read back from the boxes after TextoSQL, so the product
                ' uses the values as the controls hold them.
                Cantidad = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(CType(Dt.Rows(i)("PRECIOVENTABRUTO"), Decimal))
                Precio = TxtMoneda4.Text

                ' A line with IVA goes entirely to the taxed column and one without goes to the
                ' exempt column; quantity 3 at price 10 with IVA above 0 gives Gravada 30 and
                ' Exenta 0.
                If Dt.Rows(i)("IVA") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(CType(Cantidad * Precio, Decimal))
                Else
                    TxtMoneda5.TextoSQL(CType(Cantidad * Precio, Decimal))
                    TxtMoneda6.Text = 0
                End If

                TextBox10.Tag = Dt.Rows(i)("CODMONEDA")
                TxtMoneda18.TextoSQL(CType(Dt.Rows(i)("COSTOULTIMO"), Decimal))
                TxtMoneda28.TextoSQL(CType(Dt.Rows(i)("COSTOPROMEDIO"), Decimal))
                TxtMoneda19.TextoSQL(CType(Dt.Rows(i)("IVA"), Decimal))
                ' The stored discount goes into both the line-discount box and TxtMoneda21.
                TxtMoneda29.TextoSQL(CType(Dt.Rows(i)("DESC"), Decimal))
                TxtMoneda21.TextoSQL(CType(Dt.Rows(i)("DESC"), Decimal))
                TxtMoneda20.TextoSQL(CType(Dt.Rows(i)("COHEFICIENTE"), Decimal))
                TxtMoneda30.TextoSQL(CType(Dt.Rows(i)("PORCENCOMI"), Decimal))
                codproductopromocion = Dt.Rows(i)("CODPRODUCTOPROMOCION")
                ' These run after every entry field is filled and before MakeDataSet.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            Next

        Finally

            ' Runs even if loading fails partway, so the grid binding always matches what
            ' dtDetalle actually holds.
            If dtDetalle.Rows.Count = 0 Then

                dgDetalle.DataSource = Nothing
                dgDetalle.TableStyles.Clear()

            Else

                MakeDataStyle()
                dgDetalle.DataSource = dtDetalle
                dgDetalle.CurrentRowIndex = dtDetalle.Rows.Count - 1

            End If
        End Try

    End Sub

    ''' <summary>
    ''' Acts on the command text left in txtFocus. For "linea" the text is changed first, so once
    ''' the line is added the next If also matches: the area is cleared and the product search
    ''' opens.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            If TextBox9.ReadOnly = False Then
                ' The search reports back through Campo_clave_tablas and Campo_numero_tablas; a
                ' key of 0 means nothing was chosen, and the product box is then left empty.
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                End If
            End If
            TextBox9.Focus()

        End If
        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Adds up the grid rows into the footer boxes and also keeps the discount totals split into
    ''' descuentogra (taxed lines) and descuentoexe (exempt lines).
    ''' </summary>
    Private Sub MakeTotales()
        Dim Descuentos As Decimal = 0
        Dim Gravada As Decimal = 0
        Dim Exentas As Decimal = 0
        Dim Iva As Decimal = 0
        Dim Costo As Decimal = 0
        descuentogra = 0
        descuentoexe = 0
        Dim Campo As Decimal = 0
        Dim nRow As Integer = dtDetalle.Rows.Count
        Dim totalcantidad As Decimal
        For i As Integer = 1 To nRow
            Campo = dtDetalle.Rows(i - 1)("Exenta")
            Exentas += Campo
            Campo = dtDetalle.Rows(i - 1)("Gravada")
            Gravada += Campo
            Campo = dtDetalle.Rows(i - 1)("Iva")
            Iva += Campo
            ' Lines with a 100 percent line discount stay out of the two split totals but are
            ' still counted in Descuentos below.
            If CType(dtDetalle.Rows(i - 1)("Iva"), Decimal) > 0 And CType(dtDetalle.Rows(i - 1)("Descuentolinea"), Decimal) <> 100 Then
                descuentogra = descuentogra + CType(dtDetalle.Rows(i - 1)("Descuento"), Decimal)
            End If

            If CType(dtDetalle.Rows(i - 1)("Iva"), Decimal) = 0 And CType(dtDetalle.Rows(i - 1)("Descuentolinea"), Decimal) <> 100 Then
                descuentoexe = descuentoexe + CType(dtDetalle.Rows(i - 1)("Descuento"), Decimal)
            End If

            Campo = dtDetalle.Rows(i - 1)("Descuento")
            Descuentos += Campo
            Campo = dtDetalle.Rows(i - 1)("cantidad")
            totalcantidad += Campo
            Campo = 0
        Next
        TxtMoneda7.TextoSQL(CType(Exentas, String))
        TxtMoneda8.TextoSQL(CType(Gravada, String))
        TxtMoneda26.TextoSQL(CType(totalcantidad, String))
        Costo = 0
        Descuentos = (funcion.Ajuste(Descuentos, canDecimales))
        TxtMoneda10.TextoSQL(CType(Descuentos, String))
        Campo = 0
        Campo = Exentas + Gravada
        TxtMoneda9.TextoSQL(CType(Campo, String))
        Dim IvaSuma As Decimal
        ' Tax joins the grand total only when TextBox11 is 0; otherwise it is still computed for
        ' the tag but adds nothing.
        If Val(TextBox11.Text) = 0 Then
            Iva = funcion.Ajuste(Iva, canDecimales)
            IvaSuma = Iva
        Else
            Iva = funcion.Ajuste(Iva, canDecimales)
            IvaSuma = 0
        End If
        TxtMoneda11.TextoSQL(CType(IvaSuma, String))

        ' Each tag holds the amount as dot-decimal text with no thousands separators: "1.234,56"
        ' becomes "1234.56".
        Dim Iva_S As String = CType(Iva, String)
        Iva_S = Iva_S.Replace(".", "")
        Iva_S = Iva_S.Replace(",", ".")
        TxtMoneda11.Tag = Iva_S

        ' Gravada is summed with tax included, so the taxed base is the box total minus Iva; 110
        ' gravada and 10 IVA give a tag of 100.
        Dim Gra As Decimal = CType(TxtMoneda8.Text, Decimal) - Iva
        Dim Gra_S As String = funcion.Ajuste(Gra, canDecimales)
        Gra_S = Gra_S.Replace(".", "")
        Gra_S = Gra_S.Replace(",", ".")
        TxtMoneda8.Tag = Gra_S

        Dim Exe As Decimal = CType(TxtMoneda7.Text, Decimal)
        Dim Exe_S As String = Math.Round(Exe, canDecimales)
        Exe_S = Exe_S.Replace(".", "")
        Exe_S = Exe_S.Replace(",", ".")
        TxtMoneda7.Tag = Exe_S

        ' Grand total = exempt + taxed + counted tax − discounts; 50 + 110 + 0 − 10 gives 150.
        Campo = (Exentas + Gravada + IvaSuma) - Descuentos
        TxtMoneda12.TextoSQL(CType(Campo, String))
    End Sub

    Private Sub Pedidos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Opens the product search with F9 from anywhere on the form; nothing here reads the
        ' result.
        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", 0)
        End If

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub Label29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label29.Click

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' Up and Down move between the product, list and quantity boxes.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Swallows every key not in cadena. Enter moves to quantity, and "*" (code 42) opens a search
    ''' of the price lists tied to the salesman in TextBox7.Tag.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim ascii As Int16
        ascii = Asc(e.KeyChar)
        Dim cadena As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " *"
        If InStr(cadena, Chr(ascii)) = 0 Then
            ascii = 0
        End If
        If ascii = Keys.Enter Then
            TxtMoneda3.Focus()
        End If

        If ascii = 42 And TextBox5.ReadOnly = False Then
            Buscar_Tabla("TIPOLISTA TL INNER JOIN VENDEDORLISTAPRECIO VL ON TL.CODLISTA = VL.CODLISTA", "TL.DESLISTA", "TL.CODLISTA", "TL.NUMLISTA", "Buscar Lista de Precios", " VL.CODVENDEDOR = " & TextBox7.Tag & " AND TL.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox5.Tag = Val(Campo_clave_tablas)
                TextBox5.Text = Campo_numero_tablas
            End If
            ' Marked handled so the "*" is not typed into the box.
            e.Handled = True
        End If
        If ascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
End Class
