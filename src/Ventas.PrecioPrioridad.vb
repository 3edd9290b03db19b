' Chooses a product's list price and handles the price-priority field of the sales form.
' SugerirPrecioActual scans the product's price rows in up to five passes, from the most specific
' match down to any row of the requested list, and leaves the result in precioventalistaActual.
' The TextBox43 handlers work in this order: they fill the field with a default priority on entry,
' filter keys and offer a search on '*', then on validation check the priority's code, state and
' end date. Validation then confirms that the product has a price for that priority before
' re-pricing the line. TextBox43.Tag carries the chosen priority code that every validation and
' pricing call reads. confirmarVentaMercaderiaSinStock asks whether to invoice without enough
' stock and leaves the answer in sino.
Imports Funcion
Imports SentAuditoria

Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pass 1 needs the row's list, currency (TextBox6.Tag) and priority (TextBox14.Tag) to match,
    ''' and pass 2 drops the priority. Passes 3 and 4 accept the currencies in TextBox15.Tag and
    ''' TextBox16.Tag and convert the price, while pass 5 takes any row of the list. The first pass
    ''' that finds a row ends the loop, so a stricter match is preferred to a looser one. If nothing
    ''' matches, precioventalistaActual becomes 0 while txtPrecio keeps the price of the last row
    ''' read.
    ''' </summary>
    Public Sub SugerirPrecioActual(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim tasacambio As Decimal, tCambio As Decimal
        Dim prec As Integer, codm As Long, precioSugerido As Decimal
        Dim listaPrioridad As Decimal
        Dim retornaPrecio As Decimal = 0 'precio Actual
        Dim I As Integer

        detPrecio = sentVentas.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo)
        prec = 1
        Do While prec <= 5
            For I = 0 To detPrecio.Rows.Count - 1
                ' DecimalPrecio and CotizacionMonedaPrecio are called with each row's own currency
                ' code before that row is compared or converted.
                codm = detPrecio.Rows(I)("codmoneda")
                DecimalPrecio(codm)
                CotizacionMonedaPrecio(codm)
                txtPrecio.Text = detPrecio.Rows(I)("precioventa")
                ' precioSugerido keeps the row's unconverted price, which passes 3 to 5 convert
                ' from.
                precioSugerido = txtPrecio.Text
                listaPrioridad = detPrecio.Rows(I)("codlista")
                Select Case prec
                    Case 1
                        If detPrecio.Rows(I)("codlista") = CODIGO_LISTA And detPrecio.Rows(I)("codmoneda") = TextBox6.Tag And detPrecio.Rows(I)("codprioridad") = TextBox14.Tag Then '1er prio
                            txtPrecio.Text = detPrecio.Rows(I)("precioventa")
                            retornaPrecio = txtPrecio.Text
                            ' Setting prec to 5 makes the increment below push it to 6, so no
                            ' later pass runs; Exit For keeps the rows after this one from being
                            ' read under Case 5 in this same pass.
                            prec = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(I)("CODLISTA") = CODIGO_LISTA And detPrecio.Rows(I)("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(I)("precioventa")
                            retornaPrecio = txtPrecio.Text
                            prec = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(I)("CODLISTA") = CODIGO_LISTA And detPrecio.Rows(I)("codmoneda") = TextBox15.Tag Then
                            tasacambio = TxtMoneda1.Text
                            tCambio = TxtMoneda24.Text
                            ' Conversion multiplies by TxtMoneda24 and divides by TxtMoneda1, then
                            ' Ajuste rounds to canDecimales; a price of 10 with 7000 and 1 gives
                            ' 70000.
                            txtPrecio.Text = Principal.funcion.Ajuste(precioSugerido * tCambio / tasacambio, canDecimales)
                            retornaPrecio = txtPrecio.Text
                            prec = 5
                            Exit For
                        End If
                    Case 4
                        ' Reached only after passes 1 to 3 found no row, and it uses the same
                        ' conversion as pass 3.
                        If detPrecio.Rows(I)("CODLISTA") = CODIGO_LISTA And detPrecio.Rows(I)("codmoneda") = TextBox16.Tag Then
                            tasacambio = TxtMoneda1.Text
                            tCambio = TxtMoneda24.Text
                            txtPrecio.Text = Principal.funcion.Ajuste(precioSugerido * tCambio / tasacambio, canDecimales)
                            retornaPrecio = txtPrecio.Text
                            prec = 5
                            Exit For
                        End If
                    Case 5
                        ' Pass 5 has no Exit For, so every row of the list is converted in turn
                        ' and the last matching row's price is the one kept. Setting prec to 5
                        ' still lets the increment end the loop.
                        If detPrecio.Rows(I)("CODLISTA") = CODIGO_LISTA Then

                            tasacambio = TxtMoneda1.Text
                            tCambio = TxtMoneda24.Text
                            txtPrecio.Text = Principal.funcion.Ajuste(precioSugerido * tCambio / tasacambio, canDecimales)
                            retornaPrecio = txtPrecio.Text
                            prec = 5
                        End If
                End Select
            Next
            ' A pass that matched left prec at 5, so this makes it 6 and the Do While stops;
            ' otherwise the next, looser pass reads the same rows again.
            prec = prec + 1
        Loop
        ' Callers read the chosen price from this field rather than from a return value.
        precioventalistaActual = retornaPrecio
    End Sub
    ''' <summary>
    ''' Shows a modal yes/no dialog and copies what was typed in its TextBox19, trimmed and
    ''' upper-cased, into sino for the caller to test.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim resp As New frmMensajeSiNo()
        Me.sino = ""
        resp.TextBox19.Focus()
        resp.Text = "ADVERTENCIA"
        resp.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        resp.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        resp.ShowDialog()
        Me.sino = resp.TextBox19.Text.Trim().ToUpper
        ' The dialog is disposed only after its answer has been copied out.
        resp.Dispose()
    End Sub

    Private Sub TxtMoneda33_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda33.TextChanged

    End Sub

    Private Sub TextBox36_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox36.TextChanged

    End Sub

    Private Sub Borrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar1.Click

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub


    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub Label72_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label72.Click

    End Sub

    Private Sub Panel7_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel7.Paint

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub


    Private Sub lblPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPedido.Click

    End Sub

    Private Sub TabPage2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage2.Click

    End Sub

    Private Sub TxtMoneda17_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TextBox28_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.TextChanged

    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub TextBox41_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox41.TextChanged

    End Sub


    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox39_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox39.TextChanged

    End Sub

    ''' <summary>
    ''' When the field is empty on entry it shows the default priority from RetornarPrioridad. Text
    ''' holds the NUMPRIORIDAD of the PRECIOPRIORIDAD row whose CODPRIORIDAD is the Tag.
    ''' </summary>
    Private Sub TextBox43_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox43.GotFocus
        MoverLinea(sender, True)

        If TextBox43.Text.Trim.Length = 0 Then

            TextBox43.Tag = RetornarPrioridad
            TextBox43.Text = Principal.funcion.Descripcion_Tabla("NUMPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", TextBox43.Tag, Principal.EmpCodigo)

            ' A default of 0 falls back to the priority in TextBox14.Tag, the same one pass 1 of
            ' SugerirPrecioActual matches on.
            If TextBox43.Tag = 0 Then
                TextBox43.Tag = TextBox14.Tag
                TextBox43.Text = Principal.funcion.Descripcion_Tabla("NUMPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", TextBox43.Tag, Principal.EmpCodigo)

            End If

        End If
    End Sub


    Private Sub TextBox43_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox43.KeyDown
        ' Up and Down arrows move between the neighbouring fields TextBox9 and TextBox10.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox43_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox43.KeyPress
        ' Only letters (including ñ and accented vowels), digits, / & # @, space, backspace, Enter
        ' and '*' pass the filter. Any other key gets KeyAscii 0 and is swallowed at the end.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim sString As Object
        sString = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"

        If InStr(sString, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        ' Enter goes on to Fecha3 when manejavenc is 1, otherwise to TxtMoneda3, the quantity read
        ' later during validation.
        If KeyAscii = 13 Then
            If manejavenc = 1 Then
                Fecha3.Focus()
            Else
                TxtMoneda3.Focus()
            End If
        End If


        ' '*' opens the priority search and is never typed into the field. A key of "0" means
        ' nothing was chosen, and then the field keeps its value.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PRECIOPRIORIDAD", "DESPRIORIDAD", "CODPRIORIDAD", "NUMPRIORIDAD", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox43.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox43.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox43_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox43.Validated
        ' An empty field falls back to the default priority with no further checks.
        If TextBox43.Text.Trim.Length = 0 Then
            TextBox43.Tag = RetornarPrioridad
            TextBox43.Text = Principal.funcion.Descripcion_Tabla("NUMPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", TextBox43.Tag, Principal.EmpCodigo)

        Else
            ' The typed NUMPRIORIDAD is turned into its CODPRIORIDAD; 0 means no such row, so the
            ' field is cleared and refocused.
            TextBox43.Tag = Principal.funcion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox43.Text, Principal.EmpCodigo)
            If (TextBox43.Tag = 0) Then
                Me.Mensajes("Código no Existe..")
                TextBox43.Text = ""
                TextBox43.Focus()
                Exit Sub
            End If

            ' ESTADO 1 marks a disabled priority, which is rejected the same way.
            If Principal.funcion.Validar_Tabla("ESTADO", "PRECIOPRIORIDAD", "CODPRIORIDAD", TextBox43.Tag, Principal.EmpCodigo) = 1 Then
                Me.Mensajes("Prioridad no está habilitada..")
                TextBox43.Text = ""
                TextBox43.Focus()
                Exit Sub

            End If


            ' Both dates come back as dd/mm/yyyy text, matching the ParseExact format below. An
            ' end date of "0" is treated as no end date.
            Dim DESDE As String = Principal.funcion.Descripcion_Tabla("CONVERT(VARCHAR, FECHADESDE, 103)", "precioprioridad", "codprioridad", TextBox43.Tag, Principal.EmpCodigo)
            Dim hasta As String = Principal.funcion.Descripcion_Tabla("CONVERT(VARCHAR, FECHAHASTA, 103)", "precioprioridad", "codprioridad", TextBox43.Tag, Principal.EmpCodigo)
            If hasta = "0" Then
                hasta = ""
            End If


            ' Only the end date is enforced. A missing start date comes as "0", so the check
            ' runs then too.
            If DESDE <> "" Then
                If hasta <> "" Then
                    If Fecha1.FechaDate > Date.ParseExact(hasta, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture) Then
                        Me.Mensajes("Prioridad fuera del rango de fecha..")
                        TextBox43.Text = ""
                        TextBox43.Focus()
                        Exit Sub

                    End If
                End If
            End If

        End If


        ' Re-pricing runs only when the chosen priority differs from a non-zero default. Choosing
        ' the default itself, or having no default, leaves the price as it was.
        If TextBox43.Tag <> RetornarPrioridad And RetornarPrioridad <> 0 Then
            If TextBox35.Text.Trim.Length > 0 Then
                ' The third argument is a ready condition on priority, product (TextBox9.Tag) and
                ' company. A result of 0 means the product has no PRECIO row for that priority,
                ' and focus returns here with the typed text kept.
                If Principal.funcion.Validar_Tabla("CODPRIORIDAD", "PRECIO", "CODPRIORIDAD = " & TextBox43.Tag & " " & " AND CODPRODUCTO = " & TextBox9.Tag & " AND CODEMPRESA = " & Principal.EmpCodigo & " ---", "", Principal.EmpCodigo) = 0 Then
                    Me.Mensajes("Este Producto no tiene cargado Precio para la Lista " & TextBox43.Text & " ")
                    TextBox43.Focus()
                    Exit Sub
                End If
            Else
                If Principal.funcion.Validar_Tabla("CODPRIORIDAD", "PRECIO", "CODPRIORIDAD = " & TextBox43.Tag & " " & " AND CODPRODUCTO = " & TextBox9.Tag & " AND CODEMPRESA = " & Principal.EmpCodigo & " ---", "", Principal.EmpCodigo) = 0 Then
                    Me.Mensajes("Este Producto no tiene cargado Precio para la Lista " & TextBox43.Text & " ")
                    TextBox43.Focus()
                    Exit Sub
                End If
            End If

            TxtMoneda33.Text = 0
            ' The price for the new priority comes from SugerirPrecioTelefonia, given the product,
            ' TextBox17.Tag and the priority code.
            TxtMoneda4.Text = SugerirPrecioTelefonia(TextBox9.Tag, TextBox17.Tag, TextBox43.Tag)
            If Principal.MODIFICAPRECIO = 0 And TxtMoneda4.Text = 0 And Me.RetornarPrioridad = 0 Then
                TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, 0, TextBox43.Tag)
                If TxtMoneda4.Text = 0 Then
                    Mensajes("Atención...El Producto no tiene un Precio Cargado...")
                End If
            End If

            ' PrecioSinIva keeps the suggested price as it was before any exemption division.
            PrecioSinIva = TxtMoneda4.Text
            precioventalista = TxtMoneda4.Text

            Dim tasacambio As Decimal
            If Principal.CALCIVA = 0 Then
                tasacambio = TxtMoneda19.Text
            Else
                tasacambio = TxtMoneda22.Text
            End If
            If tasacambio = 0 Then tasacambio = 1
            ' For an exempt client the price is divided by TxtMoneda20, with 0 replaced by 1, so
            ' 110 with 1.1 gives 100. Other clients keep the list price.
            If ClienteExento <> 1 Then
                TxtMoneda4.Text = precioventalista
            Else
                If CDec(TxtMoneda20.Text) = 0 Then TxtMoneda20.Text = 1
                TxtMoneda4.Text = precioventalista / CDec(TxtMoneda20.Text)
            End If
            ' The result is rounded to canDecimales and written back to precioventalista, so the
            ' minimum-price check below compares against this adjusted figure.
            TxtMoneda4.Text = Math.Round(CDec(TxtMoneda4.Text), canDecimales)
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            precioventalista = TxtMoneda4.Text

            ' The line total is recomputed only while saving is enabled and a quantity is present.
            If Me.cmdGrabar.Enabled And TxtMoneda3.Text <> "" Then
                Dim cant As Decimal = TxtMoneda3.Text
                Dim pre As Decimal = TxtMoneda4.Text
                If Principal.MODIFICAPRECIO = 2 Then
                    If pre < precioventalista Then
                        Mensajes("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        TxtMoneda4.Focus()
                    End If
                End If
                ' Quantity times price goes to TxtMoneda5 when TxtMoneda19 is 0 or the client is
                ' exempt, otherwise to TxtMoneda6, and the other box is zeroed. A quantity of 3 at
                ' 100 puts 300 in one box and 0 in the other.
                If ClienteExento <> 1 Then
                    If TxtMoneda19.Text = 0 Then
                        TxtMoneda5.TextoSQL(cant * pre)
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(cant * pre)
                    End If
                Else
                    TxtMoneda5.TextoSQL(cant * pre)
                    TxtMoneda6.Text = 0
                End If
            End If

        End If
    End Sub


    Private Sub TextBox43_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox43.TextChanged

    End Sub


End Class
