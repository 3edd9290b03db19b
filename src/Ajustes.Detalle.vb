' Loads a stored adjustment into this form, handles the toolbar and record-navigation buttons,
' removes detail lines and their linked sub-rows, and wires keyboard movement between the entry
' fields. AsignarDataBindsBuscar reads the header for the number in TextBox1 and the company
' EmpCodigo into dtDescripcion and binds it to the header controls. It then calls CargarDetalle,
' which fills detAjustes and dgDetalle, and the three sub-grid loaders and CargarRangoGenerados.
' EliminarDetalle edits the shared tables detAjustes, detSimcard, detDsn and detTarjetas, using
' Linea for the selected line. Several handlers hand an action off by writing a keyword into
' txtFocus and giving it focus.
Imports funciones.Funciones
Imports SentAuditoria.Auditoria
Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        'Limpiando todos los DsTapa para el nuevo consultado
        LimpiarDatabinds()
        ' The same two clearing calls also run straight after the binding block, so they bracket
        ' it; the TextoSQL calls further down read the Text values the bindings have already
        ' placed in the money boxes.
        LimpiarDatabindsMoneda()
        ' The old table's rows are emptied before the variable receives the new table. Val turns
        ' non-numeric text in TextBox1 into 0, and "12abc" into 12.
        dtDescripcion.Rows.Clear()

        'Hace que el Ds se llene con el recorrer Descripcion, en funcion al parametro de busqueda obtenido por los botones de Desplazamiento
        dtDescripcion = sentAjustes.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo)

        ' binds de llave foranea sucursal
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        ' Lookup fields keep the database key in Tag and the visible number in Text; TextBox3,
        ' TextBox7 and TextBox6 follow the same pattern.
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMAJUSTE"))

        'vincula la fecha al textbox del control fecha
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAAJUSTE"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENCIMIENTO"))

        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCONCEPTO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONCEPTO"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONCEPTO"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        ' DecimalMoneda runs once TextBox6.Tag has received the currency code and before the two
        ' rate boxes are bound.
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOAJUSTE"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALCOSTOAJUSTE"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each money box's current text is passed back through TextoSQL once the bindings have
        ' filled it.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        CargarDetalle()
        ' The radio buttons are locked for a loaded record; EliminarDetalle unlocks them only when
        ' no detail lines remain.
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False

        CargarDsnBinds()
        CargarSimCardBinds()
        CargarTpyBinds()
        CargarRangoGenerados()
    End Sub

    ''' <summary>
    ''' Does nothing while TextBox1 is blank, leaving the grid as it was. The raw text is passed,
    ''' not Val of it.
    ''' </summary>
    Private Sub CargarRangoGenerados()
        If TextBox1.Text.Trim.Length > 0 Then
            detRango = sentAjustes.CargarRangosGenerados(TextBox1.Text)
            If detRango.Rows.Count > 0 Then
                'TableStyle de rangos
                dgRangosGenerados.DataSource = detRango
                MakeStyleRangosGenerados()
            Else
                ' An empty result unbinds the grid, so ranges from a previously shown record do
                ' not stay visible.
                dgRangosGenerados.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the column layout for dgRangosGenerados: five read-only columns, alternating grey
    ''' rows and green selection. The function returns no value and is called only for its side
    ''' effects on the grid.
    ''' </summary>
    Private Function MakeStyleRangosGenerados()
        Dim MyTableStyle As New DataGridTableStyle
        ' A DataGrid applies a table style only to a table whose TableName equals this
        ' MappingName, so detRango must carry the name "Rangos".
        MyTableStyle.MappingName = "Rangos"

        'les decimos que color queremos darle
        MyTableStyle.AlternatingBackColor = Color.LightGray
        'no permite ordenar por columnas
        MyTableStyle.AllowSorting = False

        Dim TextCol As DataGridTextBoxColumn

        TextCol = New DataGridTextBoxColumn
        TextCol = New DataGridTextBoxColumn

        ' Each column MappingName must match a column of detRango exactly, or that column is not
        ' shown.
        TextCol.MappingName = "NUMAJUSTE"
        TextCol.HeaderText = "Compra Nro."
        TextCol.Width = 80
        MyTableStyle.GridColumnStyles.Add(TextCol)

        ' se modifica anchos, completa descripcion en reclamo
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CodigoBarra"
        TextCol.HeaderText = "Cod. Producto"
        TextCol.Width = 90
        MyTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Rango1"
        TextCol.HeaderText = "Desde"
        TextCol.Width = 120

        'las añadimos al table style
        MyTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Rango2"
        TextCol.HeaderText = "Hasta"
        TextCol.Width = 120

        'las añadimos al table style
        MyTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 85

        'las añadimos al table style
        MyTableStyle.GridColumnStyles.Add(TextCol)

        'indicamos que color queremos para las filas cuando tienen el foco
        MyTableStyle.SelectionBackColor = Color.PaleGreen

        dgRangosGenerados.ReadOnly = True

        ' Clearing first matters because the style collection does not accept a second style with
        ' the same mapping name, and this runs on every record load.
        dgRangosGenerados.TableStyles.Clear()

        dgRangosGenerados.TableStyles.Add(MyTableStyle)
    End Function
#Region "Carga Detalle"

    ''' <summary>
    ''' Rebuilds detAjustes from the stored detail of the adjustment in TextBox1. Each reader row is
    ''' staged in the same entry controls used for manual input, MakeDataSet is called, and the
    ''' controls are cleared before the next row.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()
        dr = sentAjustes.drDetalle(Val(TextBox1.Text))

        MakeTable()
        Try
            While dr.Read
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox9.Tag = dr("CODPRODUCTO")
                CodigoLinea.Text = dr("CODLINEA")

                TextBox10.Text = dr("DESPRODUCTO")
                TextBox10.Tag = dr("CODMONEDA")

                ' The currency settings for the product are applied before any amount is written,
                ' because the amount boxes below depend on them.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.TextoSQL(dr("CANTIDADAJUSTE"))
                TxtMoneda4.TextoSQL(dr("COSTOULTIMO"))
                ' TxtMoneda4 and TxtMoneda18 both receive the last cost, and TxtMoneda19 receives
                ' the average cost.
                TxtMoneda18.TextoSQL(dr("COSTOULTIMO"))
                TxtMoneda19.TextoSQL(dr("COSTOPROMEDIO"))

                ' Line total is quantity times last cost, converted from the formatted text: 3 and
                ' 12.50 give 37.50. CDec follows the current culture's decimal separator.
                TxtMoneda6.TextoSQL(CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text))

                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            ' The reader is closed and the grid styled even if a read throws; such an exception
            ' still leaves this method after the Finally block.
            dr.Close()
            MakeDataStyle()
            Try
                If Not detAjustes.Rows.Count = 0 Then
                    dgDetalle.DataSource = detAjustes
                    Dim currentrow As Integer
                    ' Selects the last line: with 4 lines the current cell becomes row 3, column
                    ' 0.
                    currentrow = detAjustes.Rows.Count - 1
                    Dim Cell As New DataGridCell(currentrow, 0)
                    dgDetalle.CurrentCell = Cell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
                Me.cmdNuevo.Focus()

            Catch ex As Exception
                ' Errors while binding the grid are shown with their full text and not raised
                ' further.
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub
#End Region
#Region "Boton Nuevo"
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
#End Region
#Region "Boton Modificar"
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
#End Region
#Region "Boton Grabar"
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
#End Region
#Region "Boton Cancelar"
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
#End Region

#Region "Boton Eliminar"
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
#End Region

#Region "Boton Desplazamiento"
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        ' Every navigation button moves first and then runs Controlar_vencimiento on the record
        ' now shown.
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

#End Region

#Region "Boton Volcar"


#End Region

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        BuscarProducto()
    End Sub

    Public Sub BuscarProducto()
        ' Opens the product lookup over products joined to line and rubro, filtered by company,
        ' starting from the text already typed in TextBox9. The chosen row comes back in the
        ' shared Campo_*_tablas values.
        Buscar_Tabla("PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO", "P.DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", TextBox9.Text.Trim)
        ' A zero key means nothing was chosen, and the three product fields keep their contents.
        If Not Campo_clave_tablas = 0 Then
            TextBox9.Tag = Campo_clave_tablas
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Removes the selected detail line after a Yes/No confirmation, together with every SIM card,
    ''' DSN and card row whose CodProducto equals TextBox9.Tag. It then renumbers Lin in all four
    ''' tables and rebinds the detail grid. Linea is the 1-based selected line; 0 means none, and
    ''' then only the final rebinding runs.
    ''' </summary>
    Private Sub EliminarDetalle()

        If Not Me.Linea = 0 Then

            Dim ventanaMensaje As New frmMensaje
            ventanaMensaje.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            ventanaMensaje.ShowDialog()

            If ventanaMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                'eliminacion de la fila correspondiente a la pk
                ' currentrow is the 0-based index of the selected line. Linea is reset before
                ' deleting, so a repeated click does not remove a second line.
                Dim currentrow As Integer = Linea - 1

                Dim i As Long
                Dim j As Long
                Dim k As Long
                Dim m As Long

                Linea = 0


                Try


                    detAjustes.Rows(currentrow).Delete()
                    ' The filter uses the product key in TextBox9.Tag; if the Tag is empty the
                    ' filter expression is invalid, the Catch below shows its message, and the
                    ' remaining tables are left untouched.
                    detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    j = detSimcard.DefaultView.Count - 1
                    ' Deleting from the view shifts the following rows down, so i is stepped back
                    ' to reread the same slot and j tracks the shrinking count. The For limit is
                    ' fixed at start, so the If ends the loop. With 3 matches j starts at 2: three
                    ' deletions at index 0 bring j to -1, and the next pass exits.
                    For i = 0 To j
                        If i <= j Then
                            detSimcard.DefaultView.Delete(i)
                            j = j - 1
                            i = i - 1
                        Else
                            Exit For
                        End If
                    Next
                    ' The filter is removed so that renumbering sees every remaining row.
                    detSimcard.DefaultView.RowFilter = ""
                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.DataSource = Nothing
                    Else
                        ' Lin is renumbered 1..n in table order, so that no gaps remain after the
                        ' deletion.
                        For currentrow = 0 To detSimcard.Rows.Count - 1
                            detSimcard.Rows(currentrow).Item("Lin") = currentrow + 1
                        Next
                    End If

                    ' Same filtered deletion and renumbering as for detSimcard, applied to the DSN
                    ' rows.
                    detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    j = detDsn.DefaultView.Count - 1
                    For k = 0 To j
                        If k <= j Then
                            detDsn.DefaultView.Delete(k)
                            j = j - 1
                            k = k - 1
                        Else
                            Exit For
                        End If
                    Next
                    detDsn.DefaultView.RowFilter = ""
                    If detDsn.Rows.Count = 0 Then
                        dgDsn.DataSource = Nothing
                    Else
                        For currentrow = 0 To detDsn.Rows.Count - 1
                            detDsn.Rows(currentrow).Item("Lin") = currentrow + 1
                        Next
                    End If

                    ' Same again for the card rows in detTarjetas.
                    detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    j = detTarjetas.DefaultView.Count - 1
                    For m = 0 To j
                        If m <= j Then
                            detTarjetas.DefaultView.Delete(m)
                            j = j - 1
                            m = m - 1
                        Else
                            Exit For
                        End If
                    Next
                    detTarjetas.DefaultView.RowFilter = ""
                    If detTarjetas.Rows.Count = 0 Then
                        dgTarjeta.DataSource = Nothing
                    Else
                        For currentrow = 0 To detTarjetas.Rows.Count - 1
                            detTarjetas.Rows(currentrow).Item("Lin") = currentrow + 1
                        Next
                    End If

                Catch ex As Exception
                    ' Any failure in the block above shows this message, and the tables after the
                    ' failing step are not processed.
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try


                ' Lin must equal row position plus one, because the selected line is turned back
                ' into a row index as Linea - 1.
                For currentrow = 0 To detAjustes.Rows.Count - 1
                    detAjustes.Rows(currentrow).Item("Lin") = currentrow + 1
                Next
                ' The detail state is reset and the totals are recalculated from the remaining
                ' lines.
                EstadoDetalle = 0
                MakeTotales()
            Else
                ' On No, the grid selection is dropped and input returns to the product code.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If

            limpiarDetalle()
            ventanaMensaje.Dispose()
        End If

        ' This runs whether or not anything was deleted, so the grid is always rebound with the
        ' last line selected.
        If Not detAjustes.Rows.Count = 0 Then
            dgDetalle.DataSource = detAjustes

            Dim currentrow As Integer
            currentrow = detAjustes.Rows.Count - 1
            Dim Cell As New DataGridCell(currentrow, 0)
            dgDetalle.CurrentCell = Cell
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            ' Radio buttons are enabled only when the adjustment has no detail lines left.
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Each button is a pair of controls swapped on hover; the Click handlers are attached to the
    ''' "2" control of each pair, which is visible while the pointer is over it.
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

    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        ' The five detail entry fields call MoverLinea with True on gaining focus and False on
        ' losing it.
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

    Private Sub Nuevo2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' The action is named by the keyword written into txtFocus, and focusing txtFocus passes
        ' it on.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' "linea" is the same keyword sent when Enter is pressed in TxtMoneda3 or TxtMoneda6.
        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Enter (13) moves on to the voucher type. An asterisk (42) opens the branch lookup and is
    ''' swallowed so it is never typed. The key, number and description are copied only when the
    ''' lookup returns a key other than "0".
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label1.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' Asc of a NUL character gives 0, and that key is discarded.
        If KeyAscii = 0 Then e.Handled = True


    End Sub

    ''' <summary>
    ''' The arrow keys move through the header fields: TextBox2, then TextBox3, then Fecha1, then
    ''' TextBox7. Up from TextBox2 wraps to TextBox7.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox3.Focus()

            Case Keys.Up
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same Enter and asterisk handling as TextBox2, using the voucher type table; Enter goes on to
    ''' the date.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True


    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True


    End Sub

    ''' <summary>
    ''' Enter in the adjustment date moves to the concept field; Fecha2 is never reached by keyboard
    ''' from here.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True


    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox7.Focus()

            Case Keys.Up
                TextBox3.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' The asterisk opens the product lookup only while cmdGrabar is enabled, but it is swallowed
    ''' in every case.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            If Me.cmdGrabar.Enabled Then
                BuscarProducto()
            End If
            e.Handled = True
        End If

        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Down skips TextBox10 and goes straight to the quantity box.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda3.Focus()

            Case Keys.Up
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter in the description also jumps to the quantity box.
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True


    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter in the quantity submits the line straight away through the "linea" keyword, skipping
    ''' the cost and total boxes.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True


    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter in the cost moves to the total box, which then submits on Enter.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda6.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True


    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()

            Case Keys.Down
                TxtMoneda6.Focus()
        End Select

    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True


    End Sub

    ''' <summary>
    ''' Down on the total wraps to the product code, closing the cycle TextBox9, TxtMoneda3,
    ''' TxtMoneda4, TxtMoneda6.
    ''' </summary>
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()

            Case Keys.Down
                TextBox9.Focus()
        End Select

    End Sub
End Class
