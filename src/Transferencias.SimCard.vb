Partial Public Class Transferencias
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs when the number box loses focus with text in it. It looks up the SIM card's stock code
    ''' among free cards (ESTADO = 0) of the origin branch in TextBox1.Tag and the product in
    ''' TextBox6.Tag, and stores that code in the Tag. A code of 0 means no match, and then nothing
    ''' is added. Otherwise the card goes straight into the detail through CargarSimCard.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text.Trim.Length > 0 Then
            ' The typed number has each single quote doubled before it goes into the SQL filter,
            ' so a quote in the text cannot end the literal early.
            TextBox22.Tag = funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox22.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & TextBox1.Tag & " AND ESTADO =  0 AND CODPRODUCTO = " & TextBox6.Tag & " ----", "", EmpCodigo)
            If TextBox22.Tag = 0 Then
                Mensajes("El SIMCARD " & TextBox22.Text.Trim & " no existe...")
                TextBox22.Focus()
            Else
                CargarSimCard()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter moves focus to Button6 when the box is empty, or to the add button otherwise. An
    ''' asterisk (42) opens the search dialog instead of being typed.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then
            If TextBox22.Text.Trim.Length = 0 Then
                Button6.Focus()
            Else
                pbAgregarSimcard.Focus()
            End If
        End If
        If intKeyAscii = 42 Then
            ' The search offers the same free SIM cards as the Validated lookup. It also shows
            ' each card's purchase date, formatted as DD/MM/AAAA through style 103, or blank when
            ' the card has no linked purchase.
            MdBuscador.Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN COMPRAS C ON S.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", "Buscar SIMCARD", "S.CODSUCURSAL = " & TextBox1.Tag & " AND S.ESTADO = 0 AND CODPRODUCTO = " & TextBox6.Tag & " ----AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of "0" means the search was closed without picking anything, so the Tag and
            ' text stay as they were.
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox22.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox22.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Adds the card in TextBox22, or replaces the selected row when EstadoDetalle7 is 2. It first
    ''' enforces a minimum of 5 characters, the quantity limit and uniqueness. It then rebuilds the
    ''' grid style and moves the grid cursor to the last row.
    ''' </summary>
    Private Sub CargarSimCard()
        Dim i As Integer, p As Integer, r As Integer
        Dim Fila As DataGridCell
        Dim NuevaFila As DataRow
        If TextBox22.Text.Trim.Length = 0 Then
            TextBox22.Focus()
            Exit Sub
        End If
        If TextBox22.Text.Trim.Length < 5 Then
            Mensajes("El Número de Simcard no es válido...")
            TextBox22.Focus()
            Exit Sub
        End If
        ' The filter limits the count to rows of the current product. CantidadAux holds the
        ' transfer quantity for that product, so with a quantity of 10 the eleventh card is
        ' refused. The limit is skipped in edit mode, because a replacement does not add a row.
        detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & ""
        If detSimcard.DefaultView.Count = CantidadAux And EstadoDetalle7 = 0 Then
            Mensajes("La cantidad de SimCard cargada no puede superar a la Cantidad de la Transferencia...")
            TextBox22.Text = ""
            TextBox22.Focus()
            detSimcard.DefaultView.RowFilter = ""
            ' The filter is cleared and the grid rebound before leaving, so the shared view is not
            ' left filtered.
            Me.dgSimcard.DataSource = detSimcard
            Exit Sub
        End If
        'verifica si no existe un registro con el mismo simcard
        For r = 0 To detSimcard.Rows.Count - 1
            ' The duplicate check walks the whole table, not the filtered view, so a card already
            ' listed under any product is refused.
            If TextBox22.Tag = detSimcard.Rows(r).Item("CodSimcard") Then
                Mensajes("SIMCARD ya fue cargado en el detalle...")
                detSimcard.DefaultView.RowFilter = ""
                TextBox22.Focus()
                Exit Sub
            End If
        Next r
        detSimcard.DefaultView.RowFilter = ""
        ' Verifica si la tabla para el detalle ya existe, si no la instancia
        Call MakeDataseSimCard()
        Call MakeStyleSimcard()
        ' Enlazamos el origen de datos del datagrid con el origen de datos del DataTable
        Me.dgSimcard.DataSource = detSimcard
        'Nos posicionamos en el ultimo registro del datagrid
        p = detSimcard.Rows.Count - 1
        Fila = New DataGridCell(p, 0)
        dgSimcard.CurrentCell = Fila
        TextBox22.Text = ""
        TextBox22.Focus()
    End Sub
    ''' <summary>
    ''' Builds a new empty detSimcard table named "SimCard", which is the name MakeStyleSimcard maps
    ''' its style to. Lin is the 1-based line number. The other columns, Cantidad included, are
    ''' typed as strings.
    ''' </summary>
    Private Function MakeTableSimcard() ' Crea la tabla en memoria
        Dim ColCantidad As DataColumn
        Dim ColCodProducto As DataColumn
        Dim ColCodSimCard As DataColumn
        Dim ColDescripcion As DataColumn
        Dim ColNumSimCard As DataColumn
        ' Se crea la tabla
        detSimcard = New DataTable("SimCard")
        ' Creamos la primera columna (Número de linea)
        Dim ColLinea As New DataColumn("Lin", GetType(System.Int64))
        ' Creamos la segunda columna (Código de simcard)
        ColCodSimCard = New DataColumn("CodSimcard", GetType(System.String))
        ' Creamos tercera columna (Código de producto)
        ColCodProducto = New DataColumn("CodProducto", GetType(System.String))
        ' Creamos la cuarta columna (Descripción)
        ColDescripcion = New DataColumn("Descripcion", GetType(System.String))
        ColNumSimCard = New DataColumn("NUMSIMCARD", GetType(System.String))
        ' Creamos la sexta columna (Cantidad)
        ColCantidad = New DataColumn("Cantidad", GetType(System.String))
        ' Se agrega la columna a la tabla
        detSimcard.Columns.Add(ColLinea)
        detSimcard.Columns.Add(ColCodSimCard)
        detSimcard.Columns.Add(ColCodProducto)
        detSimcard.Columns.Add(ColDescripcion)
        detSimcard.Columns.Add(ColNumSimCard)
        detSimcard.Columns.Add(ColCantidad)
    End Function
    ''' <summary>
    ''' Writes the card fields into detSimcard. A table with no rows is first rebuilt by
    ''' MakeTableSimcard, so the columns exist before the first card is added.
    ''' </summary>
    Private Sub MakeDataseSimCard()
        ' Obtiene la cantidad de filas que ya tiene el DataTable
        If detSimcard.Rows.Count = 0 Then
            Call MakeTableSimcard()
        End If
        ' Inserta los datos que se quieren agregar
        Dim contador As Integer
        Dim nuevoRenglon As DataRow
        ' EstadoDetalle7 = 2 means a row was picked in the grid. Linea_7 is its 1-based line, so
        ' row Linea_7 - 1 is overwritten, and both values are then reset so the next entry
        ' appends. In this mode the product comes from Panel8.Tag, which CargarLineaSimcard
        ' stored.
        If EstadoDetalle7 = 2 Then
            detSimcard.Rows.Item(Linea_7 - 1).Item("CodProducto") = Panel8.Tag
            detSimcard.Rows.Item(Linea_7 - 1).Item("CodSimcard") = TextBox22.Tag
            detSimcard.Rows.Item(Linea_7 - 1).Item("Descripcion") = TextBox7.Text
            detSimcard.Rows.Item(Linea_7 - 1).Item("NUMSIMCARD") = TextBox22.Text
            detSimcard.Rows.Item(Linea_7 - 1).Item("Cantidad") = 1
            Linea_7 = 0
            EstadoDetalle7 = 0
        Else
            contador = detSimcard.Rows.Count + 1
            nuevoRenglon = detSimcard.NewRow
            nuevoRenglon.Item("Lin") = contador
            detSimcard.Rows.Add(nuevoRenglon)
            detSimcard.Rows.Item(contador - 1).Item("CodProducto") = TextBox6.Tag
            detSimcard.Rows.Item(contador - 1).Item("CodSimcard") = TextBox22.Tag
            detSimcard.Rows.Item(contador - 1).Item("Descripcion") = TextBox7.Text
            detSimcard.Rows.Item(contador - 1).Item("NUMSIMCARD") = TextBox22.Text
            ' Each SIM row counts as one unit, which is why Grabar_NUEVO compares the row count
            ' with the line quantity.
            detSimcard.Rows.Item(contador - 1).Item("Cantidad") = 1
        End If
    End Sub
    ''' <summary>
    ''' Builds the grid style for the "SimCard" table. Only the line, number and quantity columns
    ''' are visible. CodProducto and Descripcion have width 0, and CodSimcard has no column style at
    ''' all.
    ''' </summary>
    Private Function MakeStyleSimcard()
        Dim tsSimcard As DataGridTableStyle
        Dim columna As DataGridTextBoxColumn
        tsSimcard = New DataGridTableStyle
        tsSimcard.MappingName = "SimCard"
        tsSimcard.AlternatingBackColor = Color.LightGray
        tsSimcard.AllowSorting = False
        columna = New DataGridTextBoxColumn
        columna.MappingName = "Lin"
        columna.HeaderText = "Línea"
        columna.Width = 50
        tsSimcard.GridColumnStyles.Add(columna)
        columna = New DataGridTextBoxColumn
        columna.MappingName = "CodProducto"
        columna.HeaderText = "CodProducto"
        columna.Width = 0
        tsSimcard.GridColumnStyles.Add(columna)
        columna = New DataGridTextBoxColumn
        columna.MappingName = "Descripcion"
        columna.HeaderText = "Descripcion"
        columna.Width = 0
        tsSimcard.GridColumnStyles.Add(columna)
        columna = New DataGridTextBoxColumn
        columna.MappingName = "NUMSIMCARD"
        columna.HeaderText = "Número"
        ' The number column fills the space left by the form. A form 900 pixels wide gives a
        ' column of 422.
        columna.Width = Me.Width - 478
        tsSimcard.GridColumnStyles.Add(columna)
        columna = New DataGridTextBoxColumn
        columna.MappingName = "Cantidad"
        columna.HeaderText = "Cantidad"
        columna.Width = 55
        tsSimcard.GridColumnStyles.Add(columna)
        tsSimcard.SelectionBackColor = Color.PaleGreen
        Me.dgSimcard.ReadOnly = True
        Me.dgSimcard.TableStyles.Clear()
        Me.dgSimcard.TableStyles.Add(tsSimcard)
    End Function
    Private Sub pbEliminarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
        EliminarSimCard()
    End Sub
    ''' <summary>
    ''' Removes the grid row chosen earlier with a click, which set Linea_7. Nothing happens when
    ''' the table is empty or no row is selected.
    ''' </summary>
    Private Sub EliminarSimCard()
        Dim LineaAEliminar As Integer
        Dim dts As DataSet
        Dim i As Integer
        Dim msj As frmMensaje
        ' Verifica si el DataTable tiene renglones
        If detSimcard.Rows.Count = 0 Then
            TextBox22.Focus()
            Exit Sub
        End If
        If Linea_7 = 0 Then
            Exit Sub
        End If
        ' Llamamos al formulario de confirmación
        msj = New frmMensaje
        msj.lblMensaje.Text = "Desea eliminar el Detalle " & detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") & " "
        msj.ShowDialog()
        If msj.DialogResult = DialogResult.Yes Then
            dts = New DataSet
            ' Eliminamos el renglón de detalle
            LineaAEliminar = Linea_7 - 1
            ' After the delete every remaining row is renumbered. This keeps Lin equal to its
            ' position plus one, which CargarLineaSimcard and MakeDataseSimCard rely on when they
            ' index with Linea_7 - 1.
            detSimcard.Rows(LineaAEliminar).Delete()
            EstadoDetalle7 = 0
            Linea_7 = 0
            'Recorremos el detSimcard para reajustar el numero de linea
            For i = 0 To detSimcard.Rows.Count - 1
                detSimcard.Rows(i).Item("Lin") = i + 1
            Next i
            ' When the last row goes, the styles and data source are cleared before the style is
            ' rebuilt.
            If detSimcard.Rows.Count = 0 Then
                Me.dgSimcard.TableStyles.Clear()
                Me.dgSimcard.DataSource = Nothing
            End If
            Call MakeStyleSimcard()
            TextBox22.Text = ""
            TextBox22.Focus()
        Else
            ' Answering No keeps the clicked row in edit mode, so the next add replaces it.
            EstadoDetalle7 = 2
        End If
        msj.Dispose()
    End Sub
    Private Sub pbAgregarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
        ' Text that is present with a Tag of 0 means the Validated lookup found no card. Appending
        ' "" turns a Nothing Tag into text that Val reads as 0.
        If TextBox22.Text.Trim.Length > 0 AndAlso Val(TextBox22.Tag & "") = 0 Then
            TextBox22.Focus()
            Exit Sub
        End If
        CargarSimCard()
    End Sub
    ''' <summary>
    ''' Reads column 0 of the clicked row, the Lin value, into Linea_7. It then selects that row and
    ''' loads it for editing. Any exception, for example from a click outside the rows, is
    ''' swallowed.
    ''' </summary>
    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp
        Dim dg As DataGrid
        Dim hti As DataGrid.HitTestInfo
        Try
            dg = CType(sender, DataGrid)
            hti = dg.HitTest(e.X, e.Y)
            Linea_7 = dgSimcard.Item(hti.Row, 0)
            dgSimcard.Select(hti.Row)
            CargarLineaSimcard()
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Copies the selected row back into the input box and its Tag, then sets EstadoDetalle7 to 2
    ''' so the next add overwrites this row.
    ''' </summary>
    Private Sub CargarLineaSimcard()
        Panel8.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodProducto")
        TextBox22.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodSimcard")
        TextBox22.Text = detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD")
        TextBox22.Focus()
        EstadoDetalle7 = 2
    End Sub
    ''' <summary>
    ''' The panel opens with the number box disabled, so the list can be viewed but not extended
    ''' from here.
    ''' </summary>
    Private Sub cmdMostrarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click
        DeshabilitarPaneles()
        Panel8.Visible = True
        Panel8.BringToFront()
        TextBox22.Enabled = False
        Button6.Focus()
    End Sub
    ''' <summary>
    ''' Replaces detSimcard with the cards already saved for the transfer code in TextBox8. The
    ''' style is applied only when there are rows, and an empty result unbinds the grid.
    ''' </summary>
    Private Sub CargarSimCardBinds()
        If TextBox8.Text.Trim.Length > 0 Then
            detSimcard = Me.SentTransferencias.CargarSimCard(TextBox8.Text)
            If detSimcard.Rows.Count > 0 Then
                Me.dgSimcard.DataSource = detSimcard
                Call MakeStyleSimcard()
            Else
                Me.dgSimcard.DataSource = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' F2, F3 and F4 open the panels for ranges, ESN and SIM cards. Escape closes only one visible
    ''' panel per press, checked in a fixed order. Closing Panel1 also rebuilds the range text of
    ''' each line through CapturarRangos.
    ''' </summary>
    Private Sub Transferencias_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Then
            DeshabilitarPaneles()
            Panel4.Visible = True
            Panel4.BringToFront()
            cmdSalirRango.Focus()
        End If
        If e.KeyCode = Keys.F3 Then
            DeshabilitarPaneles()
            Panel7.Visible = True
            Panel7.BringToFront()
            TextBox21.Enabled = False
            Button4.Focus()
        End If
        If e.KeyCode = Keys.F4 Then
            DeshabilitarPaneles()
            Panel8.Visible = True
            Panel8.BringToFront()
            TextBox22.Enabled = False
            Button6.Focus()
        End If
        If e.KeyCode = Keys.Escape Then
            If Panel1.Visible = True Then
                Panel1.Visible = False
                HabilitarPaneles()
                CapturarRangos()
                Exit Sub
            End If
            If Panel3.Visible = True Then
                Panel3.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If
            If Panel4.Visible = True Then
                Panel4.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If
            If Panel5.Visible = True Then
                Panel5.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If
            If Panel7.Visible = True Then
                Panel7.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If
            If Panel8.Visible = True Then
                Panel8.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If
            ' With no panel open, Escape closes the form. While cmdGrabar is enabled it asks for
            ' confirmation first.
            If cmdGrabar.Enabled = True Then
                If MsgBox("¿Desea Cancelar la carga de este Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Transferencias") = MsgBoxResult.Yes Then
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each detail panel rebuilds its grid style whenever it is shown or hidden, so a table
    ''' replaced in between is still styled.
    ''' </summary>
    Private Sub Panel8_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel8.VisibleChanged
        MakeStyleSimcard()
        Me.Refresh()
    End Sub
    Private Sub Panel7_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel7.VisibleChanged
        MakeStyleDSN()
        Me.Refresh()
    End Sub
    Private Sub Panel5_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel5.VisibleChanged
        MakeStyleRangos()
        Me.Refresh()
    End Sub
    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.VisibleChanged
        MakeStyleRangosGenerados()
        Me.Refresh()
    End Sub
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        MakeStyleTarjeta()
        Me.Refresh()
    End Sub
    Private Sub Button1_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Panel3.Visible = True Then
            Panel3.Visible = False
        Else
            Panel3.Visible = True
        End If
    End Sub
    Private Sub pbAgregarDsn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click
        CargarDsn()
    End Sub
    ''' <summary>
    ''' Turns the three detail-view buttons (TPY, SIM card, ESN) back on after a save or cancel.
    ''' </summary>
    Private Sub HabilitarShow()
        Me.cmdMostrarTPY.Enabled = True
        Me.cmdMostrarSimcard.Enabled = True
        Me.CmdMostrarESN.Enabled = True
    End Sub
    ''' <summary>
    ''' Fills in the end code of a card range only when a numeric start is typed and the end box is
    ''' empty. It adds the units still missing for the product, less one, and then left-pads with
    ''' zeros to the start's length.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim i As Long
        Dim p As Long
        Dim can As Decimal
        can = 0
        If TextBox9.Text.Trim.Length > 0 And TextBox20.Text.Trim.Length = 0 Then
            If IsNumeric(TextBox9.Text.Trim) Then
                detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & " "
                For i = 0 To detTarjeta.DefaultView.Count - 1
                    can = can + detTarjeta.DefaultView(i).Item("Cantidad")
                Next
                detTarjeta.DefaultView.RowFilter = ""
                ' Start 000100, CantidadAux 50 and 20 units already loaded give 100 + (50 - 1 -
                ' 20) = 129. That is "129", which is padded to "000129".
                TextBox20.Text = (CDec(TextBox9.Text.Trim) + CDec(CantidadAux - 1 - can)).ToString()
                If TextBox20.Text.Trim.Length <> TextBox9.Text.Trim.Length Then
                    For p = 1 To TextBox9.Text.Trim.Length - TextBox20.Text.Trim.Length
                        TextBox20.Text = "0" & TextBox20.Text
                    Next p
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' For each transfer line, this joins the Desde / Hasta pairs of every detTarjeta row of the
    ''' same product into the line's Rangos column. Rows 1000/1049 and 2000/2009 give "1000 / 1049
    ''' --  2000 / 2009  --  ".
    ''' </summary>
    Public Function CapturarRangos() As String
        Dim i As Long
        Dim p As Long
        Dim cadena As String
        Dim regs As Long
        cadena = ""
        If detTarjeta.Rows.Count = 0 Then
            cadena = "0"
        End If
        cadena = ""
        For i = 0 To detTransferencias.Rows.Count - 1
            detTarjeta.DefaultView.RowFilter = "CodProducto = " & detTransferencias.Rows(i).Item("CodProducto") & " "
            If detTarjeta.DefaultView.Count > 0 Then
                detTarjeta.DefaultView.RowFilter = ""
                For p = 0 To detTarjeta.Rows.Count - 1
                    If detTransferencias.Rows.Item(i).Item("CodProducto") = detTarjeta.Rows.Item(p).Item("CodProducto") Then
                        cadena = cadena & detTarjeta.Rows.Item(p).Item("DesdeCodigo") & " / " & detTarjeta.Rows.Item(p).Item("HastaCodigo") & Space(2) & " -- " & Space(2)
                    End If
                Next p
            Else
                detTarjeta.DefaultView.RowFilter = ""
            End If
            detTransferencias.Rows.Item(i).item("Rangos") = cadena
            ' The text is reset after each line, so each Rangos value holds only its own product's
            ' ranges.
            cadena = ""
        Next
        Return cadena
    End Function
    ''' <summary>
    ''' Shows a self-hiding popup. The text "0" means no message, so validators that return "0" on
    ''' success can pass their result straight in.
    ''' </summary>
    Private Sub Mensajes(ByVal Mensajes_desplegar As String)
        If Mensajes_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "OndaNet"
            WinPopup1.WinPopupMensaje = Mensajes_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25 ' Velocidad de reaparición 
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows move between the exchange-rate box and the product box, the fields before
    ''' and after this one.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub cmdimprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdimprimir.Click

        ' When TextBox8.Tag is positive, it is used as an acopio code. If that code still has rows
        ' in PEDIDONOCUBIERTO, printing needs a Yes answer. Otherwise the voucher prints directly.
        If TextBox8.Tag > 0 Then
            If funcion.Maximo("CODACOPIO", "PEDIDONOCUBIERTO WHERE CODACOPIO = " & TextBox8.Tag & " ") > 0 Then
                Dim msj As frmMensaje
                msj = New frmMensaje
                msj.lblMensaje.Text = "Esta Remisión contiene productos no cubiertos con el stock, desea continuar ?"
                msj.ShowDialog()
                If msj.DialogResult = DialogResult.Yes Then
                    Call IMPRIMIRCOMPROBANTEANKA()
                End If
                msj.Dispose()
            Else
                Call IMPRIMIRCOMPROBANTEANKA()
            End If
        Else
            Call IMPRIMIRCOMPROBANTEANKA()
        End If
    End Sub

    Private Sub IMPRIMIRCOMPROBANTEANKA()
        ImprimirComprobante()
    End Sub

    ''' <summary>
    ''' The validation helper fills Label23 and the Tag from CLIENTES for the typed number. Its
    ''' returned text goes to Mensajes, where "0" shows nothing.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Me.Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox12, Label23, "CODCLIENTE", "CLIENTES", "APELLIDO", "NUMCLIENTE", EmpCodigo))
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If intKeyAscii = 42 Then
            ' The asterisk search lists only clients whose linked provider has a non-empty
            ' NUMEROTOL.
            MdBuscador.Buscar_Tabla("CLIENTES C INNER JOIN PROVEEDOR P ON C.CODPROVEEDOR = P.CODPROVEEDOR", "C.APELLIDO", "C.CODCLIENTE", "C.NUMCLIENTE", "Buscar Cliente", "P.NUMEROTOL <> '' AND C.CODEMPRESA = ", "", "", "P.NUMEROTOL", "PDA", "", "", "", "", "", "", "")
            ' A key of 0 means the search was closed without a choice, so the client fields stay
            ' as they were.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox12.Tag = MdBuscador.Campo_clave_tablas
                TextBox12.Text = MdBuscador.Campo_numero_tablas
                Label23.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub
End Class
