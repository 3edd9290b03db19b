Imports System.Drawing.Printing

Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form

    Private Sub CargarLineaTarjetas()

        ' Panel1.Tag keeps the product code of the row being edited, because in edit mode
        ' MakeDataseTarjetas writes back Panel1.Tag rather than TextBox9.Tag.
        Panel1.Tag = detTarjetas.Rows(Linea_8 - 1).Item("CodProducto")
        TextBox17.Tag = detTarjetas.Rows(Linea_8 - 1).Item("CodTpy")
        TextBox17.Text = detTarjetas.Rows(Linea_8 - 1).Item("NUMTPY")

        TextBox17.Focus()
        EstadoDetalle8 = 2

    End Sub

    ''' <summary>
    ''' Both arrow keys send focus to Button6, so arrows leave the box instead of moving the caret.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Button6.Focus()

            Case Keys.Down
                Button6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up and Down both jump to the accept button of the card panel.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                cmdAceptarTpy.Focus()

            Case Keys.Down
                cmdAceptarTpy.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to the accept button, and '*' opens a lookup over card stock. Any other key
    ''' falls through to the NUL check below.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13 '   Si presiona ENTER
                cmdAceptarTpy.Focus()
            Case Asc("*")
                ' When TextBox7.Tag holds a reference sale code, the lookup offers only active
                ' cards (ESTADO = 1) of the product in TextBox9.Tag from that sale. Otherwise it
                ' offers any sold card of the product (CODVENTA not null). Both lists show the
                ' sale date as dd/mm/yyyy (style 103), or an empty string when no sale row joins.
                If TextBox7.Tag <> 0 Then
                    Call MdBuscador.Buscar_Tabla("TPYSTOCK S LEFT OUTER JOIN VENTAS V  ON S.CODVENTA  = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "S.CODTPY", "S.NUMPTY", "Buscar TPY", "S.ESTADO = 1 AND S.CODPRODUCTO = " & TextBox9.Tag & " AND S.CODVENTA = " & TextBox7.Tag & " ----AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                Else
                    Call MdBuscador.Buscar_Tabla("TPYSTOCK S LEFT OUTER JOIN VENTAS V  ON S.CODVENTA  = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "S.CODTPY", "S.NUMPTY", "Buscar TPY", "S.ESTADO = 1 AND S.CODPRODUCTO = " & TextBox9.Tag & " AND S.CODVENTA IS NOT NULL ----AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                End If
                ' The search module leaves "0" as the key when nothing was picked, so only a real
                ' selection overwrites the code in Tag and the number in Text. The key goes
                ' through Val, so non-numeric text becomes 0.
                If Not MdBuscador.Campo_clave_tablas = "0" Then
                    TextBox17.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox17.Text = MdBuscador.Campo_numero_tablas
                End If
                ' Marks '*' as handled so the character is not typed into the box.
                e.Handled = True
        End Select
        '   Si la tecla esta en 0
        If Asc(e.KeyChar) = 0 Then
            ' A NUL character is swallowed so it never reaches the text.
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Resolves the typed card number in two stages. First it checks that the number exists among
    ''' active, sold cards of the product. Then it fetches its code, narrowed to the reference sale
    ''' when one is set. Tag ends as 0 when either stage fails, and only a non-zero Tag reaches
    ''' CargarTpy to add the line.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated

        ' A blank box is left without lookups or messages, so the user can tab past it.
        If Not TextBox17.Text.Trim.Length > 0 Then Exit Sub
        ' Single quotes in the number are doubled so the value stays inside one SQL string
        ' literal.
        If funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & TextBox17.Text.Trim.Replace("'", "''") & "' AND ESTADO =  1 AND CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA IS NOT NULL ----- ", "", "") > 0 Then
            ' Whether TextBox7 has text decides if the code lookup is limited to the sale whose
            ' code is in TextBox7.Tag.
            If TextBox7.Text.Trim.Length > 0 Then
                TextBox17.Tag = funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & TextBox17.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1  AND CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA = " & TextBox7.Tag & "  ----", "", EmpCodigo)
            Else
                TextBox17.Tag = funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & TextBox17.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1  AND CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA IS NOT NULL  ----", "", EmpCodigo)
            End If
            ' A zero code here means the card exists and is sold but failed the second query. The
            ' message then depends on whether a reference invoice is set.
            If TextBox17.Tag = 0 Then
                ' verificacion se realiza por ahora para diferenciar si no existe o no pertenece a la factura a devolver
                If TextBox7.Text.Trim.Length > 0 Then
                    Mensajes("Tpy Nº " & TextBox17.Text.Trim & " no pertenece a la Factura de referencia ")
                Else
                    Mensajes("Tpy Nº " & TextBox17.Text.Trim & " no existe o no se ha vendido aún ")
                End If
                TextBox17.Focus()
            End If
        Else
            ' Tag is reset so the final check does not load a code left from a previous card.
            TextBox17.Tag = 0
            Mensajes("Tpy Nº " & TextBox17.Text.Trim & " no existe o no se ha vendido aún ")
            TextBox17.Focus()
        End If
        If TextBox17.Tag <> 0 Then CargarTpy()
    End Sub
    ''' <summary>
    ''' Adds the current card to detTarjetas, or replaces the row under edit, after two guards: the
    ''' per-product quantity limit and a duplicate card number.
    ''' </summary>
    Private Sub CargarTpy()
        Dim i As Integer
        If TextBox17.Text.Trim.Length = 0 Then
            TextBox17.Focus()
            Exit Sub
        End If

        ' The view is filtered to the current product to count its loaded cards. With CantidadAux
        ' = 3 and three rows already present, a new card is refused. In edit mode (EstadoDetalle8
        ' = 2) the guard is skipped, because a row is replaced and the count does not grow.
        detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        If detTarjetas.DefaultView.Count = CantidadAux And EstadoDetalle8 = 0 Then
            Mensajes("La cantidad de Tpy´s cargada no puede superar a la Cantidad de Devolución...")
            TextBox17.Text = ""
            TextBox17.Focus()
            ' The filter is cleared on both paths before rebinding. The grid shows the table's
            ' DefaultView, so otherwise it would list only this product's rows.
            detTarjetas.DefaultView.RowFilter = ""
            dgTarjeta.DataSource = detTarjetas
            Exit Sub
        End If
        detTarjetas.DefaultView.RowFilter = ""
        dgTarjeta.DataSource = detTarjetas
        ' The duplicate scan compares the typed text with NUMTPY in every row of every product.
        For i = 0 To detTarjetas.Rows.Count - 1
            If TextBox17.Text = detTarjetas.Rows(i).Item("NUMTPY") Then
                Mensajes("TPY ya fue cargado en el detalle...")
                TextBox17.Focus()
                Exit Sub
            End If
        Next
        ' Writes the row, restyles and rebinds the grid, then clears the box ready for the next
        ' card.
        MakeDataseTarjetas()
        MakeStyleTarjetas()
        dgTarjeta.DataSource = detTarjetas
        TextBox17.Text = ""
        TextBox17.Focus()

    End Sub

    ''' <summary>
    ''' If the table has no rows it is rebuilt with its schema. This also replaces any empty table
    ''' that came from a load. Edit mode overwrites row Linea_8 - 1 and then resets Linea_8 and
    ''' EstadoDetalle8 to 0, which returns to append mode.
    ''' </summary>
    Private Sub MakeDataseTarjetas()
        If detTarjetas.Rows.Count = 0 Then
            MakeTableTarjetas()
        End If
        If EstadoDetalle8 = 2 Then
            detTarjetas.Rows(Linea_8 - 1).Item("CodProducto") = Panel1.Tag
            detTarjetas.Rows(Linea_8 - 1).Item("CodTpy") = TextBox17.Tag
            detTarjetas.Rows(Linea_8 - 1).Item("Descripcion") = TextBox10.Text
            detTarjetas.Rows(Linea_8 - 1).Item("NUMTPY") = TextBox17.Text
            ' Each card is one unit, so every row carries quantity 1.
            detTarjetas.Rows(Linea_8 - 1).Item("Cantidad") = 1
            Linea_8 = 0
            EstadoDetalle8 = 0
        Else
            Dim RowTarjetas As DataRow
            Dim NumLineaTarjetas As Integer
            ' The new line number is Rows.Count + 1. With 4 rows, for example, the new row gets
            ' Lin 5 and is then addressed at index 4, the position Rows.Add appends to.
            NumLineaTarjetas = detTarjetas.Rows.Count + 1
            RowTarjetas = detTarjetas.NewRow
            RowTarjetas.Item("Lin") = NumLineaTarjetas
            detTarjetas.Rows.Add(RowTarjetas)

            detTarjetas.Rows(NumLineaTarjetas - 1).Item("CodProducto") = TextBox9.Tag
            detTarjetas.Rows(NumLineaTarjetas - 1).Item("CodTpy") = TextBox17.Tag
            detTarjetas.Rows(NumLineaTarjetas - 1).Item("Descripcion") = TextBox10.Text
            detTarjetas.Rows(NumLineaTarjetas - 1).Item("NUMTPY") = TextBox17.Text
            detTarjetas.Rows(NumLineaTarjetas - 1).Item("Cantidad") = 1
        End If
    End Sub

    ''' <summary>
    ''' Creates a fresh "Tarjetas" table and assigns it to detTarjetas. Lin is Int64, and every
    ''' other column, including codes and quantity, is a string. A grid bound to the old table must
    ''' be rebound, which CargarTpy does after MakeDataseTarjetas. The function sets no return
    ''' value, and its caller ignores the result.
    ''' </summary>
    Private Function MakeTableTarjetas()
        Dim TarjetasLinea, TarjetasCod, TarjetasCodProducto, DescTarjeta, NumTarjetaTpy, CantTarjetas As DataColumn
        detTarjetas = New DataTable("Tarjetas")
        TarjetasLinea = New DataColumn("Lin", GetType(System.Int64))
        TarjetasCod = New DataColumn("CodTpy", GetType(System.String))
        TarjetasCodProducto = New DataColumn("CodProducto", GetType(System.String))
        DescTarjeta = New DataColumn("Descripcion", GetType(System.String))
        NumTarjetaTpy = New DataColumn("NUMTPY", GetType(System.String))
        CantTarjetas = New DataColumn("Cantidad", GetType(System.String))
        detTarjetas.Columns.Add(TarjetasLinea)
        detTarjetas.Columns.Add(TarjetasCod)
        detTarjetas.Columns.Add(TarjetasCodProducto)
        detTarjetas.Columns.Add(DescTarjeta)
        detTarjetas.Columns.Add(NumTarjetaTpy)
        detTarjetas.Columns.Add(CantTarjetas)
    End Function

    ''' <summary>
    ''' Loads the cards recorded for the return number in TextBox1 through sentDevolucion.CargarTpy,
    ''' and clears the grid when none come back. With TextBox1 empty, the current table and grid are
    ''' left untouched.
    ''' </summary>
    Private Sub CargarTpyBinds()

        If TextBox1.Text.Trim.Length > 0 Then
            detTarjetas = sentDevolucion.CargarTpy(TextBox1.Text)
            If detTarjetas.Rows.Count > 0 Then
                dgTarjeta.DataSource = detTarjetas
                MakeStyleTarjetas()
            Else
                dgTarjeta.DataSource = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows a self-hiding popup through WinPopup1. The literal "0" means no message, so a caller
    ''' can pass "0" to show nothing.
    ''' </summary>
    Private Sub Mensajes(ByVal Mensajes_desplegar As String)
        If Not (Mensajes_desplegar = "0") Then
            With WinPopup1
                .WinPopupTitulo = "ElriVo"
                .WinPopupMensaje = Mensajes_desplegar
                .WinPopupAutoHide = True
                .WinPopupGosthSpeed = 25
                .WinPopupAutoShow = True
                .WinPopupGosth = True
            End With
        End If
    End Sub

    Private Sub Label61_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label61.Validated
        ' Looks for a return with the number in Label61, the date in Fecha1 and the timbrado in
        ' TextBox20 for company EmpCodigo. On a hit the number is cleared and focus goes back to
        ' TextBox3.
        If funcion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "FECHADEVOLUCION = '" & Fecha1.Text & "' AND TIMBRADO = '" & TextBox20.Text.Replace("'", "''") & "' AND NUMDEVOLUCION", Label61.Text, EmpCodigo) > 0 Then
            Mensajes("El número de devolución ya existe")
            Label61.Text = ""
            TextBox3.Focus()
        Else
            Mensajes("Número nuevo")
        End If

    End Sub

    ''' <summary>
    ''' Form-level shortcuts. Ctrl+Alt+C starts the Windows calculator. F2, F4 and F3 disable the
    ''' other panels and bring up panels 1, 9 and 8, with the panel's text box disabled and focus on
    ''' its button. Escape closes the first visible panel, checked in the order 1, 8, 9.
    ''' </summary>
    Private Sub Devolucion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.Control = True And e.Alt = True And e.KeyCode = Keys.C Then
            Dim Calculadora As New Process
            Calculadora.StartInfo.FileName = "calc.exe"
            Calculadora.StartInfo.Arguments = "  "
            Calculadora.Start()
            ' Dispose only frees the Process object's handle; the calculator keeps running.
            Calculadora.Dispose()
        End If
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
        If e.KeyCode = Keys.Escape Then
            If Panel1.Visible = True Then
                Panel1.Visible = False
                ' An enabled save button is taken as an entry in progress, so all panels are
                ' re-enabled. Otherwise only Panel2 is enabled and focus goes to the New button.
                If Me.cmdGrabar.Enabled = True Then
                    HabilitarPaneles()

                Else
                    Panel2.Enabled = True
                    Me.cmdNuevo.Focus()
                End If

            ElseIf Panel8.Visible = True Then
                Panel8.Visible = False
                If Me.cmdGrabar.Enabled = True Then
                    HabilitarPaneles()

                Else
                    Panel2.Enabled = True
                    Me.cmdNuevo.Focus()
                End If

            ElseIf Panel9.Visible = True Then
                Panel9.Visible = False
                If Me.cmdGrabar.Enabled = True Then
                    HabilitarPaneles()

                Else
                    Panel2.Enabled = True
                    Me.cmdNuevo.Focus()
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks the timbrado for the receipt type in TextBox3.Tag and the code in TextBox13.Tag. The
    ''' receipt number in TextBox4 must lie within RANGO1..RANGO2. When the type has CONTROLTIMBRADO
    ''' = 1, a timbrado of "0" and a validity date earlier than Fecha1 are also rejected. HOY,
    ''' NroTimbrado and FechaValidez are set here and later read by the print routines.
    ''' </summary>
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        Dim vrango1 As Long
        Dim vrango2 As Long
        HOY = Fecha1.Text
        vrango1 = funcion.Validar_Tabla("RANGO1", "RANGOVENDEDOR", "CODCOMPROBANTE=" & TextBox3.Tag & " AND NROTIMBRADO ='" & TextBox20.Text.Replace("'", "''") & "' AND CODVENDEDOR ", TextBox13.Tag, EmpCodigo)
        vrango2 = funcion.Validar_Tabla("RANGO2", "RANGOVENDEDOR", "CODCOMPROBANTE=" & TextBox3.Tag & " AND NROTIMBRADO ='" & TextBox20.Text.Replace("'", "''") & "' AND CODVENDEDOR ", TextBox13.Tag, EmpCodigo)
        ' NroTimbrado is stored before the range test, so it keeps the typed value even when
        ' validation fails.
        NroTimbrado = TextBox20.Text
        Dim ControlTimbrado As String
        ' The text is compared numerically with the range. With RANGO1 = 1 and RANGO2 = 500, a
        ' receipt number of 750 is rejected and focus returns to the timbrado.
        If TextBox4.Text < vrango1 Or TextBox4.Text > vrango2 Then
            Mensajes("El numero de comprobante no esta dentro del rango de ese timbrado. Favor verificar!")
            TextBox20.Focus()
        Else
            FechaValidez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND NROTIMBRADO = '" & TextBox20.Text.Replace("'", "''") & "' AND CODVENDEDOR", TextBox13.Tag, EmpCodigo)
            ControlTimbrado = funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag, EmpCodigo)
            If ControlTimbrado = 1 Then
                If NroTimbrado = "0" Then
                    Mensajes("El numero de comprobante no esta dentro del rango de ese timbrado. Favor verificar!")
                    TextBox20.Text = ""
                    TextBox20.Focus()
                    Exit Sub

                End If
                ' Expiry means the stored validity date is earlier than the form date copied into
                ' HOY.
                If FechaValidez < HOY Then
                    Mensajes("El número de timbrado ha expirado. Favor verificar")
                    TextBox20.Focus()
                    Exit Sub

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Up returns to the date field, and Down moves to TextBox6.
    ''' </summary>
    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()

            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox6, and a NUL character is discarded.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13 '   Si presiona ENTER
                TextBox6.Focus()

        End Select
        '   Si la tecla esta en 0
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Prints to the configured printer after the user confirms. While nomImpresora is empty, each
    ''' OK looks up the printer set in DETPC for the branch, receipt type and machine IP. It then
    ''' tests the name with PrinterSettings.IsValid, and an invalid name is reset to "" so the loop
    ''' asks again. Cancel leaves the loop. If nomImpresora already holds a name, no lookup is made.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim Mensaje As New frmMensaje
        Mensaje.lblMensaje.Text = "Desea imprimir el Comprobante " & TextBox3.Text & " - " & TextBox4.Text
        Mensaje.ShowDialog()
        If Mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            Do While nomImpresora = ""
                Mensajes("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox11.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim pd As New System.Drawing.Printing.PrintDocument
                    pd.PrinterSettings.PrinterName = nomImpresora
                    If pd.PrinterSettings.IsValid = False Then
                        Mensajes("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    pd.Dispose()
                Else
                    Exit Do
                End If
            Loop
            ' contImpresion is reset here and incremented after printing, so it ends as 1 only
            ' when this call sent a print.
            contImpresion = 0
            If nomImpresora = "" Then
                Mensajes("Comprobante no impreso")

            Else
                Mensajes("Imprimiendo Comprobante")

                Dim NomCliente As String = TextBox13.Text '    Obtenemos el nombre del Cliente.

                ' Receipt type code 8 goes to ImpfacturaTorvelix. Every other type prints as a
                ' ticket, with the return number from TextBox1 converted through Val, so
                ' non-numeric text gives 0.
                If TextBox3.Tag = 8 Then
                    ImpfacturaTorvelix(nomImpresora)
                Else

                    informe.ImprimirDevolucionTicket(nomImpresora, CLng(Val(TextBox1.Text)), SucCodigo, DesCobrador, Candecimales, EmpCodigo, "0", puertoTicket, _
                                                     NroTimbrado, FechaValidez, FechaInicioValidez, " ", "")

                End If
                contImpresion = contImpresion + 1
            End If
        Else
            Mensajes("Comprobante no impreso")
        End If
        Mensaje.Dispose()

    End Sub

    ''' <summary>
    ''' Same flow as ImprimirComprobante, but the printer comes from a PrintDialog. Cancelling the
    ''' dialog disposes the question form and returns without touching contImpresion.
    ''' </summary>
    Private Sub ImprimirComprobanteEligiendoImpresora()
        Dim impresora As String

        Dim Mensaje As New frmMensaje
        Mensaje.lblMensaje.Text = "Desea imprimir el Comprobante " & TextBox3.Text & " - " & TextBox4.Text
        Mensaje.ShowDialog()
        If Mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim dlg As New PrintDialog
            dlg = New PrintDialog
            Try
                dlg.Document = Nothing
                dlg.AllowSomePages = False
            Catch ex As Exception
                MsgBox(ex.ToString)
                Exit Sub
            End Try

            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                nomImpresora = dlg.PrinterSettings.PrinterName
                Principal.Mensaje("Imprimiendo...", WinPopup1)
            Else
                Principal.Mensaje("Impresión cancelada", WinPopup1)
                Mensaje.Dispose()
                Exit Sub
            End If
            contImpresion = 0
            If nomImpresora = "" Then
                Mensajes("Comprobante no impreso")
            Else
                Mensajes("Imprimiendo Comprobante")
                impresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox11.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                Dim NomCliente As String = TextBox13.Text '    Obtenemos el nombre del Cliente.

                If TextBox3.Tag = 8 Then
                    ImpfacturaTorvelix(nomImpresora)
                Else

                    informe.ImprimirDevolucionTicket(nomImpresora, CLng(Val(TextBox1.Text)), SucCodigo, DesCobrador, Candecimales, EmpCodigo, "0", puertoTicket, _
                                                     NroTimbrado, FechaValidez, FechaInicioValidez, " ", "")
                End If
                contImpresion = contImpresion + 1
            End If
        Else
            Mensajes("Comprobante no impreso")
        End If
        Mensaje.Dispose()
    End Sub

    ''' <summary>
    ''' The variant run by cmdImprimir. It uses the extended dialog and routes by printer instead of
    ''' receipt type: when the chosen printer equals the one configured in DETPC for the branch,
    ''' type and IP, ImpfacturaTorvelix prints. Any other printer gets the ticket.
    ''' </summary>
    Private Sub ImprimirComprobanteEligiendoImpresora_2()

        Dim Mensaje As New frmMensaje
        Dim impresora As String
        Mensaje.lblMensaje.Text = "Desea imprimir el Comprobante " & TextBox3.Text & " - " & TextBox4.Text
        Mensaje.ShowDialog()
        If Mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim dlg As New PrintDialog
            Dim resultDialog As DialogResult
            Try
                dlg.Document = Nothing
                dlg.AllowSomePages = False
                dlg.UseEXDialog = True
            Catch ex As Exception
                MsgBox(ex.ToString)
                Exit Sub
            End Try

            resultDialog = dlg.ShowDialog
            If resultDialog = Windows.Forms.DialogResult.OK Then
                nomImpresora = dlg.PrinterSettings.PrinterName
                Principal.Mensaje("Imprimiendo...", WinPopup1)
            Else
                Principal.Mensaje("Impresión cancelada", WinPopup1)
            End If
            dlg.Dispose()
            contImpresion = 0
            ' nomImpresora is a shared field that can still hold an earlier choice, so the dialog
            ' result is tested too. This keeps a cancelled dialog from printing to the old
            ' printer.
            If nomImpresora = "" Or resultDialog <> Windows.Forms.DialogResult.OK Then
                Mensajes("Comprobante no impreso")
            Else
                Mensajes("Imprimiendo Comprobante")
                impresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox11.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                Dim NomCliente As String = TextBox13.Text '    Obtenemos el nombre del Cliente.


                If impresora = nomImpresora Then

                    ImpfacturaTorvelix(nomImpresora)

                Else

                    informe.ImprimirDevolucionTicket(nomImpresora, CLng(Val(TextBox1.Text)), SucCodigo, DesCobrador, Candecimales, EmpCodigo, "0", puertoTicket, _
                                                     NroTimbrado, FechaValidez, FechaInicioValidez, " ", "")

                End If
                contImpresion = contImpresion + 1
            End If
        Else
            Mensajes("Comprobante no impreso")
        End If
        Mensaje.Dispose()

    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        ' The print button always uses the variant that routes by selected printer.
        Me.ImprimirComprobanteEligiendoImpresora_2()
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' A click on the picture runs bonificado.
        bonificado()
    End Sub

End Class
