Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports BD.Perfil



Partial Public Class Inventario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The duplicate check runs only in new-record mode ("&amp;Grabar" exactly). A non-zero
    ''' CODINVENTARIO for the same number, company and voucher type (TextBox3.Tag) means the number
    ''' is taken. Because this is Validated, focus has already moved; the Focus call brings it back
    ''' but does not block the move.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim numero, cod As Long
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    cod = TextBox3.Tag
                    numero = funcion.Validar_Tabla("CODINVENTARIO", "INVENTARIO", "NUMINVENTARIO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & cod & " ")
                    If numero > 0 Then
                        Mensaje("Comprobante de Inventario ya Existe")
                        TextBox4.Focus()
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Binds TextBox6 to the current row of the first table returned by funcion.Predeterminado.
    ''' Text gets NUMMONEDA and Tag gets CODMONEDA. MonedaCotizacion must run after the binding
    ''' because it reads TextBox6.Tag. Errors are swallowed, and the Finally warns whenever no
    ''' currency number ended up in TextBox6.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dS As New DataSet
            dS = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", dS, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dS, "Table.CODMONEDA"))

            MonedaCotizacion()
        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            ' Both boxes are emptied first, so a failed or empty lookup leaves them blank and
            ' triggers the Finally warning.
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            Dim dSmc As New DataSet
            dSmc = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            ' Binding then clearing copies the sell quotations 1 and 2 for currency TextBox6.Tag
            ' on the Fecha1 date into the boxes as plain text, the same pattern as
            ' AsignarDataBindsBuscar.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dSmc, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dSmc, "Table.Cotizacion2venta"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim miDataGrid As DataGrid = CType(sender, DataGrid)
            ' The clicked row's column 0 is Lin, the 1-based line number that renumbering keeps
            ' equal to position plus 1, and it becomes Linea before CargarLinea runs. A click
            ' outside any row makes the indexer throw, and the empty Catch leaves Linea unchanged.
            Dim myHitTest As DataGrid.HitTestInfo = miDataGrid.HitTest(e.X, e.Y)
            Linea = Me.dgDetalle.Item(myHitTest.Row, 0)
            Me.dgDetalle.Select(myHitTest.Row)

            CargarLinea()
        Catch

        Finally

        End Try
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then
            ' Both the product key and MANEJAVENC are looked up by barcode among the active
            ' products of the company. A key of 0 means the product was not found.
            Dim cod As Long = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

            If cod <> 0 Then
                For i As Integer = 1 To detInventario.Rows.Count
                    If EstadoDetalle = 2 And i <> Linea Then

                        If detInventario.Rows(i - 1)("codigo") = TextBox9.Text And manejavenc = 0 Then
                            Mensaje("Ya existe este codigo en el detalle...!")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    ElseIf EstadoDetalle = 0 Then
                        If detInventario.Rows(i - 1)("codigo") = TextBox9.Text And manejavenc = 0 Then
                            Mensaje("Ya existe este codigo en el detalle...!")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                Next
                ' Product data is reloaded only for a new line (EstadoDetalle 0). While editing,
                ' the description and costs already on the line are kept.
                If EstadoDetalle = 0 Then
                    TextBox10.Text = ""
                    TextBox10.Tag = 0
                    Dim dsP As New DataTable
                    TextBox9.Tag = cod
                    TextBox10.DataBindings.Clear()
                    TxtMoneda4.DataBindings.Clear()
                    TxtMoneda18.DataBindings.Clear()
                    CodigoLinea.DataBindings.Clear()
                    ' Productos_Datos is asked for the product, company, branch (TextBox2.Tag),
                    ' tipocliente and document currency (TextBox6.Tag). The cost boxes are unbound
                    ' right after copying; TextBox10 and CodigoLinea stay bound until the next
                    ' clear.
                    dsP = sentInventario.Productos_Datos(cod, EmpCodigo, TextBox2.Tag, tipocliente, TextBox6.Tag)
                    TextBox10.DataBindings.Add(New Binding("Text", dsP, "DESPRODUCTO"))
                    TextBox10.DataBindings.Add(New Binding("Tag", dsP, "CODMONEDA"))
                    TxtMoneda4.DataBindings.Add(New Binding("Text", dsP, "ULTIMOCOSTO"))

                    TxtMoneda18.DataBindings.Add(New Binding("Text", dsP, "COSTOPROMEDIO"))
                    CodigoLinea.DataBindings.Add(New Binding("Text", dsP, "CODLINEA"))

                    TxtMoneda4.DataBindings.Clear()
                    TxtMoneda18.DataBindings.Clear()

                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    CotizacionMonedaProducto()
                    ' Costs are converted only when the product currency differs from the document
                    ' currency, both quotations are present and the document quotation is not
                    ' zero. The conversion is cost × product quotation ÷ document quotation, so
                    ' cost 10 with quotations 5 and 2 becomes 25. AndAlso short-circuits, so CDec
                    ' never sees empty text and there is no division by zero.
                    If TextBox10.Tag <> TextBox6.Tag AndAlso TxtMoneda15.Text.Length > 0 AndAlso TxtMoneda1.Text.Length > 0 AndAlso CDec(TxtMoneda1.Text) <> 0 Then
                        TxtMoneda4.Text = CDec(TxtMoneda4.Text) * CDec(TxtMoneda15.Text) / CDec(TxtMoneda1.Text)
                        TxtMoneda18.Text = CDec(TxtMoneda18.Text) * CDec(TxtMoneda15.Text) / CDec(TxtMoneda1.Text)
                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    End If

                End If


            Else
                Mensaje("Producto no existe")
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            ' An empty barcode moves focus to the save button, ending line entry.
            cmdGrabar.Focus()
        End If
  
    End Sub

    ''' <summary>
    ''' Loads sell quotation 1 of the product currency (TextBox10.Tag) on the Fecha1 date into
    ''' TxtMoneda15. The box is emptied first, so a missing quotation leaves it blank, and that
    ''' turns off the conversion in TextBox9_Validated. There is no Try here, so errors reach the
    ''' caller.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        TxtMoneda15.Text = ""
        Dim dSmc As New DataSet
        dSmc = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dSmc, "Table.Cotizacion1venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        Dim costo, importe As Decimal
        ' In either save mode, empty quantity or cost boxes are set to 0 before CDec. CDec still
        ' throws on non-numeric text.
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&Grabar Mod." Then
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                costo = CDec(TxtMoneda3.Text)
                importe = CDec(TxtMoneda4.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys move through the header in the order TextBox2, TextBox3, TextBox4, Fecha1,
    ''' RadioButton1, RadioButton2, txtFocus. Up from TextBox2 jumps to Fecha1.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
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

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' The date control's own validation text is passed to Mensaje.
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        ' After trimming, "1" selects RadioButton1. Any other value, including empty, selects
        ' RadioButton2.
        If TextBox13.Text.Trim = "1" Then
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        Else
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        End If
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                RadioButton1.Focus()
        End Select
    End Sub

    Private Sub RadioButton1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress
        Dim valor As Short
        valor = Asc(e.KeyChar)
        ' Enter on either radio button focuses txtFocus without writing any text into it, unlike
        ' the Nuevo2 and Volcar2 clicks.
        If valor = 13 Then
            txtFocus.Focus()
        End If
        If valor = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub RadioButton2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim valor As Short
        valor = Asc(e.KeyChar)
        If valor = 13 Then
            txtFocus.Focus()
        End If
        If valor = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub RadioButton1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioButton1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                RadioButton2.Focus()
        End Select
    End Sub

    Private Sub RadioButton2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioButton2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                RadioButton1.Focus()
            Case Keys.Down
                txtFocus.Focus()
        End Select
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscarxnumero()
    End Sub

    Public Sub BuscarXNumero()
        ' The inventory lookup lists records by date, converted with SQL Server style 103 to
        ' dd/mm/yyyy. The chosen key is put into TextBox1 before AsignarDataBindsBuscar, because
        ' CargarDetalle reads it from there. The string key is converted implicitly to the Long
        ' parameter.
        Call Buscar_Tabla("INVENTARIO", "CONVERT(VARCHAR(10), FECHAINVENTARIO, 103)", "CODINVENTARIO", "NUMINVENTARIO", "Buscar Inventario", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> "0" Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>
    ''' CheckBox1 and TextBox8 (bound to ESTADO) mirror each other. The checkbox writes 1 or 0 only
    ''' while saving is enabled, and the text always drives the checkbox. The two handlers stop
    ''' after one round because setting Checked to its current value raises no CheckedChanged.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If cmdGrabar.Enabled Then
            If CheckBox1.Checked Then
                TextBox8.Text = 1
            Else
                TextBox8.Text = 0
            End If
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        ' Val treats empty or non-numeric text as 0, which unchecks the box.
        If Val(TextBox8.Text.Trim()) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim costo, importe As Decimal
        If cmdGrabar.Enabled Then
            ' The quantity box applies the same zero-filling as the cost box.
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&Grabar Mod." Then
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                costo = CDec(TxtMoneda3.Text)
                importe = CDec(TxtMoneda4.Text)
               
            End If
        End If
    End Sub


    Private Sub Inventario_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' All four grid styles are rebuilt on resize because the ESN column width is derived from
        ' Me.Width; a form 1000 wide gives an ESN column of 400. Any exception during the rebuild
        ' is ignored.
        Try
            MakeDataStyle()
            MakeStyleDSN()
            MakeStyleSimcard()
            MakeStyleTarjetas()
        Catch ex As Exception

        End Try

        Refresh()
    End Sub

    ''' <summary>
    ''' The two routines are not symmetric. HabilitarPaneles also enables TextBox6 and the three
    ''' show buttons, while this routine leaves TextBox6 untouched; DesHabilitarShow disables the
    ''' show buttons.
    ''' </summary>
    Private Sub DeshabilitarPaneles()
        TextBox2.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        Fecha1.Enabled = False
        TextBox9.Enabled = False
        TextBox10.Enabled = False
        TxtMoneda3.Enabled = False
        TxtMoneda4.Enabled = False
        dgDetalle.Enabled = False
        Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox6.Enabled = True
        Fecha1.Enabled = True
        TextBox2.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        dgDetalle.Enabled = True
        Panel2.Enabled = True
        cmdMostrarTPY.Enabled = True
        CmdMostrarESN.Enabled = True
        cmdMostrarSimcard.Enabled = True
    End Sub

    Private Sub DesHabilitarShow()
        cmdMostrarTPY.Enabled = False
        cmdMostrarSimcard.Enabled = False
        CmdMostrarESN.Enabled = False
    End Sub

    Private Sub HabilitarShow()
        cmdMostrarTPY.Enabled = True
        cmdMostrarSimcard.Enabled = True
        CmdMostrarESN.Enabled = True
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim valor As Short
        valor = Asc(e.KeyChar)
        ' Enter on an empty ESN box moves to Button4, which closes the ESN panel. With text
        ' present, Enter moves to pbAgregarDsn. The ESN is added by CargarDsn, reached from
        ' TextBox21_Validated or a click on pbAgregarDsn.
        If valor = 13 Then
            If TextBox21.Text.Trim.Length = 0 Then
                Button4.Focus()
                Exit Sub
            Else
                pbAgregarDsn.Focus()
                Exit Sub
            End If
        End If
        If valor = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If TextBox21.Text.Trim.Length > 0 Then
            CargarDsn()
        End If

    End Sub

    ''' <summary>
    ''' Validates and adds one ESN for the product in TextBox9.Tag. The trimmed ESN must have at
    ''' least 10 characters, and it must not already appear anywhere in detDsn, whatever its
    ''' product. When adding (EstadoDetalle6 = 0), the product's ESN count must not already equal
    ''' CantidadAux; with CantidadAux 3 and three ESNs loaded, a fourth is rejected.
    ''' </summary>
    Private Sub CargarDsn()
        If TextBox21.Text.Trim.Length = 0 Then
            TextBox21.Focus()
            Exit Sub
        ElseIf TextBox21.Text.Trim.Length > 0 And TextBox21.Text.Trim.Length < 10 Then
            Mensaje("El ESN debe tener al menos 10 digitos...")
            TextBox21.Focus()
            Exit Sub
        End If
        detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""

        If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 0 Then
            Mensaje("La cantidad de ESN cargada no puede superar a la Cantidad de Inventario...")
            ' The filter is cleared before the early exit because the grid shows detDsn's
            ' DefaultView and would otherwise hide the other products' rows.
            detDsn.DefaultView.RowFilter = ""
            TextBox21.Text = ""
            TextBox21.Focus()
            Exit Sub
        End If
        detDsn.DefaultView.RowFilter = ""

        For i As Integer = 0 To detDsn.Rows.Count - 1
            If TextBox21.Text = detDsn.Rows(i).Item("ESN") Then
                Mensaje("ESN ya fue cargado en el detalle...")
                TextBox21.Focus()
                Exit Sub
            End If
        Next
        ' After the row is added or updated, the style is rebuilt and the grid rebound, and the
        ' box is emptied for the next ESN.
        MakeDataseDsn()
        MakeStyleDSN()
        dgDsn.DataSource = detDsn
        TextBox21.Text = ""
        TextBox21.Focus()

    End Sub

    ''' <summary>
    ''' An empty detDsn is recreated from scratch by MakeTableDsn, which puts a new DataTable in
    ''' detDsn; the grid sees it only after the rebinding in CargarDsn. In edit mode (EstadoDetalle6
    ''' = 2), row Linea_6 is overwritten using Panel8.Tag as the product and the edit state is
    ''' reset. Otherwise a row is appended. Cantidad is always 1 for each ESN.
    ''' </summary>
    Private Sub MakeDataseDsn()
        Dim drDsn As DataRow
        If detDsn.Rows.Count = 0 Then
            MakeTableDsn()
        End If
        If EstadoDetalle6 = 2 Then
            detDsn.Rows(Linea_6 - 1)("CodProducto") = Panel8.Tag
            detDsn.Rows(Linea_6 - 1)("CodDsn") = TextBox21.Tag
            detDsn.Rows(Linea_6 - 1)("Descripcion") = TextBox10.Text
            detDsn.Rows(Linea_6 - 1)("ESN") = TextBox21.Text
            detDsn.Rows(Linea_6 - 1)("Cantidad") = 1
            Linea_6 = 0
            EstadoDetalle6 = 0

        Else
            ' The new Lin is Rows.Count + 1, and its row index is Lin - 1. This holds only because
            ' every delete renumbers Lin; with 4 rows, the new row gets Lin 5 at index 4.
            Dim maxLin As Integer = detDsn.Rows.Count + 1
            drDsn = detDsn.NewRow
            drDsn("Lin") = maxLin
            detDsn.Rows.Add(drDsn)
            detDsn.Rows(maxLin - 1)("CodProducto") = TextBox9.Tag
            detDsn.Rows(maxLin - 1)("CodDsn") = TextBox21.Tag
            detDsn.Rows(maxLin - 1)("Descripcion") = TextBox10.Text
            detDsn.Rows(maxLin - 1)("ESN") = TextBox21.Text
            detDsn.Rows(maxLin - 1)("Cantidad") = 1

        End If

    End Sub

    ''' <summary>
    ''' The table name "detEsn" must match the MappingName in MakeStyleDSN for the style to apply.
    ''' The columns are added in the order Lin, CodProducto, CodDsn, Descripcion, ESN, Cantidad,
    ''' whatever the variable names say. Only Lin is numeric, so Cantidad holds the text "1".
    ''' </summary>
    Private Function MakeTableDsn()
        detDsn = New DataTable("detEsn")
        Dim StatusColumn As DataColumn
        Dim NameColumn As DataColumn
        Dim CantidadColumn As DataColumn
        Dim ValueColumn As DataColumn
        Dim TipoColumn As DataColumn
        Dim AnchorsColumn As DataColumn
        ' Create new DataColumn, set DataType, 
        ' ColumnName and add to DataTable.    
        StatusColumn = New DataColumn("Lin", GetType(Int64))
        NameColumn = New DataColumn("CodDsn", GetType(String))
        CantidadColumn = New DataColumn("CodProducto", GetType(String))
        ValueColumn = New DataColumn("Descripcion", GetType(String))
        TipoColumn = New DataColumn("ESN", GetType(String))
        AnchorsColumn = New DataColumn("Cantidad", GetType(String))
        ' Add the Column to the DataColumnCollection.
        detDsn.Columns.Add(StatusColumn)
        detDsn.Columns.Add(CantidadColumn)
        detDsn.Columns.Add(NameColumn)
        detDsn.Columns.Add(ValueColumn)
        detDsn.Columns.Add(TipoColumn)
        detDsn.Columns.Add(AnchorsColumn)
    End Function

    Private Function MakeStyleDSN()
        Dim ts As New DataGridTableStyle
        ts.MappingName = "detEsn"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False
        Dim s As New DataGridTextBoxColumn
        s.MappingName = "Lin"
        s.HeaderText = "Línea"
        s.Width = 50
        ts.GridColumnStyles.Add(s)

        ' CodProducto and Descripcion get width 0, so they are kept in the table style but are not
        ' visible. CodDsn has no column style and is not shown.
        s = New DataGridTextBoxColumn
        s.MappingName = "CodProducto"
        s.HeaderText = "CodProducto"
        s.Width = 0
        ts.GridColumnStyles.Add(s)
        s = New DataGridTextBoxColumn
        s.MappingName = "Descripcion"
        s.HeaderText = "Descripcion"
        s.Width = 0
        ts.GridColumnStyles.Add(s)

        s = New DataGridTextBoxColumn
        s.MappingName = "ESN"
        s.HeaderText = "ESN"
        s.Width = Me.Width - 600
        ts.GridColumnStyles.Add(s)

        s = New DataGridTextBoxColumn
        s.MappingName = "Cantidad"
        s.HeaderText = "Cantidad"
        s.Width = 55
        ts.GridColumnStyles.Add(s)

        ts.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so ESNs are entered only through TextBox21.
        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(ts)
    End Function

    Private Sub pbAgregarDsn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click
        CargarDsn()
    End Sub

    Private Sub pbEliminarDsn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        EliminarESN()
       
    End Sub


    ''' <summary>
    ''' Removes the ESN row selected by Linea_6, which is 1-based; 0 means nothing is selected and
    ''' nothing happens. Inside this method the local frmMensaje named Mensaje hides the Mensaje
    ''' routine. Answering No sets EstadoDetalle6 to 2, so the next CargarDsn overwrites that row
    ''' instead of appending one.
    ''' </summary>
    Private Sub EliminarESN()
        Dim Mensaje As frmMensaje
        Dim Indice As Int32
        Dim dsTemp As DataSet
        If detDsn.Rows.Count = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If

        If Linea_6 = 0 Then
            Exit Sub
        End If
        Mensaje = New frmMensaje
        Mensaje.lblMensaje.Text = "Desea eliminar el Detalle " & detDsn.Rows(Linea_6 - 1).Item("ESN") & " "
        Mensaje.ShowDialog()
        If Mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            dsTemp = New DataSet
            Indice = Linea_6 - 1
            detDsn.Rows(Indice).Delete()
            EstadoDetalle6 = 0
            Linea_6 = 0
            ' Lin is renumbered with the same variable so that positions and line numbers match
            ' again for MakeDataseDsn.
            For Indice = 0 To detDsn.Rows.Count - 1
                detDsn.Rows(Indice).Item("Lin") = Indice + 1
            Next
            If detDsn.Rows.Count = 0 Then
                dgDsn.TableStyles.Clear()
                dgDsn.DataSource = Nothing
            End If
            ' MakeStyleDSN adds the style again even after the empty-table branch has cleared it.
            MakeStyleDSN()
            TextBox21.Text = ""
            TextBox21.Focus()
        Else
            EstadoDetalle6 = 2
        End If
        Mensaje.Dispose()

    End Sub

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Both buttons close the ESN panel, re-enable the form through HabilitarPaneles and return
        ' focus to the barcode box.
        HabilitarPaneles()
        Panel8.Visible = False
        TextBox9.Focus()
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        HabilitarPaneles()
        Panel8.Visible = False
        TextBox9.Focus()
    End Sub

End Class
