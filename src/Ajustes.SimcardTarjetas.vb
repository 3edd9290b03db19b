Imports System.Data.SqlClient
Imports SentAjustes.Ajustes
Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a new table style for the card grid on every call and swaps it in for the old one. It
    ''' applies only while the bound table is named "Tarjetas". Only the columns listed here are
    ''' shown, so NumTpy, CuatroPrimero, CuatroUltimo and the other detTarjetas columns stay hidden.
    ''' </summary>
    Private Function MakeStyleTarjeta()
        Dim TableStiles As New DataGridTableStyle
        TableStiles.MappingName = "Tarjetas"
        TableStiles.AlternatingBackColor = Color.LightGray
        TableStiles.AllowSorting = False
        Dim Column As DataGridTextBoxColumn

        Column = New DataGridTextBoxColumn
        Column.MappingName = "Lin"
        Column.HeaderText = "Línea"
        Column.Width = 50
        TableStiles.GridColumnStyles.Add(Column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "CodProducto"
        Column.HeaderText = "CodProducto"
        ' Width 0 keeps CodProducto in the style but invisible, and the row still holds its value.
        Column.Width = 0
        TableStiles.GridColumnStyles.Add(Column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "Descripcion"
        Column.HeaderText = "Descripcion"
        Column.Width = 0
        TableStiles.GridColumnStyles.Add(Column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "DesdeCodigo"
        Column.HeaderText = "Desde"
        Column.Width = 85
        TableStiles.GridColumnStyles.Add(Column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "HastaCodigo"
        Column.HeaderText = "Hasta"
        Column.Width = 85
        TableStiles.GridColumnStyles.Add(Column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "Cantidad"
        Column.HeaderText = "Cantidad"
        Column.Width = 62
        TableStiles.GridColumnStyles.Add(Column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "CantidadTotal"
        Column.HeaderText = "Cantidad Total"
        Column.Width = 80
        TableStiles.GridColumnStyles.Add(Column)

        TableStiles.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so rows change only through the text boxes and the accept paths
        ' that rewrite a row from Linea_8.
        Me.dgTarjeta.ReadOnly = True

        ' Clearing comes first because adding a second style with the same MappingName makes the
        ' collection throw.
        Me.dgTarjeta.TableStyles.Clear()

        Me.dgTarjeta.TableStyles.Add(TableStiles)

    End Function


    ''' <summary>
    ''' A click reads the first grid column into Linea_7, which the load and save methods use as a
    ''' 1-based index (Linea_7 - 1) into detSimcard. Any exception from the hit test or the load is
    ''' dropped by the empty Catch.
    ''' </summary>
    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp
        Try

            Dim myDataGrid As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            Linea_7 = dgSimcard.Item(hti.Row, 0)
            dgSimcard.Select(hti.Row)
            CargarLineaSimcard()
        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Reads the clicked row's "Lin" value, the first column in MakeStyleTarjeta, into Linea_8. It
    ''' then loads that row into the range fields for editing, and any exception is dropped.
    ''' </summary>
    Private Sub dgTarjeta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        Try

            Dim myDataGrid As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            Linea_8 = dgTarjeta.Item(hti.Row, 0)
            dgTarjeta.Select(hti.Row)
            CargarLineaTarjetas()
        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The row's product is kept in Panel9.Tag so that MakeDataseSimCard writes it back unchanged.
    ''' Setting EstadoDetalle7 to 2 makes the next save rewrite this row instead of appending, and
    ''' it also skips the count limit in CargarSimCard.
    ''' </summary>
    Private Sub CargarLineaSimcard()

        Panel9.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodProducto")
        TextBox19.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodSimcard")
        TextBox19.Text = detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD")
        TextBox19.Focus()
        EstadoDetalle7 = 2

    End Sub

    ''' <summary>
    ''' The row's product goes to Panel1.Tag and its range to the two serial boxes. Modificar makes
    ''' the next save rewrite row Linea_8, and it also turns off the overlap and quantity checks in
    ''' cmdAceptarTpy_Click, since those run only in Llenar.
    ''' </summary>
    Private Sub CargarLineaTarjetas()

        Panel1.Tag = detTarjetas.Rows(Linea_8 - 1).Item("CodProducto")
        TextBox5.Tag = detTarjetas.Rows(Linea_8 - 1).Item("CodTpy")
        TextBox5.Text = detTarjetas.Rows(Linea_8 - 1).Item("DesdeCodigo")
        TextBox20.Text = detTarjetas.Rows(Linea_8 - 1).Item("HastaCodigo")
        TextBox5.Focus()
        EstadoDetalle8 = ESt_Detalle.Modificar

    End Sub

    Private Sub pbAgregarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
        ' In stock mode, a typed serial with no looked-up code in TextBox19.Tag is not added.
        ' Appending "" turns a Nothing tag into "", so Val gives 0.
        If RadioButton2.Checked AndAlso TextBox19.Text.Trim.Length > 0 AndAlso Val(TextBox19.Tag & "") = 0 Then
            TextBox19.Focus()
            Exit Sub
        End If
        CargarSimCard()

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: the product's count limit, then duplicates, then serial length.
    ''' Only after all three pass does MakeDataseSimCard write the row and the grid rebind.
    ''' </summary>
    Private Sub CargarSimCard()

        If TextBox19.Text.Trim.Length = 0 Then
            TextBox19.Focus()
            Exit Sub
        End If
        ' The filter narrows DefaultView to the current product, so Count is that product's rows
        ' only. The filter is cleared before the scans and on every exit so that the grid shows
        ' all rows again.
        detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""


        ' Reaching CantidadAux rows blocks another add for that product; with a limit of 5 and 5
        ' rows, the sixth is refused. In edit mode (EstadoDetalle7 = 2) the check is skipped
        ' because the row count does not grow.
        If detSimcard.DefaultView.Count = CantidadAux And EstadoDetalle7 = 0 Then
            Principal.Mensaje("La cantidad de SimCard cargada no puede superar a la Cantidad de Ajuste...", WinPopup1)
            TextBox19.Text = ""
            TextBox19.Focus()
            detSimcard.DefaultView.RowFilter = ""
            dgSimcard.DataSource = detSimcard

            Exit Sub
        Else
            Dim i As Integer
            detSimcard.DefaultView.RowFilter = ""
            ' The duplicate scan covers rows of every product. Stock mode compares the looked-up
            ' code in Tag, and the other mode compares the typed serial text.
            If RadioButton2.Checked = True Then

                For i = 0 To detSimcard.Rows.Count - 1

                    If TextBox19.Tag = detSimcard.Rows(i).Item("CodSimcard") Then

                        Principal.Mensaje("SIMCARD ya fue cargado en el detalle...", WinPopup1)
                        TextBox19.Focus()
                        Exit Sub

                    End If
                Next

            Else
                For i = 0 To detSimcard.Rows.Count - 1

                    If TextBox19.Text = detSimcard.Rows(i).Item("NUMSIMCARD") Then

                        Principal.Mensaje("SIMCARD ya fue cargado en el detalle...", WinPopup1)
                        TextBox19.Focus()
                        Exit Sub

                    End If
                Next
            End If

        End If

        ' Only serials shorter than 10 characters are refused, so a 9-digit serial fails and
        ' longer ones pass. This runs after the duplicate check.
        If TextBox19.Text.Trim.Length > 0 And TextBox19.Text.Trim.Length < 10 Then
            Principal.Mensaje("El número de serie debe tener 10 digitos...", WinPopup1)
            TextBox19.Focus()
            Exit Sub
        End If
        detSimcard.DefaultView.RowFilter = ""
        MakeDataseSimCard()
        MakeStyleSimcard()
        dgSimcard.DataSource = detSimcard
        ' After rebinding, the last row is selected even when an existing row was rewritten.
        Dim UnaFila As Integer = detSimcard.Rows.Count - 1
        Dim ACell As New DataGridCell(UnaFila, 0)
        dgSimcard.CurrentCell = ACell
        TextBox19.Text = ""
        TextBox19.Focus()

    End Sub

    ''' <summary>
    ''' This is the single-TPY counterpart of CargarSimCard, working on detTarjetas. It applies the
    ''' same limit, duplicate and rebind steps, but there is no length check and the new row is not
    ''' selected.
    ''' </summary>
    Private Sub CargarTpy()

        If TextBox5.Text.Trim.Length = 0 Then
            TextBox5.Focus()
            Exit Sub
        End If

        detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        ' This limit counts rows, each stored with Cantidad 1. The range path in
        ' cmdAceptarTpy_Click instead sums the Cantidad column.
        If detTarjetas.DefaultView.Count = CantidadAux And EstadoDetalle8 = ESt_Detalle.Llenar Then

            Principal.Mensaje("La cantidad de Tpy´s cargada no puede superar a la Cantidad de Ajuste...", WinPopup1)
            TextBox5.Text = ""
            TextBox5.Focus()
            detTarjetas.DefaultView.RowFilter = ""
            dgTarjeta.DataSource = detTarjetas

            Exit Sub
        Else
            Dim i As Integer
            detTarjetas.DefaultView.RowFilter = ""
            If RadioButton2.Checked = True Then
                For i = 0 To detTarjetas.Rows.Count - 1

                    If TextBox5.Tag = detTarjetas.Rows(i).Item("CodTpy") Then

                        Principal.Mensaje("TPY ya fue cargado en el detalle...", WinPopup1)
                        TextBox5.Focus()
                        Exit Sub

                    End If
                Next
            Else
                For i = 0 To detTarjetas.Rows.Count - 1
                    If TextBox5.Text = detTarjetas.Rows(i).Item("NUMTPY") Then

                        Principal.Mensaje("TPY ya fue cargado en el detalle...", WinPopup1)
                        TextBox5.Focus()
                        Exit Sub

                    End If
                Next

            End If


        End If
        detTarjetas.DefaultView.RowFilter = ""
        MakeDataseTarjetas()
        MakeStyleTarjeta()
        dgTarjeta.DataSource = detTarjetas
        TextBox5.Text = ""
        TextBox5.Focus()


    End Sub


    ''' <summary>
    ''' MakeTableSimcard runs whenever detSimcard has no rows, not only before the first use. An
    ''' edit writes back the original product from Panel9.Tag, while a new row takes the current
    ''' product from TextBox9.Tag.
    ''' </summary>
    Private Sub MakeDataseSimCard()

        If detSimcard.Rows.Count = 0 Then
            MakeTableSimcard()
        End If

        If EstadoDetalle7 = 2 Then

            detSimcard.Rows(Linea_7 - 1).Item("CodProducto") = Panel9.Tag
            detSimcard.Rows(Linea_7 - 1).Item("CodSimcard") = TextBox19.Tag
            detSimcard.Rows(Linea_7 - 1).Item("Descripcion") = TextBox10.Text
            detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") = TextBox19.Text
            detSimcard.Rows(Linea_7 - 1).Item("Cantidad") = 1
            detSimcard.Rows(Linea_7 - 1).Item("NumTelefono") = ""
            ' Resetting both values makes the next save append instead of overwriting the row just
            ' edited.
            Linea_7 = 0
            EstadoDetalle7 = 0

        Else
            ' Lin is Count + 1 so that it matches the 1-based position that Linea_7 - 1 relies on.
            ' With 3 rows, the new row gets Lin 4 at index 3.
            Dim NumFila As Integer = detSimcard.Rows.Count + 1
            Dim UnaFila As DataRow = detSimcard.NewRow()

            UnaFila("Lin") = NumFila
            detSimcard.Rows.Add(UnaFila)
            detSimcard.Rows(NumFila - 1).Item("CodProducto") = TextBox9.Tag
            detSimcard.Rows(NumFila - 1).Item("CodSimcard") = TextBox19.Tag
            detSimcard.Rows(NumFila - 1).Item("Descripcion") = TextBox10.Text
            detSimcard.Rows(NumFila - 1).Item("NUMSIMCARD") = TextBox19.Text
            detSimcard.Rows(NumFila - 1).Item("Cantidad") = 1
            detSimcard.Rows(NumFila - 1).Item("NumTelefono") = ""

        End If


    End Sub

    ''' <summary>
    ''' Same pattern as MakeDataseSimCard for single TPYs: edits keep the product from Panel1.Tag,
    ''' new rows use TextBox9.Tag, and every row gets Cantidad 1.
    ''' </summary>
    Private Sub MakeDataseTarjetas()

        If detTarjetas.Rows.Count = 0 Then
            MakeTableTarjeta()
        End If

        If EstadoDetalle8 = ESt_Detalle.Modificar Then

            detTarjetas.Rows(Linea_8 - 1).Item("CodProducto") = Panel1.Tag
            detTarjetas.Rows(Linea_8 - 1).Item("CodTpy") = TextBox5.Tag
            detTarjetas.Rows(Linea_8 - 1).Item("Descripcion") = TextBox10.Text
            detTarjetas.Rows(Linea_8 - 1).Item("NUMTPY") = TextBox5.Text
            detTarjetas.Rows(Linea_8 - 1).Item("Cantidad") = 1
            ' Resetting both values returns the form to append mode, which also re-enables the
            ' limit and overlap checks that test for Llenar.
            Linea_8 = 0
            EstadoDetalle8 = ESt_Detalle.Llenar

        Else
            Dim NumFila As Integer = detTarjetas.Rows.Count + 1
            Dim UnaFila As DataRow = detTarjetas.NewRow()

            UnaFila("Lin") = NumFila
            detTarjetas.Rows.Add(UnaFila)
            detTarjetas.Rows(NumFila - 1).Item("CodProducto") = TextBox9.Tag
            detTarjetas.Rows(NumFila - 1).Item("CodTpy") = TextBox5.Tag
            detTarjetas.Rows(NumFila - 1).Item("Descripcion") = TextBox10.Text
            detTarjetas.Rows(NumFila - 1).Item("NUMTPY") = TextBox5.Text
            detTarjetas.Rows(NumFila - 1).Item("Cantidad") = 1

        End If

    End Sub

    ''' <summary>
    ''' Either arrow key moves focus from the serial box to Button6.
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
    ''' Up and Down both move focus between the first and last serial boxes, and TextBox20_KeyDown
    ''' moves it back.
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

    ''' <summary>
    ''' Enter moves focus to Button6. An asterisk (code 42) in stock mode opens a search over the
    ''' product's available simcards in the branch in TextBox2.Tag. The asterisk itself is always
    ''' suppressed, as is a zero character.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If k = Windows.Forms.Keys.Enter Then
            Button6.Focus()
        End If

        If k = 42 And RadioButton2.Checked = True Then
            Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN COMPRAS C ON S.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", "Buscar SIMCARD", _
                "S.CODSUCURSAL = " & TextBox2.Tag & " AND S.ESTADO = 0 AND S.CODPRODUCTO = " & TextBox9.Tag & " ----AND CODEMPRESA = ", _
                "", "", "", "", "", "", "", "", "", "", "")
            ' Buscar_Tabla returns its choice through the shared Campo_clave_tablas and
            ' Campo_numero_tablas. Only a key other than "0" is copied, into Tag and into the
            ' serial text.
            If Campo_clave_tablas <> "0" Then
                TextBox19.Tag = Val(Campo_clave_tablas)
                TextBox19.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If

        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as TextBox19_KeyPress, over available TPY stock; the chosen code goes to
    ''' TextBox5.Tag, and Enter moves to the last serial.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If k = Windows.Forms.Keys.Enter Then
            TextBox20.Focus()
        End If

        If k = 42 And RadioButton2.Checked = True Then
            Buscar_Tabla("TPYSTOCK S LEFT OUTER JOIN COMPRAS C ON S.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "S.CODTPY", "S.NUMPTY", "Buscar TPY", _
                "S.CODSUCURSAL = " & TextBox2.Tag & " AND S.ESTADO = 0 AND S.CODPRODUCTO = " & TextBox9.Tag & " ---- AND CODEMPRESA = ", _
                "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox5.Tag = Val(Campo_clave_tablas)
                TextBox5.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If

        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An asterisk copies the first serial into the last, making a one-card range: 10000000100 to
    ''' 10000000100 gives a count of 1. Enter moves to the accept button.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If k = Windows.Forms.Keys.Enter Then
            cmdAceptarTpy.Focus()
        End If

        If k = 42 Then
            TextBox20.Text = TextBox5.Text
            e.Handled = True
        End If

        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs when focus leaves a non-empty serial box. In stock mode, a first lookup checks that the
    ''' serial exists among available stock for the product, and a second adds the branch filter and
    ''' stores the code in Tag; 0 then means the serial exists but belongs to another branch. With
    ''' RadioButton1 checked, a serial already in stock is refused. Single quotes are doubled so the
    ''' serial fits inside the quoted literal.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated

        If RadioButton1.Checked = False Then
            If TextBox19.Text.Trim.Length > 0 Then
                If Principal.funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" + TextBox19.Text.Trim.Replace("'", "''") + "' AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----- ", "", "") > 0 Then
                    TextBox19.Tag = Principal.funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" + TextBox19.Text.Trim.Replace("'", "''") + "' AND CODSUCURSAL = " & TextBox2.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo)
                    If TextBox19.Tag = 0 Then
                        Principal.Mensaje("Simcard" + TextBox19.Text.Trim + "  no pertenece a la Sucursal " + Label1.Text, WinPopup1)
                        TextBox19.Focus()
                        Exit Sub
                    Else
                        ' The lookup has already filled TextBox19.Tag, so the stock-mode check in
                        ' pbAgregarSimcard_Click is met and CargarSimCard adds the row right away.
                        CargarSimCard()
                    End If
                Else
                    Principal.Mensaje("Simcard " + TextBox19.Text.Trim + " no existe o no se encuentra en la Sucursal " + Label1.Text, WinPopup1)
                    TextBox19.Focus()

                End If
            Else
                Exit Sub
            End If

        Else

            If TextBox19.Text.Trim.Length > 0 Then
                If Principal.funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD", TextBox19.Text.Trim.Replace("'", "''") + "' AND CODPRODUCTO = " & TextBox9.Tag & "  AND ESTADO = 0 ----", EmpCodigo) > 0 Then
                    Principal.Mensaje("Número de Simcard ya se encuentra cargado en el Stock de Simcard's...", WinPopup1)
                    TextBox19.Focus()
                    Exit Sub
                Else
                    CargarSimCard()
                End If
            End If

        End If

    End Sub


End Class
