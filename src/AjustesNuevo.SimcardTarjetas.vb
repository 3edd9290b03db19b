Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form


#Region " TABLA TARJETA "
    Private Function MakeTableTarjeta()

        ' The table name "Tarjetas" must match the MappingName of the style built in
        ' MakeStyleTarjeta, or the grid ignores that style. This call also replaces any earlier
        ' detTarjetas instance, so any grid bound to the old table must be rebound afterwards.
        detTarjetas = New DataTable("Tarjetas")
        'Definiendo las columnas del detalle
        Dim col1 As New DataColumn("Lin", GetType(Long))
        Dim col2 As New DataColumn("CodProducto", GetType(String))
        Dim col3 As New DataColumn("CodTpy", GetType(String))
        Dim col4 As New DataColumn("Descripcion", GetType(String))
        Dim col6 As New DataColumn("NumTpy", GetType(String))
        Dim col7 As New DataColumn("Cantidad", GetType(String))
        ' Cantidad and CantidadTotal are string columns. The numeric 1 written by
        ' MakeDataseTarjetas is stored as the text "1".
        Dim col8 As New DataColumn("CantidadTotal", GetType(String))
        Dim col9 As New DataColumn("DesdeCodigo", GetType(String))
        Dim col10 As New DataColumn("HastaCodigo", GetType(String))
        Dim col11 As New DataColumn("CuatroPrimero", GetType(String))
        Dim col12 As New DataColumn("CuatroUltimo", GetType(String))
        Dim col13 As New DataColumn("Anteriores", GetType(String))
        Dim col14 As New DataColumn("Despues", GetType(String))


        'Agregando Columnas a las Clases
        detTarjetas.Columns.Add(col1)
        detTarjetas.Columns.Add(col2)
        detTarjetas.Columns.Add(col3)
        detTarjetas.Columns.Add(col4)
        detTarjetas.Columns.Add(col6)
        detTarjetas.Columns.Add(col7)
        detTarjetas.Columns.Add(col8)
        detTarjetas.Columns.Add(col9)
        detTarjetas.Columns.Add(col10)
        detTarjetas.Columns.Add(col11)
        detTarjetas.Columns.Add(col12)
        detTarjetas.Columns.Add(col13)
        detTarjetas.Columns.Add(col14)

    End Function
#End Region

#Region " INICIALIZACION DE GRILLA SIMCARD "
    ''' <summary>
    ''' Builds the single table style for dgSimcard. It runs again on every CargarSimCard call, so
    ''' the column widths are recomputed each time a line is loaded.
    ''' </summary>
    Private Function MakeStyleSimcard()
        'Style para el Datagrid
        Dim ts As New DataGridTableStyle

        'Configurar las propiedades del Style 
        ts.MappingName = "SimCard"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False

        'Configurar las propiedades de cada columna
        Dim tc As DataGridTextBoxColumn

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Lin"
        tc.HeaderText = "Línea"
        tc.Width = 50
        ts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "CodProducto"
        tc.HeaderText = "CodProducto"
        ' A width of 0 hides the column while keeping it in the style, so the value stays bound
        ' and readable by index.
        tc.Width = 0
        ts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Descripcion"
        tc.HeaderText = "Descripcion"
        tc.Width = 0
        ts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "NUMSIMCARD"
        tc.HeaderText = "Número"
        ' The number column takes up the form width left over from the fixed columns. For example,
        ' a form 900 wide gives 900 - 520 = 380. Because it is read when the style is built,
        ' resizing only takes effect on the next load.
        tc.Width = Me.Width - 520
        ts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Cantidad"
        tc.HeaderText = "Cantidad"
        tc.Width = 55
        ts.GridColumnStyles.Add(tc)

        ts.SelectionBackColor = Color.PaleGreen

        ' The grid is display-only. Every change goes through TextBox19 and MakeDataseSimCard.
        dgSimcard.ReadOnly = True

        ' Clearing first keeps exactly one style per grid, since this method runs on every load
        ' and would otherwise keep adding styles.
        dgSimcard.TableStyles.Clear()
        dgSimcard.TableStyles.Add(ts)
    End Function
#End Region

#Region " INICIALIZACION DE GRILLA TARJETA "
    ''' <summary>
    ''' Same layout approach as MakeStyleSimcard, but for the range columns Desde/Hasta and the
    ''' quantities of dgTarjeta.
    ''' </summary>
    Private Function MakeStyleTarjeta()
        'Style para el Datagrid
        Dim ts As New DataGridTableStyle

        'Configurar las propiedades del Style 
        ts.MappingName = "Tarjetas"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False

        'Configurar las propiedades de cada columna
        Dim tc As DataGridTextBoxColumn

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Lin"
        tc.HeaderText = "Línea"
        tc.Width = 50
        ts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "CodProducto"
        tc.HeaderText = "CodProducto"
        ' Hidden column kept in the style so CodProducto stays bound without being shown.
        tc.Width = 0
        ts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Descripcion"
        tc.HeaderText = "Descripcion"
        tc.Width = 0
        ts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "DesdeCodigo"
        tc.HeaderText = "Desde"
        tc.Width = 85
        ts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "HastaCodigo"
        tc.HeaderText = "Hasta"
        tc.Width = 85
        ts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Cantidad"
        tc.HeaderText = "Cantidad"
        tc.Width = 62
        ts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "CantidadTotal"
        tc.HeaderText = "Cantidad Total"
        tc.Width = 80
        ts.GridColumnStyles.Add(tc)

        ts.SelectionBackColor = Color.PaleGreen

        dgTarjeta.ReadOnly = True

        ' Cleared before adding because CargarTpy rebuilds the style on every load.
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(ts)
    End Function
#End Region

#Region " LINEA DOBLE CLICK SIMCARD "
    ''' <summary>
    ''' A mouse-up on a row selects it and puts its values into the edit controls. Clicks outside
    ''' any row give hti.Row = -1, and Item then throws. The empty Catch swallows this, so nothing
    ''' is loaded and the edit state is left unchanged.
    ''' </summary>
    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp
        Try
            Dim grilla As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo

            'TOMAR LINEA

            hti = grilla.HitTest(e.X, e.Y)
            ' Column 0 is Lin, so Linea_7 receives the 1-based line number, not the grid row
            ' index.
            Linea_7 = dgSimcard.Item(hti.Row, 0)
            dgSimcard.Select(hti.Row)
            ' Switches the SimCard detail into edit mode for that line.
            CargarLineaSimcard()
        Catch ex As Exception

        Finally

        End Try
    End Sub
#End Region

#Region " LINEA DOBLE CLICK TARJETA "
    Private Sub dgTarjeta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        Try
            Dim grilla As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo

            'TOMAR LINEA

            hti = grilla.HitTest(e.X, e.Y)
            ' Linea_8 gets the Lin value of the clicked row, which CargarLineaTarjetas turns into
            ' index Linea_8 - 1.
            Linea_8 = dgTarjeta.Item(hti.Row, 0)
            dgTarjeta.Select(hti.Row)
            CargarLineaTarjetas()
        Catch ex As Exception

        Finally

        End Try
    End Sub
#End Region

#Region " CARGAR LINEA SIMCARD "
    ''' <summary>
    ''' Copies the chosen detail row back into the entry controls. Panel9.Tag keeps that row's
    ''' product code, so an edit does not move the line to the product currently selected in
    ''' TextBox9.
    ''' </summary>
    Private Sub CargarLineaSimcard()
        Panel9.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodProducto")
        TextBox19.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodSimcard")
        TextBox19.Text = detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD")
        TextBox19.Focus()
        ' EstadoDetalle7 = 2 means "editing line Linea_7". It makes MakeDataseSimCard overwrite
        ' that row instead of appending, and makes CargarSimCard skip that row in its duplicate
        ' check and skip the quota check.
        EstadoDetalle7 = 2
    End Sub
#End Region

#Region " CARGAR LINEA TPY "
    Private Sub CargarLineaTarjetas()

        Panel1.Tag = detTarjetas.Rows(Linea_8 - 1).Item("CodProducto")
        TextBox5.Tag = detTarjetas.Rows(Linea_8 - 1).Item("CodTpy")
        ' ToString turns DBNull into an empty string, so rows without a range still load.
        TextBox5.Text = detTarjetas.Rows(Linea_8 - 1).Item("DesdeCodigo").ToString()
        TextBox20.Text = detTarjetas.Rows(Linea_8 - 1).Item("HastaCodigo").ToString()
        TextBox5.Focus()
        EstadoDetalle8 = 2
    End Sub
#End Region

#Region " AGREGAR SIMCARD "
    Private Sub pbAgregarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
        ' With RadioButton2 checked, a number is accepted only after a stock code has been
        ' resolved into the Tag by the search or by validation. For example, typed text with an
        ' empty Tag gives Val("") = 0, so focus returns to the box instead of loading. Appending
        ' "" turns a Nothing Tag into an empty string for Val.
        If RadioButton2.Checked AndAlso TextBox19.Text.Trim.Length > 0 AndAlso Val(TextBox19.Tag & "") = 0 Then TextBox19.Focus() : Exit Sub
        CargarSimCard()
    End Sub
#End Region

#Region " CARGAR SIMCARD "
    Private Sub CargarSimCard()
        ' Empty input is ignored and focus stays in the box.
        If TextBox19.Text.Trim.Length = 0 Then TextBox19.Focus() : Exit Sub

        ' Filters the view to the current product so its line count can be compared with the
        ' adjustment quantity CantidadAux. For example, with CantidadAux = 5 and five lines
        ' already loaded for that product, a new entry is rejected. The check applies only when
        ' adding (EstadoDetalle7 = 0), because an edit does not add a line.
        detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        If detSimcard.DefaultView.Count = CantidadAux And EstadoDetalle7 = 0 Then
            Principal.Mensaje("La cantidad de SimCard cargada no puede superar a la Cantidad de Ajuste...", WinPopup1)
            TextBox19.Text = ""
            TextBox19.Focus()
            ' The filter is cleared on every exit path because the grid shows DefaultView. A
            ' filter left in place would hide the lines of other products.
            detSimcard.DefaultView.RowFilter = ""
            dgSimcard.DataSource = detSimcard
            Exit Sub
        End If
        ' The duplicate rule depends on the mode. With RadioButton2 checked, lines are compared by
        ' stock code (Tag); otherwise they are compared by the typed number. The loop runs over
        ' the whole table, not the filtered view, so repeats across products are caught as well.
        ' The line being edited is skipped so it can be saved unchanged.
        If RadioButton2.Checked = True Then
            For i As Integer = 0 To detSimcard.Rows.Count - 1 Step 1
                If TextBox19.Tag = detSimcard.Rows(i).Item("CodSimcard") And Not (EstadoDetalle7 = 2 And i = Linea_7 - 1) Then
                    Principal.Mensaje("SIMCARD ya fue cargado en el detalle...", WinPopup1)
                    TextBox19.Focus()
                    detSimcard.DefaultView.RowFilter = ""
                    Exit Sub
                End If
            Next
        Else
            For i As Integer = 0 To detSimcard.Rows.Count - 1 Step 1
                If TextBox19.Text = detSimcard.Rows(i).Item("NUMSIMCARD") And Not (EstadoDetalle7 = 2 And i = Linea_7 - 1) Then
                    Principal.Mensaje("SIMCARD ya fue cargado en el detalle...", WinPopup1)
                    TextBox19.Focus()
                    detSimcard.DefaultView.RowFilter = ""
                    Exit Sub
                End If
            Next
        End If

        ' Lengths from 1 to 9 are rejected; 10 characters or more pass. For example, "12345" shows
        ' the message and nothing is written.
        If TextBox19.Text.Trim.Length > 0 And TextBox19.Text.Trim.Length < 10 Then
            Principal.Mensaje("El número de serie debe tener 10 digitos...", WinPopup1)
            TextBox19.Focus()
            detSimcard.DefaultView.RowFilter = ""
            Exit Sub
        End If

        ' Order matters here. The filter is cleared, the row is written, the style is rebuilt and
        ' the grid is rebound, and only then is the current cell moved to the last row.
        detSimcard.DefaultView.RowFilter = ""
        MakeDataseSimCard()
        MakeStyleSimcard()
        dgSimcard.DataSource = detSimcard
        ' MakeDataseSimCard has just ensured at least one row exists, so aux is never negative
        ' here.
        Dim aux As Integer = detSimcard.Rows.Count - 1
        Dim newCell As New DataGridCell(aux, 0)
        dgSimcard.CurrentCell = newCell
        TextBox19.Text = ""
        TextBox19.Focus()
    End Sub
#End Region

#Region " CARGAR TPY "
    ''' <summary>
    ''' Same flow as CargarSimCard for the card ranges, with the same quota and duplicate rules.
    ''' There is no length check and no current-cell move.
    ''' </summary>
    Private Sub CargarTpy()

        If TextBox5.Text.Trim.Length = 0 Then TextBox5.Focus() : Exit Sub

        detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        If detTarjetas.DefaultView.Count = CantidadAux And EstadoDetalle8 = 0 Then
            Principal.Mensaje("La cantidad de Tpy´s cargada no puede superar a la Cantidad de Ajuste...", WinPopup1)
            TextBox5.Text = ""
            TextBox5.Focus()
            detTarjetas.DefaultView.RowFilter = ""
            dgTarjeta.DataSource = detTarjetas
            Exit Sub
        End If

        ' Duplicate rule as for SimCards: stock code when RadioButton2 is checked, otherwise the
        ' typed number. The line in edit (Linea_8) is skipped.
        If RadioButton2.Checked = True Then
            For i As Integer = 0 To detTarjetas.Rows.Count - 1
                If TextBox5.Tag = detTarjetas.Rows(i).Item("CodTpy") And Not (EstadoDetalle8 = 2 And i = Linea_8 - 1) Then
                    Principal.Mensaje("TPY ya fue cargado en el detalle...", WinPopup1)
                    TextBox5.Focus()
                    detTarjetas.DefaultView.RowFilter = ""
                    Exit Sub
                End If
            Next
        Else
            For i As Integer = 0 To detTarjetas.Rows.Count - 1
                ' "NUMTPY" finds the NumTpy column because DataTable column lookup is
                ' case-insensitive when no other name differs only by case.
                If TextBox5.Text = detTarjetas.Rows(i).Item("NUMTPY") And Not (EstadoDetalle8 = 2 And i = Linea_8 - 1) Then
                    Principal.Mensaje("TPY ya fue cargado en el detalle...", WinPopup1)
                    TextBox5.Focus()
                    detTarjetas.DefaultView.RowFilter = ""
                    Exit Sub
                End If
            Next
        End If

        detTarjetas.DefaultView.RowFilter = ""
        ' MakeDataseTarjetas may replace detTarjetas with a new table, so the grid is rebound
        ' afterwards rather than before.
        MakeDataseTarjetas()
        MakeStyleTarjeta()
        dgTarjeta.DataSource = detTarjetas
        TextBox5.Text = ""
        TextBox5.Focus()
    End Sub
#End Region

#Region " MAKE TABLA "
    ''' <summary>
    ''' Writes the entry controls into detSimcard. In edit mode it overwrites row Linea_7 - 1 and
    ''' then returns to add mode. Otherwise it appends a row numbered Count + 1. For example, with
    ''' three existing rows the new row gets Lin = 4 and is filled at index 3, because Rows.Add
    ''' places it last.
    ''' </summary>
    Private Sub MakeDataseSimCard()
        If detSimcard.Rows.Count = 0 Then MakeTableSimcard()
        'Creando una nueva fila de la tabla
        If EstadoDetalle7 = 2 Then
            ' Panel9.Tag, set when the line was loaded, is used here instead of TextBox9.Tag, so
            ' the edited line keeps its original product.
            detSimcard.Rows(Linea_7 - 1)("CodProducto") = Panel9.Tag
            detSimcard.Rows(Linea_7 - 1)("CodSimcard") = TextBox19.Tag
            detSimcard.Rows(Linea_7 - 1)("Descripcion") = TextBox10.Text
            detSimcard.Rows(Linea_7 - 1)("NUMSIMCARD") = TextBox19.Text
            detSimcard.Rows(Linea_7 - 1)("Cantidad") = 1
            detSimcard.Rows(Linea_7 - 1)("NumTelefono") = ""
            ' Resetting both values makes the next call append again.
            Linea_7 = 0
            EstadoDetalle7 = 0
        Else
            ' Numbering by Count + 1 keeps the Lin - 1 = index rule that the click handlers and
            ' the edit branch rely on.
            Dim CantFilas As Integer = detSimcard.Rows.Count + 1
            Dim nROW As DataRow = detSimcard.NewRow
            nROW("Lin") = CantFilas
            detSimcard.Rows.Add(nROW)
            detSimcard.Rows(CantFilas - 1)("CodProducto") = TextBox9.Tag
            detSimcard.Rows(CantFilas - 1)("CodSimcard") = TextBox19.Tag
            detSimcard.Rows(CantFilas - 1)("Descripcion") = TextBox10.Text
            detSimcard.Rows(CantFilas - 1)("NUMSIMCARD") = TextBox19.Text
            detSimcard.Rows(CantFilas - 1)("Cantidad") = 1
            detSimcard.Rows(CantFilas - 1)("NumTelefono") = ""
        End If

    End Sub
#End Region

#Region " MAKE TABLA "
    ''' <summary>
    ''' Same write logic as MakeDataseSimCard, for detTarjetas, with edit state EstadoDetalle8 /
    ''' Linea_8.
    ''' </summary>
    Private Sub MakeDataseTarjetas()
        If detTarjetas.Rows.Count = 0 Then MakeTableTarjeta()
        'Creando una nueva fila de la tabla
        If EstadoDetalle8 = 2 Then
            ' Panel1.Tag holds the product of the line loaded by CargarLineaTarjetas, so an edit
            ' keeps that product.
            detTarjetas.Rows(Linea_8 - 1)("CodProducto") = Panel1.Tag
            detTarjetas.Rows(Linea_8 - 1)("CodTpy") = TextBox5.Tag
            detTarjetas.Rows(Linea_8 - 1)("Descripcion") = TextBox10.Text
            detTarjetas.Rows(Linea_8 - 1)("NUMTPY") = TextBox5.Text
            detTarjetas.Rows(Linea_8 - 1)("Cantidad") = 1
            Linea_8 = 0
            EstadoDetalle8 = 0
        Else
            ' New rows get Lin = Count + 1, so a table with two rows receives a row with Lin 3 at
            ' index 2.
            Dim CantFilas As Integer = detTarjetas.Rows.Count + 1
            Dim nROW As DataRow = detTarjetas.NewRow
            nROW("Lin") = CantFilas
            detTarjetas.Rows.Add(nROW)
            detTarjetas.Rows(CantFilas - 1)("CodProducto") = TextBox9.Tag
            detTarjetas.Rows(CantFilas - 1)("CodTpy") = TextBox5.Tag
            detTarjetas.Rows(CantFilas - 1)("Descripcion") = TextBox10.Text
            detTarjetas.Rows(CantFilas - 1)("NUMTPY") = TextBox5.Text
            detTarjetas.Rows(CantFilas - 1)("Cantidad") = 1
        End If

    End Sub
#End Region

#Region " KEY DOWN "
    ''' <summary>
    ''' Up and Down arrows both leave the number box and move to Button6.
    ''' </summary>
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Button6.Focus()
            Case Keys.Up
                Button6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up and Down toggle between the two range boxes, TextBox5 (from) and TextBox20 (to).
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox20.Focus()
            Case Keys.Up
                TextBox20.Focus()
        End Select
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox5.Focus()
            Case Keys.Up
                TextBox5.Focus()
        End Select
    End Sub
#End Region

#Region " KEY PRESS "
    ''' <summary>
    ''' Enter (13) moves on to Button6. The asterisk (42) opens the stock search, but only with
    ''' RadioButton2 checked. Key 0 is swallowed.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        If key = 13 Then Button6.Focus()

        If key = 42 And RadioButton2.Checked Then
            ' The search lists available stock (ESTADO = 0) of the branch in TextBox2.Tag and the
            ' product in TextBox9.Tag, with the purchase date formatted by SQL Server style 103.
            ' The result comes back through MdBuscador. A key of "0" means nothing was chosen, and
            ' the box is then left as it was.
            MdBuscador.Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN COMPRAS C ON S.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", "Buscar SIMCARD", "S.CODSUCURSAL = " & TextBox2.Tag & " AND S.ESTADO = 0 AND S.CODPRODUCTO = " & TextBox9.Tag & " ----AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox19.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox19.Text = MdBuscador.Campo_numero_tablas
            End If

            ' Marked handled so the asterisk itself is not typed into the box.
            e.Handled = True
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        If key = 13 Then TextBox20.Focus()

        ' Same search as TextBox19 but over the card stock. The chosen code goes into TextBox5.Tag
        ' and its number into the text.
        If key = 42 And RadioButton2.Checked Then
            MdBuscador.Buscar_Tabla("TPYSTOCK S LEFT OUTER JOIN COMPRAS C ON S.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "S.CODTPY", "S.NUMPTY", "Buscar TPY", "S.CODSUCURSAL = " & TextBox2.Tag & " AND S.ESTADO = 0 AND S.CODPRODUCTO = " & TextBox9.Tag & " ---- AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox5.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox5.Text = MdBuscador.Campo_numero_tablas
            End If

            e.Handled = True
        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        ' Enter moves to cmdAceptarTpy once the range end has been entered.
        If key = 13 Then cmdAceptarTpy.Focus()
        ' An asterisk copies the start into the end, giving a one-card range. For example, from
        ' "100" gives to "100".
        If key = 42 Then
            TextBox20.Text = TextBox5.Text
            e.Handled = True
        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub
#End Region

#Region " VALIDAR "
    ''' <summary>
    ''' Checks the typed SimCard against stock when the box loses focus. With RadioButton1
    ''' unchecked, the number must exist as available stock for the product, and a second lookup
    ''' restricted to the branch supplies the stock code. With RadioButton1 checked, the number must
    ''' not exist in stock yet. Either way, CargarSimCard runs only after the check passes.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated

        If RadioButton1.Checked = False Then
            If TextBox19.Text.Trim.Length > 0 Then
                ' Single quotes are doubled so the typed number stays inside the SQL string
                ' literal.
                If Principal.funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox19.Text.Trim.Replace("'", "''") & "' AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----- ", "", "") > 0 Then
                    TextBox19.Tag = Principal.funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox19.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & TextBox2.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", Principal.EmpCodigo)
                    ' A number found for the product but not in this branch yields 0 from the
                    ' second lookup. That case is reported as belonging to another branch, and
                    ' nothing is loaded.
                    If TextBox19.Tag = 0 Then
                        Principal.Mensaje("Simcard" & TextBox19.Text.Trim & "  no pertenece a la Sucursal " & Label1.Text, WinPopup1)
                        TextBox19.Focus()
                        Exit Sub
                    End If
                    CargarSimCard()
                Else
                    Principal.Mensaje("Simcard " & TextBox19.Text.Trim & " no existe o no se encuentra en la Sucursal " & Label1.Text, WinPopup1)
                    TextBox19.Focus()
                End If
            End If
        Else
            If TextBox19.Text.Trim.Length > 0 Then
                ' In this mode a match already in stock blocks the entry, because the number is
                ' meant to be new.
                If Principal.funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD", TextBox19.Text.Trim.Replace("'", "''") & "' AND CODPRODUCTO = " & TextBox9.Tag & "  AND ESTADO = 0 ----", Principal.EmpCodigo) > 0 Then
                    Principal.Mensaje("Número de Simcard ya se encuentra cargado en el Stock de Simcard's...", WinPopup1)
                    TextBox19.Focus()
                    Exit Sub
                End If

                CargarSimCard()
            End If
        End If
    End Sub
#End Region

End Class
