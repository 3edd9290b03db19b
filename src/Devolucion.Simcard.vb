' Manages the return form's three detail side panels: ESN equipment serials, SIM cards and prepaid
' cards. Each panel opens over the main entry controls, which stay disabled until the panel's
' close button re-enables them. A SIM card is typed into TextBox5 or picked with the '*' lookup,
' checked against stock (the matching CODSIMCARD lands in TextBox5.Tag), then added to the
' in-memory detSimcard table shown in dgSimcard. Clicking a grid row stores its 1-based Lin in
' Linea_7 (Linea_8 for prepaid cards). For SIM cards that click also sets EstadoDetalle7 to 2, so
' the next add overwrites that row instead of appending, and deletes use the same Linea value and
' then renumber Lin.
Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Disables the header and detail inputs while a side panel is open; the three show buttons are
    ''' left as they are, whereas HabilitarPaneles also re-enables them.
    ''' </summary>
    Private Sub DeshabilitarPaneles()
        TextBox11.Enabled = False
        TextBox2.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        Fecha1.Enabled = False
        TextBox6.Enabled = False
        TextBox7.Enabled = False
        TextBox8.Enabled = False
        TextBox13.Enabled = False
        TextBox9.Enabled = False
        TextBox10.Enabled = False
        TxtMoneda3.Enabled = False
        TxtMoneda4.Enabled = False
        TxtMoneda6.Enabled = False

        DgDetalle.Enabled = False
        Panel2.Enabled = False
    End Sub

    ''' <summary>
    ''' Reverses DeshabilitarPaneles and also re-enables the three show buttons, so closing any side
    ''' panel restores all of them.
    ''' </summary>
    Private Sub HabilitarPaneles()
        TextBox11.Enabled = True
        TextBox2.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        Fecha1.Enabled = True
        TextBox6.Enabled = True
        TextBox7.Enabled = True
        TextBox8.Enabled = True
        TextBox13.Enabled = True

        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda6.Enabled = True
        DgDetalle.Enabled = True
        Panel2.Enabled = True
        cmdMostrarTPY.Enabled = True
        CmdMostrarESN.Enabled = True
        cmdMostrarSimcard.Enabled = True
    End Sub

    ''' <summary>
    ''' Together with HabilitarShow, toggles only the three show buttons, independent of the panel
    ''' inputs.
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
#Region "DSN"
    Private Sub CmdMostrarESN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click

        ' The main inputs are locked first so nothing outside the ESN panel can be edited while it
        ' is on top.
        DeshabilitarPaneles()

        Panel8.Visible = True
        Panel8.BringToFront()
        ' The ESN box opens disabled and focus goes to Button4.
        TextBox21.Enabled = False
        Button4.Focus()

    End Sub
    ''' <summary>
    ''' Reloads the ESN grid from stored data for the return number in TextBox1. An empty box leaves
    ''' the grid untouched, and CLng raises an error if the text is not a whole number. A result
    ''' with no rows unbinds the grid instead of showing an empty styled table.
    ''' </summary>
    Private Sub CargarDsnBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detDsn = sentDevolucion.CargarDsn(CLng(TextBox1.Text))

            If detDsn.Rows.Count > 0 Then

                dgDsn.DataSource = detDsn
                MakeStyleDSN()
            Else
                dgDsn.DataSource = Nothing
            End If
        End If
    End Sub
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Enter moves on: to Button4 when the box is empty, otherwise to the add button.
        If tecla = System.Windows.Forms.Keys.Enter Then

            If TextBox21.Text.Trim.Length = 0 Then
                Button4.Focus()
            Else
                pbAgregarDsn.Focus()
            End If
        End If
        ' Key code 42 is '*', which opens the ESN lookup instead of being typed. When TextBox7.Tag
        ' holds a sale code above zero, the search covers only units of that sale; otherwise it
        ' covers every sold unit of the product in TextBox9.Tag. ESTADO = 1 is required in both
        ' cases.
        If tecla = 42 Then
            If TextBox7.Tag > 0 Then
                Buscar_Tabla("EQUIPOSSTOCK E LEFT OUTER JOIN VENTAS V ON E.CODVENTA = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.ESTADO = 1 AND E.CODPRODUCTO = " & TextBox9.Tag & " AND E.CODVENTA = " & TextBox7.Tag & " ---- ")
            Else
                Buscar_Tabla("EQUIPOSSTOCK E LEFT OUTER JOIN VENTAS V ON E.CODVENTA = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.ESTADO = 1 AND E.CODPRODUCTO = " & TextBox9.Tag & " AND E.CODVENTA IS NOT NULL ---- ")
            End If

            ' Buscar_Tabla leaves the chosen key in Campo_clave_tablas and the shown number in
            ' Campo_numero_tablas. "0" means nothing was picked, so the box keeps its previous
            ' text and Tag.
            If Campo_clave_tablas <> "0" Then
                Me.TextBox21.Tag = Val(Campo_clave_tablas)
                Me.TextBox21.Text = Campo_numero_tablas
            End If

            e.Handled = True
        End If
        ' A key whose character code is 0 is also swallowed.
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If TextBox21.Text.Trim.Length > 0 Then

            ' Two-step check: first whether the ESN exists as a sold, active unit of the product,
            ' then, when TextBox7 has text, whether it belongs to the reference sale. Single
            ' quotes are doubled so the typed ESN stays inside its SQL string literal. The
            ' resulting CODEQUIPO, or 0, is kept in TextBox21.Tag.
            If funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND ESTADO =  1 AND CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA IS NOT NULL----- ") > 0 Then
                If TextBox7.Text.Trim.Length > 0 Then 'si tiene factura de Refencia
                    Me.TextBox21.Tag = funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1 AND  CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA = " & TextBox7.Tag & " ----", , EmpCodigo)
                Else
                    Me.TextBox21.Tag = funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1 AND  CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA IS NOT NULL  ----", , EmpCodigo)
                End If
                ' A zero here means the unit exists as sold but the narrower second lookup matched
                ' nothing; focus returns to the box so the entry can be corrected.
                If Me.TextBox21.Tag = 0 Then
                    If TextBox7.Text.Trim.Length > 0 Then
                        Mensajes("El  ESN " & TextBox21.Text.Trim & "  no pertenece a la Factura de Referencia ")
                    Else
                        Mensajes("El  ESN " & TextBox21.Text.Trim & " no existe o no ha sido vendido aún ")
                    End If
                    TextBox21.Focus()

                End If
            Else
                TextBox21.Tag = 0
                Mensajes("El  ESN " & TextBox21.Text.Trim & " no existe o no ha sido vendido aún ")
                TextBox21.Focus()
            End If
            ' CargarDsn runs whether or not the ESN was accepted.
            CargarDsn()
        End If
    End Sub

#End Region
#Region "Simcard"
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Enter always jumps to Button6, whatever the box holds.
        If tecla = System.Windows.Forms.Keys.Enter Then
            Button6.Focus()

        End If

        ' Same '*' lookup as for ESN, but over SIMCCARDSTOCK. Here the presence of text in
        ' TextBox7, not its Tag, decides whether the search is limited to the reference sale.
        If tecla = 42 Then
            If TextBox7.Text.Trim.Length > 0 Then
                Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN VENTAS V   ON S.CODVENTA = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", "Buscar SIMCARD", "S.ESTADO = 1 AND S.CODPRODUCTO = " & TextBox9.Tag & "  AND S.CODVENTA = " & TextBox7.Tag & " ----AND CODEMPRESA = ")
            Else
                Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN VENTAS V   ON S.CODVENTA = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", "Buscar SIMCARD", "S.ESTADO = 1 AND S.CODPRODUCTO = " & TextBox9.Tag & "  AND S.CODVENTA IS NOT NULL ----AND CODEMPRESA = ")
            End If

            If Campo_clave_tablas <> "0" Then
                Me.TextBox5.Tag = Val(Campo_clave_tablas)
                Me.TextBox5.Text = Campo_numero_tablas
            End If

            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim.Length > 0 Then

            ' Works like the ESN check, with the final code landing in TextBox5.Tag. Here a
            ' TextBox7.Tag above zero selects the reference-sale query.
            If funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1 AND  CODPRODUCTO = " & TextBox9.Tag & "  AND CODVENTA IS NOT NULL ----- ") > 0 Then
                'si tiene factura de Refencia
                If TextBox7.Tag > 0 Then
                    Me.TextBox5.Tag = funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1 AND  CODPRODUCTO = " & TextBox9.Tag & "  AND CODVENTA = " & TextBox7.Tag & "  ----", , EmpCodigo)
                Else
                    Me.TextBox5.Tag = funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1 AND CODPRODUCTO = " & TextBox9.Tag & "  AND CODVENTA IS NOT NULL  ----", , EmpCodigo)
                End If

                If Me.TextBox5.Tag = 0 Then
                    If TextBox7.Tag > 0 Then
                        Mensajes("Simcard" & TextBox5.Text.Trim & "  no pertenece a la Factura de Referencia")
                    Else
                        Mensajes("Simcard " & TextBox5.Text.Trim & " no existe o no se ha vendido aún ")
                    End If
                    TextBox5.Focus()
                End If
            Else
                TextBox5.Tag = 0
                Mensajes("Simcard " & TextBox5.Text.Trim & " no existe o no se ha vendido aún ")
                TextBox5.Focus()
            End If

            ' Only an accepted SIM card is added, so leaving the box with a valid number adds it
            ' to the detail at once, without pressing the add button.
            If TextBox5.Tag <> 0 Then CargarSimCard()
        End If
    End Sub
    Private Sub pbAgregarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
        ' Text with a zero Tag means the number was typed but not accepted by validation.
        ' Appending "" makes Val treat an empty Tag as 0.
        If TextBox5.Text.Trim.Length > 0 AndAlso Val(TextBox5.Tag & "") = 0 Then
            TextBox5.Focus()
            Exit Sub
        End If
        CargarSimCard()
    End Sub

    ''' <summary>
    ''' Adds or replaces a SIM row after two guards: the row count for the current product may not
    ''' exceed CantidadAux, and the same number may not appear twice.
    ''' </summary>
    Private Sub CargarSimCard()
        Dim I As Integer
        If TextBox5.Text.Trim.Length = 0 Then
            TextBox5.Focus()
        Else

            ' The view is filtered to the product in TextBox9.Tag only to count its rows. Every
            ' exit path below clears the filter so the grid shows all rows again.
            detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
            ' The limit applies only when adding (EstadoDetalle7 = 0); in edit mode a row is
            ' replaced, so the count does not grow. Example: with CantidadAux 3 and three rows
            ' already loaded for the product, a fourth is refused.
            If detSimcard.DefaultView.Count() = CantidadAux And EstadoDetalle7 = 0 Then
                Mensajes("La cantidad de SimCard cargada no puede superar a la Cantidad de Devolucion...")
                TextBox5.Text = ""
                TextBox5.Focus()
                detSimcard.DefaultView.RowFilter = ""
                dgSimcard.DataSource = detSimcard

                Exit Sub
            End If
            ' Loops over Rows rather than the filtered view, so a number already loaded under any
            ' product counts as a duplicate.
            For I = 0 To detSimcard.Rows.Count - 1
                If TextBox5.Text = detSimcard.Rows(I)("NUMSIMCARD") Then
                    Mensajes("SIMCARD ya fue cargado en el detalle...")
                    TextBox5.Focus()
                    detSimcard.DefaultView.RowFilter = ""
                    Exit Sub
                End If
            Next
            detSimcard.DefaultView.RowFilter = ""
            ' MakeDataseSimCard writes the row, then the style is rebuilt and the table rebound so
            ' a freshly created table is shown with its columns.
            MakeDataseSimCard()
            MakeStyleSimcard()
            dgSimcard.DataSource = detSimcard
            TextBox5.Text = ""
            TextBox5.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Writes TextBox5 into detSimcard. In edit mode (EstadoDetalle7 = 2) it overwrites row Linea_7
    ''' - 1 using the product saved in Panel9.Tag; otherwise it appends a row with the product from
    ''' TextBox9.Tag.
    ''' </summary>
    Private Sub MakeDataseSimCard()
        Dim Cantidad As Integer
        Dim rows As DataRow

        ' An empty table is replaced by a fresh one with the expected columns before anything is
        ' written.
        If detSimcard.Rows.Count = 0 Then MakeTableSimcard()
        If EstadoDetalle7 = 2 Then
            detSimcard.Rows(Linea_7 - 1).Item("CodProducto") = Panel9.Tag
            detSimcard.Rows(Linea_7 - 1).Item("CodSimcard") = TextBox5.Tag
            detSimcard.Rows(Linea_7 - 1)("Descripcion") = TextBox10.Text
            detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") = TextBox5.Text
            detSimcard.Rows(Linea_7 - 1).Item("Cantidad") = 1
            detSimcard.Rows(Linea_7 - 1).Item("NumTelefono") = ""
            ' Clearing Linea_7 and EstadoDetalle7 ends edit mode, so the next entry is appended.
            Linea_7 = 0
            EstadoDetalle7 = 0
        Else
            ' Lin is one past the current row count, and the new row lands at index Cantidad - 1.
            ' With two rows, the new one gets Lin 3 at index 2.
            Cantidad = detSimcard.Rows.Count + 1
            rows = detSimcard.NewRow
            rows.Item("Lin") = Cantidad
            detSimcard.Rows.Add(rows)
            detSimcard.Rows(Cantidad - 1).Item("CodProducto") = TextBox9.Tag
            detSimcard.Rows(Cantidad - 1).Item("CodSimcard") = TextBox5.Tag
            detSimcard.Rows(Cantidad - 1)("Descripcion") = TextBox10.Text
            detSimcard.Rows(Cantidad - 1).Item("NUMSIMCARD") = TextBox5.Text
            detSimcard.Rows(Cantidad - 1).Item("Cantidad") = 1
            detSimcard.Rows(Cantidad - 1).Item("NumTelefono") = ""
        End If
    End Sub
    Private Function MakeTableSimcard()

        ' The table name "SimCard" must match the MappingName in MakeStyleSimcard, or the grid
        ' ignores that style.
        detSimcard = New DataTable("SimCard")

        Dim ddLin As New DataColumn("Lin", GetType(System.Int64))
        Dim ddCodSimcard As New DataColumn("CodSimcard", GetType(System.String))
        Dim ddCodProducto As New DataColumn("CodProducto", GetType(System.String))
        Dim ddDescripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim ddNumsimcard As New DataColumn("NUMSIMCARD", GetType(System.String))
        Dim ddCantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim ddNumTelefono As New DataColumn("NumTelefono", GetType(System.String))

        detSimcard.Columns.Add(ddLin)
        detSimcard.Columns.Add(ddCodSimcard)
        detSimcard.Columns.Add(ddCodProducto)
        detSimcard.Columns.Add(ddDescripcion)
        detSimcard.Columns.Add(ddNumsimcard)
        detSimcard.Columns.Add(ddCantidad)
        detSimcard.Columns.Add(ddNumTelefono)

    End Function
    ''' <summary>
    ''' Builds the only table style for dgSimcard. CodSimcard and NumTelefono have no column style
    ''' and are not displayed, and width 0 hides CodProducto and Descripcion while keeping them in
    ''' the data.
    ''' </summary>
    Private Function MakeStyleSimcard()
        Dim tablestyle As New System.Windows.Forms.DataGridTableStyle
        tablestyle.MappingName = "SimCard"
        tablestyle.AlternatingBackColor = System.Drawing.Color.LightGray
        tablestyle.AllowSorting = False

        Dim col1 As New DataGridTextBoxColumn
        ' Lin must remain the first styled column, because the MouseUp handler reads column 0 as
        ' the line number.
        col1.MappingName = "Lin"
        col1.HeaderText = "Línea"
        col1.Width = 50
        tablestyle.GridColumnStyles.Add(col1)

        col1 = New DataGridTextBoxColumn
        col1.MappingName = "CodProducto"
        col1.HeaderText = "CodProducto"
        col1.Width = 0
        tablestyle.GridColumnStyles.Add(col1)
        col1 = New DataGridTextBoxColumn
        col1.MappingName = "Descripcion"
        col1.HeaderText = "Descripcion"
        col1.Width = 0
        tablestyle.GridColumnStyles.Add(col1)
        col1 = New DataGridTextBoxColumn
        col1.MappingName = "NUMSIMCARD"
        col1.HeaderText = "Número"
        ' The number column takes the form width less 520 pixels, so it grows with the form.
        col1.Width = Me.Width - 520
        tablestyle.GridColumnStyles.Add(col1)
        col1 = New DataGridTextBoxColumn
        col1.MappingName = "Cantidad"
        col1.HeaderText = "Cantidad"
        col1.Width = 55
        tablestyle.GridColumnStyles.Add(col1)

        tablestyle.SelectionBackColor = Color.PaleGreen

        dgSimcard.ReadOnly = True
        dgSimcard.TableStyles.Clear()
        dgSimcard.TableStyles.Add(tablestyle)

    End Function
    ''' <summary>
    ''' Closes the SIM panel and re-enables the main entry controls; the rows loaded in detSimcard
    ''' are kept.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        HabilitarPaneles()
        Panel9.Visible = False
        TextBox9.Focus()

    End Sub
    ''' <summary>
    ''' Closes the SIM panel the same way as Button6.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        HabilitarPaneles()
        Panel9.Visible = False
        Panel9.BringToFront()
        TextBox9.Focus()

    End Sub
    Private Sub pbEliminarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
        EliminarSimCard()
    End Sub

    ''' <summary>
    ''' Deleting needs a line picked in the grid (Linea_7 not 0) and a Yes in the confirmation
    ''' dialog.
    ''' </summary>
    Private Sub EliminarSimCard()
        If detSimcard.Rows.Count = 0 Then
            TextBox5.Focus()
        Else
            If Linea_7 <> 0 Then
                Dim x As New frmMensaje
                Dim Ds As DataSet
                Dim I As Integer
                x.lblMensaje.Text = "Desea eliminar el Detalle " & detSimcard.Rows(Linea_7 - 1)("NUMSIMCARD") & " "
                x.ShowDialog()
                If x.DialogResult = Windows.Forms.DialogResult.Yes Then
                    Ds = New DataSet
                    ' Linea_7 is 1-based, so its row index is one less.
                    I = Linea_7 - 1
                    detSimcard.Rows.RemoveAt(I)

                    EstadoDetalle7 = 0
                    Linea_7 = 0

                    For I = 0 To detSimcard.Rows.Count - 1
                        detSimcard.Rows(I).Item("Lin") = I + 1
                    Next
                    ' An emptied table is unbound from the grid; MakeStyleSimcard then re-adds the
                    ' style.
                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.TableStyles.Clear()
                        dgSimcard.DataSource = Nothing
                    End If
                    MakeStyleSimcard()

                    TextBox5.Text = ""
                    TextBox5.Focus()

                Else
                    ' Declining leaves the picked line in edit mode, so the next add still
                    ' overwrites it.
                    EstadoDetalle7 = 2
                End If
                x.Dispose()

            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the SIM panel over the disabled main controls, with the number box disabled and focus
    ''' on Button6.
    ''' </summary>
    Private Sub cmdMostrarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click
        DeshabilitarPaneles()
        Panel9.Visible = True
        Panel9.BringToFront()
        TextBox5.Enabled = False
        Button6.Focus()
    End Sub
    ''' <summary>
    ''' Same pattern as CargarDsnBinds, but it replaces detSimcard itself with the stored SIM rows
    ''' for the return number, so later adds and deletes act on that table.
    ''' </summary>
    Private Sub CargarSimCardBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detSimcard = sentDevolucion.CargarSimCard(CLng(TextBox1.Text))

            If detSimcard.Rows.Count > 0 Then
                dgSimcard.DataSource = detSimcard
                MakeStyleSimcard()
            Else
                dgSimcard.DataSource = Nothing
            End If
        End If
    End Sub
#End Region
#Region "Tarjeta de Prepago"

    ''' <summary>
    ''' Both the cancel and accept buttons close the prepaid panel and restore the main controls;
    ''' detTarjetas is left as loaded.
    ''' </summary>
    Private Sub cmdCancelarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarTpy.Click
        HabilitarPaneles()
        Panel1.Visible = False
        Panel1.BringToFront()
        TextBox9.Focus()
    End Sub

    Private Sub cmdAceptarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarTpy.Click
        HabilitarPaneles()
        Panel1.Visible = False
        TextBox9.Focus()
    End Sub

    Private Sub pbAgregarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarTpy.Click
        CargarTpy()
    End Sub

    Private Sub pbEliminarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarTpy.Click
        EliminarTpy()
    End Sub
    ''' <summary>
    ''' Mirrors EliminarSimCard for prepaid cards, using Linea_8 from a dgTarjeta click and showing
    ''' NUMTPY in the prompt.
    ''' </summary>
    Private Sub EliminarTpy()
        If detTarjetas.Rows.Count = 0 Then
            TextBox17.Focus()
        Else
            If Linea_8 <> 0 Then
                Dim x As New frmMensaje
                Dim Ds As DataSet
                Dim I As Integer
                x.lblMensaje.Text = "Desea eliminar el Detalle " & detTarjetas.Rows(Linea_8 - 1)("NUMTPY") & " "
                x.ShowDialog()
                If x.DialogResult = Windows.Forms.DialogResult.Yes Then
                    Ds = New DataSet
                    I = Linea_8 - 1
                    detTarjetas.Rows.RemoveAt(I)

                    ' After a prepaid card delete the state returns to 0, as after a SIM card delete.
                    EstadoDetalle8 = 0
                    Linea_8 = 0

                    ' Renumbering keeps Lin equal to row index + 1 for the next click and delete.
                    For I = 0 To detTarjetas.Rows.Count - 1
                        detTarjetas.Rows(I).Item("Lin") = I + 1
                    Next


                    If detTarjetas.Rows.Count = 0 Then
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    End If
                    MakeStyleTarjetas()
                    TextBox17.Text = ""
                    TextBox17.Focus()

                Else
                    ' Answering No keeps the picked line in edit mode.
                    EstadoDetalle8 = 2
                End If
                x.Dispose()

            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the prepaid panel with TextBox17 disabled and focus on cmdAceptarTpy.
    ''' </summary>
    Private Sub cmdMostrarTPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click
        DeshabilitarPaneles()
        Panel1.Visible = True
        Panel1.BringToFront()
        TextBox17.Enabled = False
        cmdAceptarTpy.Focus()
    End Sub

    ''' <summary>
    ''' The "Tarjetas" MappingName must match the TableName of detTarjetas for this style to apply.
    ''' As with SIM cards, width 0 hides CodProducto and Descripcion, and Lin must stay in column 0.
    ''' </summary>
    Private Function MakeStyleTarjetas()
        Dim tablestyle As New System.Windows.Forms.DataGridTableStyle
        tablestyle.MappingName = "Tarjetas"
        tablestyle.AlternatingBackColor = System.Drawing.Color.LightGray
        tablestyle.AllowSorting = False


        Dim col As New DataGridTextBoxColumn
        col.MappingName = "Lin"
        col.HeaderText = "Línea"
        col.Width = 50
        tablestyle.GridColumnStyles.Add(col)
        col = New DataGridTextBoxColumn
        col.MappingName = "CodProducto"
        col.HeaderText = "CodProducto"
        col.Width = 0
        tablestyle.GridColumnStyles.Add(col)
        col = New DataGridTextBoxColumn
        col.MappingName = "Descripcion"
        col.HeaderText = "Descripcion"
        col.Width = 0
        tablestyle.GridColumnStyles.Add(col)
        col = New DataGridTextBoxColumn
        col.MappingName = "NUMTPY"
        col.HeaderText = "Tpy Nº."
        col.Width = Me.Width - 520
        tablestyle.GridColumnStyles.Add(col)
        col = New DataGridTextBoxColumn
        col.MappingName = "Cantidad"
        col.HeaderText = "Cantidad"
        col.Width = 55
        tablestyle.GridColumnStyles.Add(col)


        tablestyle.SelectionBackColor = Color.PaleGreen

        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(tablestyle)

    End Function

#End Region


    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp
        ' A click outside a row makes the cell read fail; the empty Catch discards that error,
        ' leaving Linea_7 and the selection unchanged.
        Try
            Dim myControl As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo = myControl.HitTest(e.X, e.Y)
            ' HitTest maps the click to a grid row. Column 0 holds Lin, so Linea_7 becomes the
            ' 1-based line of the clicked row.
            Linea_7 = dgSimcard.Item(myHitTest.Row, 0)
            dgSimcard.Select(myHitTest.Row)
            CargarLineaSimcard()
        Catch
        Finally
        End Try
    End Sub

    Private Sub dgTarjeta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        Try
            Dim myControl As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo = myControl.HitTest(e.X, e.Y)
            ' Linea_8 gets the clicked row's Lin before CargarLineaTarjetas runs.
            Linea_8 = dgTarjeta.Item(myHitTest.Row, 0)
            dgTarjeta.Select(myHitTest.Row)
            CargarLineaTarjetas()
        Catch
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Loads the picked line back into the entry box and switches to edit mode (EstadoDetalle7 =
    ''' 2). Its product goes to Panel9.Tag because MakeDataseSimCard reads it from there when
    ''' overwriting.
    ''' </summary>
    Private Sub CargarLineaSimcard()

        Panel9.Tag = detSimcard.Rows(Linea_7 - 1)("CodProducto")
        TextBox5.Tag = detSimcard.Rows(Linea_7 - 1)("CodSimcard")
        TextBox5.Text = detSimcard.Rows(Linea_7 - 1)("NUMSIMCARD")
        TextBox5.Focus()
        EstadoDetalle7 = 2
    End Sub


End Class
