' Handles the serial-number side of the "Devoluciones a Proveedores" form: ESN entry and its grid,
' SIM card line selection, the range panels, and the keyboard shortcuts that open and close these
' overlay panels. ESNs flow from TextBox21 (typed, or picked with the asterisk search) through
' TextBox21_Validated, which resolves the code, then CargarDsn, which checks it, then
' MakeDataseDsn, which writes the row into detDsn, which is shown in dgDsn. Clicking a grid row
' stores its Lin value in Linea_6 or Linea_7 and sets EstadoDetalle6 or EstadoDetalle7 to 2, so
' the next save overwrites that row instead of adding one. Rows are tied to the current product
' through TextBox9.Tag, and Lin is kept as a 1-based position so that Lin - 1 indexes Rows.
Imports Funcion
Imports BD
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Stock.Principal
Imports vb = Microsoft.VisualBasic

Partial Public Class DevolucionCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column 0 holds Lin, the 1-based line number that CargarLineaSIMCARD uses as Linea_7 - 1. A
    ''' click outside the data rows gives a negative hit row; the exception this throws is swallowed
    ''' on purpose.
    ''' </summary>
    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea_7 = dgSimcard.Item(hti.Row, 0)
            dgSimcard.Select(hti.Row)
            CargarLineaSIMCARD()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shortcuts: F2 opens the ranges panel, F3 the ESN panel, F4 the SIM card panel, F9 resets the
    ''' whole document, and Ctrl+N starts a new one only while cmdGrabar is disabled, meaning no
    ''' edit is in progress.
    ''' </summary>
    Private Sub DevolucionCompra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Then
            If e.KeyCode = Keys.F2 Then
                DeshabilitarPaneles()
                Panel6.Visible = True
                Panel6.BringToFront()
                Me.cmdSalirRango.Focus()
            End If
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
        If e.KeyCode = Keys.F9 Then
            detDevolucion.Clear()
            Limpiar()
            LimpiarDetalle()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        ElseIf e.Control And e.KeyCode = Keys.N Then
            If Not cmdGrabar.Enabled Then
                Nuevo()
            End If
        End If
        ' Escape closes only the first visible overlay, checked from Panel4 to Panel9, and closes
        ' the form only when none is visible. While cmdGrabar is enabled (an edit is open), all
        ' panels are re-enabled. Otherwise only Panel2 is re-enabled and focus returns to
        ' cmdNuevo.
        If e.KeyCode = Keys.Escape Then
            If Panel4.Visible Then
                Panel4.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdNuevo.Focus()
                End If
                ' Closing Panel4 also collects the ranges entered in it before leaving.
                CapturarRangos()
                Exit Sub
            End If
            If Panel5.Visible Then
                Panel5.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdNuevo.Focus()
                End If
                Exit Sub
            End If
            If Panel6.Visible Then
                Panel6.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdNuevo.Focus()
                End If
                Exit Sub
            End If
            If Panel7.Visible Then
                Panel7.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdNuevo.Focus()
                End If
                Exit Sub
            End If
            If Panel8.Visible Then
                Panel8.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdNuevo.Focus()
                End If
                Exit Sub
            End If
            If Panel9.Visible Then
                Panel9.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdNuevo.Focus()
                End If
                Exit Sub
            End If
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Loads the row picked in dgSimcard into the SIM card panel. The product code goes into
    ''' Panel9.Tag and the SIM code into TextBox19.Tag. EstadoDetalle7 = 2 marks the panel as
    ''' editing an existing line.
    ''' </summary>
    Private Sub CargarLineaSIMCARD()
        Panel9.Tag = detSimcard.Rows(Linea_7 - 1).Item("CODPRODUCTO")
        TextBox19.Tag = detSimcard.Rows(Linea_7 - 1).Item("CODSIMCARD")
        TextBox19.Text = detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD")
        TextBox19.Focus()
        EstadoDetalle7 = 2
    End Sub

    ''' <summary>
    ''' Removes the selected detail line together with every card range, SIM card and ESN row of the
    ''' same product (TextBox9.Tag). Each table is then renumbered so Lin stays equal to position +
    ''' 1.
    ''' </summary>
    Private Sub EliminarSeries()
        ' Style 36 is Yes/No plus the question icon, and a return of 6 means Yes.
        If MsgBox("Si elimina el detalle se eliminarán tambien las series, Desea continuar?", 36, "Devoluciones a Proveedores") = 6 Then
            Dim t As New DataSet()
            ' Reads the 1-based selected line before linea is reset to 0.
            Dim Index As Integer = linea - 1
            linea = 0
            Try
                detDevolucion.Rows(Index).Delete()
                ' The filter embeds the product code unquoted, so it is matched as a number.
                detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                ' The For bound is evaluated once, so the loop is driven by CantIter instead. Each
                ' pass deletes view row 0, because X is stepped back to -1 and Next brings it back
                ' to 0. CantIter shrinks until X exceeds it. Example: 3 matching rows give
                ' CantIter 2, then 1, then 0, then -1, so all three rows are deleted before Exit
                ' For.
                Dim CantIter As Long = detTarjeta.DefaultView.Count - 1
                For X As Long = 0 To CantIter
                    If X <= CantIter Then
                        detTarjeta.DefaultView.Delete(X)
                        CantIter -= 1
                        X -= 1
                    Else
                        Exit For
                    End If
                Next
                ' The filter must be cleared before renumbering, or Rows indexes and the view
                ' would disagree.
                detTarjeta.DefaultView.RowFilter = ""
                If detTarjeta.Rows.Count = 0 Then
                    dgtarjetas.DataSource = Nothing
                    detTarjeta.Rows.Clear()
                Else
                    ' Every remaining range is renumbered and passed again to CargarTarjetas for
                    ' the branch in TextBox11.Tag.
                    For Index = 0 To detTarjeta.Rows.Count - 1
                        detTarjeta.Rows(Index).Item("Lin") = Index + 1
                        CargarTarjetas(detTarjeta.Rows(Index).Item("CodProducto"), detTarjeta.Rows(Index).Item("DesdeCodigo"), detTarjeta.Rows(Index).Item("HastaCodigo"), detTarjeta.Rows(Index).Item("Cantidad"), TextBox11.Tag)
                    Next
                End If
                ' Same delete-from-the-front loop as above, here for the SIM cards of the removed
                ' product.
                detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                CantIter = detSimcard.DefaultView.Count - 1
                For X As Long = 0 To CantIter
                    If X <= CantIter Then
                        detSimcard.DefaultView.Delete(X)
                        CantIter -= 1
                        X -= 1
                    Else
                        Exit For
                    End If
                Next
                detSimcard.DefaultView.RowFilter = ""
                If detSimcard.Rows.Count = 0 Then
                    dgSimcard.DataSource = Nothing
                Else
                    For Index = 0 To detSimcard.Rows.Count - 1
                        detSimcard.Rows(Index).Item("Lin") = Index + 1
                    Next
                End If
                ' Same loop again, here for the ESNs of the removed product.
                detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                CantIter = detDsn.DefaultView.Count - 1
                For X As Long = 0 To CantIter
                    If X <= CantIter Then
                        detDsn.DefaultView.Delete(X)
                        CantIter -= 1
                        X -= 1
                    Else
                        Exit For
                    End If
                Next
                detDsn.DefaultView.RowFilter = ""
                If detDsn.Rows.Count = 0 Then
                    dgDsn.DataSource = Nothing
                Else
                    For Index = 0 To detDsn.Rows.Count - 1
                        detDsn.Rows(Index).Item("Lin") = Index + 1
                    Next
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            ' Renumbers the return lines so Lin - 1 matches the row index again, then recalculates
            ' totals.
            For Index = 0 To detDevolucion.Rows.Count - 1
                detDevolucion.Rows(Index).Item("Lin") = Index + 1
            Next
            estadoDetalle = 0
            MakeTotales()
        Else
            ' On "No", only the grid selection is dropped. Both branches still clear the detail
            ' inputs below.
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            TextBox9.Focus()
        End If
        LimpiarDetalle()
        ' Re-binds the grid and puts the cursor on the last line. With no lines left, the table
        ' styles are cleared as well as the data source.
        If detDevolucion.Rows.Count <> 0 Then
            dgDetalle.DataSource = detDevolucion
            Dim Actual As New DataGridCell(detDevolucion.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = Actual
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
    End Sub

    Private Sub CmdMostrarESN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click
        DeshabilitarPaneles()
        Panel8.Visible = True
        Panel8.BringToFront()
        TextBox21.Enabled = False
        Button4.Focus()
    End Sub

    Private Sub pbAgregarDsn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click
        CargarDsn()
    End Sub

    ''' <summary>
    ''' Checks and stores the ESN in TextBox21, whose Tag must already hold the code resolved by
    ''' TextBox21_Validated or the search. Empty input only refocuses. Input shorter than 10
    ''' characters after trimming is rejected.
    ''' </summary>
    Private Sub CargarDsn()
        If TextBox21.Text.Trim.Length = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If
        If TextBox21.Text.Trim.Length < 10 Then
            Mensaje("El ESN debe tener al menos 10 digitos...")
            TextBox21.Focus()
            Exit Sub
        End If

        ' Counts only this product's ESNs against CantidadAux, and only when adding a line
        ' (EstadoDetalle6 = 0). Example: with CantidadAux 3 and three ESNs loaded, a fourth is
        ' refused, while editing one of those three is still allowed.
        detDsn.DefaultView.RowFilter = " CodProducto = " & TextBox9.Tag & ""
        If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 0 Then
            Mensaje("La cantidad de ESN cargada no puede superar a la Cantidad de la Venta...")
            detDsn.DefaultView.RowFilter = ""
            TextBox21.Text = ""
            TextBox21.Focus()
            Exit Sub
        End If
        detDsn.DefaultView.RowFilter = ""

        ' Duplicates are found by the resolved equipment code (CodDsn) across all products, not by
        ' the typed text.
        For I As Integer = 0 To detDsn.Rows.Count - 1
            If TextBox21.Tag = detDsn.Rows(I).Item("CodDsn") Then
                Mensaje("ESN ya fue cargado en el detalle...")
                TextBox21.Focus()
                Exit Sub
            End If
        Next
        ' The table style is rebuilt before binding so that the hidden columns stay hidden and the
        ' grid keeps the custom layout.
        MakeDataseDsn()
        MakeStyleDSN()
        dgDsn.DataSource = detDsn
        Dim d As New DataGridCell(detDsn.Rows.Count - 1, 0)
        dgDsn.CurrentCell = d
        TextBox21.Text = ""
        TextBox21.Focus()
    End Sub

    ''' <summary>
    ''' Writes the current ESN into detDsn, creating the table on first use. With EstadoDetalle6 =
    ''' 2, it overwrites line Linea_6 using the product from Panel8.Tag, then resets both edit
    ''' markers to 0. Otherwise it appends a row with Lin = count + 1 and takes the product from
    ''' TextBox9.Tag.
    ''' </summary>
    Private Sub MakeDataseDsn()
        Dim r As DataRow
        Dim Index As Integer
        If detDsn.Rows.Count = 0 Then
            MakeTableDsn()
        End If
        If EstadoDetalle6 = 2 Then
            detDsn.Rows(Linea_6 - 1).Item("CodProducto") = Panel8.Tag
            detDsn.Rows(Linea_6 - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(Linea_6 - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(Linea_6 - 1).Item("ESN") = TextBox21.Text
            detDsn.Rows(Linea_6 - 1).Item("Cantidad") = 1
            detDsn.Rows(Linea_6 - 1).Item("CodSucursal") = TextBox11.Tag
            Linea_6 = 0
            EstadoDetalle6 = 0
        Else
            ' Example: with 2 rows, Index is 3, the new row lands at Rows(2) and shows Lin 3.
            Index = detDsn.Rows.Count + 1
            r = detDsn.NewRow
            r.Item("Lin") = Index
            detDsn.Rows.Add(r)
            detDsn.Rows(Index - 1).Item("CodProducto") = TextBox9.Tag
            detDsn.Rows(Index - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(Index - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(Index - 1).Item("ESN") = TextBox21.Text
            detDsn.Rows(Index - 1).Item("Cantidad") = 1
            detDsn.Rows(Index - 1).Item("CodSucursal") = TextBox11.Tag
        End If
    End Sub

    ''' <summary>
    ''' Builds the empty in-memory ESN table. Its name "detEsn" is the MappingName MakeStyleDSN
    ''' relies on. Cantidad is a string column even though it is always set to 1.
    ''' </summary>
    Private Function MakeTableDsn()
        Dim dcCantidad As DataColumn
        Dim dcLin As DataColumn
        Dim dcCodProducto As DataColumn
        Dim dcDescripcion As DataColumn
        Dim dcCodDsn As DataColumn
        Dim dcCodSucursal As DataColumn
        Dim dcEsn As DataColumn
        detDsn = New DataTable("detEsn")
        dcLin = New DataColumn("Lin", GetType(Long))
        dcCodDsn = New DataColumn("CodDsn", GetType(String))
        dcCodProducto = New DataColumn("CodProducto", GetType(String))
        dcDescripcion = New DataColumn("Descripcion", GetType(String))
        dcEsn = New DataColumn("ESN", GetType(String))
        dcCantidad = New DataColumn("Cantidad", GetType(String))
        dcCodSucursal = New DataColumn("CodSucursal", GetType(String))
        detDsn.Columns.Add(dcLin)
        detDsn.Columns.Add(dcCodProducto)
        detDsn.Columns.Add(dcCodDsn)
        detDsn.Columns.Add(dcDescripcion)
        detDsn.Columns.Add(dcEsn)
        detDsn.Columns.Add(dcCantidad)
        detDsn.Columns.Add(dcCodSucursal)
    End Function

    Private Sub dgDsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' Stores the clicked line's Lin as Linea_6. Clicks off the rows throw and are ignored.
            Linea_6 = dgDsn.Item(hti.Row, 0)
            dgDsn.Select(hti.Row)
            CargarLineaDsn()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Loads the clicked ESN into the editor and switches to edit mode (EstadoDetalle6 = 2), so
    ''' CargarDsn skips the quantity limit and MakeDataseDsn overwrites this line.
    ''' </summary>
    Private Sub CargarLineaDsn()
        Panel8.Tag = detDsn.Rows(Linea_6 - 1).Item("CodProducto")
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1).Item("CodDsn")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1).Item("ESN")
        TextBox21.Focus()
        EstadoDetalle6 = 2
    End Sub

    ''' <summary>
    ''' Only Lin, ESN and Cantidad are visible. CodProducto and Descripcion get width 0, and CodDsn
    ''' and CodSucursal have no column style, so the grid does not show them.
    ''' </summary>
    Private Function MakeStyleDSN()
        Dim cts As New DataGridTableStyle
        Dim nColum As DataGridTextBoxColumn
        cts.MappingName = "detEsn"
        cts.AlternatingBackColor = Color.LightGray
        cts.AllowSorting = False
        nColum = New DataGridTextBoxColumn
        nColum.MappingName = "Lin"
        nColum.HeaderText = "Línea"
        nColum.Width = 58
        cts.GridColumnStyles.Add(nColum)
        nColum = New DataGridTextBoxColumn
        nColum.MappingName = "CodProducto"
        nColum.HeaderText = "CodProducto"
        nColum.Width = 0
        cts.GridColumnStyles.Add(nColum)
        nColum = New DataGridTextBoxColumn
        nColum.MappingName = "Descripcion"
        nColum.HeaderText = "Descripcion"
        nColum.Width = 0
        cts.GridColumnStyles.Add(nColum)
        nColum = New DataGridTextBoxColumn
        nColum.MappingName = "ESN"
        nColum.HeaderText = "ESN"
        nColum.Width = 330
        cts.GridColumnStyles.Add(nColum)
        nColum = New DataGridTextBoxColumn
        nColum.MappingName = "Cantidad"
        nColum.HeaderText = "Cantidad"
        nColum.Width = 63
        cts.GridColumnStyles.Add(nColum)

        cts.SelectionBackColor = Color.PaleGreen
        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(cts)
    End Function

    ''' <summary>
    ''' After input leaves TextBox21, resolves the typed ESN to an equipment code. The search is
    ''' limited to the branch in TextBox11.Tag, ESTADO = 0 and the current product. Single quotes
    ''' are doubled before the text is embedded in the filter.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If TextBox21.Text.Trim.Length > 0 Then
            TextBox21.Tag = Principal.funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & TextBox11.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", Principal.EmpCodigo)
            ' A result of 0 means no matching stock item was found. Focus stays in the box and
            ' nothing is added.
            If TextBox21.Tag = 0 Then
                Mensaje("El ESN " & TextBox21.Text.Trim & " no existe...")
                TextBox21.Focus()
                Exit Sub
            End If

            Dim cod As Long = TextBox9.Tag
            CargarDsn()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus instead of inserting a line: to Button4 when the box is empty, otherwise
    ''' to pbAgregarDsn. Leaving the box fires Validated, which adds the ESN.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)

        If nKeyAscii = 13 Then
            If TextBox21.Text.Trim.Length = 0 Then
                Button4.Focus()
            Else
                pbAgregarDsn.Focus()
            End If
        End If

        ' An asterisk (code 42) opens the search over stock items of this branch and product in
        ' state 0. It also joins product names and purchases. The key is swallowed so no "*"
        ' reaches the text.
        If nKeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("EQUIPOSSTOCK E INNER JOIN PRODUCTOS P ON E.CODPRODUCTO = P.CODPRODUCTO " & _
                    " LEFT OUTER JOIN COMPRAS C ON E.CODCOMPRA = C.CODCOMPRA ", "P.DESPRODUCTO", "E.CODEQUIPO", _
                      "ESN", "Buscar ESN", "E.CODSUCURSAL = " & TextBox11.Tag & " AND E.ESTADO = 0 AND E.CODPRODUCTO  = " & TextBox9.Tag & " ---- ", _
                      "", "", "", "", "", "", "", "", "", "", "")
            ' A returned key of "0" leaves the box unchanged. Otherwise the code goes to Tag and
            ' the ESN number to Text.
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox21.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox21.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub pbEliminarDsn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        EliminarESN()
    End Sub

    ''' <summary>
    ''' Needs a line picked with the mouse first: Linea_6 is an Integer, so comparing it with
    ''' Nothing tests against 0. With Linea_6 = 0, the click does nothing.
    ''' </summary>
    Private Sub EliminarESN()
        If detDsn.Rows.Count = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If

        If Linea_6 <> Nothing Then
            Dim men As New frmMensaje
            men.lblMensaje.Text = "Desea eliminar el Detalle " & detDsn.Rows(Linea_6 - 1).Item("ESN") & " "
            men.ShowDialog()
            ' On Yes, the row is removed, the edit markers are reset, and the remaining rows are
            ' renumbered. On No, EstadoDetalle6 goes back to 2, so the loaded line stays in edit
            ' mode.
            If men.DialogResult = DialogResult.Yes Then
                Dim t As New DataSet()
                Dim Index As Integer = Linea_6 - 1
                detDsn.Rows(Index).Delete()
                EstadoDetalle6 = Nothing
                Linea_6 = Nothing
                For Index = 0 To detDsn.Rows.Count - 1
                    detDsn.Rows(Index).Item("Lin") = Index + 1
                Next
                ' With the last ESN gone, the grid is unbound. The style is still reapplied right
                ' after.
                If detDsn.Rows.Count = 0 Then
                    dgDsn.TableStyles.Clear()
                    dgDsn.DataSource = Nothing
                End If
                MakeStyleDSN()
                TextBox21.Text = ""
                TextBox21.Focus()
            Else
                EstadoDetalle6 = 2
            End If
            men.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Accept refuses to close the panel while detDsn has no rows at all. The check covers every
    ''' product, not just the current one.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If detDsn.Rows.Count = 0 Then
            Mensaje("El EQUIPO no tiene número de serie, ingrese el ESN")
            TextBox21.Focus()
            Exit Sub
        End If

        Panel8.Visible = False
        MostrarPanel = False
        If cmdGrabar.Enabled Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Cancel closes the ESN panel without any check and restores the same panel state as Accept.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Panel8.Visible = False
        MostrarPanel = False
        If cmdGrabar.Enabled Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the ESNs of the saved document numbered in TextBox1 from the database, replacing
    ''' detDsn. LIN is rewritten as position + 1 so that row selection keeps working.
    ''' </summary>
    Private Sub CargarDSNBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detDsn = sentDevolucion.CargarEsn(CLng(TextBox1.Text))
            If detDsn.Rows.Count > 0 Then
                For I As Integer = 0 To detDsn.Rows.Count - 1
                    detDsn.Rows(I).Item("LIN") = I + 1
                Next
                dgDsn.DataSource = detDsn
                MakeStyleDSN()
            Else
                dgDsn.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' The style is reapplied whenever Panel8 is shown or hidden, so the grid keeps its layout
    ''' after the data source changes.
    ''' </summary>
    Private Sub Panel8_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel8.VisibleChanged
        MakeStyleDSN()
        Refresh()
    End Sub

    Private Sub dgRangosGenerados_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgRangosGenerados.Navigate
        HabilitarPaneles()
        Panel6.Visible = False
        Panel7.Visible = False
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Records the clicked range line in Linea_3, then reloads every generated range of the saved
    ''' document into dgTpy. Errors from clicks outside the rows are ignored.
    ''' </summary>
    Private Sub dgRangosGenerados_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgRangosGenerados.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea_3 = dgRangosGenerados.Item(hti.Row, 0)
            dgRangosGenerados.Select(hti.Row)
            CargarTarjetasBinds()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when TextBox1 holds a document number. An empty result unbinds dgTpy.
    ''' </summary>
    Private Sub CargarTarjetasBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detTpy = sentDevolucion.CargarRangosGenerados(CLng(TextBox1.Text))
            If detTpy.Rows.Count > 0 Then
                For I As Integer = 0 To detTpy.Rows.Count - 1
                    detTpy.Rows(I).Item("LIN") = I + 1
                Next
                dgTpy.DataSource = detTpy
                MakeStyleTpy()
            Else
                dgTpy.DataSource = Nothing
            End If
        End If
    End Sub

    Private Sub cmdSalirRango_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalirRango.Click
        Panel6.Visible = False
        Panel7.Visible = False
        If cmdGrabar.Enabled Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The single visible column's width follows the form's width, so the grid widens with the
    ''' form.
    ''' </summary>
    Private Function MakeStyleRangos()
        Dim cts As New DataGridTableStyle
        Dim nColum As DataGridTextBoxColumn

        cts.MappingName = "RangosTpy"
        cts.AlternatingBackColor = Color.LightGray
        cts.AllowSorting = False

        nColum = New DataGridTextBoxColumn
        nColum = New DataGridTextBoxColumn
        nColum.MappingName = "NumTpy"
        nColum.HeaderText = "Número Tpy"
        nColum.Width = Me.Width - 625
        cts.GridColumnStyles.Add(nColum)

        cts.SelectionBackColor = Color.PaleGreen
        dgRangoTpy.ReadOnly = True
        dgRangoTpy.TableStyles.Clear()
        dgRangoTpy.TableStyles.Add(cts)
    End Function

    ''' <summary>
    ''' Hides the number list panel (Panel7) and keeps cmdMostrarDetalles disabled until something
    ''' re-enables it.
    ''' </summary>
    Private Sub cmdAceptarTpy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptarTpy.Click
        Panel7.Visible = False
        cmdMostrarDetalles.Enabled = False
        cmdSalirRango.Focus()
    End Sub

    ''' <summary>
    ''' Same as F2: locks the other panels and shows the ranges panel, with focus on its exit
    ''' button.
    ''' </summary>
    Private Sub cmdMostrarTPY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click
        DeshabilitarPaneles()
        Panel6.Visible = True
        Panel6.BringToFront()
        cmdSalirRango.Focus()
        cmdMostrarDetalles.Enabled = False
    End Sub
End Class
