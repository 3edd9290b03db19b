Imports System.Data.SqlClient
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disables the header fields, the detail grid and Panel2 while one of the ESN, SIM card or TPY
    ''' panels is open. It does not touch the three buttons that open those panels; DesHabilitarShow
    ''' handles them.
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
        dgDetalle.Enabled = False
        Panel2.Enabled = False


    End Sub
    ''' <summary>
    ''' Re-enables the same controls that DeshabilitarPaneles turns off, and also the three buttons
    ''' that open the panels. So closing any panel through Button6, Button3, cmdCancelarTpy or
    ''' cmdAceptarTpy re-enables those buttons, even after DesHabilitarShow turned them off.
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
        dgDetalle.Enabled = True
        Panel2.Enabled = True
        cmdMostrarTPY.Enabled = True
        CmdMostrarESN.Enabled = True
        cmdMostrarSimcard.Enabled = True

    End Sub

    ''' <summary>
    ''' Toggles only the three buttons that open the ESN, SIM card and TPY panels, leaving every
    ''' other control as it is.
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


    'DSN 
    Private Sub CmdMostrarESN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click
        ' TextBox21 is disabled as the panel opens, so the ESN list is shown for viewing and focus
        ' lands on Button4 rather than on the entry box.
        DeshabilitarPaneles()
        Panel8.Visible = True
        Panel8.BringToFront()
        TextBox21.Enabled = False
        Button4.Focus()

    End Sub
    ''' <summary>
    ''' Loads detDsn for the number in TextBox1. With no rows, the grid is detached instead of
    ''' showing an empty table. With TextBox1 blank, both detDsn and the grid keep their previous
    ''' contents.
    ''' </summary>
    Private Sub CargarDsnBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detDsn = sentDevolucion.CargarDsn(TextBox1.Text)
            If detDsn.Rows.Count > 0 Then
                dgDsn.DataSource = detDsn
                MakeStyleDSN()
            Else
                dgDsn.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter (13) moves focus to Button4 when the box is blank and to pbAgregarDsn otherwise. An
    ''' asterisk (42) opens the search, and a null character (0) is swallowed.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim Key As Int16 = Asc(e.KeyChar)
        If Key = 13 Then
            If TextBox21.Text.Trim.Length = 0 Then
                Button4.Focus()
            Else
                pbAgregarDsn.Focus()
            End If
        End If
        ' A positive TextBox7.Tag limits the search to active units of the product in TextBox9.Tag
        ' sold on that invoice. Otherwise any sold unit of the product is offered.
        If Key = 42 Then
            If TextBox7.Tag > 0 Then
                MdBuscador.Buscar_Tabla("EQUIPOSSTOCK E LEFT OUTER JOIN VENTAS V ON E.CODVENTA = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.ESTADO = 1 AND E.CODPRODUCTO = " & TextBox9.Tag & " AND E.CODVENTA = " & TextBox7.Tag & " ---- ")
            Else
                MdBuscador.Buscar_Tabla("EQUIPOSSTOCK E LEFT OUTER JOIN VENTAS V ON E.CODVENTA = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.ESTADO = 1 AND E.CODPRODUCTO = " & TextBox9.Tag & " AND E.CODVENTA IS NOT NULL ---- ")
            End If
            ' When the searcher's key is "0", TextBox21 keeps its previous text and tag. Otherwise
            ' Tag gets the key through Val, so non-numeric text becomes 0.
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox21.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox21.Text = MdBuscador.Campo_numero_tablas
            End If
            ' Marking the event handled keeps the asterisk itself out of the box.
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Validation runs in two steps. The first query only asks whether the ESN exists among sold,
    ''' active units of the product. The second stores the code in Tag, narrowed to the reference
    ''' invoice when one is entered. A Tag of 0 afterwards means the ESN was rejected.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If TextBox21.Text.Trim.Length > 0 Then
            If Funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND ESTADO =  1 AND CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA IS NOT NULL----- ") > 0 Then

                ' Here the invoice filter is chosen by whether TextBox7 has text, while the
                ' asterisk search in TextBox21_KeyPress tests TextBox7.Tag.
                If TextBox7.Text.Trim.Length > 0 Then
                    TextBox21.Tag = Funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1 AND  CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA = " & TextBox7.Tag & " ----", , EmpCodigo)
                Else
                    TextBox21.Tag = Funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1 AND  CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA IS NOT NULL  ----", , EmpCodigo)
                End If


                ' The first query already matched, so a 0 here with an invoice entered means the
                ' ESN was sold but not on that invoice, which gets its own message.
                If TextBox21.Tag = 0 Then
                    If TextBox7.Text.Trim.Length > 0 Then
                        Mensajes("El  ESN " & TextBox21.Text.Trim & "  no pertenece a la Factura de Referencia ")
                    Else
                        Mensajes("El  ESN " & TextBox21.Text.Trim & " no existe o no ha sido vendido aún ")
                    End If

                    TextBox21.Focus()
                End If
            Else
                ' Tag is reset so that a previously accepted code does not stay behind with the
                ' new, unknown text.
                TextBox21.Tag = 0
                Mensajes("El  ESN " & TextBox21.Text.Trim & " no existe o no ha sido vendido aún ")
                TextBox21.Focus()
            End If
            ' CargarDsn is called after validation whatever its result. The SIM card path in
            ' TextBox5_Validated only loads when Tag is positive.
            CargarDsn()

        End If
    End Sub
    'SIMCARD 
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        ' Enter moves focus to Button6, whose click closes Panel9 and re-enables the form. An
        ' asterisk opens the SIM card search, as in TextBox21_KeyPress.
        Dim Key As Int16 = Asc(e.KeyChar)
        If Key = 13 Then
            Button6.Focus()
        End If
        If Key = 42 Then
            ' As in TextBox21_Validated, the invoice filter here depends on TextBox7 having text,
            ' not on its tag.
            If TextBox7.Text.Trim.Length > 0 Then
                MdBuscador.Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN VENTAS V   ON S.CODVENTA = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", "Buscar SIMCARD", "S.ESTADO = 1 AND S.CODPRODUCTO = " & TextBox9.Tag & "  AND S.CODVENTA = " & TextBox7.Tag & " ----AND CODEMPRESA = ")

            Else
                MdBuscador.Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN VENTAS V   ON S.CODVENTA = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", "Buscar SIMCARD", "S.ESTADO = 1 AND S.CODPRODUCTO = " & TextBox9.Tag & "  AND S.CODVENTA IS NOT NULL ----AND CODEMPRESA = ")
            End If
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox5.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox5.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same two-step check as TextBox21_Validated: existence among sold cards first, then the code,
    ''' narrowed by the reference invoice when TextBox7.Tag is positive.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim.Length > 0 Then
            If Funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1 AND  CODPRODUCTO = " & TextBox9.Tag & "  AND CODVENTA IS NOT NULL ----- ") > 0 Then

                If TextBox7.Tag > 0 Then
                    TextBox5.Tag = Funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1 AND  CODPRODUCTO = " & TextBox9.Tag & "  AND CODVENTA = " & TextBox7.Tag & "  ----", , EmpCodigo)
                Else
                    TextBox5.Tag = Funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1 AND CODPRODUCTO = " & TextBox9.Tag & "  AND CODVENTA IS NOT NULL  ----", , EmpCodigo)
                End If
                ' A 0 after the first query matched means the card exists but was not sold on the
                ' reference invoice.
                If TextBox5.Tag = 0 Then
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
            ' Only a positive code reaches CargarSimCard, so a rejected number is never added to
            ' detSimcard from here.
            If TextBox5.Tag > 0 Then
                CargarSimCard()
            End If
        End If
    End Sub

    Private Sub pbAgregarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
        ' Text with no valid code (Tag 0, or an empty tag, which Val turns into 0) sends focus
        ' back instead of adding. Blank text falls through to CargarSimCard, which refocuses on
        ' its own.
        If TextBox5.Text.Trim.Length > 0 AndAlso Val(TextBox5.Tag & "") = 0 Then
            TextBox5.Focus()
            Exit Sub
        End If
        CargarSimCard()
    End Sub
    ''' <summary>
    ''' Blank text is refused before any table work, so detSimcard is never touched for an empty
    ''' entry.
    ''' </summary>
    Private Sub CargarSimCard()
        If TextBox5.Text.Trim.Length = 0 Then
            TextBox5.Focus()
            Exit Sub
        End If
        ' The view is filtered to the current product only to count that product's cards. Every
        ' exit path clears the filter so the grid shows all lines again.
        detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        ' The limit applies only when adding (EstadoDetalle7 = 0). With CantidadAux 2 and two
        ' cards already on the product, a third is refused, while editing a line skips the check
        ' because no row is added.
        If detSimcard.DefaultView.Count = CantidadAux And EstadoDetalle7 = 0 Then
            Mensajes("La cantidad de SimCard cargada no puede superar a la Cantidad de Devolucion...")
            TextBox5.Text = ""
            TextBox5.Focus()
            detSimcard.DefaultView.RowFilter = ""
            dgSimcard.DataSource = detSimcard
            Exit Sub
        End If
        ' Rows ignores the view's filter, so the typed number is compared exactly against the
        ' lines of every product, including the line being edited.
        For n As Integer = 0 To detSimcard.Rows.Count - 1
            If TextBox5.Text = detSimcard.Rows(n).Item("NUMSIMCARD") Then
                Mensajes("SIMCARD ya fue cargado en el detalle...")
                detSimcard.DefaultView.RowFilter = ""
                TextBox5.Focus()
                Exit Sub
            End If
        Next
        detSimcard.DefaultView.RowFilter = ""
        ' The row is written first and the style applied afterwards, so the grid picks up the new
        ' line when it is rebound below.
        MakeDataseSimCard()
        MakeStyleSimcard()

        dgSimcard.DataSource = detSimcard

        TextBox5.Text = ""
        TextBox5.Focus()
    End Sub
    ''' <summary>
    ''' An empty detSimcard is replaced by a fresh table before writing. In edit state 2 the
    ''' selected line Linea_7 is overwritten, and its product comes from Panel9.Tag, which
    ''' CargarLineaSimcard set. Otherwise a new line is appended.
    ''' </summary>
    Private Sub MakeDataseSimCard()
        If detSimcard.Rows.Count = 0 Then
            MakeTableSimcard()
        End If

        If EstadoDetalle7 = 2 Then
            detSimcard.Rows(Linea_7 - 1).Item("CodProducto") = Panel9.Tag
            detSimcard.Rows(Linea_7 - 1).Item("CodSimcard") = TextBox5.Tag
            detSimcard.Rows(Linea_7 - 1).Item("Descripcion") = TextBox10.Text
            detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") = TextBox5.Text
            detSimcard.Rows(Linea_7 - 1).Item("Cantidad") = 1
            detSimcard.Rows(Linea_7 - 1).Item("NumTelefono") = ""
            ' Resetting both values ends edit mode, so the next entry appends a new line.
            Linea_7 = 0
            EstadoDetalle7 = 0
        Else
            ' Lin is the row count plus one, so with 3 rows the new line gets Lin 4 at index 3.
            ' Other methods use Lin - 1 as the row index, which EliminarSimCard keeps true by
            ' renumbering.
            Dim Lin As Integer = detSimcard.Rows.Count + 1
            Dim oFila As DataRow
            oFila = detSimcard.NewRow()
            oFila("Lin") = Lin
            detSimcard.Rows.Add(oFila)
            detSimcard.Rows(Lin - 1).Item("CodProducto") = TextBox9.Tag
            detSimcard.Rows(Lin - 1).Item("CodSimcard") = TextBox5.Tag
            detSimcard.Rows(Lin - 1).Item("Descripcion") = TextBox10.Text
            detSimcard.Rows(Lin - 1).Item("NUMSIMCARD") = TextBox5.Text
            detSimcard.Rows(Lin - 1).Item("Cantidad") = 1
            detSimcard.Rows(Lin - 1).Item("NumTelefono") = ""

        End If

    End Sub
    ''' <summary>
    ''' The table name "SimCard" must match the MappingName in MakeStyleSimcard, or the style is not
    ''' applied. The function always returns Nothing, and Cantidad is stored as text.
    ''' </summary>
    Private Function MakeTableSimcard()
        detSimcard = New DataTable("SimCard")
        ' Create column objects.
        Dim Lin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim CodSimcard As DataColumn = New DataColumn("CodSimcard", GetType(String))
        Dim CodProducto As DataColumn = New DataColumn("CodProducto", GetType(String))
        Dim Descripcion As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim NUMSIMCARD As DataColumn = New DataColumn("NUMSIMCARD", GetType(String))
        Dim Cantidad As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim NumTelefono As DataColumn = New DataColumn("NumTelefono", GetType(String))
        ' Add columns to DataTable.
        detSimcard.Columns.Add(Lin)
        detSimcard.Columns.Add(CodSimcard)
        detSimcard.Columns.Add(CodProducto)
        detSimcard.Columns.Add(Descripcion)
        detSimcard.Columns.Add(NUMSIMCARD)
        detSimcard.Columns.Add(Cantidad)
        detSimcard.Columns.Add(NumTelefono)
        Return Nothing
    End Function

    ''' <summary>
    ''' Only the five styled columns appear. CodProducto and Descripcion have width 0, so they are
    ''' hidden, and the number column fills the form width minus 520, so a form 900 wide gives 380.
    ''' </summary>
    Private Function MakeStyleSimcard()
        Dim tsDetalles As DataGridTableStyle = New DataGridTableStyle
        tsDetalles.MappingName = "SimCard"
        tsDetalles.AlternatingBackColor = Color.LightGray
        tsDetalles.AllowSorting = False
        Dim tbLin As DataGridTextBoxColumn = New DataGridTextBoxColumn
        tbLin.MappingName = "Lin"
        tbLin.HeaderText = "Línea"
        tbLin.Width = 50
        tsDetalles.GridColumnStyles.Add(tbLin)

        Dim tbCodProducto As DataGridTextBoxColumn = New DataGridTextBoxColumn
        tbCodProducto.MappingName = "CodProducto"
        tbCodProducto.HeaderText = "CodProducto"
        tbCodProducto.Width = 0
        tsDetalles.GridColumnStyles.Add(tbCodProducto)

        Dim tbDescripcion As DataGridTextBoxColumn = New DataGridTextBoxColumn
        tbDescripcion.MappingName = "Descripcion"
        tbDescripcion.HeaderText = "Descripcion"
        tbDescripcion.Width = 0
        tsDetalles.GridColumnStyles.Add(tbDescripcion)

        Dim tbNombre As DataGridTextBoxColumn = New DataGridTextBoxColumn
        tbNombre.MappingName = "NUMSIMCARD"
        tbNombre.HeaderText = "Número"
        tbNombre.Width = Me.Width - 520
        tsDetalles.GridColumnStyles.Add(tbNombre)


        Dim tbCantidad As DataGridTextBoxColumn = New DataGridTextBoxColumn
        tbCantidad.MappingName = "Cantidad"
        tbCantidad.HeaderText = "Cantidad"
        tbCantidad.Width = 55
        tsDetalles.GridColumnStyles.Add(tbCantidad)

        tsDetalles.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so lines change only through TextBox5 and the add and delete
        ' buttons.
        dgSimcard.ReadOnly = True
        dgSimcard.TableStyles.Clear()
        dgSimcard.TableStyles.Add(tsDetalles)

    End Function


    ''' <summary>
    ''' Closes Panel9 and restores the form, leaving detSimcard as it is. Button3_Click does the
    ''' same.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        HabilitarPaneles()
        Panel9.Visible = False
        TextBox9.Focus()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        HabilitarPaneles()
        Panel9.Visible = False
        Panel9.BringToFront()
        TextBox9.Focus()
    End Sub



    Private Sub pbEliminarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
        EliminarSimCard()
    End Sub

    Private Sub EliminarSimCard()
        If detSimcard.Rows.Count = 0 Then
            TextBox5.Focus()
            Exit Sub
        End If
        If Linea_7 <> 0 Then
            Dim pregunta As New frmMensaje
            pregunta.lblMensaje.Text = "Desea eliminar el Detalle " & detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") & " "
            pregunta.ShowDialog()
            If pregunta.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim dtsProducto As New DataSet
                Dim z As Integer = Linea_7 - 1
                detSimcard.Rows.RemoveAt(z)
                EstadoDetalle7 = 0
                Linea_7 = 0

                For n = 0 To detSimcard.Rows.Count - 1
                    detSimcard.Rows(n).Item("Lin") = n + 1
                Next n
                ' When the last line goes, the style and data source are cleared so the grid shows
                ' nothing. The style is then added again, ready for the next card.
                If detSimcard.Rows.Count = 0 Then
                    dgSimcard.TableStyles.Clear()
                    dgSimcard.DataSource = Nothing

                End If
                MakeStyleSimcard()

                TextBox5.Text = ""
                TextBox5.Focus()
            Else
                EstadoDetalle7 = 2
            End If
            pregunta.Dispose()

        End If
    End Sub
    ''' <summary>
    ''' Opens Panel9 with TextBox5 disabled, so cards can be viewed and focus starts on Button6.
    ''' </summary>
    Private Sub cmdMostrarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click
        DeshabilitarPaneles()
        Panel9.Visible = True
        Panel9.BringToFront()
        TextBox5.Enabled = False
        Button6.Focus()
    End Sub
    ''' <summary>
    ''' Replaces detSimcard with the saved cards for the number in TextBox1. With no rows, the grid
    ''' is detached while the empty table stays in detSimcard.
    ''' </summary>
    Private Sub CargarSimCardBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detSimcard = sentDevolucion.CargarSimCard(TextBox1.Text)
            If detSimcard.Rows.Count > 0 Then
                dgSimcard.DataSource = detSimcard
                MakeStyleSimcard()
            Else
                dgSimcard.DataSource = Nothing
            End If
        End If
    End Sub


    ''' <summary>
    ''' Both TPY buttons close Panel1 and restore the form. Neither changes detTarjetas.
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
    ''' Mirrors EliminarSimCard for detTarjetas, using Linea_8, EstadoDetalle8 and TextBox17.
    ''' Renumbering keeps Lin - 1 equal to the row index.
    ''' </summary>
    Private Sub EliminarTpy()
        If detTarjetas.Rows.Count = 0 Then
            TextBox17.Focus()
            Exit Sub
        End If
        If Linea_8 <> 0 Then
            Dim pregunta As New frmMensaje
            pregunta.lblMensaje.Text = "Desea eliminar el Detalle " & detTarjetas.Rows(Linea_8 - 1).Item("NUMTPY") & " "
            pregunta.ShowDialog()
            If pregunta.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim dtsProducto As New DataSet
                Dim z As Integer = Linea_8 - 1
                detTarjetas.Rows.RemoveAt(z)
                EstadoDetalle8 = 0
                Linea_8 = 0

                For n = 0 To detTarjetas.Rows.Count - 1
                    detTarjetas.Rows(n).Item("Lin") = n + 1
                Next n
                If detTarjetas.Rows.Count = 0 Then
                    dgTarjeta.TableStyles.Clear()
                    dgTarjeta.DataSource = Nothing

                End If
                MakeStyleTarjetas()
                TextBox17.Text = ""
                TextBox17.Focus()
            Else
                EstadoDetalle8 = 2
            End If
            pregunta.Dispose()

        End If
    End Sub
    ''' <summary>
    ''' Opens Panel1 for viewing, with TextBox17 disabled and focus on cmdAceptarTpy.
    ''' </summary>
    Private Sub cmdMostrarTPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click
        DeshabilitarPaneles()
        Panel1.Visible = True
        Panel1.BringToFront()
        TextBox17.Enabled = False
        cmdAceptarTpy.Focus()
    End Sub


    ''' <summary>
    ''' Same layout as MakeStyleSimcard, mapped to a table named "Tarjetas" and showing NUMTPY as
    ''' the number column.
    ''' </summary>
    Private Function MakeStyleTarjetas()
        Dim tsDetalles As DataGridTableStyle = New DataGridTableStyle
        tsDetalles.MappingName = "Tarjetas"
        tsDetalles.AlternatingBackColor = Color.LightGray
        tsDetalles.AllowSorting = False
        Dim tbLin As DataGridTextBoxColumn = New DataGridTextBoxColumn
        tbLin.MappingName = "Lin"
        tbLin.HeaderText = "Línea"
        tbLin.Width = 50
        tsDetalles.GridColumnStyles.Add(tbLin)

        Dim tbCodProducto As DataGridTextBoxColumn = New DataGridTextBoxColumn
        tbCodProducto.MappingName = "CodProducto"
        tbCodProducto.HeaderText = "CodProducto"
        tbCodProducto.Width = 0
        tsDetalles.GridColumnStyles.Add(tbCodProducto)

        Dim tbDescripcion As DataGridTextBoxColumn = New DataGridTextBoxColumn
        tbDescripcion.MappingName = "Descripcion"
        tbDescripcion.HeaderText = "Descripcion"
        tbDescripcion.Width = 0
        tsDetalles.GridColumnStyles.Add(tbDescripcion)

        Dim tbNombre As DataGridTextBoxColumn = New DataGridTextBoxColumn
        tbNombre.MappingName = "NUMTPY"
        tbNombre.HeaderText = "Tpy Nº."
        tbNombre.Width = Me.Width - 520
        tsDetalles.GridColumnStyles.Add(tbNombre)


        Dim tbCantidad As DataGridTextBoxColumn = New DataGridTextBoxColumn
        tbCantidad.MappingName = "Cantidad"
        tbCantidad.HeaderText = "Cantidad"
        tbCantidad.Width = 55
        tsDetalles.GridColumnStyles.Add(tbCantidad)

        tsDetalles.SelectionBackColor = Color.PaleGreen
        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(tsDetalles)
    End Function

    ''' <summary>
    ''' Column 0 holds Lin, which becomes Linea_7 before CargarLineaSimcard reads the row. If the
    ''' click is outside the rows and this lookup fails, the empty Catch keeps the previous
    ''' selection.
    ''' </summary>
    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = myGrid.HitTest(e.X, e.Y)
            Linea_7 = dgSimcard.Item(myHitTest.Row, 0)

            dgSimcard.Select(myHitTest.Row)
            CargarLineaSimcard()


        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same as dgSimcard_MouseUp, but sets Linea_8 and loads the line through CargarLineaTarjetas.
    ''' </summary>
    Private Sub dgTarjeta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = myGrid.HitTest(e.X, e.Y)
            Linea_8 = dgTarjeta.Item(myHitTest.Row, 0)

            dgTarjeta.Select(myHitTest.Row)
            CargarLineaTarjetas()

        Catch

        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Copies the selected line into TextBox5 and Panel9.Tag and sets EstadoDetalle7 to 2. The next
    ''' CargarSimCard then overwrites this line instead of appending one.
    ''' </summary>
    Private Sub CargarLineaSimcard()
        Panel9.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodProducto")
        TextBox5.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodSimcard")
        TextBox5.Text = detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD")
        TextBox5.Focus()
        EstadoDetalle7 = 2
    End Sub

End Class
