Imports System.Data.SqlClient
Partial Public Class Ventas_modifica

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one labour line for the work order whose key is in TextBox39.Tag. It does this by
    ''' setting the same controls and calling the same validation handlers, in the same order, as
    ''' manual entry would. TextBox2_Validated runs first so the client data is in place. If the
    ''' order returns no rows, only the reader is closed.
    ''' </summary>
    Private Sub BuscarManoObra()

        TextBox2_Validated(Nothing, Nothing)
        Dim dr As SqlDataReader
        dr = sentVentas.ObtenerManoObra(TextBox39.Tag)
        If dr.HasRows Then
            ' The barcode of the MANOOBRA product is placed in TextBox9 so that TextBox9_Validated
            ' can load the product as if it had been typed.
            TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MANOOBRA, EmpCodigo)
            ' CantidadAux1 and RetornarPrioridad are set before TextBox9_Validated runs.
            CantidadAux1 = 1
            RetornarPrioridad = CType(TextBox14.Tag, Long)
            dr.Read()
            ' Only the first row's IMPORTE is used, and the reader is closed before any handler
            ' runs.
            ImporteManoOBra = dr("IMPORTE")
            dr.Close()
            ' A zero amount aborts the line: the barcode is cleared, focus returns to the order
            ' box and the line controls are unlocked.
            If ImporteManoOBra = 0 Then
                Mensajes("La O.T. nro " & TextBox39.Text & " no  tiene Importe Cargado...")
                TextBox9.Text = ""
                TextBox39.Focus()
                DesBloquearControles()
                Exit Sub
            End If
            TextBox9_Validated(Nothing, Nothing)

            ' Labour is always billed as quantity 1.00. The value is reloaded through TextoSQL to
            ' normalise its format.
            TxtMoneda3.Text = "1.00"
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            ' The handlers run priority, branch, quantity, then price, the same order as the
            ' fields on the form.
            TextBox36_Validated(Nothing, Nothing)
            TextBox35_Validated(Nothing, Nothing)
            TxtMoneda3_Validated(Nothing, Nothing)
            txtmoneda4_Validated(Nothing, Nothing)
            YaMostroPrimerPanel = True
            ' Two txtFocus commands run through txtFocus_GotFocus, called directly: "linea" and
            ' then "agregarNuevoDetalle()". The order matters because each command is read from
            ' txtFocus.Text at the moment of the call.
            txtFocus.Text = "linea"
            txtFocus_GotFocus(Nothing, Nothing)

            txtFocus.Text = "agregarNuevoDetalle()"
            txtFocus_GotFocus(Nothing, Nothing)

            ' With RadioButton1 checked, focus goes to cmdCobro; otherwise Panel1 is shown.
            If RadioButton1.Checked = True Then
                cmdCobro.Focus()
            Else
                Panel1.Visible = True
            End If

        Else
            dr.Close()
        End If
    End Sub

    ''' <summary>
    ''' Adds one detail line for each material row of the work order in TextBox39.Tag. Each line
    ''' bills the requested quantity minus what has already been returned for that product on that
    ''' order.
    ''' </summary>
    Private Sub BuscarPedidosMateriales()
        Dim CantidadADevolver As Decimal
        TextBox2_Validated(Nothing, Nothing)
        Dim dr As SqlDataReader
        dr = sentVentas.ObtenerPedidosMateriales(TextBox39.Tag)
        If Not dr.HasRows Then
            dr.Close()
            Exit Sub
        End If
        Try

            Do While dr.Read
                TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", dr("CODPRODUCTO"), EmpCodigo)
                CantidadAux1 = dr("CANTIDAD")
                RetornarPrioridad = CType(TextBox14.Tag, Long)
                TextBox9_Validated(Nothing, Nothing)
                TxtMoneda3.Text = dr("CANTIDAD")

                ' Sums CANTIDAD over the return detail rows of this product whose return header
                ' belongs to this material order and company. ISNULL yields 0 when there are no
                ' returns.
                CantidadADevolver = funcion.Descripcion_Tabla("'') AS NADA, ISNULL(SUM(DD.CANTIDAD),0", "OTDEVOLUCIONCABECERA DC, OTDEVOLUCIONDETALLE DD ", "DD.CODPRODUCTO = " & dr("CODPRODUCTO") & " AND DC.CODOTPEDIDO = " & dr("CODOTPEDIDO") & " AND DC.CODOTDEVOLUCION = DD.CODOTDEVOLUCION  " & " AND DC.CODEMPRESA = " & EmpCodigo & "----", "", EmpCodigo)

                ' Only a positive remainder becomes a line. For example, 10 requested with 4
                ' returned gives a line of 6, while 10 returned skips the product.
                If CDec(TxtMoneda3.Text) - CantidadADevolver > 0 Then

                    TxtMoneda3.Text = CDec(TxtMoneda3.Text) - CantidadADevolver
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

                    If RadioButton1.Checked = True Then
                        cmdCobro.Focus()
                    Else
                        Panel1.Visible = True
                    End If
                End If

            Loop
        Catch ex As Exception
            ' Any exception shows its message and drops the remaining rows. The reader is still
            ' closed in Finally.
            Mensajes(ex.Message)
        Finally
            dr.Close()
        End Try

    End Sub

#Region "CargarASR"

    ''' <summary>
    ''' Creates one line for each row of dt through the manual-entry handlers. MostrarPaneles is
    ''' False and ASR is 1 during the loop, and Finally restores them even on an exception. On an
    ''' exception, Exit Sub means VerificarSubDetalles does not run.
    ''' </summary>
    Private Sub CargarASR()
        MostrarPaneles = False
        ASR = 1
        Try
            For i As Long = 0 To dt.Rows.Count - 1
                TextBox9.Text = dt.Rows(i)("CODIGOBARRA")
                CantidadAux1 = dt.Rows(i)("CANTIDAD")
                RetornarPrioridad = CType(TextBox14.Tag, Long)
                TextBox9_Validated(Nothing, Nothing)
                TxtMoneda3.Text = dt.Rows(i)("CANTIDAD")
                ' Rows with a quantity of zero or less are skipped, but the panels below are still
                ' hidden for them.
                If CType(TxtMoneda3.Text, Decimal) > 0 Then
                    TxtMoneda3.Text = CType(TxtMoneda3.Text, Decimal)
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    TextBox36_Validated(Nothing, Nothing)
                    ' The branch is not typed in. It is the SUCURSALDESTINO of the transfer in
                    ' TextBox40.Tag, converted to its number before TextBox35_Validated runs.
                    TextBox35.Tag = Principal.funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox40.Tag, EmpCodigo)
                    TextBox35.Text = Principal.funcion.Validar_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox35.Tag, EmpCodigo)
                    TextBox35_Validated(Nothing, Nothing)

                    TxtMoneda3_Validated(Nothing, Nothing)
                    txtmoneda4_Validated(Nothing, Nothing)
                    YaMostroPrimerPanel = True

                    txtFocus.Text = "linea"
                    txtFocus_GotFocus(Nothing, Nothing)

                    txtFocus.Text = "agregarNuevoDetalle()"
                    txtFocus_GotFocus(Nothing, Nothing)

                    If RadioButton1.Checked = True Then
                        cmdCobro.Focus()
                    Else
                        Panel1.Visible = True
                    End If
                End If
                ' These panels are hidden on every pass, including skipped rows, so none stays
                ' open after a line is added.
                Panel4.Visible = False
                Panel8.Visible = False
                Panel9.Visible = False
            Next

        Catch ex As Exception
            Mensajes(ex.Message)
            Exit Sub
        Finally
            MostrarPaneles = True

            ASR = 0
        End Try

        VerificarSubDetalles()

    End Sub


    ''' <summary>
    ''' For each detail line on the TARJETAS, SIMCARD or ESN line, fetches that product's
    ''' sub-details for the transfer in TextBox40.Tag, with type 0, 1 or 2. Each sub-detail is fed
    ''' into the matching entry routine, and the controls are cleared between rows. CapturarRangos
    ''' runs once, after every line has been processed.
    ''' </summary>
    Private Sub VerificarSubDetalles()
        CantidadAux = 0
        For i As Long = 0 To detVentas.Rows.Count - 1
            If detVentas.Rows(i)("CodLinea") = TARJETAS Then
                Dim dr As SqlDataReader
                dr = sentVentas.ObtenerSubDetalles(TextBox40.Tag, 0, detVentas.Rows(i)("CodProducto"))
                ' For cards, CantidadAux accumulates the quantity of each range as it is loaded.
                ' For example, ranges of 50 and 30 give 50 and then 80. It is set back to 0 after
                ' the loop.
                CantidadAux = 0
                If dr.HasRows Then
                    Do While dr.Read
                        EstadoDetalle3 = 0

                        TextBox9.Tag = dr("CODPRODUCTO")
                        ' Each card range takes the branch held in TextBox17.Tag.
                        TextBox35.Tag = TextBox17.Tag

                        TextBox5.Text = dr("RANGO1")
                        TextBox20.Text = dr("RANGO2")
                        TxtMoneda3.Text = dr("CANTIDAD")
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                        CantidadAux += CDbl(TxtMoneda3.Text)

                        ' The card accept handler is called directly, with Nothing as sender and
                        ' arguments.
                        Me.cmdAceptarTarjeta_Click(Nothing, Nothing)

                        ' Product and branch are reset after each range so the next range starts
                        ' empty.
                        TextBox9.Tag = 0
                        TextBox9.Text = ""
                        TextBox35.Tag = 0
                        TextBox35.Text = ""


                    Loop
                    CantidadAux = 0
                End If
                dr.Close()
            ElseIf detVentas.Rows(i)("CodLinea") = SIMCARD Then
                Dim dr As SqlDataReader
                dr = sentVentas.ObtenerSubDetalles(TextBox40.Tag, 1, detVentas.Rows(i)("CodProducto"))
                If dr.HasRows Then
                    ' For SIM and ESN, CantidadAux is set to the line's Cantidad before the loop
                    ' and is not reset in this method.
                    CantidadAux = detVentas.Rows(i)("Cantidad")
                    Do While dr.Read
                        EstadoDetalle7 = 0
                        TextBox9.Tag = dr("CODPRODUCTO")
                        TextBox19.Text = dr("NUMSIMCARD")
                        TextBox37.Text = ""
                        TextBox10.Text = ""
                        TextBox19.Tag = dr("CODSIMCARD")


                        CargarSimCard()
                        TextBox9.Tag = 0

                        TextBox19.Text = ""
                        TextBox19.Tag = 0
                    Loop
                End If
                dr.Close()

            ElseIf detVentas.Rows(i)("CodLinea") = ESN Then
                Dim dr As SqlDataReader
                dr = sentVentas.ObtenerSubDetalles(TextBox40.Tag, 2, detVentas.Rows(i)("CodProducto"))
                If dr.HasRows Then
                    CantidadAux = detVentas.Rows(i)("Cantidad")
                    Do While dr.Read
                        EstadoDetalle6 = 0
                        TextBox9.Tag = dr("CODPRODUCTO")
                        TextBox21.Text = dr("ESN")
                        TextBox21.Tag = dr("CODEQUIPO")

                        TextBox10.Text = ""
                        CargarDsn()
                        TextBox9.Tag = 0

                        TextBox21.Text = ""
                        TextBox21.Tag = 0

                    Loop
                End If
                dr.Close()
            End If
        Next
        CapturarRangos()
    End Sub

#End Region

    ''' <summary>
    ''' Locks the product, description, branch, priority and quantity fields. DesBloquearControles
    ''' unlocks the same five fields, for example when BuscarManoObra aborts.
    ''' </summary>
    Private Sub BloquearControles()
        TextBox9.ReadOnly = True
        TextBox10.ReadOnly = True
        TextBox35.ReadOnly = True
        TextBox36.ReadOnly = True

        TxtMoneda3.ReadOnly = True
    End Sub
    Private Sub DesBloquearControles()
        TextBox9.ReadOnly = False
        TextBox10.ReadOnly = False
        TextBox35.ReadOnly = False
        TextBox36.ReadOnly = False

        TxtMoneda3.ReadOnly = False
    End Sub
    ''' <summary>
    ''' A message of exactly "0" shows nothing. Any other text is shown in a popup that appears on
    ''' its own, fades at speed 25 and hides itself.
    ''' </summary>
    Private Sub Mensajes(ByVal mensaje_desplegar As String)
        If mensaje_desplegar = "0" Then Exit Sub
        WinPopup1.WinPopupTitulo = "OndaNet"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub

    ''' <summary>
    ''' Closes the result panel, clears its label and returns focus to cmdModificar.
    ''' </summary>
    Private Sub cmdAceptarGrabacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarGrabacion.Click
        Panel12.Visible = False
        Label86.Text = ""
        cmdModificar.Focus()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' Printing is skipped when the form's Tag is 1.
    ''' </summary>
    Private Sub CmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdImprimir.Click
        If Me.Tag <> 1 Then
            ImprimirComprobante()
        End If
    End Sub

    Private Sub Label61_Click(ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles Label61.Click

    End Sub


    Private Sub TextBox4_Click(ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles TextBox4.Click

    End Sub


    ''' <summary>
    ''' Runs only while cmdGrabar is enabled. Non-numeric text is cleared. A number already stored
    ''' in VENTAS for this company and voucher type is reported and gets focus back, but the text is
    ''' kept. The extra condition travels inside the company argument.
    ''' </summary>
    Private Sub TextBox42_Validated(sender As Object, e As EventArgs) Handles TextBox42.Validated
        If Not cmdGrabar.Enabled Then Exit Sub
        If TextBox42.Text <> "" Then
            If Not IsNumeric(TextBox42.Text.Trim) Then
                Mensajes("Número de Comprobante debe ser numerico!!!")
                TextBox42.Text = ""
                TextBox42.Focus()
                Exit Sub
            End If


            If funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", (TextBox42.Text.Trim), (EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ")) > 0 Then
                Mensajes("Número de Comprobante ya Existe.!!!")
                TextBox42.Focus()
            End If
        End If
    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged

    End Sub

    ''' <summary>
    ''' Up moves focus back to Fecha1 and Down moves it on to TextBox6.
    ''' </summary>
    Private Sub DateTimePicker1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DateTimePicker1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Accepts only digits, "/", backspace, Enter, space and "*"; any other key is zeroed and
    ''' marked handled. Enter moves to TextBox6 when it is enabled. "*" (code 42) sets today's date
    ''' and is consumed.
    ''' </summary>
    Private Sub DateTimePicker1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Lista_Caracteres_Validos As String
        Lista_Caracteres_Validos = "0123456789/" & Chr(8) & Chr(13) & " *"
        If InStr(Lista_Caracteres_Validos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox6.Enabled Then
                    TextBox6.Focus()
                Else
                    DateTimePicker1.Focus()
                End If

            End If
            If KeyAscii = 42 Then
                Me.DateTimePicker1.Value = CDate(Now.ToShortDateString)
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub
End Class
