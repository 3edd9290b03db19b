Partial Public Class Transferencias
    Inherits System.Windows.Forms.Form

#Region "Metodos Tarjeta de Puntos"

    ''' <summary>
    ''' Removes the selected card line after a Yes in frmMensaje. Linea_2 holds the 1-based Lin
    ''' value of the selected row, so the row index is always Linea_2 - 1. It also drops from detTpy
    ''' every row whose CodProducto equals TextBox9.Tag, which CargarLineaTarjeta set from the
    ''' selected line. Both grids are then renumbered and rebound.
    ''' </summary>
    Private Sub EliminarTarjeta()
        Dim lin, i As Integer
        Dim DtDetalle As DataTable
        Dim NRegistros As Long

        ' With no lines there is nothing to delete, so focus returns to the entry box.
        If detTarjeta.Rows.Count = 0 Then
            TextBox9.Focus()
            Exit Sub
        End If

        ' Zero means no line is selected: it is reset after each delete and set only by clicking a
        ' row in dgTarjeta.
        If Linea_2 = 0 Then Exit Sub

        Dim Resp As New frmMensaje

        ' The prompt shows the NumTpy of the line about to be removed.
        Resp.lblMensaje.Text = "Desea eliminar el Detalle " & detTarjeta.Rows(Linea_2 - 1).Item("NumTpy") & " "

        Resp.ShowDialog()

        If Resp.DialogResult = DialogResult.Yes Then
            Dim DtsEliminar As New DataSet
            lin = Linea_2 - 1
            detTarjeta.Rows(lin).Delete()
            ' Zero marks that no line is loaded for editing; 2 (set in CargarLineaTarjeta) means
            ' the boxes hold an existing line.
            EstadoDetalle2 = 0
            Linea_2 = 0
            DtDetalle = New DataTable
            ' detTpy is copied before it is cleared below, so the filtered view must read from
            ' this copy. Filtering detTpy itself would lose the rows before they were re-added.
            DtDetalle = detTpy.Copy
            ' Keeps only rows for other products. Example: detTpy holds CodProducto 5, 7, 5 and
            ' TextBox9.Tag is 5, so only the row for 7 survives and is re-added below as Lin 1.
            DtDetalle.DefaultView.RowFilter = "CodProducto <> " & TextBox9.Tag & " "
            NRegistros = DtDetalle.DefaultView.Count
            detTpy.Rows.Clear()
            For i = 0 To DtDetalle.DefaultView.Count - 1
                Dim dr As DataRow
                Dim li As Integer
                ' Lin is the new row's 1-based position, so surviving rows are renumbered 1..n
                ' with no gaps.
                li = detTpy.Rows.Count + 1
                dr = detTpy.NewRow
                detTpy.Rows.Add(dr)
                detTpy.Rows(li - 1).Item("Lin") = li
                detTpy.Rows(li - 1).Item("CodTpy") = DtDetalle.DefaultView(i).Item("CodTpy")
                detTpy.Rows(li - 1).Item("CodProducto") = DtDetalle.DefaultView(i).Item("CodProducto")
                detTpy.Rows(li - 1).Item("NumTpy") = DtDetalle.DefaultView(i).Item("NumTpy")
                detTpy.Rows(li - 1).Item("Cantidad") = DtDetalle.DefaultView(i).Item("Cantidad")
            Next

            ' With no lines left, the style and data source are removed so the grid shows nothing.
            ' Otherwise Lin is renumbered so each row's Lin keeps matching its index plus one,
            ' which Linea_2 relies on.
            If detTarjeta.Rows.Count = 0 Then
                dgTarjeta.TableStyles.Clear()
                dgTarjeta.DataSource = Nothing
            Else
                For i = 0 To detTarjeta.Rows.Count - 1
                    detTarjeta.Rows(i).Item("Lin") = i + 1
                Next
            End If

            If detTpy.Rows.Count > 0 Then
                dgTpy.DataSource = detTpy
                MakeStyleTpy()
            Else
                dgTpy.DataSource = Nothing
            End If

            MakeStyleTarjeta()

            TextBox9.Text = ""
            TextBox20.Text = ""
            TextBox9.Focus()
        Else
            ' On No, the line stays loaded for editing.
            EstadoDetalle2 = 2
        End If
        Resp.Dispose()
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' 13 is Enter; it moves to the second box of the pair.
        If KeyAscii = 13 Then
            TextBox20.Focus()
        End If
        If KeyAscii = 42 Then
            ' Typing '*' (42) opens a lookup of stock for the branch in TextBox1.Tag and product
            ' in TextBox6.Tag, limited to state 0.
            MdBuscador.Buscar_Tabla("TPYSTOCK T INNER JOIN PRODUCTOS P ON T.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "T.CODTPY", "T.NUMPTY", "Buscar Tpy", "T.CODSUCURSAL = " & TextBox1.Tag & " AND T.ESTADO = 0 " & _
            "AND T.CODPRODUCTO = " & TextBox6.Tag & "---", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of "0" is treated as nothing picked, leaving the box unchanged.
            If Not MdBuscador.Campo_clave_tablas = "0" Then TextBox9.Text = MdBuscador.Campo_numero_tablas
            ' Marks the key as handled so the '*' itself is not typed into the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdAceptarTarjeta.Focus()
        End If
        If KeyAscii = 42 Then
            ' '*' copies TextBox5's text into this box instead of opening a lookup.
            TextBox20.Text = TextBox5.Text
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        ' Up and Down both move to the other box, so the arrow keys toggle focus between the pair.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
            Case Keys.Down
                TextBox20.Focus()
        End Select

    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Selects the clicked row. Column 0 is read as the line number, so the grid's first column
    ''' must show Lin.
    ''' </summary>
    Private Sub dgTarjeta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        Try
            Dim GridEx As DataGrid
            Dim HTI As DataGrid.HitTestInfo
            GridEx = CType(sender, DataGrid)
            ' A click outside any row gives a hit row of -1. The cell read then throws, and the
            ' empty Catch ignores it, so the previous selection stays.
            HTI = GridEx.HitTest(e.X, e.Y)
            Linea_2 = dgTarjeta.Item(HTI.Row, 0)
            dgTarjeta.Select(HTI.Row)
            CargarLineaTarjeta()
        Catch Exc As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Fills the edit boxes from row Linea_2 - 1 and sets EstadoDetalle2 to 2, marking that an
    ''' existing line is loaded.
    ''' </summary>
    Private Sub CargarLineaTarjeta()
        TextBox9.Tag = detTarjeta.Rows(Linea_2 - 1).Item("CodProducto")
        TextBox9.Text = detTarjeta.Rows(Linea_2 - 1).Item("DesdeCodigo")
        TextBox20.Text = detTarjeta.Rows(Linea_2 - 1).Item("HastaCodigo")
        TextBox9.Focus()
        EstadoDetalle2 = 2
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel3.Visible = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel3.Visible = False
    End Sub

    Private Sub cmdMostrarTPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click
        ' Shows Panel4 above the other panels. cmdMostrarDetalles stays disabled until a row in
        ' dgRangosGenerados is clicked.
        DeshabilitarPaneles()
        Panel4.Visible = True
        Panel4.BringToFront()
        cmdSalirRango.Focus()
        cmdMostrarDetalles.Enabled = False
    End Sub

    ''' <summary>
    ''' Hides Panel5 too, because it is shown on top of Panel4 and would otherwise stay visible.
    ''' </summary>
    Private Sub cmdSalirRango_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirRango.Click
        HabilitarPaneles()
        Panel4.Visible = False
        Panel5.Visible = False
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Loads only when TextBox8 has text. Val takes the leading number, so "12abc" gives 12 and
    ''' "abc" gives 0.
    ''' </summary>
    Private Sub CargarRangoGenerados()
        If TextBox8.Text.Trim.Length > 0 Then
            detRango = SentTransferencias.CargarRangosGenerados(Val(TextBox8.Text), 0)
            ' The grid is bound and styled only when rows came back; otherwise it is emptied.
            If detRango.Rows.Count > 0 Then
                dgRangosGenerados.DataSource = detRango
                MakeStyleRangosGenerados()
            Else
                dgRangosGenerados.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Styles dgRangosGenerados. The style applies only to a bound table named "Rangos".
    ''' </summary>
    Private Function MakeStyleRangosGenerados()

        Dim TsRango As New DataGridTableStyle
        Dim TxtNumeroRango As DataGridTextBoxColumn
        Dim TxtNumeroInterno As DataGridTextBoxColumn
        Dim TxtCodBarra As DataGridTextBoxColumn
        Dim TxtCantidad As DataGridTextBoxColumn
        Dim TxtDesde As DataGridTextBoxColumn
        Dim TxtHasta As DataGridTextBoxColumn
        Dim TxtCodProducto As DataGridTextBoxColumn

        ' Column order matters: dgRangosGenerados_MouseUp reads columns 2, 3 and 4 by index as
        ' CodProducto, Rango1 and Rango2.
        TsRango.MappingName = "Rangos"
        TsRango.AlternatingBackColor = Color.LightGray
        TsRango.AllowSorting = False

        TxtNumeroRango = New DataGridTextBoxColumn

        TxtNumeroInterno = New DataGridTextBoxColumn
        TxtNumeroInterno.MappingName = "NUMTRANSFERENCIA"
        TxtNumeroInterno.HeaderText = "Transferencia Nro."
        TxtNumeroInterno.Width = 85
        TsRango.GridColumnStyles.Add(TxtNumeroInterno)

        TxtCodBarra = New DataGridTextBoxColumn
        TxtCodBarra.MappingName = "CodigoBarra"
        TxtCodBarra.HeaderText = "Cod. Producto"
        TxtCodBarra.Width = 90
        TsRango.GridColumnStyles.Add(TxtCodBarra)

        TxtCodProducto = New DataGridTextBoxColumn
        TxtCodProducto.MappingName = "CodProducto"
        TxtCodProducto.HeaderText = "CodProducto"
        ' A width of zero hides the product code while keeping it at index 2 for the click
        ' handler.
        TxtCodProducto.Width = 0
        TsRango.GridColumnStyles.Add(TxtCodProducto)

        TxtDesde = New DataGridTextBoxColumn
        TxtDesde.MappingName = "Rango1"
        TxtDesde.HeaderText = "Desde"
        TxtDesde.Width = 120
        TsRango.GridColumnStyles.Add(TxtDesde)

        TxtHasta = New DataGridTextBoxColumn
        TxtHasta.MappingName = "Rango2"
        TxtHasta.HeaderText = "Hasta"
        TxtHasta.Width = 120
        TsRango.GridColumnStyles.Add(TxtHasta)

        TxtCantidad = New DataGridTextBoxColumn
        TxtCantidad.MappingName = "Cantidad"
        TxtCantidad.HeaderText = "Cantidad"
        ' Cantidad takes the rest of the form width. Example: a form 900 wide gives 900 - 615 =
        ' 285.
        TxtCantidad.Width = Me.Width - 615
        TsRango.GridColumnStyles.Add(TxtCantidad)

        TsRango.SelectionBackColor = Color.PaleGreen
        dgRangosGenerados.ReadOnly = True
        dgRangosGenerados.TableStyles.Clear()
        dgRangosGenerados.TableStyles.Add(TsRango)
    End Function

    Private Sub DesHabilitarShow()
        cmdMostrarTPY.Enabled = False
        cmdMostrarSimcard.Enabled = False
        CmdMostrarESN.Enabled = False
    End Sub

    ''' <summary>
    ''' Stores the clicked range's product and limits for cmdMostrarDetalles_Click, then enables
    ''' that button. A click outside any row throws and is ignored by the empty Catch.
    ''' </summary>
    Private Sub dgRangosGenerados_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgRangosGenerados.MouseUp
        Try
            Dim GridEx As DataGrid
            Dim HTI As DataGrid.HitTestInfo
            GridEx = CType(sender, DataGrid)
            HTI = GridEx.HitTest(e.X, e.Y)
            CodigProducto = dgRangosGenerados.Item(HTI.Row, 2)
            Rango1 = dgRangosGenerados.Item(HTI.Row, 3)
            Rango2 = dgRangosGenerados.Item(HTI.Row, 4)
            dgRangosGenerados.Select(HTI.Row)
            cmdMostrarDetalles.Enabled = True
        Catch Exc As Exception
        End Try
    End Sub

    Private Sub cmdMostrarDetalles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarDetalles.Click
        ' Zero means no range has been picked yet.
        If CodigProducto = 0 Then Exit Sub
        ' An empty table is set first, so Label21 can show a count of 0 even when TextBox8 is
        ' empty and nothing is loaded.
        detRangoTpy = New DataTable("RangosTpy")
        If TextBox8.Text.Trim.Length > 0 Then
            ' Loads the numbers for the picked range of the transfer in TextBox8.
            detRangoTpy = SentTransferencias.CargarRangos(Val(TextBox8.Text), CodigProducto, Rango1, Rango2)
            If detRangoTpy.Rows.Count > 0 Then
                dgRangoTpy.DataSource = detRangoTpy
                MakeStyleRangos()
            Else
                dgRangoTpy.DataSource = Nothing
            End If
        End If
        Panel5.Visible = True
        ' Shows how many numbers the range holds.
        Label21.Text = detRangoTpy.Rows.Count
        Panel5.BringToFront()
        cmdAceptarTpy.Focus()
    End Sub

    ''' <summary>
    ''' One visible column styles the "RangosTpy" table, which is the name given in
    ''' cmdMostrarDetalles_Click. Its width is the form width minus 515.
    ''' </summary>
    Private Function MakeStyleRangos()
        Dim TsRango As New DataGridTableStyle
        Dim TxtNumeroRango As DataGridTextBoxColumn
        Dim TxtNumeroInterno As DataGridTextBoxColumn

        TsRango.MappingName = "RangosTpy"
        TsRango.AlternatingBackColor = Color.LightGray
        TsRango.AllowSorting = False

        TxtNumeroRango = New DataGridTextBoxColumn

        TxtNumeroInterno = New DataGridTextBoxColumn
        TxtNumeroInterno.MappingName = "NumTpy"
        TxtNumeroInterno.HeaderText = "Número Tpy"
        TxtNumeroInterno.Width = Me.Width - 515
        TsRango.GridColumnStyles.Add(TxtNumeroInterno)

        TsRango.SelectionBackColor = Color.PaleGreen
        dgRangoTpy.ReadOnly = True
        dgRangoTpy.TableStyles.Clear()
        dgRangoTpy.TableStyles.Add(TsRango)

    End Function

    Private Sub cmdAceptarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarTpy.Click
        Panel5.Visible = False
        ' The details button is disabled until another range row is clicked.
        cmdMostrarDetalles.Enabled = False
        cmdSalirRango.Focus()
    End Sub

    ''' <summary>
    ''' Closes the ESN panel and returns focus to the product box. Button4 below does the same.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        HabilitarPaneles()
        Panel7.Visible = False
        TextBox6.Focus()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        HabilitarPaneles()
        Panel7.Visible = False
        TextBox6.Focus()
    End Sub

#End Region

#Region "Metodos ESN"

    Private Sub pbEliminarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        EliminarESN()
    End Sub

    ''' <summary>
    ''' Removes the selected ESN line after confirmation and renumbers Lin so it stays equal to the
    ''' row index plus one. Unlike EliminarTarjeta, no second table is touched.
    ''' </summary>
    Private Sub EliminarESN()
        Dim lin, i As Integer

        If detDsn.Rows.Count = 0 Then
            Me.TextBox21.Focus()
            Exit Sub
        End If

        ' Zero means no ESN line is selected; dgDsn_MouseUp sets it from column 0.
        If Linea_6 = 0 Then Exit Sub

        Dim Resp As New frmMensaje

        Resp.lblMensaje.Text = "Desea eliminar el Detalle " & detDsn.Rows(Linea_6 - 1).Item("ESN") & " "

        Resp.ShowDialog()

        If Resp.DialogResult = DialogResult.Yes Then
            Dim DtsEliminar As New DataSet
            lin = Linea_6 - 1
            detDsn.Rows(lin).Delete()
            EstadoDetalle6 = 0
            Linea_6 = 0
            For i = 0 To detDsn.Rows.Count - 1
                detDsn.Rows(i).Item("Lin") = i + 1
            Next

            ' When the table is empty, the style and binding are cleared. MakeStyleDSN then
            ' re-adds the style whether rows remain or not.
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
        Resp.Dispose()

    End Sub

    ''' <summary>
    ''' Styles the "detEsn" table, the name MakeTableDsn gives detDsn. Lin must stay the first
    ''' column because dgDsn_MouseUp reads index 0 as the line number. CodProducto and Descripcion
    ''' are hidden with zero width.
    ''' </summary>
    Private Function MakeStyleDSN()
        Dim TsDSN As New DataGridTableStyle
        Dim TxtLin As DataGridTextBoxColumn
        Dim TxtCodProducto As DataGridTextBoxColumn
        Dim TxtDescripcion As DataGridTextBoxColumn
        Dim TxtCantidad As DataGridTextBoxColumn
        Dim TxtESN As DataGridTextBoxColumn


        TsDSN.MappingName = "detEsn"
        TsDSN.AlternatingBackColor = Color.LightGray
        TsDSN.AllowSorting = False

        TxtLin = New DataGridTextBoxColumn
        TxtLin.MappingName = "Lin"
        TxtLin.HeaderText = "Línea"
        TxtLin.Width = 50
        TsDSN.GridColumnStyles.Add(TxtLin)

        TxtCodProducto = New DataGridTextBoxColumn
        TxtCodProducto.MappingName = "CodProducto"
        TxtCodProducto.HeaderText = "CodProducto"
        TxtCodProducto.Width = 0
        TsDSN.GridColumnStyles.Add(TxtCodProducto)

        TxtDescripcion = New DataGridTextBoxColumn
        TxtDescripcion.MappingName = "Descripcion"
        TxtDescripcion.HeaderText = "Descripcion"
        TxtDescripcion.Width = 0
        TsDSN.GridColumnStyles.Add(TxtDescripcion)

        TxtESN = New DataGridTextBoxColumn
        TxtESN.MappingName = "ESN"
        TxtESN.HeaderText = "ESN"
        TxtESN.Width = Me.Width - 478
        TsDSN.GridColumnStyles.Add(TxtESN)

        TxtCantidad = New DataGridTextBoxColumn
        TxtCantidad.MappingName = "Cantidad"
        TxtCantidad.HeaderText = "Cantidad"
        TxtCantidad.Width = 55
        TsDSN.GridColumnStyles.Add(TxtCantidad)

        TsDSN.SelectionBackColor = Color.PaleGreen
        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(TsDSN)
    End Function

    ''' <summary>
    ''' Builds the same style as MakeStyleDSN, with the same columns and widths.
    ''' </summary>
    Private Function MakeStyleDSN1()
        Dim TsDSN As New DataGridTableStyle
        Dim TxtLin As DataGridTextBoxColumn
        Dim TxtCodProducto As DataGridTextBoxColumn
        Dim TxtDescripcion As DataGridTextBoxColumn
        Dim TxtCantidad As DataGridTextBoxColumn
        Dim TxtESN As DataGridTextBoxColumn


        TsDSN.MappingName = "detEsn"
        TsDSN.AlternatingBackColor = Color.LightGray
        TsDSN.AllowSorting = False

        TxtLin = New DataGridTextBoxColumn
        TxtLin.MappingName = "Lin"
        TxtLin.HeaderText = "Línea"
        TxtLin.Width = 50
        TsDSN.GridColumnStyles.Add(TxtLin)

        TxtCodProducto = New DataGridTextBoxColumn
        TxtCodProducto.MappingName = "CodProducto"
        TxtCodProducto.HeaderText = "CodProducto"
        TxtCodProducto.Width = 0
        TsDSN.GridColumnStyles.Add(TxtCodProducto)

        TxtDescripcion = New DataGridTextBoxColumn
        TxtDescripcion.MappingName = "Descripcion"
        TxtDescripcion.HeaderText = "Descripcion"
        TxtDescripcion.Width = 0
        TsDSN.GridColumnStyles.Add(TxtDescripcion)

        TxtESN = New DataGridTextBoxColumn
        TxtESN.MappingName = "ESN"
        TxtESN.HeaderText = "ESN"
        TxtESN.Width = Me.Width - 478
        TsDSN.GridColumnStyles.Add(TxtESN)

        TxtCantidad = New DataGridTextBoxColumn
        TxtCantidad.MappingName = "Cantidad"
        TxtCantidad.HeaderText = "Cantidad"
        TxtCantidad.Width = 55
        TsDSN.GridColumnStyles.Add(TxtCantidad)

        TsDSN.SelectionBackColor = Color.PaleGreen
        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(TsDSN)
    End Function

    ''' <summary>
    ''' When the box is left with text, it looks up the equipment code for this ESN in the current
    ''' branch and product, limited to state 0. Zero means not found. Otherwise the ESN is added
    ''' through CargarDsn.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated

        If TextBox21.Text.Trim.Length > 0 Then
            ' Single quotes in the ESN are doubled so they stay inside the SQL string literal.
            TextBox21.Tag = Principal.funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & Replace(TextBox21.Text.Trim(), "'", "''") & "' AND CODSUCURSAL = " & TextBox1.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox6.Tag & "  ----", "", Principal.EmpCodigo)

            If TextBox21.Tag = 0 Then
                Mensajes("El  ESN " & TextBox21.Text.Trim() & " no existe...")
                TextBox21.Focus()
                Exit Sub
            Else
                CargarDsn()
            End If

        End If

    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        ' Enter on an empty box leaves through Button4. With text, focus goes to the add button,
        ' and leaving the box is what lets Validated run the lookup.
        If keyascii = 13 Then
            If TextBox21.Text.Trim.Length = 0 Then
                Me.Button4.Focus()
            Else
                pbAgregarDsn.Focus()
            End If
            ' The serial must be exactly 15 characters. Example: a 9-character entry is rejected
            ' and cleared, while a 15-character entry keeps focus on pbAgregarDsn.
            If TextBox21.Text.Trim.Length = 15 Then
                pbAgregarDsn.Focus()
            ElseIf TextBox21.Text.Trim.Length > 0 And TextBox21.Text.Trim.Length < 15 Then
                Mensajes("Verifique el número de serie")
                TextBox21.Text = ""
                TextBox21.Focus()
            End If
        End If
        If keyascii = 42 Then
            ' '*' opens a lookup of available ESNs for the branch and product, also showing the
            ' purchase date.
            MdBuscador.Buscar_Tabla("EQUIPOSSTOCK E LEFT OUTER JOIN COMPRAS C ON E.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.CODSUCURSAL = " & TextBox1.Tag & " AND E.ESTADO = 0 AND CODPRODUCTO = " & TextBox6.Tag & " ---- ", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                ' Stores the key as a number in Tag, where the Validated handler would otherwise
                ' put it.
                TextBox21.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox21.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Adds the ESN in TextBox21 to detDsn, or replaces the loaded line. It first enforces the
    ''' quantity limit and rejects duplicates, then rebinds the grid and moves the current cell to
    ''' the last row.
    ''' </summary>
    Private Sub CargarDsn()
        Dim I, Fin As Integer
        If TextBox21.Text.Trim.Length = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If

        ' The filter counts only ESNs already loaded for the current product.
        detDsn.DefaultView.RowFilter = " CodProducto = " & TextBox6.Tag & ""

        ' The limit applies only when adding (state 0); replacing a loaded line does not raise the
        ' count. Example: with CantidadAux 3 and three ESNs for the product, a fourth is refused.
        If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 0 Then
            Mensajes("La cantidad de ESN cargada no puede superar a la Cantidad de la Transferencia...")
            detDsn.DefaultView.RowFilter = ""
            TextBox21.Text = ""
            TextBox21.Focus()
            Exit Sub
        End If

        ' The filter is cleared before the duplicate check and before rebinding, so the grid shows
        ' every product's ESNs.
        detDsn.DefaultView.RowFilter = ""
        For I = 0 To detDsn.Rows.Count - 1
            ' Duplicates are found by equipment code across all products, not by the typed text.
            If TextBox21.Tag = detDsn.Rows(I).Item("CodDsn") Then
                Mensajes("ESN ya fue cargado en el detalle...")
                TextBox21.Focus()
                Exit Sub
            End If
        Next

        MakeDataseDsn()

        MakeStyleDSN()
        dgDsn.DataSource = detDsn
        Fin = detDsn.Rows.Count - 1
        ' Moves the grid's current cell to the last row.
        Dim DGCell As New DataGridCell(Fin, 0)
        dgDsn.CurrentCell = DGCell

        TextBox21.Text = ""
        TextBox21.Focus()

    End Sub

    ''' <summary>
    ''' Writes the current ESN into detDsn. In edit mode (EstadoDetalle6 = 2) it overwrites row
    ''' Linea_6 - 1. Otherwise it appends a row whose Lin is the new count. Each ESN always has
    ''' Cantidad 1.
    ''' </summary>
    Private Sub MakeDataseDsn()
        Dim Li As Integer

        ' An empty detDsn is replaced by a fresh table from MakeTableDsn before any row is
        ' written.
        If detDsn.Rows.Count = 0 Then
            MakeTableDsn()
        End If

        If EstadoDetalle6 = 2 Then

            ' In edit mode, Panel7.Tag keeps the product code saved by CargarLineaDsn, so the line
            ' keeps its original product.
            detDsn.Rows(Linea_6 - 1).Item("CodProducto") = Panel7.Tag
            detDsn.Rows(Linea_6 - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(Linea_6 - 1).Item("Descripcion") = TextBox7.Text
            detDsn.Rows(Linea_6 - 1).Item("ESN") = TextBox21.Text.Trim
            detDsn.Rows(Linea_6 - 1).Item("Cantidad") = 1
            ' Resets both values so the next entry appends instead of overwriting.
            Linea_6 = 0
            EstadoDetalle6 = 0
        Else
            ' Example: with two rows, Li is 3, the row is added at index 2, and it is then filled
            ' through Rows(Li - 1).
            Li = detDsn.Rows.Count + 1
            Dim dr As DataRow = detDsn.NewRow()
            dr.Item("Lin") = Li
            detDsn.Rows.Add(dr)
            detDsn.Rows(Li - 1).Item("CodProducto") = TextBox6.Tag
            detDsn.Rows(Li - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(Li - 1).Item("Descripcion") = TextBox7.Text
            detDsn.Rows(Li - 1).Item("ESN") = TextBox21.Text.Trim
            detDsn.Rows(Li - 1).Item("Cantidad") = 1
        End If

    End Sub

    ''' <summary>
    ''' Creates detDsn named "detEsn" so MakeStyleDSN's mapping applies. Lin is Long and all other
    ''' columns are String. Columns are added in the order Lin, CodProducto, CodDsn, Descripcion,
    ''' ESN, Cantidad.
    ''' </summary>
    Private Function MakeTableDsn()
        Dim ColLinea As DataColumn
        Dim ColCodDsn As DataColumn
        Dim ColCodProducto As DataColumn
        Dim ColDescripcion As DataColumn
        Dim ColESN As DataColumn
        Dim ColCantidad As DataColumn

        detDsn = New DataTable("detEsn")
        ColLinea = New DataColumn("Lin", GetType(Long))
        ColCodDsn = New DataColumn("CodDsn", GetType(String))
        ColCodProducto = New DataColumn("CodProducto", GetType(String))
        ColDescripcion = New DataColumn("Descripcion", GetType(String))
        ColESN = New DataColumn("ESN", GetType(String))
        ColCantidad = New DataColumn("Cantidad", GetType(String))

        detDsn.Columns.Add(ColLinea)
        detDsn.Columns.Add(ColCodProducto)
        detDsn.Columns.Add(ColCodDsn)
        detDsn.Columns.Add(ColDescripcion)
        detDsn.Columns.Add(ColESN)
        detDsn.Columns.Add(ColCantidad)
    End Function

    ''' <summary>
    ''' Selects the clicked ESN row and loads it for editing. Column 0 gives the Lin value. Clicks
    ''' outside a row throw and are ignored.
    ''' </summary>
    Private Sub dgDsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        Try
            Dim GridEx As DataGrid
            Dim HTI As DataGrid.HitTestInfo
            GridEx = CType(sender, DataGrid)
            HTI = GridEx.HitTest(e.X, e.Y)
            Linea_6 = dgDsn.Item(HTI.Row, 0)
            dgDsn.Select(HTI.Row)
            CargarLineaDsn()
        Catch Exc As Exception
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Saves the line's product in Panel7.Tag and the equipment code in TextBox21.Tag.
    ''' MakeDataseDsn reads both when it overwrites this line.
    ''' </summary>
    Private Sub CargarLineaDsn()
        Panel7.Tag = detDsn.Rows(Linea_6 - 1).Item("CodProducto")
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1).Item("CodDsn")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1).Item("ESN")
        TextBox21.Focus()
        EstadoDetalle6 = 2
    End Sub

    Private Sub CmdMostrarESN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click
        DeshabilitarPaneles()
        Panel7.Visible = True
        Panel7.BringToFront()
        ' The ESN box is disabled on this path, so the panel opens for viewing.
        TextBox21.Enabled = False
        Button4.Focus()
    End Sub

    ''' <summary>
    ''' Replaces detDsn with the ESNs stored for the transfer number in TextBox8. MakeStyleDSN
    ''' affects the grid only if the returned table is named "detEsn".
    ''' </summary>
    Private Sub CargarDsnBinds()
        If TextBox8.Text.Trim.Length > 0 Then
            detDsn = SentTransferencias.CargarDsn(TextBox8.Text)
            If detDsn.Rows.Count > 0 Then
                dgDsn.DataSource = detDsn
                MakeStyleDSN()
            Else
                dgDsn.DataSource = Nothing
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Re-enables the other panels, hides Panel8 and returns to the product box. Button6 does the
    ''' same without the BringToFront call.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        HabilitarPaneles()
        Panel8.Visible = False
        Panel8.BringToFront()
        TextBox6.Focus()

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        HabilitarPaneles()
        Panel8.Visible = False
        TextBox6.Focus()
    End Sub

End Class
