' Manages the electronic card (TPY) detail of a return form, along with the panel shortcuts and
' receipt-stamp checks that surround it. A TPY number typed or picked in TextBox17 is checked
' against TPYSTOCK for the product in TextBox9.Tag, and against the invoice in TextBox7 when one
' is set. CargarTpy then applies the quantity and duplicate limits, and MakeDataseTarjetas writes
' the row into detTarjetas, which is bound to dgTarjeta. Linea_8 and EstadoDetalle8 are shared
' with the rest of the class: CargarLineaTarjetas sets edit mode (2), and MakeDataseTarjetas
' consumes it and resets both to 0.
#Region "Imports"

Imports System.Data
Imports System.Data.SqlClient
Imports SentDevolucion.Devolucion
Imports BD.Datos
Imports Funcion.FuncionesSql
Imports WinPopup.Ventana


#End Region

Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

#Region "Declaraciones"

#End Region

#End Region

#Region "Tarjetas o TPY Electrónicos"
    ''' <summary>
    ''' Puts the grid row numbered Linea_8 (1-based, so 3 reads row index 2) into the TPY editor and
    ''' sets EstadoDetalle8 to 2, so the next save overwrites that row instead of appending one.
    ''' </summary>
    Private Sub CargarLineaTarjetas()
        Panel1.Tag = detTarjetas.Rows(Linea_8 - 1).Item("CodProducto")
        TextBox17.Tag = detTarjetas.Rows(Linea_8 - 1).Item("CodTpy")
        TextBox17.Text = detTarjetas.Rows(Linea_8 - 1).Item("NUMTPY")
        TextBox17.Focus()
        EstadoDetalle8 = 2
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Button6.Focus()
            Case Keys.Right

            Case Keys.Down
                Button6.Focus()
            Case Keys.Left

        End Select
    End Sub
    ''' <summary>
    ''' Up and Down both move to the accept button. Right and Left do nothing.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                cmdAceptarTpy.Focus()
            Case Keys.Right
            Case Keys.Down
                cmdAceptarTpy.Focus()
            Case Keys.Left
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves to the accept button, an asterisk opens the TPY lookup, and a null character is
    ''' swallowed.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                cmdAceptarTpy.Focus()
            Case 42
                ' With an invoice code in TextBox7.Tag the lookup lists only active TPYs from that
                ' sale. Otherwise it lists any active TPY of the product that has been sold.
                If TextBox7.Tag <> 0 Then
                    MdBuscador.Buscar_Tabla("TPYSTOCK S LEFT OUTER JOIN VENTAS V  ON S.CODVENTA  = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "S.CODTPY", "S.NUMPTY", "Buscar TPY", "S.ESTADO = 1 AND S.CODPRODUCTO = " & TextBox9.Tag & " AND S.CODVENTA = " & TextBox7.Tag & " ----" & _
                    "AND CODEMPRESA = " & "", "", "", "", "", "", "", "", "", "", "", "")
                Else
                    MdBuscador.Buscar_Tabla("TPYSTOCK S LEFT OUTER JOIN VENTAS V  ON S.CODVENTA  = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "S.CODTPY", "S.NUMPTY", "Buscar TPY", "S.ESTADO = 1 AND S.CODPRODUCTO = " & TextBox9.Tag & " AND S.CODVENTA IS NOT NULL ----" & _
                     "AND CODEMPRESA = " & "", "", "", "", "", "", "", "", "", "", "", "")
                End If
                ' The lookup hands its choice back through Campo_clave_tablas and
                ' Campo_numero_tablas. "0" is treated as no selection, so the box is left
                ' unchanged.
                If Campo_clave_tablas <> "0" Then
                    TextBox17.Tag = Val(Campo_clave_tablas)
                    TextBox17.Text = Campo_numero_tablas
                End If
                ' Marking the key handled keeps the asterisk out of the text box.
                e.Handled = True
            Case 0
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Checks in two stages. First the TPY must exist as active and sold for this product. Then it
    ''' is looked up again, narrowed to the reference invoice when TextBox7 has text, and the
    ''' resulting code is stored in TextBox17.Tag.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If TextBox17.Text.Trim.Length > 0 Then
            ' A positive result from Validar_Tabla is treated as a match. Single quotes are
            ' doubled so the typed number stays inside the SQL string literal.
            If funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & TextBox17.Text.Trim.Replace("'", "''") & "' AND ESTADO =  1 AND CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA IS NOT NULL ----- ", "", "") > 0 Then
                If TextBox7.Text.Trim.Length > 0 Then
                    TextBox17.Tag = funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & TextBox17.Text.Trim.Replace("'", "''") _
                     & "' AND ESTADO = 1  AND CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA = " & TextBox7.Tag & "  ----", "", EmpCodigo)
                Else
                    TextBox17.Tag = funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & TextBox17.Text.Trim.Replace("'", "''") _
                     & "' AND ESTADO = 1  AND CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA IS NOT NULL  ----", "", EmpCodigo)
                End If

                ' A Tag of 0 means the second lookup found nothing. The message says why,
                ' depending on whether an invoice was given.
                If TextBox17.Tag = 0 Then
                    If TextBox7.Text.Trim.Length > 0 Then
                        Mensajes("Tpy Nº " & Me.TextBox17.Text.Trim & " no pertenece a la Factura de referencia ")
                    Else
                        Mensajes("Tpy Nº " & Me.TextBox17.Text.Trim & " no existe o no se ha vendido aún ")
                    End If
                    TextBox17.Focus()
                End If
            Else
                TextBox17.Tag = 0
                Mensajes("Tpy Nº " & Me.TextBox17.Text.Trim & " no existe o no se ha vendido aún ")
                TextBox17.Focus()
            End If
            ' Only a TPY that resolved to a nonzero code is added to the detail.
            If TextBox17.Tag <> 0 Then CargarTpy()
        End If
    End Sub
    ''' <summary>
    ''' Adds or updates the TPY currently in TextBox17, after enforcing the per-product quantity
    ''' limit and rejecting duplicate numbers.
    ''' </summary>
    Private Sub CargarTpy()
        If TextBox17.Text.Trim.Length = 0 Then
            TextBox17.Focus()
            Exit Sub
        End If
        ' Counts only the rows for the current product through the default view. The filter is
        ' cleared again on both branches so the grid shows every row.
        detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        ' The limit applies only when appending. For example, with CantidadAux = 2 and two rows
        ' already held for this product, a third is refused. In edit mode (EstadoDetalle8 = 2) the
        ' count is not checked.
        If detTarjetas.DefaultView.Count = CantidadAux And EstadoDetalle8 = 0 Then
            Mensajes("La cantidad de Tpy´s cargada no puede superar a la Cantidad de Devolución...")
            TextBox17.Text = ""
            TextBox17.Focus()
            detTarjetas.DefaultView.RowFilter = ""
            dgTarjeta.DataSource = detTarjetas
            Exit Sub
        Else
            detTarjetas.DefaultView.RowFilter = ""
            dgTarjeta.DataSource = detTarjetas
        End If
        ' Compares the typed number with NUMTPY on every row, for all products, and stops at the
        ' first match.
        For i As Integer = 0 To detTarjetas.Rows.Count - 1
            If TextBox17.Text = detTarjetas.Rows(i)("NUMTPY") Then
                Mensajes("TPY ya fue cargado en el detalle...")
                TextBox17.Focus()
                Exit Sub
            End If
        Next
        MakeDataseTarjetas()
        MakeStyleTarjetas()
        dgTarjeta.DataSource = detTarjetas
        TextBox17.Text = ""
        TextBox17.Focus()
    End Sub
    ''' <summary>
    ''' Writes the TextBox17 values into detTarjetas. In edit mode it overwrites the row numbered
    ''' Linea_8 and then leaves edit mode. Otherwise it appends a new row, and Cantidad is always 1
    ''' because each TPY is one unit.
    ''' </summary>
    Private Sub MakeDataseTarjetas()
        ' The table is rebuilt only when it has no rows, so columns from a table loaded by
        ' CargarTpyBinds are kept once it has rows.
        If detTarjetas.Rows.Count = 0 Then MakeTableTarjetas()
        If EstadoDetalle8 = 2 Then
            ' In edit mode the product comes from Panel1.Tag, which CargarLineaTarjetas filled,
            ' rather than from TextBox9.Tag.
            detTarjetas.Rows(Linea_8 - 1)("CodProducto") = Panel1.Tag
            detTarjetas.Rows(Linea_8 - 1)("CodTpy") = TextBox17.Tag
            detTarjetas.Rows(Linea_8 - 1)("Descripcion") = TextBox10.Text
            detTarjetas.Rows(Linea_8 - 1)("NUMTPY") = TextBox17.Text
            detTarjetas.Rows(Linea_8 - 1)("Cantidad") = 1
            Linea_8 = 0
            EstadoDetalle8 = 0
        Else
            ' Lin is the 1-based position. With 2 existing rows, Fila is 3, and the new row is
            ' then filled through index 2.
            Dim Fila As Integer
            Fila = detTarjetas.Rows.Count + 1
            Dim NewRow As DataRow
            NewRow = detTarjetas.NewRow
            NewRow("Lin") = Fila
            detTarjetas.Rows.Add(NewRow)
            detTarjetas.Rows(Fila - 1)("CodProducto") = TextBox9.Tag
            detTarjetas.Rows(Fila - 1)("CodTpy") = TextBox17.Tag
            detTarjetas.Rows(Fila - 1)("Descripcion") = TextBox10.Text
            detTarjetas.Rows(Fila - 1)("NUMTPY") = TextBox17.Text
            detTarjetas.Rows(Fila - 1)("Cantidad") = 1
        End If
    End Sub
    ''' <summary>
    ''' Creates an empty detTarjetas with the six columns that the rest of this region reads and
    ''' writes. Apart from Lin, every column is typed as string.
    ''' </summary>
    Private Function MakeTableTarjetas()
        detTarjetas = New DataTable("Tarjetas")
        Dim myDataColumn As DataColumn
        Dim myDataColumn2 As DataColumn
        Dim myDataColumn3 As DataColumn
        Dim myDataColumn4 As DataColumn
        Dim myDataColumn5 As DataColumn
        Dim myDataColumn6 As DataColumn
        myDataColumn = New DataColumn("Lin", Type.GetType("System.Int64"))
        myDataColumn2 = New DataColumn("CodTpy", Type.GetType("System.String"))
        myDataColumn3 = New DataColumn("CodProducto", Type.GetType("System.String"))
        myDataColumn4 = New DataColumn("Descripcion", Type.GetType("System.String"))
        myDataColumn5 = New DataColumn("NUMTPY", Type.GetType("System.String"))
        myDataColumn6 = New DataColumn("Cantidad", Type.GetType("System.String"))
        detTarjetas.Columns.Add(myDataColumn)
        detTarjetas.Columns.Add(myDataColumn2)
        detTarjetas.Columns.Add(myDataColumn3)
        detTarjetas.Columns.Add(myDataColumn4)
        detTarjetas.Columns.Add(myDataColumn5)
        detTarjetas.Columns.Add(myDataColumn6)

    End Function
    ''' <summary>
    ''' Reloads the saved TPY detail for the return numbered in TextBox1. An empty result unbinds
    ''' the grid rather than showing an empty table.
    ''' </summary>
    Private Sub CargarTpyBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detTarjetas = sentDevolucion.CargarTpy(CLng(TextBox1.Text))
            If detTarjetas.Rows.Count > 0 Then
                dgTarjeta.DataSource = detTarjetas
                MakeStyleTarjetas()
            Else
                dgTarjeta.DataSource = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows a message in the auto-hiding popup. The text "0" is ignored, so callers can pass a
    ''' lookup result directly.
    ''' </summary>
    Private Sub Mensajes(ByVal Mensajes_desplegar As String)
        If Mensajes_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = Mensajes_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
#End Region

#Region "Organización de Paneles"

    ''' <summary>
    ''' Rejects a return number that already exists under the stamp number in TextBox20. It clears
    ''' the number and sends focus back to the receipt type.
    ''' </summary>
    Private Sub Label61_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label61.Validated
        'Validamos el número de devolución
        If funcion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "TIMBRADO = " & Val(TextBox20.Text) & " AND NUMDEVOLUCION", Label61.Text, EmpCodigo) > 0 Then
            Mensajes("El número de devolución ya existe")
            Me.Label61.Text = ""
            TextBox3.Focus()
        Else
            Mensajes("Número nuevo")
        End If
    End Sub
    Private Sub DevolucionTORVELIX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Ctrl+Alt+C starts the calculator. Dispose releases only the Process object, and the
        ' started program keeps running.
        If e.Control And e.Alt And e.KeyCode = Keys.C Then

            Dim Calcu As System.Diagnostics.Process = New System.Diagnostics.Process()
            Calcu.StartInfo.FileName = "calc.exe"
            Calcu.StartInfo.Arguments = "  "
            Calcu.Start()
            Calcu.Dispose()

        End If

        ' F2, F3 and F4 each disable the other panels and bring up one panel: Panel1 for the TPY
        ' entry, Panel8, or Panel9. Focus goes to that panel's button, and its text box starts
        ' disabled.
        If e.KeyCode = Keys.F2 Then
            DeshabilitarPaneles()
            Panel1.Visible = True
            Panel1.BringToFront()
            TextBox17.Enabled = False
            cmdAceptarTpy.Focus()
        End If
        If e.KeyCode = Keys.F4 Then
            DeshabilitarPaneles()
            Panel9.Visible = True
            Panel9.BringToFront()
            TextBox5.Enabled = False
            Button6.Focus()
        End If

        If e.KeyCode = Keys.F3 Then
            DeshabilitarPaneles()
            Panel8.Visible = True
            Panel8.BringToFront()
            TextBox21.Enabled = False
            Button4.Focus()
        End If

        ' Escape closes the first visible panel, checked in the order Panel1, Panel8, Panel9.
        If e.KeyCode = Keys.Escape Then

            If Panel1.Visible = True Then
                Panel1.Visible = False
                ' When cmdGrabar is enabled a document is being edited, so every panel is
                ' re-enabled. Otherwise only the header panel is enabled and focus goes to
                ' cmdNuevo.
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdNuevo.Focus()
                End If
            ElseIf Panel8.Visible = True Then
                Panel8.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdNuevo.Focus()
                End If
            ElseIf Panel9.Visible = True Then
                Panel9.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdNuevo.Focus()
                End If
            Else
            End If
        Else
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Validates the stamp number in TextBox20 for the chosen receipt type and seller. The receipt
    ''' number in TextBox4 must fall within the seller's range, and when the type requires stamp
    ''' control, the stamp must be nonzero and not expired as of the date in Fecha1.
    ''' </summary>
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated

        HOY = CDate(Fecha1.Text)

        Dim vrango1 As Long
        Dim vrango2 As Long
        Dim PorControl As String


        ' Both range bounds come from the same RANGOVENDEDOR row, which is keyed by receipt type,
        ' stamp and seller.
        vrango1 = funcion.Validar_Tabla("RANGO1", "RANGOVENDEDOR", "CODCOMPROBANTE=" & TextBox3.Tag & " AND NROTIMBRADO =" & Val(TextBox20.Text) & " AND CODVENDEDOR ", TextBox13.Tag, EmpCodigo)
        vrango2 = funcion.Validar_Tabla("RANGO2", "RANGOVENDEDOR", "CODCOMPROBANTE=" & TextBox3.Tag & " AND NROTIMBRADO =" & Val(TextBox20.Text) & " AND CODVENDEDOR ", TextBox13.Tag, EmpCodigo)

        NroTimbrado = TextBox20.Text

        ' The range is inclusive. For a range of 100 to 200, 200 passes and 201 is rejected.
        If CDbl(Me.TextBox4.Text) < vrango1 Or CDbl(Me.TextBox4.Text) > vrango2 Then
            Mensajes("El numero de comprobante no esta dentro del rango de ese timbrado. Favor verificar!")
            TextBox20.Focus()
            Exit Sub
        Else
            FechaValidez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOVENDEDOR", "CODCOMPROBANTE = " & Me.TextBox3.Tag & _
                                       " AND NROTIMBRADO = " & Val(Me.TextBox20.Text) & " AND CODVENDEDOR" _
                                        , TextBox13.Tag, EmpCodigo)
            ' CONTROLTIMBRADO = 1 turns on the zero-stamp and expiry checks. With any other value,
            ' only the range check applies.
            PorControl = funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag, Principal.EmpCodigo)
            If PorControl = 1 Then
                If NroTimbrado = "0" Then
                    Mensajes("El numero de comprobante no esta dentro del rango de ese timbrado. Favor verificar!")
                    TextBox20.Text = ""
                    TextBox20.Focus()

                    Exit Sub
                End If

                ' A stamp whose validity date is earlier than the form date is refused. Validity
                ' on the form date itself is accepted.
                If FechaValidez < HOY Then
                    Mensajes("El número de timbrado ha expirado. Favor verificar")
                    TextBox20.Focus()
                    Exit Sub
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Up returns to the date field and Down moves on to TextBox6.
    ''' </summary>
    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Right
            Case Keys.Down
                TextBox6.Focus()
            Case Keys.Left
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves on to TextBox6 and a null character is swallowed. An asterisk is accepted
    ''' without any lookup.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox6.Focus()
            Case 42
            Case 0
                e.Handled = True
        End Select
    End Sub
End Class
