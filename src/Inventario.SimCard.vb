' Keeps three serial-number detail lists for an inventory movement (ESN in detDsn/dgDsn/Panel8,
' SimCard in detSimcard/dgSimcard/Panel9, Tpy in detTarjetas/dgTarjeta/Panel1) and checks the
' expiry date field. Typing into a panel's entry box and leaving it runs Cargar*, which enforces
' the CantidadAux quota and uniqueness and then calls MakeDatase* to append or overwrite a row.
' After that, MakeStyle* rebinds the grid. Clicking a grid row stores its Lin in Linea_6/7/8 and
' sets EstadoDetalle6/7/8 to 2, so the next entry overwrites that row; 0 means append. Deletion
' renumbers Lin so it always equals row position + 1, which every Rows(Linea_x - 1) lookup relies
' on.
Imports WinPopup
Imports LaMarvin.Windows.Forms
Imports SentIventario
Imports System.Drawing.Printing

Partial Public Class Inventario
    Inherits System.Windows.Forms.Form

#Region "Refererncias"
#End Region

#Region "Declaraciones de los Dataset y Tablas"
#End Region

#Region "ESN"

#Region "Variables y Metodos"
    ''' <summary>
    ''' Reads the Lin value from column 0 of the clicked row, not the row's position, into Linea_6,
    ''' which CargarLineaDsn then uses as a 1-based index into detDsn. Any exception from the
    ''' lookup, selection or load is swallowed by the empty Catch, so a failed click changes nothing
    ''' further.
    ''' </summary>
    Private Sub dgDsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        Try
            Dim myDataGrid As System.Windows.Forms.DataGrid
            myDataGrid = CType(sender, System.Windows.Forms.DataGrid)
            Dim HTI As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            Linea_6 = dgDsn.Item(HTI.Row, 0)
            dgDsn.Select(HTI.Row)
            CargarLineaDsn()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Requires Linea_6 between 1 and detDsn.Rows.Count. It keeps the row's product code on
    ''' Panel8.Tag and its ESN code on TextBox21.Tag, and EstadoDetalle6 = 2 marks the line as being
    ''' edited rather than added.
    ''' </summary>
    Private Sub CargarLineaDsn()
        Panel8.Tag = detDsn.Rows(Linea_6 - 1)("CodProducto")
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1)("CodDsn")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1)("ESN")
        TextBox21.Focus()
        EstadoDetalle6 = 2
    End Sub

    ''' <summary>
    ''' Closes the SimCard panel and returns focus to TextBox9. Arrow keys and Enter in TextBox19
    ''' move focus here, and that focus change fires TextBox19.Validated, which is what actually
    ''' loads the typed number.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        HabilitarPaneles()
        Panel9.Visible = False
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Same effect as Button6_Click: the SimCard panel is hidden and the other panels are
    ''' re-enabled.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        HabilitarPaneles()
        Panel9.Visible = False
        Panel9.BringToFront()
        TextBox9.Focus()
    End Sub

#End Region

#End Region

#Region "SimCard"

#Region "Metodos"

    Private Sub pbEliminarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
        EliminarSimCard()
    End Sub

    ''' <summary>
    ''' Needs a selected line (Linea_7, set by dgSimcard_MouseUp); with no selection the call does
    ''' nothing. The user confirms through the frmMensaje dialog before anything is removed.
    ''' </summary>
    Private Sub EliminarSimCard()
        If detSimcard.Rows.Count = 0 Then
            TextBox19.Focus()
            Exit Sub
        End If
        If Linea_7 <> 0 Then
            Dim myFrmMensaje As New frmMensaje
            ' Indexes by Linea_7 - 1, relying on Lin matching the row position.
            myFrmMensaje.lblMensaje.Text = "Desea eliminar el Detalle " & detSimcard.Rows(Linea_7 - 1)("NUMSIMCARD") & " "
            myFrmMensaje.ShowDialog()
            If myFrmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim DtsEliminar As New DataSet
                Dim a As Integer
                a = Linea_7
                detSimcard.Rows(a - 1).Delete()
                ' Deleting returns EstadoDetalle7 to add (0), so the quantity limit applies again.
                EstadoDetalle7 = 0
                Linea_7 = 0
                'actualizo la Identidad del Detalle 1
                For g = 0 To detSimcard.Rows.Count - 1
                    detSimcard.Rows(g)("Lin") = g + 1
                Next
                ' An emptied table is unbound and its style dropped; MakeStyleSimcard then re-adds
                ' the style so the grid is ready when CargarSimCard binds it again.
                If detSimcard.Rows.Count = 0 Then
                    dgSimcard.TableStyles.Clear()
                    dgSimcard.DataSource = Nothing
                End If
                MakeStyleSimcard()
                TextBox19.Text = ""
                TextBox19.Focus()
            Else
                ' Answering No keeps the selected line in edit mode, so the next entry in
                ' TextBox19 overwrites it instead of appending.
                EstadoDetalle7 = 2
            End If
            myFrmMensaje.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Declared as a Function but returns nothing; its effect is replacing the detSimcard field
    ''' with a new empty table. The table name "SimCard" must equal MakeStyleSimcard's MappingName
    ''' for the grid style to apply. Lin is Long, and every other column, Cantidad included, holds
    ''' strings.
    ''' </summary>
    Private Function MakeTableSimcard()
        detSimcard = New DataTable("SimCard")
        Dim Codproducto As DataColumn
        Dim Descripcion As DataColumn
        ' Lin is added first, making it column 0, which is the cell dgSimcard_MouseUp reads.
        Dim Item As New DataColumn("Lin", GetType(Long))
        Dim CodSimcard As DataColumn
        Dim NumSimCard As DataColumn
        Dim NumTelefono As DataColumn
        Dim DetCantidad As DataColumn
        'crear las columnas del detalle
        CodSimcard = New DataColumn("CodSimcard", GetType(String))
        Codproducto = New DataColumn("CodProducto", GetType(String))
        Descripcion = New DataColumn("Descripcion", GetType(String))
        NumSimCard = New DataColumn("NUMSIMCARD", GetType(String))
        DetCantidad = New DataColumn("Cantidad", GetType(String))
        NumTelefono = New DataColumn("NumTelefono", GetType(String))
        'agregar las columnas al detalle
        detSimcard.Columns.Add(Item)
        detSimcard.Columns.Add(CodSimcard)
        detSimcard.Columns.Add(Codproducto)
        detSimcard.Columns.Add(Descripcion)
        detSimcard.Columns.Add(NumSimCard)
        detSimcard.Columns.Add(DetCantidad)
        detSimcard.Columns.Add(NumTelefono)
    End Function

    ''' <summary>
    ''' Builds detTarjetas the same way, named "Tarjetas" to match MakeStyleTarjetas. It has no
    ''' NumTelefono column.
    ''' </summary>
    Private Function MakeTableTarjetas()
        detTarjetas = New DataTable("Tarjetas")
        Dim Codproducto As DataColumn
        Dim Descripcion As DataColumn
        Dim Item As New DataColumn("Lin", GetType(Long))
        Dim CodTpy As DataColumn
        Dim NumTpy As DataColumn
        Dim DetCantidad As DataColumn
        'crear las columnas del detalle
        CodTpy = New DataColumn("CodTpy", GetType(String))
        Codproducto = New DataColumn("CodProducto", GetType(String))
        Descripcion = New DataColumn("Descripcion", GetType(String))
        NumTpy = New DataColumn("NUMTPY", GetType(String))
        DetCantidad = New DataColumn("Cantidad", GetType(String))
        'agregar las columnas al detalle
        detTarjetas.Columns.Add(Item)
        detTarjetas.Columns.Add(CodTpy)
        detTarjetas.Columns.Add(Codproducto)
        detTarjetas.Columns.Add(Descripcion)
        detTarjetas.Columns.Add(NumTpy)
        detTarjetas.Columns.Add(DetCantidad)
    End Function

    ''' <summary>
    ''' Only the five mapped columns appear in the grid, so CodSimcard and NumTelefono stay in the
    ''' table but are not shown. Sorting is disabled so the grid keeps table order, which is Lin
    ''' order.
    ''' </summary>
    Private Function MakeStyleSimcard()
        Dim myDataGridTableStyle As New DataGridTableStyle
        Dim myDataGridColumn As DataGridTextBoxColumn

        myDataGridTableStyle.MappingName = "SimCard"
        myDataGridTableStyle.AlternatingBackColor = Color.LightGray
        myDataGridTableStyle.AllowSorting = False

        myDataGridColumn = New DataGridTextBoxColumn
        myDataGridColumn.MappingName = "Lin"
        myDataGridColumn.HeaderText = "Línea"
        myDataGridColumn.Width = 50
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridColumn)

        myDataGridColumn = New DataGridTextBoxColumn
        myDataGridColumn.MappingName = "CodProducto"
        myDataGridColumn.HeaderText = "CodProducto"
        ' A width of 0 hides the column while keeping it mapped.
        myDataGridColumn.Width = 0
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridColumn)

        myDataGridColumn = New DataGridTextBoxColumn
        myDataGridColumn.MappingName = "Descripcion"
        myDataGridColumn.HeaderText = "Descripcion"
        myDataGridColumn.Width = 0
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridColumn)

        myDataGridColumn = New DataGridTextBoxColumn
        myDataGridColumn.MappingName = "NUMSIMCARD"
        myDataGridColumn.HeaderText = "Número"
        ' The number column takes the remaining form width: a 900-pixel form gives 300. The width
        ' is fixed when the style is built and is not updated on resize.
        myDataGridColumn.Width = Me.Width - 600
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridColumn)

        myDataGridColumn = New DataGridTextBoxColumn
        myDataGridColumn.MappingName = "Cantidad"
        myDataGridColumn.HeaderText = "Cantidad"
        myDataGridColumn.Width = 55
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridColumn)
        myDataGridTableStyle.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only; lines change only through TextBox19 and MakeDataseSimCard.
        dgSimcard.ReadOnly = True
        ' Clearing first avoids adding a second style with the same MappingName, which the style
        ' collection rejects with an exception.
        dgSimcard.TableStyles.Clear()
        dgSimcard.TableStyles.Add(myDataGridTableStyle)
    End Function

    ''' <summary>
    ''' Mirror of MakeStyleSimcard for dgTarjeta, mapping table "Tarjetas" with NUMTPY as the
    ''' visible number column.
    ''' </summary>
    Private Function MakeStyleTarjetas()
        Dim myDataGridTableStyle As New DataGridTableStyle
        Dim myDataGridColumn As DataGridTextBoxColumn

        myDataGridTableStyle.MappingName = "Tarjetas"
        myDataGridTableStyle.AlternatingBackColor = Color.LightGray
        myDataGridTableStyle.AllowSorting = False

        myDataGridColumn = New DataGridTextBoxColumn
        myDataGridColumn.MappingName = "Lin"
        myDataGridColumn.HeaderText = "Línea"
        myDataGridColumn.Width = 50
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridColumn)

        myDataGridColumn = New DataGridTextBoxColumn
        myDataGridColumn.MappingName = "CodProducto"
        myDataGridColumn.HeaderText = "CodProducto"
        myDataGridColumn.Width = 0
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridColumn)

        myDataGridColumn = New DataGridTextBoxColumn
        myDataGridColumn.MappingName = "Descripcion"
        myDataGridColumn.HeaderText = "Descripcion"
        myDataGridColumn.Width = 0
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridColumn)

        myDataGridColumn = New DataGridTextBoxColumn
        myDataGridColumn.MappingName = "NUMTPY"
        myDataGridColumn.HeaderText = "Tpy Nº."
        myDataGridColumn.Width = Me.Width - 600
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridColumn)

        myDataGridColumn = New DataGridTextBoxColumn
        myDataGridColumn.MappingName = "Cantidad"
        myDataGridColumn.HeaderText = "Cantidad"
        myDataGridColumn.Width = 55
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridColumn)


        myDataGridTableStyle.SelectionBackColor = Color.PaleGreen
        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(myDataGridTableStyle)

    End Function

#End Region

    ''' <summary>
    ''' Same hit-test pattern as dgDsn_MouseUp, storing the clicked Lin in Linea_7; failures are
    ''' swallowed.
    ''' </summary>
    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp
        Try
            Dim myDataGrid As System.Windows.Forms.DataGrid
            myDataGrid = CType(sender, System.Windows.Forms.DataGrid)
            Dim HTI As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            Linea_7 = dgSimcard.Item(HTI.Row, 0)
            dgSimcard.Select(HTI.Row)
            CargarLineaSimcard()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the Tpy grid, storing the clicked Lin in Linea_8.
    ''' </summary>
    Private Sub dgTarjeta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        Try
            Dim myDataGrid As System.Windows.Forms.DataGrid
            myDataGrid = CType(sender, System.Windows.Forms.DataGrid)
            Dim HTI As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            Linea_8 = dgTarjeta.Item(HTI.Row, 0)
            dgTarjeta.Select(HTI.Row)
            CargarLineaTarjetas()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Panel9.Tag keeps the selected row's product code, and MakeDataseSimCard writes it back in
    ''' edit mode instead of TextBox9.Tag, so changing the number leaves the row's product
    ''' unchanged.
    ''' </summary>
    Private Sub CargarLineaSimcard()
        Panel9.Tag = detSimcard.Rows(Linea_7 - 1)("CodProducto")
        TextBox19.Tag = detSimcard.Rows(Linea_7 - 1)("CodSimcard")
        TextBox19.Text = detSimcard.Rows(Linea_7 - 1)("NUMSIMCARD")
        TextBox19.Focus()
        EstadoDetalle7 = 2
    End Sub

    ''' <summary>
    ''' Panel1.Tag plays the same role for Tpy lines that Panel9.Tag plays for SimCards.
    ''' </summary>
    Private Sub CargarLineaTarjetas()
        Panel1.Tag = detTarjetas.Rows(Linea_8 - 1)("CodProducto")
        TextBox5.Tag = detTarjetas.Rows(Linea_8 - 1)("CodTpy")
        TextBox5.Text = detTarjetas.Rows(Linea_8 - 1)("NUMTPY")
        TextBox5.Focus()
        EstadoDetalle8 = 2
    End Sub

    Private Sub pbAgregarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
        CargarSimCard()
    End Sub

    ''' <summary>
    ''' Runs from pbAgregarSimcard and from TextBox19.Validated. Blank input is ignored, then the
    ''' quota and duplicate checks run, then the line is written. The text box is cleared only on
    ''' success or quota refusal.
    ''' </summary>
    Private Sub CargarSimCard()
        If TextBox19.Text.Trim.Length = 0 Then
            TextBox19.Focus()
            Exit Sub
        End If

        ' Restricts the view to rows of the product currently in TextBox9.Tag so its lines can be
        ' counted. The filtered view is what a grid bound to detSimcard displays, so every exit
        ' path below clears it.
        detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        ' Equality test: with CantidadAux = 3 and three lines already loaded for this product, a
        ' fourth is refused. In edit mode (EstadoDetalle7 = 2) the check is skipped because the
        ' count does not grow.
        If detSimcard.DefaultView.Count = CantidadAux And EstadoDetalle7 = 0 Then
            Principal.Mensaje("La cantidad de SimCard cargada no puede superar a la Cantidad de Inventario...")
            TextBox19.Text = ""
            TextBox19.Focus()
            detSimcard.DefaultView.RowFilter = ""
            dgSimcard.DataSource = detSimcard
            Exit Sub
        End If

        'antes de asignar busco los repetidos
        Dim i As Integer
        ' Scans every row regardless of product and compares the untrimmed text exactly, so
        ' numbers differing only by spaces count as distinct.
        For i = 0 To detSimcard.Rows.Count - 1
            If TextBox19.Text = detSimcard.Rows(i)("NUMSIMCARD") Then
                Principal.Mensaje(("SIMCARD ya fue cargado en el detalle..."))
                TextBox19.Focus()
                detSimcard.DefaultView.RowFilter = ""
                Exit Sub
            End If
        Next

        ' MakeDataseSimCard may replace detSimcard with a new table, so the style is rebuilt and
        ' the grid rebound to the current object afterwards.
        detSimcard.DefaultView.RowFilter = ""
        MakeDataseSimCard()
        MakeStyleSimcard()
        dgSimcard.DataSource = detSimcard
        TextBox19.Text = ""
        TextBox19.Focus()
    End Sub

    ''' <summary>
    ''' Mirror of CargarSimCard for Tpy numbers. It uses the same CantidadAux, so SimCards and Tpys
    ''' are each capped at that quantity independently.
    ''' </summary>
    Private Sub CargarTpy()
        If TextBox5.Text.Trim.Length = 0 Then
            TextBox5.Focus()
            Exit Sub
        End If
        detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        If detTarjetas.DefaultView.Count = CantidadAux And EstadoDetalle8 = 0 Then
            Principal.Mensaje("La cantidad de Tpy´s cargada no puede superar a la Cantidad de Inventario...")
            TextBox5.Text = ""
            TextBox5.Focus()
            detTarjetas.DefaultView.RowFilter = ""
            dgTarjeta.DataSource = detTarjetas
            Exit Sub
        End If

        'antes de asignar busco los repetidos
        Dim i As Integer
        For i = 0 To detTarjetas.Rows.Count - 1
            If TextBox5.Text = detTarjetas.Rows(i)("NUMTPY") Then
                Principal.Mensaje(("TPY ya fue cargado en el detalle..."))
                TextBox5.Focus()
                detTarjetas.DefaultView.RowFilter = ""
                Exit Sub
            End If
        Next

        detTarjetas.DefaultView.RowFilter = ""
        MakeDataseTarjetas()
        MakeStyleTarjetas()
        dgTarjeta.DataSource = detTarjetas
        TextBox5.Text = ""
        TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' detSimcard must already exist. When it has no rows it is replaced by MakeTableSimcard, which
    ''' also swaps in the local schema for an empty table returned by CargarSimCardBinds. In edit
    ''' mode it overwrites row Linea_7 - 1 and returns to add mode; otherwise it appends.
    ''' </summary>
    Private Sub MakeDataseSimCard()
        Dim myDataRow As DataRow
        Dim a As Integer

        'crea el detalle si el detalle no existe
        If detSimcard.Rows.Count = 0 Then
            MakeTableSimcard()
        End If
        If EstadoDetalle7 = 2 Then

            detSimcard.Rows(Linea_7 - 1)("CodProducto") = Panel9.Tag
            detSimcard.Rows(Linea_7 - 1)("CodSimcard") = TextBox19.Tag
            detSimcard.Rows(Linea_7 - 1)("Descripcion") = TextBox10.Text
            detSimcard.Rows(Linea_7 - 1)("NUMSIMCARD") = TextBox19.Text
            ' Each serial line counts as one unit.
            detSimcard.Rows(Linea_7 - 1)("Cantidad") = 1
            detSimcard.Rows(Linea_7 - 1)("NumTelefono") = ""
            Linea_7 = 0
            EstadoDetalle7 = 0
        Else

            ' With 2 existing rows, a = 3: the new row gets Lin 3 and is filled through Rows(2).
            a = detSimcard.Rows.Count + 1
            myDataRow = detSimcard.NewRow
            myDataRow("Lin") = a
            detSimcard.Rows.Add(myDataRow)

            ' New lines take the product code from TextBox9.Tag and the description from
            ' TextBox10.
            detSimcard.Rows(a - 1)("CodProducto") = TextBox9.Tag
            detSimcard.Rows(a - 1)("CodSimcard") = TextBox19.Tag
            detSimcard.Rows(a - 1)("Descripcion") = TextBox10.Text
            detSimcard.Rows(a - 1)("NUMSIMCARD") = TextBox19.Text
            detSimcard.Rows(a - 1)("Cantidad") = 1
            detSimcard.Rows(a - 1)("NumTelefono") = ""
        End If
    End Sub

    ''' <summary>
    ''' Mirror of MakeDataseSimCard using Linea_8, EstadoDetalle8 and Panel1.Tag, without a
    ''' telephone column.
    ''' </summary>
    Private Sub MakeDataseTarjetas()
        Dim myDataRow As DataRow
        Dim a As Integer

        'crea el detalle si el detalle no existe
        If detTarjetas.Rows.Count = 0 Then
            MakeTableTarjetas()
        End If
        If EstadoDetalle8 = 2 Then

            detTarjetas.Rows(Linea_8 - 1)("CodProducto") = Panel1.Tag
            detTarjetas.Rows(Linea_8 - 1)("CodTpy") = TextBox5.Tag
            detTarjetas.Rows(Linea_8 - 1)("Descripcion") = TextBox10.Text
            detTarjetas.Rows(Linea_8 - 1)("NUMTPY") = TextBox5.Text
            detTarjetas.Rows(Linea_8 - 1)("Cantidad") = 1
            Linea_8 = 0
            EstadoDetalle8 = 0
        Else

            a = detTarjetas.Rows.Count + 1
            myDataRow = detTarjetas.NewRow
            myDataRow("Lin") = a
            detTarjetas.Rows.Add(myDataRow)

            detTarjetas.Rows(a - 1)("CodProducto") = TextBox9.Tag
            detTarjetas.Rows(a - 1)("CodTpy") = TextBox5.Tag
            detTarjetas.Rows(a - 1)("Descripcion") = TextBox10.Text
            detTarjetas.Rows(a - 1)("NUMTPY") = TextBox5.Text
            detTarjetas.Rows(a - 1)("Cantidad") = 1
        End If
    End Sub

    ''' <summary>
    ''' Moving focus to Button6 fires TextBox19.Validated, which adds or updates the line.
    ''' </summary>
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Button6.Focus()
            Case Keys.Down
                Button6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Moving focus to cmdAceptarTpy fires TextBox5.Validated, which runs CargarTpy.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                cmdAceptarTpy.Focus()
            Case Keys.Down
                cmdAceptarTpy.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter leaves the box the same way the arrow keys do; a null character is swallowed.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Button6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same Enter handling for TextBox5, sending focus to cmdAceptarTpy.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdAceptarTpy.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Fires on every focus loss with non-blank text, so clicking elsewhere also loads the line.
    ''' Success clears the box, so the same number is not processed twice.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        If TextBox19.Text.Trim.Length > 0 Then
            CargarSimCard()
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim.Length > 0 Then
            CargarTpy()
        End If
    End Sub

    ''' <summary>
    ''' F2, F3 and F4 open the Tpy, ESN and SimCard panels, disabling the others and focusing the
    ''' panel's accept button. F3 and F4 disable the entry box; F2 leaves TextBox5 unchanged. Escape
    ''' hides the first visible panel in the order Panel1, Panel8, Panel9, and closes the form only
    ''' when none is visible.
    ''' </summary>
    Private Sub Inventario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.F2 Then
            DeshabilitarPaneles()
            Panel1.Visible = True
            Panel1.BringToFront()
            cmdAceptarTpy.Focus()
        End If

        If e.KeyCode = Keys.F3 Then
            DeshabilitarPaneles()
            Panel8.Visible = True
            Panel8.BringToFront()
            TextBox21.Enabled = False
            Button4.Focus()
        End If

        If e.KeyCode = Keys.F4 Then
            DeshabilitarPaneles()
            Panel9.Visible = True
            Panel9.BringToFront()
            TextBox19.Enabled = False
            Button6.Focus()
        End If

        If e.KeyCode = Keys.Escape Then

            If Panel1.Visible = True Then
                Panel1.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If

            If Panel8.Visible = True Then
                Panel8.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If

            If Panel9.Visible = True Then
                Panel9.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If

            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Loads stored ESN lines for the number in TextBox1. Converting that text to Long throws when
    ''' it is not numeric. An empty result still replaces detDsn but leaves the grid unbound.
    ''' </summary>
    Private Sub CargarDsnBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detDsn = sentInventario.CargarDsn(CType(TextBox1.Text, Long))
            If detDsn.Rows.Count > 0 Then
                dgDsn.DataSource = detDsn
                MakeStyleDSN()
            Else
                dgDsn.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty result is kept in detSimcard; the first added line replaces it with the local
    ''' schema through MakeDataseSimCard.
    ''' </summary>
    Private Sub CargarSimCardBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detSimcard = sentInventario.CargarSimCard(CType(TextBox1.Text, Long))
            If detSimcard.Rows.Count > 0 Then
                dgSimcard.DataSource = detSimcard
                MakeStyleSimcard()
            Else
                dgSimcard.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same loading pattern for Tpy lines into detTarjetas.
    ''' </summary>
    Private Sub CargarTpyBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detTarjetas = sentInventario.CargarTpy(CType(TextBox1.Text, Long))
            If detTarjetas.Rows.Count > 0 Then
                dgTarjeta.DataSource = detTarjetas
                MakeStyleTarjetas()
            Else
                dgTarjeta.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancelling and accepting both just close the panel; neither removes lines added while it was
    ''' open.
    ''' </summary>
    Private Sub cmdCancelarTpy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelarTpy.Click
        HabilitarPaneles()
        Panel1.Visible = False
        Panel1.BringToFront()
        TextBox9.Focus()
    End Sub

    Private Sub cmdAceptarTpy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptarTpy.Click
        HabilitarPaneles()
        Panel1.Visible = False
        TextBox9.Focus()
    End Sub

    Private Sub pbAgregarTpy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAgregarTpy.Click
        CargarTpy()
    End Sub

    Private Sub pbEliminarTpy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbEliminarTpy.Click
        EliminarTpy()
    End Sub

    ''' <summary>
    ''' Mirror of EliminarSimCard for Tpy lines, using Linea_8 and EstadoDetalle8 and renumbering
    ''' Lin afterwards.
    ''' </summary>
    Private Sub EliminarTpy()
        If detTarjetas.Rows.Count = 0 Then
            TextBox5.Focus()
            Exit Sub
        End If
        If Linea_8 <> 0 Then
            Dim myFrmMensaje As New frmMensaje
            myFrmMensaje.lblMensaje.Text = "Desea eliminar el Detalle " & detTarjetas.Rows(Linea_8 - 1)("NUMTPY") & " "
            myFrmMensaje.ShowDialog()
            If myFrmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim DtsEliminar As New DataSet
                Dim a As Integer
                a = Linea_8
                detTarjetas.Rows(a - 1).Delete()
                EstadoDetalle8 = 0
                Linea_8 = 0
                'actualizo la Identidad del Detalle 1
                For g = 0 To detTarjetas.Rows.Count - 1
                    detTarjetas.Rows(g)("Lin") = g + 1
                Next
                If detTarjetas.Rows.Count = 0 Then
                    dgTarjeta.TableStyles.Clear()
                    dgTarjeta.DataSource = Nothing
                End If
                MakeStyleTarjetas()
                TextBox5.Text = ""
                TextBox5.Focus()
            Else
                EstadoDetalle8 = 2
            End If
            myFrmMensaje.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Unlike F2, this disables TextBox5 when opening the Tpy panel.
    ''' </summary>
    Private Sub cmdMostrarTPY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click
        DeshabilitarPaneles()
        Panel1.Visible = True
        Panel1.BringToFront()
        TextBox5.Enabled = False
        cmdAceptarTpy.Focus()
    End Sub

    Private Sub cmdMostrarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click
        DeshabilitarPaneles()
        Panel9.Visible = True
        Panel9.BringToFront()
        TextBox19.Enabled = False
        Button6.Focus()
    End Sub
    Private Sub CmdMostrarESN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click
        DeshabilitarPaneles()
        Panel8.Visible = True
        Panel8.BringToFront()
        TextBox21.Enabled = False
        Button4.Focus()
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' Arrow navigation chain: TextBox9 above, TextBox45 below.
    ''' </summary>
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox45.Focus()
        End Select
    End Sub

    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox45.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged

    End Sub

    ''' <summary>
    ''' When manejavenc = 1 the expiry date is required, Fecha1 must hold a valid date, and Fecha3
    ''' must fall strictly after Fecha1. Each failure sends focus back to TextBox9. For any other
    ''' manejavenc value the field is cleared.
    ''' </summary>
    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Principal.Mensaje((Fecha3.Mensaje))
        If manejavenc = 1 Then
            ' This literal is the masked text with only separators, meaning no date was typed.
            If Fecha3.Text = "  /  /    " Then
                Principal.Mensaje(("Debe ingresar fecha de vencimiento"))
                TextBox9.Focus()
                Exit Sub
            End If
            If Not IsDate(Fecha1.FechaCadena) Then
                TextBox9.Focus()
                Exit Sub
            End If
            ' An expiry on the same day as the movement is refused just like an earlier one; only
            ' a later date passes without a message.
            If Fecha3.FechaDate < Fecha1.FechaDate Then
                Principal.Mensaje((("La Fecha de Vencimiento es menor a la Fecha del movimiento")))
                TextBox9.Focus()
            ElseIf Fecha3.FechaDate = Fecha1.FechaDate Then
                Principal.Mensaje((("La Fecha de Vencimiento es igual a la Fecha del movimiento")))
                TextBox9.Focus()
            Else
            End If
        Else
            Fecha3.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Continues the chain: Fecha3 above, TxtMoneda3 below.
    ''' </summary>
    Private Sub TextBox45_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox45.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves on to TxtMoneda3; a null character is swallowed.
    ''' </summary>
    Private Sub TextBox45_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox45.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox45_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox45.Validated

    End Sub
    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub
#End Region

End Class
