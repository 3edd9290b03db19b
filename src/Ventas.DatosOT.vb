Imports System.Data.SqlClient
Imports WinPopup
Imports vbWindowsUI
Imports BD

Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    Private Sub pbAgregarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click

        CargarSimCard()

    End Sub

    ''' <summary>
    ''' For each sale detail line, collects every range in detTarjeta with the same CodProducto and
    ''' stores them, joined, in that line's Rangos column. For example, ranges 100/199 and 300/399
    ''' give "100 / 199   --  300 / 399   --  ", and a line with no matching ranges gets an empty
    ''' string.
    ''' </summary>
    Function CapturarRangos() As String

        Dim Rango As String = ""

        If detTarjeta.Rows.Count = 0 Then
            Rango = "0"
        End If

        Rango = ""

        ' Rango is built for one line at a time and reset after it is written. The result
        ' therefore reaches the caller through detVentas, not through the return value.
        For W As Long = 0 To detVentas.Rows.Count - 1

            ' The view filter is used only to test whether any range exists for this product. The
            ' filter is cleared in both branches, so the default view of detTarjeta is always left
            ' unfiltered for later code.
            detTarjeta.DefaultView.RowFilter = "CodProducto = " & detVentas.Rows(W).Item("CodProducto") & " "
            If detTarjeta.DefaultView.Count > 0 Then

                detTarjeta.DefaultView.RowFilter = ""
                For c As Long = 0 To detTarjeta.Rows.Count - 1
                    ' The scan runs over Rows, which the view filter never limits, so it compares
                    ' CodProducto row by row itself.
                    If detVentas.Rows(W).Item("CodProducto") = detTarjeta.Rows(c).Item("CodProducto") Then
                        Rango = Rango & detTarjeta.Rows(c).Item("DesdeCodigo") & " / " & detTarjeta.Rows(c).Item("HastaCodigo") & Space(2) & " -- " & Space(2)

                    End If
                Next

            Else : detTarjeta.DefaultView.RowFilter = ""


            End If
            detVentas.Rows(W).Item("Rangos") = Rango
            Rango = ""

        Next

        ' Rango has just been reset at the end of the last pass, so the returned string is empty.
        Return Rango
    End Function


    ''' <summary>
    ''' Either arrow key jumps to TextBox19 and back again from it. This makes the SIM number
    ''' (TextBox19) and the phone number (TextBox37) a two-field loop.
    ''' </summary>
    Private Sub TextBox37_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox37.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
            Case Keys.Down
                TextBox19.Focus()

        End Select

    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox37.Focus()
            Case Keys.Down
                TextBox37.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' A mouse release over the SIM grid loads the line under the cursor into the entry fields. Any
    ''' exception, for example from a click outside the rows, is swallowed and ends the handler
    ''' quietly.
    ''' </summary>
    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp

        Try
            Dim grilla As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = grilla.HitTest(e.X, e.Y)
            ' Linea_7 takes the value in column 0 of the clicked row, not the row index.
            ' CargarLineaSimcard uses it minus 1 as the detSimcard row, so a value of 3 reads
            ' Rows(2).
            Linea_7 = dgSimcard(hti.Row, 0)
            Me.dgSimcard.Select(hti.Row)
            CargarLineaSimcard()

        Catch
            'no pasa nada


        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Fills the SIM entry fields from the chosen detSimcard row and keeps its product code in
    ''' Panel9.Tag. EstadoDetalle7 is set to 2 only after all fields are filled.
    ''' </summary>
    Private Sub CargarLineaSimcard()

        Panel9.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodProducto")
        TextBox19.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodSimcard")
        TextBox19.Text = detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD")
        TextBox37.Text = detSimcard.Rows(Linea_7 - 1).Item("NumTelefono")
        TextBox19.Focus()
        EstadoDetalle7 = 2
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


    End Sub

    ''' <summary>
    ''' An empty number keeps focus in TextBox38 with a message; any other value moves focus to the
    ''' accept button.
    ''' </summary>
    Private Sub TextBox38_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox38.Validated

        If Me.TextBox38.Text.Trim.Length = 0 Then
            Mensajes("Ingrese el Número de Celular..")
            Me.TextBox38.Focus()
            Exit Sub
        End If

        Me.cmdAceptarNumero.Focus()


    End Sub

    Private Sub cmdAceptarNumero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarNumero.Click

        ' Accepted lengths are only 0, 3, 4 and 10. The first test rejects lengths 1 and 2; the
        ' second rejects 5 to 9 and anything above 10.
        If (TextBox38.Text.Trim.Length > 0 And TextBox38.Text.Trim.Length < 3) Or (TextBox38.Text.Trim.Length > 4 And TextBox38.Text.Trim.Length <> 10) Then
            Mensajes("El número debe tener 10 digitos...")
            Me.TextBox38.Focus()
            Exit Sub
        End If

        ' Lengths 0, 3 and 4 are blanked, so only a 10-character number is kept. For example,
        ' "0981" becomes empty, while "0981123456" stays.
        If TextBox38.Text.Trim.Length = 3 Or TextBox38.Text.Trim.Length = 0 Or TextBox38.Text.Trim.Length = 4 Then
            TextBox38.Text = ""
        End If

        Panel11.Visible = False

        ' With cmdGrabar enabled, the entry panels are switched back on; otherwise only Panel2 is
        ' re-enabled and focus returns to cmdNuevo.
        If Me.cmdGrabar.Enabled Then
            HabilitarPaneles()
            TextBox36.Focus()
        Else : Panel2.Enabled = True
            Me.cmdNuevo.Focus()
        End If

    End Sub

    Private Sub TextBox38_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox38.KeyPress

        ' NoAscci is forced to 0 for any key outside digits, backspace and Enter, and 0 marks the
        ' key as handled so it never reaches the box. Enter passes through and moves focus to the
        ' accept button.
        Dim Teclas As Object, NoAscci As Short

        NoAscci = Asc(e.KeyChar)
        Teclas = "0123456789" & Chr(8) & Chr(13)


        If InStr(Teclas, e.KeyChar) = 0 Then
            NoAscci = 0
        End If

        If NoAscci = 13 Then
            cmdAceptarNumero.Focus()
        End If

        If NoAscci = 0 Then
            e.Handled = True
        End If


    End Sub



    ''' <summary>
    ''' Enter moves focus to TextBox3. NoAscci is 0 only for a NUL character, so every other key
    ''' reaches the control unchanged.
    ''' </summary>
    Private Sub RadioButton1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress
        Dim NoAscci As Short

        NoAscci = Asc(e.KeyChar)

        If NoAscci = 13 Then
            TextBox3.Focus()
        End If

        If NoAscci = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub RadioButton2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim NoAscci As Short

        NoAscci = Asc(e.KeyChar)

        If NoAscci = 13 Then
            TextBox3.Focus()
        End If

        If NoAscci = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda34.KeyPress
        Dim NoAscci As Short

        NoAscci = Asc(e.KeyChar)

        If NoAscci = 13 Then
            Me.TextBox34.Focus()
        End If

        If NoAscci = 0 Then
            e.Handled = True
        End If


    End Sub


    Private Sub TxtMoneda34_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda34.Validated

        ' An empty quantity becomes 1 before it is copied to CantidadAux1. The OT and ASR loaders
        ' below also set CantidadAux1 before calling TextBox9_Validated.
        If TxtMoneda34.Text = "" Then
            TxtMoneda34.Text = 1
        End If

        CantidadAux1 = TxtMoneda34.Text

    End Sub


    Private Sub TextBox39_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox39.KeyPress

        Dim NoAscci As Short

        NoAscci = Asc(e.KeyChar)

        ' Pressing "*" (42) opens the work-order search, limited to this client's orders not yet
        ' in VENTASOT. A client must already be chosen, since TextBox2.Tag is pasted into the
        ' filter.
        If NoAscci = 42 Then

            Buscar_Tabla("OTCABECERA", "CONVERT(VARCHAR(10),FECHAPROCESO,103)", "CODOT", "NUMOT", "Buscar Orden Trabajo", "CODCLIENTE = " & TextBox2.Tag & " AND CODOT NOT IN(SELECT CODOT FROM VENTASOT) AND CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECHAMOVIMIENTO,103)", "Fecha Mov.", "", "", "", "", "", "", "")

            ' A key of "0" means nothing was picked, so the current values stay. Setting e.Handled
            ' keeps the "*" from being typed.
            If campo_clave_tablas <> "0" Then
                TextBox39.Tag = Val(campo_clave_tablas)
                TextBox39.Text = campo_numero_tablas
            End If

            e.Handled = True

        End If

        If NoAscci = 13 Then
            Me.cmdGrabar.Focus()
        End If

        If NoAscci = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TextBox40_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox40.KeyPress

        Dim NoAscci As Short

        NoAscci = Asc(e.KeyChar)

        ' Same search pattern as TextBox39, over transfers with ASR = 1 that are not yet in
        ' VENTASASR.
        If NoAscci = 42 Then
            Buscar_Tabla("TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "CODTRANSFERENCIA", "NUMTRANSFERENCIA", "Buscar ASR", "CODTRANSFERENCIA NOT IN(SELECT CODTRANSFERENCIA FROM VENTASASR) AND ASR = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

            If campo_clave_tablas <> "0" Then
                TextBox40.Tag = Val(campo_clave_tablas)
                TextBox40.Text = campo_numero_tablas
            End If

            e.Handled = True

        End If

        If NoAscci = 13 Then
            Me.cmdGrabar.Focus()
        End If

        If NoAscci = 0 Then
            e.Handled = True
        End If


    End Sub


    Private Sub TextBox39_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox39.Validated


        ' A work order and a transfer exclude each other: with TextBox40 filled, no work-order
        ' validation runs.
        If TextBox40.Text.Trim.Length > 0 Then
            Me.cmdGrabar.Focus()
            Exit Sub
        End If

        ' The checks run in order: the order exists for this client, it is closed, and it is not
        ' on another sale. Each failure clears the box, returns focus and calls
        ' DesBloquearControles before leaving.
        If Me.TextBox39.Text.Trim.Length > 0 Then
            TextBox39.Tag = funcion.Validar_Tabla("CODOT", "OTCABECERA", "NUMOT", TextBox39.Text, EmpCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " ")

            If TextBox39.Tag = 0 Then
                Mensajes("Número de O.T. no existe o no pertenece al Cliente...")
                TextBox39.Text = ""
                TextBox39.Focus()
                DesBloquearControles()

                Exit Sub

            End If

            ' A match with FECHACIERRE IS NULL means the order is still open, so it is refused.
            If funcion.Validar_Tabla("CODOT", "OTCABECERA", "NUMOT", Me.TextBox39.Text, EmpCodigo & " AND FECHACIERRE IS NULL ") > 0 Then
                Mensajes("La O.T. Nº " & TextBox39.Text & " no fue cerrado aún.")
                TextBox39.Text = ""
                TextBox39.Focus()
                DesBloquearControles()
                Exit Sub

            End If

            ' Maximo above 0 means the order is already tied to a sale. The same query runs again
            ' only to look up that sale's number for the message.
            If funcion.Maximo("CODVENTA", "VENTASOT WHERE CODOT = " & TextBox39.Tag & "") > 0 Then
                Mensajes("Número de O.T. ya se encuentra en la Factura Nº " & funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", funcion.Maximo("CODVENTA", "VENTASOT WHERE CODOT = " & TextBox39.Tag & ""), EmpCodigo))
                TextBox39.Text = ""
                TextBox39.Focus()
                DesBloquearControles()
                Exit Sub

            End If

            DesBloquearControles()
            ObtenerDatosOT()
            Exit Sub

        Else : TextBox39.Tag = 0
            TextBox9.Focus()
            Exit Sub

        End If


    End Sub


    Private Sub TextBox40_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox40.Validated

        ' A transfer is refused once the sale already has detail lines. This check runs before the
        ' TextBox39 test, so it applies even when a work order is filled.
        If detVentas.Rows.Count > 0 And TextBox40.Text.Trim.Length > 0 Then
            Mensaje("El detalle de Ventas ya contiene Lineas...Verifique!!!", Nothing)
            Me.TextBox40.Text = ""
            TextBox9.Focus()
            Exit Sub
        End If

        If Me.TextBox39.Text.Trim.Length > 0 Then
            Me.cmdGrabar.Focus()
            Exit Sub
        End If

        If Me.TextBox40.Text.Trim.Length > 0 Then
            ' Tag 0 means no transfer with that number and ASR = 1 was found.
            TextBox40.Tag = funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox40.Text, EmpCodigo & " AND ASR = 1 ")
            If TextBox40.Tag = 0 Then
                Mensajes("Número de ACR no existe  " & Label31.Text & "")
                TextBox40.Text = ""
                TextBox40.Focus()
                DesBloquearControles()
                Exit Sub

            End If

            If funcion.Maximo("CODVENTA", "VENTASASR WHERE CODTRANSFERENCIA = " & TextBox40.Tag & "") > 0 Then
                Mensajes("Número de ACR ya se encuentra en la Factura Nº " & funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", funcion.Maximo("CODVENTA", "VENTASASR WHERE CODTRANSFERENCIA = " & TextBox40.Tag & ""), EmpCodigo))
                TextBox40.Text = ""
                TextBox40.Focus()
                DesBloquearControles()
                Exit Sub

            End If

            DesBloquearControles()

            ObtenerDatosASR()

            Exit Sub

        Else : TextBox40.Tag = 0
            TextBox9.Focus()
            Exit Sub

        End If


    End Sub

    Private Sub ObtenerDatosOT()

        ' Loads the work-order header into the form-level dt. With no rows, the controls stay
        ' unlocked; otherwise they are locked before the lines are added.
        If TextBox39.Tag = 0 Then Exit Sub

        dt = New DataTable
        dt.Rows.Clear()


        dt = sentVentas.CargarOT(TextBox39.Tag, EmpCodigo)

        If dt.Rows.Count = 0 Then

            Mensajes("La O.T. Nº " & TextBox39.Text & " no tiene datos Cargados")
            DesBloquearControles()
            TextBox39.Focus()

        Else : BloquearControles()
            EnlazarDatosOT()

        End If

    End Sub

    Private Sub ObtenerDatosASR()
        If TextBox40.Tag = 0 Then Exit Sub

        dt = New DataTable
        dt.Rows.Clear()

        dt = sentVentas.CargarASR(TextBox40.Tag, EmpCodigo)
        If dt.Rows.Count = 0 Then

            Mensajes("ACR Nº " & TextBox40.Text & " no tiene datos Cargados")
            DesBloquearControles()
            TextBox40.Focus()

        Else : TextBox35.ReadOnly = True
            EnlazarDatosASR()

        End If

    End Sub

    ''' <summary>
    ''' The bindings exist only to copy the client from the current dt row into TextBox2 and
    ''' Label19, then they are removed. BuscarManoObra needs that client before it revalidates
    ''' TextBox2.
    ''' </summary>
    Private Sub EnlazarDatosOT()

        TextBox2.DataBindings.Clear()
        Me.Label19.DataBindings.Clear()


        TextBox2.DataBindings.Add(New Binding("Tag", dt, "CODCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Text", dt, "NUMCLIENTE"))

        Me.Label19.DataBindings.Add(New Binding("Text", dt, "CLIENTE"))


        TextBox2.DataBindings.Clear()
        Me.Label19.DataBindings.Clear()

        BuscarManoObra()
        BuscarPedidosMateriales()

    End Sub

    Private Sub EnlazarDatosASR()
        CargarASR()


    End Sub

    Private Sub BuscarManoObra()

        ' Revalidates the client copied from the work order before any line is added.
        TextBox2_Validated(Nothing, Nothing)

        Dim Rdr As SqlDataReader = sentVentas.ObtenerManoObra(TextBox39.Tag)

        ' Only the first reader row is read. Its IMPORTE becomes the labour price, and the line
        ' uses the product whose code is in MANOOBRA.
        If Rdr.HasRows Then
            TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MANOOBRA, EmpCodigo)
            CantidadAux1 = 1
            RetornarPrioridad = TextBox14.Tag
            Try
                Rdr.Read()
                ImporteManoOBra = Rdr("IMPORTE")
            Finally
                Rdr.Close()
            End Try

            ' A zero amount stops the load: TextBox9 is cleared and no line is added.
            If ImporteManoOBra = 0 Then
                Mensajes("La O.T. nro " & TextBox39.Text & " no  tiene Importe Cargado...")
                TextBox9.Text = ""
                TextBox39.Focus()
                DesBloquearControles()

                Exit Sub

            End If

            ' The handlers run in the same order as manual entry: product, quantity 1.00,
            ' TextBox36, TextBox35, quantity, then txtmoneda4. txtFocus_GotFocus is then called
            ' twice with a different Text each time, and every loader here keeps that same order.
            TextBox9_Validated(Nothing, Nothing)
            TxtMoneda3.Text = "1.00"
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            TextBox36_Validated(Nothing, Nothing)
            TextBox35_Validated(Nothing, Nothing)
            TxtMoneda3_Validated(Nothing, Nothing)
            txtmoneda4_Validated(Nothing, Nothing)
            YaMostroPrimerPanel = True

            txtFocus.Text = "linea"
            txtFocus_GotFocus(Nothing, Nothing)
            txtFocus.Text = "agregarNuevoDetalle()"
            txtFocus_GotFocus(Nothing, Nothing)

            ' When RadioButton1 is checked, focus goes to cmdCobro; otherwise Panel1 is shown.
            If RadioButton1.Checked Then cmdCobro.Focus() Else Panel1.Visible = True
        Else
            Rdr.Close()
        End If

    End Sub


    Private Sub BuscarPedidosMateriales()

        Dim CantDev As Decimal
        CantDev = 0

        TextBox2_Validated(Nothing, Nothing)

        ' Each request row becomes one sale line, through the same handler sequence used for
        ' labour.
        Dim Rdr As SqlDataReader = sentVentas.ObtenerPedidosMateriales(TextBox39.Tag)

        ' With no rows, the reader is closed and the method returns.
        If Not Rdr.HasRows Then Rdr.Close() : Exit Sub

        Try
            While (Rdr.Read())

                TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Rdr("CODPRODUCTO"), EmpCodigo)
                ' CantidadAux1 takes the full requested quantity, while TxtMoneda3 is then reduced
                ' by the returned quantity.
                CantidadAux1 = Rdr("CANTIDAD")
                RetornarPrioridad = TextBox14.Tag

                TextBox9_Validated(Nothing, Nothing)
                TxtMoneda3.Text = Rdr("CANTIDAD")

                ' CantDev is the total quantity returned for this product and request, or 0 when
                ' nothing was returned.
                CantDev = funcion.Descripcion_Tabla("'') AS NADA, ISNULL(SUM(DD.CANTIDAD),0", "OTDEVOLUCIONCABECERA DC, OTDEVOLUCIONDETALLE DD ", "DD.CODPRODUCTO = " & Rdr("CODPRODUCTO") & " AND DC.CODOTPEDIDO = " & Rdr("CODOTPEDIDO") & " AND DC.CODOTDEVOLUCION = DD.CODOTDEVOLUCION  " & " AND DC.CODEMPRESA = " & EmpCodigo & "----", "", EmpCodigo)

                ' Only a positive net quantity adds a line. For example, 10 requested and 3
                ' returned gives 7, while 10 and 10 adds nothing.
                If CDec(TxtMoneda3.Text) - CantDev > 0 Then
                    TxtMoneda3.Text = CDec(TxtMoneda3.Text) - CantDev
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    TextBox36_Validated(Nothing, Nothing)
                    TextBox35_Validated(Nothing, Nothing)

                    TxtMoneda3_Validated(Nothing, Nothing)

                    txtmoneda4_Validated(Nothing, Nothing)

                    YaMostroPrimerPanel = True

                    txtFocus.Text = "linea"
                    txtFocus_GotFocus(Nothing, Nothing)
                    txtFocus.Text = "agregarNuevoDetalle()"
                    txtFocus_GotFocus(Nothing, Nothing)

                    If RadioButton1.Checked Then cmdCobro.Focus() Else Panel1.Visible = True
                End If

            End While
        Catch ex As Exception
            Mensajes(ex.Message)
        Finally
            Rdr.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Adds one sale line for each transfer row in dt, taking the branch from the transfer's
    ''' destination. MostrarPaneles is False during the loop and is restored in Finally, even after
    ''' an error.
    ''' </summary>
    Private Sub CargarASR()

        MostrarPaneles = False

        Try
            For i As Long = 0 To dt.Rows.Count - 1
                TextBox9.Text = dt.Rows(i).Item("CODIGOBARRA")
                CantidadAux1 = dt.Rows(i).Item("CANTIDAD")
                RetornarPrioridad = TextBox14.Tag
                TextBox9_Validated(Nothing, Nothing)
                TxtMoneda3.Text = dt.Rows(i).Item("CANTIDAD")
                ' Rows with a quantity of zero or less add no line.
                If CDec(TxtMoneda3.Text) > 0 Then
                    TxtMoneda3.Text = CDec(TxtMoneda3.Text)
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    TextBox36_Validated(Nothing, Nothing)
                    ' The destination branch code goes into the Tag and its number into the Text
                    ' before TextBox35_Validated runs.
                    TextBox35.Tag = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox40.Tag, EmpCodigo)
                    TextBox35.Text = funcion.Validar_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox35.Tag, EmpCodigo)
                    TextBox35_Validated(Nothing, Nothing)

                    TxtMoneda3_Validated(Nothing, Nothing)

                    txtmoneda4_Validated(Nothing, Nothing)

                    YaMostroPrimerPanel = True

                    txtFocus.Text = "linea"
                    txtFocus_GotFocus(Nothing, Nothing)
                    txtFocus.Text = "agregarNuevoDetalle()"
                    txtFocus_GotFocus(Nothing, Nothing)

                    If RadioButton1.Checked Then cmdCobro.Focus() Else Panel1.Visible = True

                End If

                ' These panels are hidden after every row, including rows that added no line.
                Panel4.Visible = False
                Panel8.Visible = False
                Panel9.Visible = False

            Next

        Catch ex As Exception
            Mensajes(ex.Message)
        Finally
            MostrarPaneles = True
        End Try

        ' VerificarSubDetalles runs once, after all transfer rows have been processed.
        VerificarSubDetalles()

    End Sub

End Class
