' Keeps two detail lists for the product line being edited on the sale form: ESN rows in detDsn
' and SIM card rows in detSimcard. Each list is an in-memory DataTable that is built on first use
' and bound to its grid. An entry is checked against the sale quantity (CantidadAux) and against
' entries already in the list. MakeDatase* then appends a new row, or, when EstadoDetalle6 or
' EstadoDetalle7 is 2, overwrites the row chosen earlier by clicking the grid. Panels 8 and 9 are
' opened by buttons or F3/F4 and closed by buttons or Escape, which then restores the main panels
' according to whether cmdGrabar is enabled.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Stock.Principal
Imports Stock.MdBuscador
Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing


Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

#Region "Metodos Asociados al Detalle DSN"


    ''' <summary>
    ''' An empty ESN box means the user is finished, so the panel closes and focus goes back to the
    ''' product. Otherwise the ESN goes through the quantity limit and the duplicate check before it
    ''' is stored. Example: with CantidadAux 3 and three ESNs already stored for this product, a
    ''' fourth is rejected. In edit mode (EstadoDetalle6 = 2) the limit is skipped, because the row
    ''' is replaced rather than added.
    ''' </summary>
    Private Sub CargarDsn()

        If TextBox21.Text.Trim.Length = 0 Then
            Panel8.Visible = False
            MostrarPanel = False
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            ' The RowFilter narrows the DefaultView to the current product, so Count is the number
            ' of ESNs already stored for that product and not for the whole sale.
            detDsn.DefaultView.RowFilter = " CodProducto = " & TextBox9.Tag & ""
            If detDsn.DefaultView.Count() = CantidadAux And EstadoDetalle6 = 0 Then
                Mensaje("La cantidad de ESN cargada no puede superar a la Cantidad de la Venta...", WinPopup1)
                ' The filter must be cleared on every path, or the grid bound to detDsn would keep
                ' showing only this product's rows.
                detDsn.DefaultView.RowFilter = ""
                TextBox21.Text = ""
                TextBox21.Focus()

            Else
                detDsn.DefaultView.RowFilter = ""
                ' The duplicate scan reads Rows, which the view filter does not affect. It
                ' compares the resolved ESN code in TextBox21.Tag against every product's rows,
                ' including the row being edited.
                For i = 0 To detDsn.Rows.Count - 1
                    If TextBox21.Tag = detDsn.Rows(i)("CodDsn") Then
                        Mensaje("ESN ya fue cargado en el detalle...", WinPopup1)
                        TextBox21.Focus()
                        Exit Sub
                    End If
                Next
                ' The row is written before the grid styles are rebuilt and the table is rebound,
                ' so both grids show the new or changed row.
                MakeDataseDsn()
                MakeStyleDSN()
                MakeStyleESN()
                ' Both grids are bound to the same table, so they always show the same ESN rows.
                dgDsn.DataSource = detDsn
                dgEsn.DataSource = detDsn
                ' DataGridCell takes (row, column). Count - 1 is the last row, so with 3 rows the
                ' cursor lands on row index 2, which is the row just added.
                Dim x As New DataGridCell(detDsn.Rows.Count - 1, 0)
                dgDsn.CurrentCell = x 'posición en la primer columna
                TextBox21.Text = ""
                TextBox21.Focus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Reads detDsn.Rows before creating anything, so detDsn must already hold a table. When that
    ''' table is empty it is replaced by a freshly built schema.
    ''' </summary>
    Private Sub MakeDataseDsn()
        Dim cantidadFilas As Integer

        If detDsn.Rows.Count = 0 Then
            MakeTableDsn()
        End If

        ' Edit mode: Linea_6 is the 1-based Lin value taken from the clicked grid line, so Linea_6
        ' = 2 writes into Rows(1). The product comes from Panel8.Tag, which CargarLineaDsn saved,
        ' and not from the product box. Resetting Linea_6 and EstadoDetalle6 makes the next entry
        ' append again.
        If EstadoDetalle6 = 2 Then
            detDsn.Rows(Linea_6 - 1)("CodProducto") = Panel8.Tag
            detDsn.Rows(Linea_6 - 1)("CodDsn") = TextBox21.Tag
            detDsn.Rows(Linea_6 - 1)("Descripcion") = TextBox10.Text
            detDsn.Rows(Linea_6 - 1)("ESN") = TextBox21.Text
            detDsn.Rows(Linea_6 - 1)("Cantidad") = 1
            detDsn.Rows(Linea_6 - 1)("CodSucursal") = TextBox35.Tag
            Linea_6 = 0
            EstadoDetalle6 = 0
        Else
            Dim linea As Integer
            ' Lin is assigned as Count + 1, so lines are numbered 1..n in insertion order.
            ' Example: with 2 rows the new row gets Lin 3 and index 2. The click handlers depend
            ' on this, since they turn a displayed Lin back into a row index by subtracting 1.
            linea = detDsn.Rows.Count + 1
            cantidadFilas = detDsn.Rows.Count + 1
            Dim row As DataRow = detDsn.NewRow

            row("Lin") = linea
            detDsn.Rows.Add(row)
            detDsn.Rows(cantidadFilas - 1)("CodProducto") = TextBox9.Tag
            detDsn.Rows(cantidadFilas - 1)("CodDsn") = TextBox21.Tag
            detDsn.Rows(cantidadFilas - 1)("Descripcion") = TextBox10.Text
            detDsn.Rows(cantidadFilas - 1)("ESN") = TextBox21.Text
            detDsn.Rows(cantidadFilas - 1)("Cantidad") = 1
            detDsn.Rows(cantidadFilas - 1)("CodSucursal") = TextBox35.Tag
        End If
    End Sub

    ''' <summary>
    ''' Creates a new detDsn table. Lin is Int64 and every other column is a string, so the quantity
    ''' 1 is stored as the text "1".
    ''' </summary>
    Private Function MakeTableDsn()

        Dim colLin As DataColumn
        Dim colCodDsn As DataColumn
        Dim colCodProducto As DataColumn
        Dim colDescripcion As DataColumn
        Dim colEsn As DataColumn
        Dim colCantidad As DataColumn
        Dim colCodSucursal As DataColumn

        ' Assigning a new table discards any previous detDsn. This is why MakeDataseDsn calls this
        ' only when the table is empty.
        detDsn = New DataTable("detDsn")


        colLin = New DataColumn("Lin", GetType(System.Int64))
        colCodDsn = New DataColumn("CodDsn", GetType(System.String))
        colCodProducto = New DataColumn("CodProducto", GetType(System.String))
        colDescripcion = New DataColumn("Descripcion", GetType(System.String))
        colEsn = New DataColumn("ESN", GetType(System.String))
        colCantidad = New DataColumn("Cantidad", GetType(System.String))
        colCodSucursal = New DataColumn("CodSucursal", GetType(System.String))


        detDsn.Columns.Add(colLin)
        detDsn.Columns.Add(colCodProducto)
        detDsn.Columns.Add(colCodDsn)
        detDsn.Columns.Add(colDescripcion)
        detDsn.Columns.Add(colEsn)
        detDsn.Columns.Add(colCantidad)
        detDsn.Columns.Add(colCodSucursal)
    End Function


    ''' <summary>
    ''' Turns the click position into a grid row, reads that row's Lin value from column 0 into
    ''' Linea_6, and loads the line into the editor for replacement. Any exception, for instance
    ''' from a click that hits no row, is swallowed by the empty Catch.
    ''' </summary>
    Private Sub dgDsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        Try
            Dim ht As DataGrid = sender
            Dim pos As DataGrid.HitTestInfo = ht.HitTest(e.X, e.Y)
            Linea_6 = dgDsn(pos.Row, 0)
            dgDsn.Select(pos.Row)
            CargarLineaDsn()
        Catch

        Finally

        End Try

    End Sub


    ''' <summary>
    ''' Copies the chosen row back into the ESN editor. The product code is kept in Panel8.Tag so
    ''' the edit keeps the row's own product. Setting EstadoDetalle6 to 2 makes the next CargarDsn
    ''' overwrite row Linea_6 - 1 instead of appending.
    ''' </summary>
    Private Sub CargarLineaDsn()
        Panel8.Tag = detDsn.Rows(Linea_6 - 1).Item("CodProducto")
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1).Item("CodDsn")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1).Item("ESN")
        TextBox21.Focus()
        EstadoDetalle6 = 2
    End Sub

    Private Sub pbAgregarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click
        CargarDsn()
    End Sub

    ''' <summary>
    ''' Opens the ESN panel for viewing only. The entry box is disabled, so focus goes to Button4 on
    ''' the panel.
    ''' </summary>
    Private Sub CmdMostrarESN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click
        Panel8.Visible = True
        Panel8.BringToFront()
        TextBox21.Enabled = False
        Button4.Focus()
    End Sub

    ''' <summary>
    ''' Disables the three panel-showing buttons together, so none of the detail panels can be
    ''' opened while they are off.
    ''' </summary>
    Private Sub DesHabilitarShow()
        cmdMostrarTPY.Enabled = False
        cmdMostrarSimcard.Enabled = False
        CmdMostrarESN.Enabled = False
    End Sub

    ''' <summary>
    ''' Re-enables the same three buttons that DesHabilitarShow turns off.
    ''' </summary>
    Private Sub HabilitarShow()
        cmdMostrarTPY.Enabled = True
        cmdMostrarSimcard.Enabled = True
        CmdMostrarESN.Enabled = True
    End Sub

#End Region


#Region "Metodos Asociados al Detalle SimCard"

    ''' <summary>
    ''' Resolves the typed SIM card number to its CODSIMCARD and stores it in Tag. The lookup is
    ''' limited to cards of the current branch (TextBox35.Tag) and product (TextBox9.Tag) with
    ''' ESTADO = 0. Doubling apostrophes keeps the typed number inside its SQL string literal. A Tag
    ''' of 0 is treated as not found.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        If TextBox19.Text.Trim.Length > 0 Then
            TextBox19.Tag = funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox19.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & TextBox35.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " " & "-----", "", "")
            If TextBox19.Tag = 0 Then
                Mensajes("El SIMCARD " & TextBox19.Text.Trim & " no existe...")
                TextBox19.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving the phone box commits the SIM card entry, but only when a card number was typed.
    ''' </summary>
    Private Sub TextBox37_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox37.Validated
        If TextBox19.Text.Trim.Length > 0 Then
            CargarSimCard()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the phone box. '*' opens a search over the available cards for this branch
    ''' and product, with the purchase date from COMPRAS shown beside each card. A result other than
    ''' "0" fills both the code and the number. Marking the key handled keeps the '*' out of the
    ''' text.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox37.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN COMPRAS C ON S.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", "Buscar SIMCARD", "S.CODSUCURSAL = " & TextBox35.Tag & " AND S.ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox19.Tag = Val(Campo_clave_tablas)
                TextBox19.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter with an empty phone box goes to the panel's close button. With a phone typed, Enter
    ''' goes to the add button, whose click or the box's Validated event stores the card.
    ''' </summary>
    Private Sub TextBox37_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox37.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TextBox37.Text.Trim.Length = 0 Then
                Button6.Focus()
            Else
                pbAgregarSimcard.Focus()
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Needs both a number and a non-zero resolved code; concatenating Tag with "" makes an unset
    ''' Tag read as 0. It then applies the same per-product quantity limit and duplicate scan as the
    ''' ESN list, followed by a phone check.
    ''' </summary>
    Private Sub CargarSimCard()
        If TextBox19.Text.Trim.Length = 0 OrElse Val(TextBox19.Tag & "") = 0 Then
            TextBox19.Focus()
        Else
            detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
            If detSimcard.DefaultView.Count() = CantidadAux And EstadoDetalle7 = 0 Then
                Mensajes("La cantidad de SimCard cargada no puede superar a la Cantidad de la Venta...")
                TextBox19.Text = ""
                TextBox37.Text = ""
                TextBox19.Focus()
                ' Clearing the filter and rebinding brings back the full SIM card list in the grid
                ' after the rejected entry.
                detSimcard.DefaultView.RowFilter = "" 'Vuelvo la detSimcard con todas las simcard
                dgSimcard.DataSource = detSimcard
            Else
                For i = 0 To detSimcard.Rows.Count - 1
                    ' The resolved card code is compared against every stored row, across all
                    ' products. A card can therefore appear only once in the whole sale.
                    If TextBox19.Tag = detSimcard.Rows(i)("CodSimcard") Then
                        Mensajes("SIMCARD ya fue cargado en el detalle...")
                        TextBox19.Focus()
                        detSimcard.DefaultView.RowFilter = ""
                        Exit Sub
                    End If
                Next
                ' The phone is optional. Any text of 1 to 9 characters is rejected, while 10 or
                ' more characters pass. Example: "12345" is refused and an empty box is accepted.
                If TextBox37.Text.Trim.Length > 0 And TextBox37.Text.Trim.Length < 10 Then
                    Mensajes("El número de celular debe tener 10 digitos...")
                    TextBox37.Focus()
                    Exit Sub
                End If
                ' The filter is cleared before writing so the grid, rebound below, shows every
                ' product's cards again.
                detSimcard.DefaultView.RowFilter = "" 'Vuelvo la detSimcard con todas las simcard
                MakeDataseSimCard()
                MakeStyleSimcard()
                dgSimcard.DataSource = detSimcard

                ' Moves the grid cursor to the last row, which holds the card just added.
                Dim x As New DataGridCell(detSimcard.Rows.Count - 1, 0)
                dgSimcard.CurrentCell = x 'posición en la primer columna
                TextBox19.Text = ""
                TextBox37.Text = ""
                TextBox19.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same append-or-replace logic as MakeDataseDsn. In edit mode it writes into row Linea_7 - 1
    ''' with the product from Panel9.Tag, then resets Linea_7 and EstadoDetalle7 so later entries
    ''' append. detSimcard must already exist, because its Rows is read first.
    ''' </summary>
    Private Sub MakeDataseSimCard()
        Dim cantidadFilas As Integer

        If detSimcard.Rows.Count = 0 Then
            MakeTableSimcard()
        End If
        If EstadoDetalle7 = 2 Then
            detSimcard.Rows(Linea_7 - 1)("CodProducto") = Panel9.Tag
            detSimcard.Rows(Linea_7 - 1)("CodSimcard") = TextBox19.Tag
            detSimcard.Rows(Linea_7 - 1)("Descripcion") = TextBox10.Text
            detSimcard.Rows(Linea_7 - 1)("NUMSIMCARD") = TextBox19.Text
            detSimcard.Rows(Linea_7 - 1)("Cantidad") = 1
            detSimcard.Rows(Linea_7 - 1)("NumTelefono") = TextBox37.Text
            detSimcard.Rows(Linea_7 - 1)("CodSucursal") = TextBox35.Tag
            Linea_7 = 0
            EstadoDetalle7 = 0
        Else

            Dim linea As Integer
            ' The new row gets Lin = Count + 1 and index Count. Example: the fourth card gets Lin
            ' 4 and sits at index 3.
            linea = detSimcard.Rows.Count + 1
            cantidadFilas = detSimcard.Rows.Count + 1
            Dim row As DataRow = detSimcard.NewRow

            row("Lin") = linea
            detSimcard.Rows.Add(row)
            detSimcard.Rows(cantidadFilas - 1)("CodProducto") = TextBox9.Tag
            detSimcard.Rows(cantidadFilas - 1)("CodSimcard") = TextBox19.Tag

            detSimcard.Rows(cantidadFilas - 1)("Descripcion") = TextBox10.Text
            detSimcard.Rows(cantidadFilas - 1)("NUMSIMCARD") = TextBox19.Text
            detSimcard.Rows(cantidadFilas - 1)("Cantidad") = 1
            detSimcard.Rows(cantidadFilas - 1)("NumTelefono") = TextBox37.Text
            detSimcard.Rows(cantidadFilas - 1)("CodSucursal") = TextBox35.Tag
        End If
    End Sub

    ''' <summary>
    ''' The table name "SimCard" must stay equal to the MappingName in MakeStyleSimcard, or the grid
    ''' ignores that style. As with the ESN table, Lin is Int64 and every other column is text.
    ''' </summary>
    Private Function MakeTableSimcard()

        Dim colLin As DataColumn
        Dim colCod As DataColumn
        Dim colCodProducto As DataColumn
        Dim colDescripcion As DataColumn
        Dim colEsn As DataColumn
        Dim colCantidad As DataColumn
        Dim colTelefono As DataColumn
        Dim colCodSucursal As DataColumn

        detSimcard = New DataTable("SimCard")

        colLin = New DataColumn("Lin", GetType(System.Int64))
        colCod = New DataColumn("CodSimcard", GetType(System.String))
        colCodProducto = New DataColumn("CodProducto", GetType(System.String))
        colDescripcion = New DataColumn("Descripcion", GetType(System.String))
        colEsn = New DataColumn("NUMSIMCARD", GetType(System.String))
        colCantidad = New DataColumn("Cantidad", GetType(System.String))
        colTelefono = New DataColumn("NumTelefono", GetType(System.String))
        colCodSucursal = New DataColumn("CodSucursal", GetType(System.String))

        detSimcard.Columns.Add(colLin)
        detSimcard.Columns.Add(colCod)
        detSimcard.Columns.Add(colCodProducto)
        detSimcard.Columns.Add(colDescripcion)
        detSimcard.Columns.Add(colEsn)
        detSimcard.Columns.Add(colCantidad)
        detSimcard.Columns.Add(colTelefono)
        detSimcard.Columns.Add(colCodSucursal)
    End Function

    ''' <summary>
    ''' Builds the only table style for dgSimcard. Only the columns listed here are shown, so
    ''' CodSimcard and CodSucursal stay hidden. Width 0 also hides CodProducto and Descripcion while
    ''' keeping them in the style.
    ''' </summary>
    Private Function MakeStyleSimcard()

        Dim aStylemenu As New DataGridTableStyle
        Dim objColumns As DataGridTextBoxColumn

        aStylemenu.MappingName = "SimCard"
        aStylemenu.AlternatingBackColor = System.Drawing.Color.LightGray
        aStylemenu.AllowSorting = False
        objColumns = New DataGridTextBoxColumn
        objColumns.MappingName = "Lin"
        objColumns.HeaderText = "Línea"
        objColumns.Width = 50
        aStylemenu.GridColumnStyles.Add(objColumns)

        objColumns = New DataGridTextBoxColumn
        objColumns.MappingName = "CodProducto"
        objColumns.HeaderText = "CodProducto"
        objColumns.Width = 0
        aStylemenu.GridColumnStyles.Add(objColumns)

        objColumns = New DataGridTextBoxColumn
        objColumns.MappingName = "Descripcion"
        objColumns.HeaderText = "Descripcion"
        objColumns.Width = 0
        aStylemenu.GridColumnStyles.Add(objColumns)

        objColumns = New DataGridTextBoxColumn
        objColumns.MappingName = "NUMSIMCARD"
        objColumns.HeaderText = "Número"
        ' The number column takes the width left over from the form. Example: on a 900-pixel-wide
        ' form it is 390 pixels wide.
        objColumns.Width = Me.Width - 510
        aStylemenu.GridColumnStyles.Add(objColumns)

        objColumns = New DataGridTextBoxColumn
        objColumns.MappingName = "NumTelefono"
        objColumns.HeaderText = "Telefono Nº"
        objColumns.Width = 105
        aStylemenu.GridColumnStyles.Add(objColumns)

        objColumns = New DataGridTextBoxColumn
        objColumns.MappingName = "Cantidad"
        objColumns.HeaderText = "Cantidad"
        objColumns.Width = 55
        aStylemenu.GridColumnStyles.Add(objColumns)

        aStylemenu.SelectionBackColor = System.Drawing.Color.PaleGreen

        ' The grid is read-only, so lines can only be changed by clicking a row and re-entering it
        ' through the text boxes.
        dgSimcard.ReadOnly = True
        ' Clearing first means the repeated calls made after every added card do not pile up
        ' styles.
        dgSimcard.TableStyles.Clear()
        dgSimcard.TableStyles.Add(aStylemenu)
    End Function

#End Region

    ''' <summary>
    ''' Opens the SIM card panel for viewing only, with both entry boxes disabled and focus on the
    ''' close button.
    ''' </summary>
    Private Sub cmdMostrarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click
        Panel9.Visible = True
        Panel9.BringToFront()
        TextBox19.Enabled = False
        TextBox37.Enabled = False
        Button6.Focus()
    End Sub

    ''' <summary>
    ''' Closes the SIM card panel. When saving is enabled (cmdGrabar), the sale is still being
    ''' edited, so all panels come back and focus returns to the product box. Otherwise only Panel2
    ''' is enabled and focus goes to the modify button.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Panel9.Visible = False
        If cmdGrabar.Enabled = True Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdModificar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Closes the SIM card panel with the same rules as Button6.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Panel9.Visible = False
        Panel9.BringToFront()
        If cmdGrabar.Enabled = True Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdModificar.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Form-wide shortcuts. F10 saves and stops any further key handling. F12 opens payment, but
    ''' only while saving is enabled and RadioButton1 is checked. F8 opens the installment panel
    ''' when RadioButton2 is checked and detCobranza has rows. F3 and F4 open the ESN and SIM card
    ''' panels like their buttons, but first call HabilitarPaneles.
    ''' </summary>
    Private Sub Ventas_modifica_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Calculadora.
        If e.Control = True And e.Alt = True And e.KeyCode = Keys.C Then
            ' Dispose releases only the Process object. The calculator it started keeps running.
            Dim p As New System.Diagnostics.Process
            p.StartInfo.FileName = "calc.exe"
            p.StartInfo.Arguments = "  "
            p.Start()
            p.Dispose()
        End If

        ' Val turns an empty product tag into 0 before the stock lookup.
        If e.KeyCode = Keys.F7 Then verexistencias(Val(TextBox9.Tag))
        If e.KeyCode = Keys.F11 And cmdGrabar.Enabled Then CargarVencimiento()
        If e.KeyCode = Keys.F2 Then
            HabilitarPaneles()
            Panel6.Visible = True
            Panel6.BringToFront()
            cmdSalirRango.Focus()
        End If

        If e.KeyCode = Keys.F3 Then
            HabilitarPaneles()
            Panel8.Visible = True
            Panel8.BringToFront()
            TextBox21.Enabled = False
            Button4.Focus()
        End If

        If e.KeyCode = Keys.F4 Then
            HabilitarPaneles()
            Panel9.Visible = True
            Panel9.BringToFront()
            TextBox19.Enabled = False
            TextBox37.Enabled = False
            Button6.Focus()
        End If

        If e.KeyCode = Keys.F10 Then
            If cmdGrabar.Enabled = True Then
                cmdGrabar_Click(sender, e)
                Exit Sub
            End If
        End If

        If e.KeyCode = Keys.F12 Then
            If cmdGrabar.Enabled = True And RadioButton1.Checked = True Then
                cmdCobro_Click(sender, e)
                TextBox23_Validated(sender, e)
                TextBox24_Validated(sender, e)
                TxtMoneda28.Focus()
            End If
        End If

        If e.KeyCode = Keys.F8 Then
            If RadioButton2.Checked = True And detCobranza.Rows.Count > 0 Then
                DehabilitarPaneles()
                PrimerVencimiento()
                ' cuentacuota is the number of installments already worked out. Example: with 4
                ' the spinner shows 4, and with 1 it shows 0. With none, the user must enter a
                ' count, so the spinner gets focus with its text selected.
                If cuentacuota > 0 Then
                    MakeTotalesCobranza()
                    If cuentacuota = 1 Then
                        NumericUpDown1.Value = 0
                    Else
                        NumericUpDown1.Value = cuentacuota
                    End If
                    btAceptar.Focus()
                Else
                    NumericUpDown1.Focus()
                    NumericUpDown1.Select(0, 3)
                End If
                Panel1.Visible = True
                If cuentacuota > 0 Then btAceptar.Focus() Else NumericUpDown1.Focus()
            End If
        End If

        ' Escape closes one panel per press, checking them in the fixed order 1, 3, 4, 5, 7, 6, 8,
        ' 9, 10, 11, and closes the first visible one. Each close restores the form the same way
        ' Button6 does. Closing Panel4 also calls CapturarRangos, and closing Panel10 while saving
        ' is enabled first calls CargarCantidadesProducto.
        If e.KeyCode = Keys.Escape Then
            If Panel1.Visible = True Then
                Panel1.Visible = False
                If cmdGrabar.Enabled = True Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdModificar.Focus()
                End If
            Else
                If Panel3.Visible = True Then
                    Panel3.Visible = False
                    If cmdGrabar.Enabled = True Then
                        HabilitarPaneles()
                    Else
                        Panel2.Enabled = True
                        cmdModificar.Focus()
                    End If
                Else
                    If Panel4.Visible = True Then
                        Panel4.Visible = False
                        If cmdGrabar.Enabled = True Then
                            HabilitarPaneles()
                        Else
                            Panel2.Enabled = True
                            cmdModificar.Focus()
                        End If
                        CapturarRangos()
                    Else
                        If Panel5.Visible = True Then
                            Panel5.Visible = False
                            If cmdGrabar.Enabled = True Then
                                HabilitarPaneles()
                            Else
                                Panel2.Enabled = True
                                cmdModificar.Focus()
                            End If
                        Else
                            If Panel7.Visible = True Then
                                Panel7.Visible = False
                                If cmdGrabar.Enabled = True Then
                                    HabilitarPaneles()
                                Else
                                    Panel2.Enabled = True
                                    cmdModificar.Focus()
                                End If
                            Else


                                If Panel6.Visible = True Then
                                    Panel6.Visible = False
                                    If cmdGrabar.Enabled = True Then
                                        HabilitarPaneles()
                                    Else
                                        Panel2.Enabled = True
                                        cmdModificar.Focus()
                                    End If
                                Else
                                    If Panel8.Visible = True Then
                                        Panel8.Visible = False
                                        If cmdGrabar.Enabled = True Then
                                            HabilitarPaneles()
                                        Else
                                            Panel2.Enabled = True
                                            cmdModificar.Focus()
                                        End If
                                    Else
                                        If Panel9.Visible = True Then
                                            Panel9.Visible = False
                                            If cmdGrabar.Enabled = True Then
                                                HabilitarPaneles()
                                            Else
                                                Panel2.Enabled = True
                                                cmdModificar.Focus()
                                            End If
                                        Else
                                            If Panel10.Visible = True Then
                                                Panel10.Visible = False
                                                If cmdGrabar.Enabled = True Then
                                                    CargarCantidadesProducto()
                                                    HabilitarPaneles()
                                                Else
                                                    Panel2.Enabled = True
                                                    cmdModificar.Focus()
                                                End If
                                            Else
                                                If Panel11.Visible = True Then
                                                    Panel11.Visible = False
                                                    If cmdGrabar.Enabled = True Then
                                                        HabilitarPaneles()
                                                    Else
                                                        Panel2.Enabled = True
                                                        cmdModificar.Focus()
                                                    End If
                                                End If

                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Cancels the ESN entry panel (Panel10). Quantities are reloaded before focus returns to the
    ''' product box.
    ''' </summary>
    Private Sub cmdcancelaresn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancelaresn.Click
        Panel10.Visible = False
        MostrarPanel = False
        CargarCantidadesProducto()
        TextBox9.Focus()
    End Sub


    ''' <summary>
    ''' Enter moves to the accept button. '*' searches available equipment (ESTADO = 0) in the
    ''' branch held by TextBox17.Tag and lists each ESN with its product description. A result other
    ''' than "0" fills the box and its code.
    ''' </summary>
    Private Sub TextBox34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox34.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdaceptaresn.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("EQUIPOSSTOCK E INNER JOIN PRODUCTOS P ON E.CODPRODUCTO = P.CODPRODUCTO  LEFT OUTER JOIN COMPRAS C ON E.CODCOMPRA = C.CODCOMPRA ", "P.DESPRODUCTO", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.CODSUCURSAL = " & TextBox17.Tag & " AND E.ESTADO = 0  ---- ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox34.Tag = Val(Campo_clave_tablas)
                TextBox34.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves the ESN to CODEQUIPO in the branch held by TextBox17.Tag. A resolved code is added
    ''' right away through AgregarEsn, so leaving the box with a valid ESN stores it without
    ''' pressing accept. A result of 0 keeps focus in the box.
    ''' </summary>
    Private Sub TextBox34_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox34.Validated
        If TextBox34.Text.Trim.Length > 0 Then
            TextBox34.Tag = funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox34.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & TextBox17.Tag & " AND ESTADO = 0  ----", "", EmpCodigo)
            If TextBox34.Tag = 0 Then
                Mensajes("El  ESN " & TextBox34.Text.Trim & " no existe...")
                TextBox34.Focus()
                Exit Sub
            Else
                AgregarEsn()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps VectorProductoCodigo and VectorProductoBarra as parallel lists of the product codes
    ''' and product box texts used in the sale. Both lists are extended together, only when the code
    ''' is new, so their indexes stay aligned.
    ''' </summary>
    Private Sub VerificarCodProducto()
        Dim estado As Boolean = False
        For Each numbers As String In VectorProductoCodigo
            ' Val compares numerically, so a stored "0012" matches a product tag of 12.
            If Val(numbers) = TextBox9.Tag Then
                estado = True
                Exit For
            End If
        Next
        If estado = False Then
            VectorProductoCodigo.Add(TextBox9.Tag)
            VectorProductoBarra.Add(TextBox9.Text)
        End If
    End Sub

End Class
