' Loads a saved adjustment into the form and manages its detail lines. AsignarDataBindsBuscar
' fills the header from sentAjustes for the number in TextBox1. CargarDetalle then replays each
' stored line through the same entry controls a user types into, handing each one to MakeDataSet
' to build detAjustes, before the Dsn, SimCard, Tpy and generated-range loaders run.
' EliminarDetalle removes the selected line from detAjustes, together with the detSimcard, detDsn
' and detTarjetas rows for the same product, then renumbers Lin and recalculates totals. The
' remaining handlers move focus with Enter and the arrow keys, open lookups on the asterisk key,
' swap hover images, and pass detail requests to txtFocus as a keyword.
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

#Region " DataBinds "

    ''' <summary>
    ''' Header values come from the adjustment number typed in TextBox1 and from
    ''' Principal.EmpCodigo, for the current company.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        ' Both clearing routines run before any binding is added, because a WinForms control
        ' throws when a second binding targets a property that is already bound, so the controls
        ' must start unbound.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        ' dtDescripcion is replaced by the query result for this number and company, and every
        ' binding below reads its current row.
        dtDescripcion = sentAjustes.DsRecorrerDescripcion(Val(TextBox1.Text), Principal.EmpCodigo)

        ' Number and key go to different properties of one box: the visible number in Text and the
        ' internal key in Tag. The same pattern is repeated for the voucher type, concept and
        ' currency.
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Textbox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMAJUSTE"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAAJUSTE"))
        Fecha2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAVENCIMIENTO"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCONCEPTO"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCONCEPTO"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCONCEPTO"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
        ' DecimalMoneda runs after the currency key is in TextBox6.Tag and before the quotation
        ' boxes are bound, so whatever it does with the currency is in place before those amounts
        ' arrive.
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))
        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIPOAJUSTE"))
        TxtMoneda12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALCOSTOAJUSTE"))
        ' The two clearing calls that opened the method run again here, once every value has been
        ' bound, so a later call to this method does not meet bindings left over from this one.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each currency box is given its own current text through TextoSQL, so the quotations and
        ' total just bound pass through the box's own routine.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        ' Detail lines load after the header, and the Dsn, SimCard, Tpy and range loaders run
        ' after that. The radio buttons are locked so the adjustment type cannot be switched on a
        ' loaded document.
        CargarDetalle()
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
        CargarDsnBinds()
        CargarSimCardBinds()
        CargarTpyBinds()
        CargarRangoGenerados()

    End Sub
#End Region

#Region " Detalle "


    'detalle
    Private Sub CargarRangoGenerados()

        ' Nothing is loaded when TextBox1 is blank, and the grid then keeps whatever it showed
        ' before.
        If TextBox1.Text.Trim.Length > 0 Then

            ' Unlike the other loaders, this one passes TextBox1's text as it is, not through Val.
            detRango = sentAjustes.CargarRangosGenerados(TextBox1.Text())

            ' The style is built only when rows exist. An empty result unbinds the grid instead of
            ' showing an empty table.
            If detRango.Rows.Count > 0 Then

                dgRangosGenerados.DataSource = detRango
                MakeStyleRangosGenerados()

            Else

                dgRangosGenerados.DataSource = Nothing

            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds a read-only, unsortable layout for dgRangosGenerados with five columns, 495 pixels
    ''' wide in all (80 + 90 + 120 + 120 + 85). The style takes effect only if the bound table's
    ''' TableName is "Rangos", because a DataGrid matches table styles to tables by MappingName.
    ''' </summary>
    Private Function MakeStyleRangosGenerados()

        Dim ts As New DataGridTableStyle()
        ts.MappingName = "Rangos"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False
        Dim cs As DataGridTextBoxColumn
        cs = New DataGridTextBoxColumn
        cs = New DataGridTextBoxColumn
        cs.MappingName = "NUMAJUSTE"
        cs.HeaderText = "Compra Nro."
        cs.Width = 80
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "CodigoBarra"
        cs.HeaderText = "Cod. Producto"
        cs.Width = 90
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Rango1"
        cs.HeaderText = "Desde"
        cs.Width = 120
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Rango2"
        cs.HeaderText = "Hasta"
        cs.Width = 120
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Cantidad"
        cs.HeaderText = "Cantidad"
        cs.Width = 85
        ts.GridColumnStyles.Add(cs)

        ts.SelectionBackColor = Color.PaleGreen
        Me.dgRangosGenerados.ReadOnly = True
        ' Clearing first matters because a DataGrid refuses a second table style with the same
        ' MappingName, so a repeated load would otherwise fail here.
        Me.dgRangosGenerados.TableStyles.Clear()
        Me.dgRangosGenerados.TableStyles.Add(ts)

    End Function

    ''' <summary>
    ''' Rebuilds detAjustes from the stored lines of the adjustment in TextBox1 by replaying each
    ''' line through the detail entry controls, then binds the result to dgDetalle.
    ''' </summary>
    Public Sub CargarDetalle()

        limpiarDetalle()

        dr = sentAjustes.drDetalle(Val(TextBox1.Text))
        ' MakeTable runs once before the loop, and MakeDataSet is then called once for each stored
        ' line.
        MakeTable()

        Try

            While dr.Read

                ' Each column goes into the control a user would fill by hand. Barcode and product
                ' key go to TextBox9, description and currency key to TextBox10, the expiry date
                ' to Fecha3 and the lot to TextBox45.
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox9.Tag = dr("CODPRODUCTO")

                CodigoLinea.Text = dr("CODLINEA")
                TextBox10.Text = dr("DESPRODUCTO")
                TextBox10.Tag = dr("CODMONEDA")
                Fecha3.Text = dr("FECHAVCTO")
                TextBox45.Text = dr("LOTE")
                ' The two currency routines run after the product's currency key is in
                ' TextBox10.Tag and before any amount is written.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.TextoSQL(dr("CANTIDADAJUSTE"))
                TxtMoneda4.TextoSQL(dr("COSTOULTIMO"))
                TxtMoneda18.TextoSQL(dr("COSTOULTIMO"))
                TxtMoneda19.TextoSQL(dr("COSTOPROMEDIO"))
                ' The line total is quantity times last cost, read back from the boxes after
                ' TextoSQL has set them. For example, 3 units at 12.50 give 37.50. The average
                ' cost goes to TxtMoneda19 but does not enter the total.
                TxtMoneda6.TextoSQL(CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text))

                ' MakeDataSet takes the line from the controls just filled. Clearing them
                ' afterwards keeps one line's values from carrying into the next.
                MakeDataSet()

                limpiarDetalle()

            End While

        Finally
            ' The reader is closed and the grid refreshed even if a read fails. Because the outer
            ' Try has no Catch, such an error still propagates after this block.
            dr.Close()
            MakeDataStyle()
            Try
                ' With lines present, the last one becomes the current cell: with 4 rows r is 3,
                ' the index of the fourth line. With none, the styles are dropped and the grid is
                ' unbound.
                If Not detAjustes.Rows.Count = 0 Then
                    dgDetalle.DataSource = detAjustes
                    Dim dgCell As DataGridCell
                    Dim r As Integer = detAjustes.Rows.Count - 1
                    dgCell = New DataGridCell(r, 0)
                    dgDetalle.CurrentCell = dgCell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If

                ' Focus moves to cmdNuevo after either branch. An error while binding only shows a
                ' message box and does not stop the load.
                cmdNuevo.Focus()

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try


    End Sub

#End Region


    ''' <summary>
    ''' Toolbar buttons only forward to the form's record routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    ''' <summary>
    ''' Each of the four navigation buttons calls Controlar_vencimiento after moving, so every
    ''' record reached through these buttons gets that check.
    ''' </summary>
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
        Controlar_vencimiento()

    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
        Controlar_vencimiento()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
        Controlar_vencimiento()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
        Controlar_vencimiento()
    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        BuscarProducto()
    End Sub

    ''' <summary>
    ''' Opens the shared table search over products joined to their LINEA and RUBRO rows. It shows
    ''' P.DESPRODUCTO, is keyed by CODPRODUCTO, numbered by CODIGOBARRA, filtered on P.CODEMPRESA
    ''' and starts from the trimmed TextBox9 text. The choice comes back through Campo_clave_tablas,
    ''' Campo_numero_tablas and Campo_descripcion_tablas.
    ''' </summary>
    Public Sub BuscarProducto()
        Buscar_Tabla("PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO", _
                     "P.DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", _
                     "P.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", TextBox9.Text.Trim)
        ' A key of 0 means no product was chosen, and the fields then keep their values. Focus
        ' returns to TextBox9 either way.
        If Not (Campo_clave_tablas = 0) Then
            TextBox9.Tag = Campo_clave_tablas
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If

        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the selected detail line and, with it, the SimCard, Dsn and card
    ''' rows whose CodProducto matches the code held in TextBox9.Tag.
    ''' </summary>
    Private Sub EliminarDetalle()
        ' Linea is the 1-based number of the selected line. A value of 0 means no selection, and
        ' then no question is asked.
        If Not (Linea = 0) Then
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            frm.ShowDialog()

            If frm.DialogResult = DialogResult.Yes Then

                ' The row index is Linea minus one. Linea is zeroed before the delete, so the
                ' check above fails on a repeated click until a line is selected again.
                Dim fila As Integer = Linea - 1
                Linea = 0

                Try

                    detAjustes.Rows(fila).Delete()
                    'elimina el detalle de los Simcard
                    detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    Dim indFila, i As Long
                    indFila = detSimcard.DefaultView.Count - 1
                    ' Rows are deleted through a view filtered on the product code. Each delete
                    ' drops a row out of the view, so i is wound back to keep deleting position 0
                    ' and indFila shrinks. The For bound is fixed when the loop starts, so the If
                    ' is what stops it: with three matches indFila goes 2, 1, 0, -1, and the
                    ' fourth pass exits at 0 <= -1.
                    For i = 0 To indFila
                        If i <= indFila Then
                            detSimcard.DefaultView.Delete(i)
                            indFila = indFila - 1
                            i = i - 1
                        Else
                            Exit For
                        End If
                    Next
                    ' The filter is removed so that the renumbering and later views see every row
                    ' again.
                    detSimcard.DefaultView.RowFilter = ""

                    ' If rows remain, Lin is rewritten as 1, 2, 3 and so on in table order, so
                    ' line numbers stay consecutive after the gap. An empty table unbinds its
                    ' grid.
                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.DataSource = Nothing
                    Else
                        For fila = 0 To detSimcard.Rows.Count - 1
                            detSimcard.Rows(fila).Item("Lin") = fila + 1
                        Next
                    End If

                    'elimina el detalle de los Dsn
                    detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ' The same view-based deletion and renumbering used for the SimCard rows,
                    ' applied to detDsn.
                    indFila = detDsn.DefaultView.Count - 1
                    For i = 0 To indFila
                        If i <= indFila Then
                            detDsn.DefaultView.Delete(i)
                            indFila = indFila - 1
                            i = i - 1
                        Else
                            Exit For
                        End If
                    Next
                    detDsn.DefaultView.RowFilter = ""

                    If detDsn.Rows.Count = 0 Then
                        dgDsn.DataSource = Nothing
                    Else
                        For fila = 0 To detDsn.Rows.Count - 1
                            detDsn.Rows(fila).Item("Lin") = fila + 1
                        Next
                    End If
                    'elimina el detalle de los tarjeta
                    detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ' Again for detTarjetas, filtered on the same product code.
                    indFila = detTarjetas.DefaultView.Count - 1
                    For i = 0 To indFila
                        If i <= indFila Then
                            detTarjetas.DefaultView.Delete(i)
                            indFila = indFila - 1
                            i = i - 1
                        Else
                            Exit For
                        End If
                    Next
                    detTarjetas.DefaultView.RowFilter = ""

                    If detTarjetas.Rows.Count = 0 Then
                        dgTarjeta.DataSource = Nothing
                    Else
                        For fila = 0 To detTarjetas.Rows.Count - 1
                            detTarjetas.Rows(fila).Item("Lin") = fila + 1
                        Next
                    End If

                Catch ex As Exception
                    ' Any failure in the deletes above is reported as if no line were selected.
                    ' The renumbering and totals below still run.
                    Principal.Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                ' detAjustes is renumbered after the deletion so that Lin again counts 1 to n.
                ' EstadoDetalle is reset and MakeTotales recalculates the totals without the
                ' removed line.
                For fila = 0 To detAjustes.Rows.Count - 1
                    detAjustes.Rows(fila).Item("Lin") = fila + 1
                Next

                EstadoDetalle = 0
                MakeTotales()

            Else
                ' Declining the question unselects the grid row and returns to product entry, and
                ' the line stays.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If

            ' The entry controls are cleared and the dialog disposed whether or not the user
            ' confirmed.
            limpiarDetalle()
            frm.Dispose()
        End If

        ' This runs even when no line was selected. The radio buttons unlock only once no lines
        ' are left, so the adjustment type can change only on an empty detail. Otherwise the last
        ' line becomes current.
        If Not detAjustes.Rows.Count = 0 Then
            dgDetalle.DataSource = detAjustes
            Dim dgCell As DataGridCell
            Dim r As Integer = detAjustes.Rows.Count - 1
            dgCell = New DataGridCell(r, 0)
            dgDetalle.CurrentCell = dgCell
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' Hover images come in pairs. Moving over the "1" image swaps in the "2" image, and leaving
    ''' the "2" image swaps back. Clicks are handled on the "2" images, which are the ones showing
    ''' while the pointer is over the button.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True

    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True

    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True

    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True

    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Each detail entry control calls MoverLinea with True when it gains focus and False when it
    ''' loses it.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub

    ''' <summary>
    ''' Asks for a new detail line by writing the request text into txtFocus and focusing it, the
    ''' same channel the "linea" requests use.
    ''' </summary>
    Private Sub Nuevo2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()

    End Sub

    ''' <summary>
    ''' The "linea" keyword sent here is the same one Enter sends from TxtMoneda3 and TxtMoneda6.
    ''' </summary>
    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Key handling on the header and detail fields follows one pattern. Enter (13) moves to the
    ''' next field. An asterisk (42) opens a lookup and is marked handled, so it never reaches the
    ''' text. A null character (0) is discarded.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", _
                         "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of "0" means the search closed without a choice. Any other key fills
            ' TextBox2.Tag, TextBox2 and Label1 together.
            If Not (Campo_clave_tablas = "0") Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label1.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        ' Arrow keys walk the header fields: Up from the branch wraps to the concept box TextBox7,
        ' and Down goes to the voucher type.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox3.Focus()

        End Select
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", _
                         "", "", "", "", "", "", "", "", "", "", "", "")
            ' The voucher-type lookup follows the branch lookup's flow, filling TextBox3.Tag,
            ' TextBox3 and Label20.
            If Not (Campo_clave_tablas = "0") Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter on the adjustment date moves on to the concept box TextBox7.
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' The product search opens only while cmdGrabar is enabled. The asterisk is swallowed
        ' either way.
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled Then
                BuscarProducto()
            End If
            e.Handled = True
        End If

        If KeyAscii = 13 Then

            ' Enter looks up the product's MANEJAVENC value by barcode for the current company. A
            ' value of 1 opens the expiry date and lot for entry. Any other value locks and blanks
            ' them and skips to the quantity.
            If Principal.funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", _
                                          TextBox9.Text, Principal.EmpCodigo) = 1 Then
                Fecha3.ReadOnly = False
                TextBox45.ReadOnly = False
                Fecha3.Focus()
            Else
                Fecha3.ReadOnly = True
                TextBox45.ReadOnly = True
                Fecha3.Text = ""
                TextBox45.Text = ""
                TxtMoneda3.Focus()
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                ' Down reads the same value but by the product key in TextBox9.Tag. It only moves
                ' focus and blanks the fields, without changing ReadOnly.
                If Principal.funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", _
                                             TextBox9.Tag, Principal.EmpCodigo) = 1 Then
                    Fecha3.Focus()
                Else
                    Fecha3.Text = ""
                    TextBox45.Text = ""
                    TxtMoneda3.Focus()
                End If
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda3.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub


    Private Sub txtmoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter on the quantity sends the "linea" keyword to txtFocus instead of moving to
        ' TxtMoneda4. The arrow keys still reach the cost fields.
        If KeyAscii = 13 Then

            txtFocus.Text = "linea"
            txtFocus.Focus()

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter on the cost moves to the line total, where Enter then sends "linea".
        If KeyAscii = 13 Then
            TxtMoneda6.Focus()

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub
    Private Sub txtmoneda6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If KeyAscii = 13 Then

            txtFocus.Text = "linea"
            txtFocus.Focus()

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                ' Down from the line total wraps back to the product code, closing the arrow-key
                ' cycle through the detail fields.
                TextBox9.Focus()
        End Select
    End Sub

End Class
