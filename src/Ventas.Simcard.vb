Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the ESN in TextBox21 to detDsn for the product in TextBox9.Tag, or overwrites the row
    ''' picked in dgDsn when EstadoDetalle6 is 2. After the size and duplicate checks, MakeDataseDsn
    ''' writes the row, both grids are rebound and the last row becomes the current cell.
    ''' </summary>
    Private Sub CargarDsn()

        ' With an empty ESN box nothing is checked or written; focus simply returns to the box.
        If TextBox21.Text.Trim.Length = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If
        ' Narrows the view to this product's rows so its Count can be compared with the quantity
        ' being sold.
        detDsn.DefaultView.RowFilter = " CodProducto = " & TextBox9.Tag & ""
        ' The cap only applies in add mode (EstadoDetalle6 = 0), because an edit overwrites a row
        ' and does not add one. Example: CantidadAux = 3 and three rows already hold this product,
        ' so a fourth is refused; with two rows the add goes ahead.
        If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 0 Then
            Mensajes("La cantidad de ESN cargada no puede superar a la Cantidad de la Venta...")
            ' The filter is cleared before leaving so the grids bound to detDsn show every row
            ' again.
            detDsn.DefaultView.RowFilter = ""
            TextBox21.Text = ""
            TextBox21.Focus()
            Exit Sub
        Else
            ' Clears the product filter again. The duplicate loop below reads detDsn.Rows, which
            ' ignores the filter, so this step is for the grids rather than for the loop.
            detDsn.DefaultView.RowFilter = ""
            Dim i As Integer
            ' Each CodDsn may appear only once in the whole table, whatever product its row
            ' belongs to.
            For i = 0 To detDsn.Rows.Count - 1 Step 1
                If TextBox21.Tag = detDsn.Rows(i)("CodDsn") Then
                    Mensajes("ESN ya fue cargado en el detalle...")
                    TextBox21.Focus()
                    Exit Sub
                End If
            Next

            ' The table and the grid styles are rebuilt on every add or edit, and then both grids
            ' are rebound to the same detDsn.
            MakeDataseDsn()
            MakeStyleDSN()
            MakeStyleESN()
            dgDsn.DataSource = detDsn
            dgEsn.DataSource = detDsn
            ' Moves the cursor to the last row, which is the row just appended; after an edit it
            ' also lands on the last row, not on the edited one.
            Dim fila As Integer = detDsn.Rows.Count - 1
            Dim columna As Integer = 0

            Dim CurCell As New DataGridCell(fila, columna)

            dgDsn.CurrentCell = CurCell
            TextBox21.Text = ""
            TextBox21.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Writes the values on screen into detDsn. In edit mode (EstadoDetalle6 = 2) it overwrites row
    ''' Linea_6; otherwise it appends a new row whose Lin is its 1-based position.
    ''' </summary>
    Private Sub MakeDataseDsn()
        Dim Fila As DataRow

        ' An empty table is replaced by a fresh one from MakeTableDsn. Any grid still bound to the
        ' old object has to be rebound, which CargarDsn does right after this call.
        If detDsn.Rows.Count = 0 Then
            MakeTableDsn()
        End If

        ' Edit mode is set by CargarLineaDsn. Linea_6 holds the row's Lin, which is 1-based, so
        ' the row index is Linea_6 - 1.
        If EstadoDetalle6 = 2 Then

            ' In edit mode the product comes from Panel8.Tag, which CargarLineaDsn filled from the
            ' row itself, so an edit keeps the row's original product.
            detDsn.Rows(Linea_6 - 1)("CodProducto") = Panel8.Tag
            detDsn.Rows(Linea_6 - 1)("CodDsn") = TextBox21.Tag
            detDsn.Rows(Linea_6 - 1)("Descripcion") = TextBox10.Text
            detDsn.Rows(Linea_6 - 1)("ESN") = TextBox21.Text
            detDsn.Rows(Linea_6 - 1)("Cantidad") = 1
            detDsn.Rows(Linea_6 - 1)("CodSucursal") = TextBox35.Tag
            ' Resets to add mode, so the next ESN entered is appended.
            Linea_6 = 0
            EstadoDetalle6 = 0
        Else

            ' fn is both the new Lin and the 1-based index of the row. Example: with 2 rows fn =
            ' 3, the row is added at index 2 and gets Lin 3. This works because rows are only
            ' appended here.
            Dim fn As Integer = detDsn.Rows.Count + 1
            Fila = detDsn.NewRow
            Fila("Lin") = fn
            detDsn.Rows.Add(Fila)
            detDsn.Rows(fn - 1)("CodProducto") = TextBox9.Tag
            detDsn.Rows(fn - 1)("CodDsn") = TextBox21.Tag
            detDsn.Rows(fn - 1)("Descripcion") = TextBox10.Text
            detDsn.Rows(fn - 1)("ESN") = TextBox21.Text
            detDsn.Rows(fn - 1)("Cantidad") = 1
            detDsn.Rows(fn - 1)("CodSucursal") = TextBox35.Tag

        End If

    End Sub

    ''' <summary>
    ''' Creates detDsn with the columns written by MakeDataseDsn. Cantidad is a String column, so
    ''' the 1 stored there is kept as "1".
    ''' </summary>
    Private Function MakeTableDsn()
        detDsn = New DataTable("detEsn")

        Dim ColLin As New DataColumn("Lin", GetType(Long))
        Dim ColCodProducto As New DataColumn("CodDsn", GetType(String))
        Dim ColCodProducto2 As New DataColumn("CodProducto", GetType(String))
        Dim ColDesProducto As New DataColumn("Descripcion", GetType(String))
        Dim ColCanProducto As New DataColumn("ESN", GetType(String))
        Dim ColCantidad As New DataColumn("Cantidad", GetType(String))
        Dim ColSuc As New DataColumn("CodSucursal", GetType(String))

        detDsn.Columns.Add(ColLin)
        detDsn.Columns.Add(ColCodProducto2)
        detDsn.Columns.Add(ColCodProducto)
        detDsn.Columns.Add(ColDesProducto)
        detDsn.Columns.Add(ColCanProducto)
        detDsn.Columns.Add(ColCantidad)
        detDsn.Columns.Add(ColSuc)
    End Function
    ''' <summary>
    ''' On a click, a hit test finds the grid row under the mouse and its first cell becomes
    ''' Linea_6. That row is then loaded for editing.
    ''' </summary>
    Private Sub dgDsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        ' Any exception raised here, for example by a click that hits no row, is swallowed
        ' silently. CargarLineaDsn runs last, so an earlier exception means nothing is loaded.
        Try
            Dim FilaDest As System.Windows.Forms.DataGrid = CType(sender, System.Windows.Forms.DataGrid)
            Dim SourceGrid As System.Windows.Forms.DataGrid.HitTestInfo = FilaDest.HitTest(e.X, e.Y)
            Linea_6 = dgDsn(SourceGrid.Row, 0)
            dgDsn.Select(SourceGrid.Row)
            CargarLineaDsn()

        Catch Ex As Exception

        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Copies row Linea_6 back into the inputs and sets EstadoDetalle6 = 2, so the next CargarDsn
    ''' overwrites this row instead of appending one. Linea_6 must be a valid 1-based Lin.
    ''' </summary>
    Private Sub CargarLineaDsn()
        Panel8.Tag = detDsn.Rows(Linea_6 - 1)("CodProducto")
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1)("CodDsn")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1)("ESN")
        TextBox21.Focus()
        EstadoDetalle6 = 2
    End Sub
    Private Sub pbAgregarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click
        ' The add button and CargarDsn share a single path, so both take the same checks.
        CargarDsn()
    End Sub
    ''' <summary>
    ''' Opens the ESN panel as browse-only, with TextBox21 disabled. The F3 key in Ventas_KeyDown
    ''' does the same steps.
    ''' </summary>
    Private Sub CmdMostrarESN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click
        DeshabilitarPaneles()
        Panel8.Visible = True
        Panel8.BringToFront()
        TextBox21.Enabled = False
        Button4.Focus()
    End Sub
    ''' <summary>
    ''' Disables all three buttons that open the detail panels (TPY, Simcard, ESN) in one step.
    ''' HabilitarShow turns them back on.
    ''' </summary>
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
    ''' <summary>
    ''' Looks up the typed SIM number in SIMCCARDSTOCK for branch TextBox35.Tag and product
    ''' TextBox9.Tag, where ESTADO = 0. The code found is stored in Tag, and a result of 0 is
    ''' treated as not found.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        If TextBox19.Text.Trim.Length > 0 Then
            ' Single quotes in the typed number are doubled so they stay inside the SQL string
            ' literal.
            TextBox19.Tag = Principal.funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox19.Text.Trim.Replace("'", "''") & "'" & " AND CODSUCURSAL = " & TextBox35.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " -----", "", "")
            ' When the box is empty no lookup runs, so Tag keeps whatever value it held before.
            If TextBox19.Tag = 0 Then
                Mensajes("El SIMCARD " & TextBox19.Text.Trim & " no existe...")
                TextBox19.Focus()
                Exit Sub
            Else


            End If
        Else


        End If
    End Sub
    ''' <summary>
    ''' Leaving the phone box commits the line. It checks the SIM box, not the phone box, because
    ''' the phone number is optional.
    ''' </summary>
    Private Sub TextBox37_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox37.Validated
        If TextBox19.Text.Trim.Length > 0 Then
            CargarSimCard()
        End If
    End Sub
    ''' <summary>
    ''' Enter moves on to the phone box. Asterisk (character 42) opens the stock lookup instead of
    ''' typing a character.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TextBox37.Focus()

            Case 42
                MdBuscador.Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN COMPRAS C ON S.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", "Buscar SIMCARD", "S.CODSUCURSAL = " & TextBox35.Tag & " AND S.ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of "0" means nothing was picked in the lookup, and then both Tag and Text
                ' stay unchanged.
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox19.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox19.Text = MdBuscador.Campo_numero_tablas
                End If
                e.Handled = True
            ' A NUL character is swallowed so it never reaches the box.
            Case 0
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Enter on an empty phone box goes to Button6, which closes the panel. With a number typed it
    ''' goes to the add button.
    ''' </summary>
    Private Sub TextBox37_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox37.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                If TextBox37.Text.Trim.Length = 0 Then
                    Button6.Focus()
                Else
                    pbAgregarSimcard.Focus()
                End If
            Case 0
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Adds or overwrites a SIM line in detSimcard. It needs a validated SIM code, keeps the
    ''' per-product count within CantidadAux, rejects repeated SIM codes and rejects phone numbers
    ''' that are too short.
    ''' </summary>
    Private Sub CargarSimCard()
        ' Appending "" turns a Nothing Tag into "", so Val returns 0 and the line is refused until
        ' a lookup has succeeded.
        If TextBox19.Text.Trim.Length = 0 OrElse Val(TextBox19.Tag & "") = 0 Then
            TextBox19.Focus()
            Exit Sub
        End If

        detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        ' Same cap as the ESN list, this time with EstadoDetalle7 as the add/edit flag. Example:
        ' CantidadAux = 2 and two SIM rows for this product means the entry is refused.
        If detSimcard.DefaultView.Count = CantidadAux And EstadoDetalle7 = 0 Then
            Mensajes("La cantidad de SimCard cargada no puede superar a la Cantidad de la Venta...")
            TextBox19.Text = ""
            TextBox37.Text = ""
            TextBox19.Focus()
            detSimcard.DefaultView.RowFilter = ""
            ' Rebinding after clearing the filter makes the grid show every row again.
            dgSimcard.DataSource = detSimcard
            Exit Sub
        Else
            detSimcard.DefaultView.RowFilter = ""
            Dim i As Integer
            For i = 0 To detSimcard.Rows.Count - 1 Step 1
                ' Each CodSimcard may appear only once in the table, across all products.
                If TextBox19.Tag = detSimcard.Rows(i)("CodSimcard") Then
                    Mensajes("SIMCARD ya fue cargado en el detalle...")
                    TextBox19.Focus()
                    Exit Sub
                End If
            Next
            ' The phone number is optional, but if given it needs at least 10 characters. "12345"
            ' is refused and "" is accepted. Any character counts toward the length, not only
            ' digits, and longer entries are accepted.
            If TextBox37.Text.Trim.Length > 0 And TextBox37.Text.Trim.Length < 10 Then
                Mensajes("El número de celular debe tener 10 digitos...")
                TextBox37.Focus()
                Exit Sub
            Else
                detSimcard.DefaultView.RowFilter = ""
                MakeDataseSimCard()
                MakeStyleSimcard()
                dgSimcard.DataSource = detSimcard
                Dim fila As Integer = detSimcard.Rows.Count - 1
                Dim columna As Integer = 0
                Dim CurCell As New DataGridCell(fila, columna)
                dgSimcard.CurrentCell = CurCell
                TextBox19.Text = ""
                TextBox37.Text = ""
                TextBox19.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same add-or-overwrite logic as MakeDataseDsn, driven by EstadoDetalle7 and Linea_7, and it
    ''' also stores the phone number.
    ''' </summary>
    Private Sub MakeDataseSimCard()
        Dim Fila As DataRow

        If detSimcard.Rows.Count = 0 Then
            MakeTableSimcard()
        End If

        ' Linea_7 is a 1-based Lin, and after the overwrite both edit variables are reset to add
        ' mode.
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

            ' fn is both the Lin value and the 1-based position of the new row; for example 4
            ' existing rows give Lin 5 at index 4.
            Dim fn As Integer = detSimcard.Rows.Count + 1
            Fila = detSimcard.NewRow
            Fila("Lin") = fn
            detSimcard.Rows.Add(Fila)
            detSimcard.Rows(fn - 1)("CodProducto") = TextBox9.Tag
            detSimcard.Rows(fn - 1)("CodSimcard") = TextBox19.Tag
            detSimcard.Rows(fn - 1)("Descripcion") = TextBox10.Text
            detSimcard.Rows(fn - 1)("NUMSIMCARD") = TextBox19.Text
            detSimcard.Rows(fn - 1)("Cantidad") = 1
            detSimcard.Rows(fn - 1)("NumTelefono") = TextBox37.Text
            detSimcard.Rows(fn - 1)("CodSucursal") = TextBox35.Tag


        End If


    End Sub
    Private Function MakeTableSimcard()
        ' The table name "SimCard" has to match the MappingName in MakeStyleSimcard, or dgSimcard
        ' ignores that style.
        detSimcard = New DataTable("SimCard")

        Dim ColLin As New DataColumn("Lin", GetType(Long))
        Dim ColCodSim As New DataColumn("CodSimcard", GetType(String))
        Dim ColCodProducto As New DataColumn("CodProducto", GetType(String))
        Dim ColDesProducto As New DataColumn("Descripcion", GetType(String))
        Dim ColCanProducto As New DataColumn("NUMSIMCARD", GetType(String))
        Dim ColCantidad As New DataColumn("Cantidad", GetType(String))
        Dim ColPeso As New DataColumn("NumTelefono", GetType(String))
        Dim ColSuc As New DataColumn("CodSucursal", GetType(String))


        detSimcard.Columns.Add(ColLin)
        detSimcard.Columns.Add(ColCodSim)
        detSimcard.Columns.Add(ColCodProducto)
        detSimcard.Columns.Add(ColDesProducto)
        detSimcard.Columns.Add(ColCanProducto)
        detSimcard.Columns.Add(ColCantidad)
        detSimcard.Columns.Add(ColPeso)
        detSimcard.Columns.Add(ColSuc)


    End Function
    ''' <summary>
    ''' Defines which columns dgSimcard shows. A column missing from this style, such as CodSimcard
    ''' or CodSucursal, is not displayed.
    ''' </summary>
    Private Function MakeStyleSimcard()
        '///////////// ESTILO DE TABLAS //////////////////////////

        'DataGidTableStyle 01
        Dim myTableStyle5 As New DataGridTableStyle()
        myTableStyle5.MappingName = "SimCard"
        myTableStyle5.AlternatingBackColor = Color.LightGray
        myTableStyle5.AllowSorting = False
        'Nro.Línea
        Dim colnum9 As New DataGridTextBoxColumn()
        colnum9.MappingName = "Lin"
        colnum9.HeaderText = "Línea"
        colnum9.Width = 50
        myTableStyle5.GridColumnStyles.Add(colnum9)
        'CodProducto
        Dim colnum10 As New DataGridTextBoxColumn()
        colnum10.MappingName = "CodProducto"
        colnum10.HeaderText = "CodProducto"
        ' A width of 0 keeps CodProducto and Descripcion in the style but hides them on screen.
        colnum10.Width = 0
        myTableStyle5.GridColumnStyles.Add(colnum10)
        'Descripcion
        Dim colnum11 As New DataGridTextBoxColumn()
        colnum11.MappingName = "Descripcion"
        colnum11.HeaderText = "Descripcion"
        colnum11.Width = 0
        myTableStyle5.GridColumnStyles.Add(colnum11)
        'Simcard
        Dim colnum12 As New DataGridTextBoxColumn()
        colnum12.MappingName = "NUMSIMCARD"
        colnum12.HeaderText = "Número"
        ' The number column takes the width the form has left over. Example: a form 900 pixels
        ' wide gives 390.
        colnum12.Width = Me.Width - 510
        myTableStyle5.GridColumnStyles.Add(colnum12)
        'Telefono
        Dim colnum13 As New DataGridTextBoxColumn()
        colnum13.MappingName = "NumTelefono"
        colnum13.HeaderText = "Telefono Nº"
        colnum13.Width = 105
        myTableStyle5.GridColumnStyles.Add(colnum13)
        'Cantidad Vendida
        Dim colnum14 As New DataGridTextBoxColumn()
        colnum14.MappingName = "Cantidad"
        colnum14.HeaderText = "Cantidad"
        colnum14.Width = 55
        myTableStyle5.GridColumnStyles.Add(colnum14)

        myTableStyle5.SelectionBackColor = Color.PaleGreen

        ' The grid is read-only, so lines change only through the input boxes and CargarSimCard.
        dgSimcard.ReadOnly = True
        ' Clearing first lets this run after every added line without stacking several styles
        ' under the same SimCard mapping name.
        dgSimcard.TableStyles.Clear()
        dgSimcard.TableStyles.Add(myTableStyle5)

    End Function
    ''' <summary>
    ''' Opens the SIM panel as browse-only, with both inputs disabled. F4 in Ventas_KeyDown repeats
    ''' these steps.
    ''' </summary>
    Private Sub cmdMostrarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click
        DeshabilitarPaneles()
        Panel9.Visible = True
        Panel9.BringToFront()
        TextBox19.Enabled = False
        TextBox37.Enabled = False
        Button6.Focus()
    End Sub
    ''' <summary>
    ''' Closes the SIM panel. While a sale is open (cmdGrabar enabled) the entry panels come back
    ''' and focus goes to the product box; otherwise only Panel2 is enabled and focus goes to
    ''' cmdNuevo.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Panel9.Visible = False
        If cmdGrabar.Enabled Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdNuevo.Focus()
        End If
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Panel9.Visible = False
        Panel9.BringToFront()
        If cmdGrabar.Enabled = True Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Handles the form's keyboard shortcuts. The F-keys open panels, save, take payment or reset
    ''' the sale, and Escape closes the first visible panel in a fixed order.
    ''' </summary>
    Private Sub Ventas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown


        If e.Control = True And e.Alt = True And e.KeyCode = Keys.C Then
            Dim pross As New Process()
            pross.StartInfo.FileName = "calc.exe"
            pross.StartInfo.Arguments = "  "
            pross.Start()
            ' Dispose frees only the Process object here; the calculator that was started keeps
            ' running.
            pross.Dispose()
        End If

        If e.KeyCode = Keys.F2 Then
            DeshabilitarPaneles()
            Panel6.Visible = True
            Panel6.BringToFront()
            cmdSalirRango.Focus()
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
            TextBox37.Enabled = False
            Button6.Focus()
        End If
        ' F10 saves only while saving is enabled, and it then returns at once so no later shortcut
        ' runs on the same key press.
        If e.KeyCode = Keys.F10 Then
            If cmdGrabar.Enabled = True Then
                cmdGrabar_Click(sender, e)
                Exit Sub
            End If
        End If
        If e.KeyCode = Keys.F12 Then

            ' F12 opens payment and then runs the two Validated handlers directly, so the amounts
            ' are worked out before focus moves to the currency box.
            If cmdGrabar.Enabled = True And RadioButton1.Checked = True Then
                cmdCobro_Click(sender, e)
                TextBox23_Validated(sender, e)
                TextBox24_Validated(sender, e)
                TxtMoneda28.Focus()
            End If
        End If
        ' F9 clears the sale and its details, re-enables the controls and the panel buttons, and
        ' then searches by number. Because of the Else below, F6, Ctrl+N, F8 and Escape are only
        ' checked when the key is not F9.
        If e.KeyCode = Keys.F9 Then
            detVentas.Clear()
            limpiar()
            limpiarDetalle()
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            CheckBox1.Enabled = True
            CheckBox2.Enabled = True
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
            HabilitarShow()
            BuscarXNumero()
        Else
            If e.KeyCode = Keys.F6 Then
                ' F6 loads an order only after a sale has started, which here means TextBox4 is
                ' not empty.
                If TextBox4.Text.Length > 0 Then
                    CargarPedido()
                Else
                    Mensajes("No ha iniciado la Venta...")
                    Exit Sub
                End If
            End If
            If e.Control = True And e.KeyCode = Keys.N Then
                ' Ctrl+N starts a new sale only when no sale is open, that is, when cmdGrabar is
                ' disabled.
                If cmdGrabar.Enabled = False Then
                    Nuevo()
                End If
            End If
            If e.KeyCode = Keys.F8 Then
                ' F8 opens the instalment panel only for the RadioButton2 option and only when
                ' collection rows exist. PrimerVencimiento has to run first because it sets
                ' cuentacuota.
                If RadioButton2.Checked = True And detCobranza.Rows.Count > 0 Then
                    DehabilitarPaneles()
                    PrimerVencimiento()
                    If cuentacuota > 0 Then
                        MakeTotalesCobranza()

                        ' One instalment shows as 0 in the spinner; two or more show the count
                        ' itself.
                        If cuentacuota = 1 Then
                            NumericUpDown1.Value = 0
                        Else
                            NumericUpDown1.Value = cuentacuota
                        End If
                        btAceptar.Focus()

                    Else
                        NumericUpDown1.Focus()
                        ' Selects the first three characters of the spinner text so a new count
                        ' can be typed over them.
                        NumericUpDown1.Select(0, 3)
                    End If

                    Panel1.Visible = True
                    ' The focus choice is repeated after Panel1 is shown, because a control on a
                    ' hidden panel cannot take focus.
                    If cuentacuota > 0 Then btAceptar.Focus() Else NumericUpDown1.Focus()
                End If
            End If
            ' Escape closes only the first visible panel in this order: 1, 3, 4, 5, 7, 6, 8, 9,
            ' 10, 11. Each branch returns right away, so one key press closes one panel.
            If e.KeyCode = Keys.Escape Then
                If Panel1.Visible = True Then
                    Panel1.Visible = False

                    If cmdGrabar.Enabled Then
                        HabilitarPaneles()
                    Else
                        Panel2.Enabled = True
                        cmdNuevo.Focus()
                    End If
                    Exit Sub
                End If
                If Panel3.Visible = True Then
                    Panel3.Visible = False

                    If cmdGrabar.Enabled = True Then
                        HabilitarPaneles()
                    Else
                        Panel2.Enabled = True
                        cmdNuevo.Focus()
                    End If
                    Exit Sub
                End If
                If Panel4.Visible = True Then
                    Panel4.Visible = False

                    If cmdGrabar.Enabled = True Then
                        HabilitarPaneles()
                    Else
                        Panel2.Enabled = True
                        cmdNuevo.Focus()
                    End If
                    ' Closing Panel4 always recaptures the ranges, whether or not a sale is open.
                    CapturarRangos()
                    Exit Sub
                End If

                If Panel5.Visible = True Then
                    Panel5.Visible = False
                    If cmdGrabar.Enabled = True Then
                        HabilitarPaneles()
                    Else
                        Panel2.Enabled = True
                        cmdNuevo.Focus()
                    End If
                    Exit Sub
                End If
                If Panel7.Visible = True Then
                    Panel7.Visible = False
                    If cmdGrabar.Enabled = True Then
                        HabilitarPaneles()
                    Else
                        Panel2.Enabled = True
                        cmdNuevo.Focus()
                    End If
                    Exit Sub
                End If
                If Panel6.Visible = True Then
                    Panel6.Visible = False
                    If cmdGrabar.Enabled = True Then
                        HabilitarPaneles()
                    Else
                        Panel2.Enabled = True
                        cmdNuevo.Focus()
                    End If
                    Exit Sub
                End If

                If Panel8.Visible = True Then
                    Panel8.Visible = False
                    If cmdGrabar.Enabled = True Then
                        HabilitarPaneles()
                    Else
                        Panel2.Enabled = True
                        cmdNuevo.Focus()
                    End If
                    Exit Sub
                End If
                If Panel9.Visible = True Then
                    Panel9.Visible = False
                    If cmdGrabar.Enabled = True Then
                        HabilitarPaneles()
                    Else
                        Panel2.Enabled = True
                        cmdNuevo.Focus()
                    End If
                    Exit Sub
                End If
                If Panel10.Visible = True Then
                    Panel10.Visible = False
                    If cmdGrabar.Enabled = True Then
                        ' Closing Panel10 reloads the product quantities, but only while a sale is
                        ' open.
                        CargarCantidadesProducto()
                        HabilitarPaneles()

                    Else
                        Panel2.Enabled = True
                        cmdNuevo.Focus()
                    End If
                    Exit Sub
                End If

                If Panel11.Visible = True Then
                    Panel11.Visible = False

                    If cmdGrabar.Enabled = True Then
                        HabilitarPaneles()
                    Else
                        Panel2.Enabled = True
                        cmdNuevo.Focus()
                    End If
                    Exit Sub
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike Escape on Panel10, the cancel button always reloads the product quantities and also
    ''' clears MostrarPanel.
    ''' </summary>
    Private Sub cmdcancelaresn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancelaresn.Click
        Panel10.Visible = False
        MostrarPanel = False
        CargarCantidadesProducto()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Same key handling as the SIM box, except that the lookup searches EQUIPOSSTOCK for branch
    ''' TextBox17.Tag with ESTADO = 0.
    ''' </summary>
    Private Sub TextBox34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox34.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                cmdaceptaresn.Focus()
            Case 42
                MdBuscador.Buscar_Tabla("EQUIPOSSTOCK E INNER JOIN PRODUCTOS P ON E.CODPRODUCTO = P.CODPRODUCTO  LEFT OUTER JOIN COMPRAS C ON E.CODCOMPRA = C.CODCOMPRA ", "P.DESPRODUCTO", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.CODSUCURSAL = " & TextBox17.Tag & " AND E.ESTADO = 0  ---- ", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox34.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox34.Text = MdBuscador.Campo_numero_tablas
                End If
                e.Handled = True
            Case 0
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Checks the ESN against EQUIPOSSTOCK for branch TextBox17.Tag and passes the company code. A
    ''' nonzero result calls AgregarEsn at once, so leaving the box with a valid ESN adds it.
    ''' </summary>
    Private Sub TextBox34_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox34.Validated
        If TextBox34.Text.Trim.Length > 0 Then
            TextBox34.Tag = Principal.funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox34.Text.Trim.Replace("'", "''") & "'" & " AND CODSUCURSAL = " & TextBox17.Tag & " AND ESTADO = 0  ----", "", CStr(Principal.EmpCodigo))
            If TextBox34.Tag = 0 Then
                Mensajes("El  ESN " & TextBox34.Text.Trim & " no existe...")
                TextBox34.Focus()
                Exit Sub
            Else
                AgregarEsn()
            End If
        Else

        End If
    End Sub
    ''' <summary>
    ''' Adds the current product's code and barcode to two parallel lists, at most once per product,
    ''' so the same index in each list refers to one product.
    ''' </summary>
    Private Sub VerificarCodProducto()
        Dim Existe As Boolean = False
        For Each codigo As String In VectorProductoCodigo
            ' The stored strings are compared numerically with Val, so a code such as "007"
            ' matches a Tag of 7.
            If Val(codigo) = TextBox9.Tag Then
                Existe = True
                Exit For
            End If
        Next
        If Existe = False Then
            VectorProductoCodigo.Add(TextBox9.Tag)
            VectorProductoBarra.Add(TextBox9.Text)
        End If
    End Sub
End Class
