Partial Public Class ComprasFormaPago
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Arrow keys move focus through the cheque fields in a fixed chain: Up from this box goes back
    ''' to TextBox26 and Down goes on to TextBox30, which together with the TextBox26 handler gives
    ''' the order TextBox27, TextBox26, TextBox28, TextBox30; other keys are left alone.
    ''' </summary>
    Private Sub TextBox28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up returns to TextBox27 and Down moves to TextBox28, so this box sits between those two in
    ''' the arrow-key chain.
    ''' </summary>
    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox27.Focus()
            Case Keys.Down
                TextBox28.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' TextBox31 and TextBox32 form a two-field loop: both Up and Down jump to the other box, so
    ''' arrow keys only toggle between them.
    ''' </summary>
    Private Sub TextBox31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox31.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox32.Focus()
            Case Keys.Down
                TextBox32.Focus()
        End Select
    End Sub

    Private Sub TextBox32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox31.Focus()
            Case Keys.Down
                TextBox31.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The lookup result is passed to Mensaje for display, and the box's Tag and trimmed text are
    ''' then kept in CodTipoPago and TipoPago for the later steps of the form.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox5, Label60, "CODTIPOPAGO", "TIPOPAGO", "DESTIPOPAGO", "ESTADO = 1 AND NUMTIPOPAGO", EmpCodigo), WinPopup1)

        '---------------------- Cod Tipo Pago ------------------------
        CodTipoPago = TextBox5.Tag
        TipoPago = TextBox5.Text.Trim
        '--------------------- fin Cod Tipo Pago ---------------------
    End Sub

    ''' <summary>
    ''' Nombre is a throwaway label, since the cash-box lookup needs a label argument but its
    ''' description is not shown anywhere.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim Nombre As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox1, Nombre, "NUMCAJA", "CAJA", "NUMEROCAJA", "NUMEROCAJA", EmpCodigo), WinPopup1)
        '---------------------- Cod Caja ------------------------
        NumCaja = TextBox1.Tag
        NumeroCaja = TextBox1.Text
        '--------------------- fin Cod caja ---------------------
        If NumeroCaja = "1" And TipoComprobante = 1 Then
            Mensaje("Comprobantes de B no pueden ser cancelados con la caja " & NumeroCaja & " ", WinPopup1)

            TextBox1.Focus()
        ElseIf NumeroCaja = "2" And TipoComprobante = 0 Then
            Mensaje("Comprobantes de A no pueden ser cancelados con la caja " & NumeroCaja & " ", WinPopup1)

            TextBox1.Focus()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Besides the code and number, the description that the lookup leaves in Label2 is saved in
    ''' DesConcepto.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim Nombre As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox2, Label2, "CODTIPOEGRESO", "TIPOEGRESO", "DESTIPOEGRESO", "NUMTIPOEGRESO", EmpCodigo), WinPopup1)
        '---------------------- Cod Concepto ------------------------
        CodConcepto = TextBox2.Tag
        NumConcepto = TextBox2.Text.Trim
        DesConcepto = Label2.Text.Trim
        '--------------------- fin Cod Concepto ---------------------

    End Sub

    ''' <summary>
    ''' Runs only after a payment type is in TextBox5. While the accept button is enabled, an empty
    ''' currency box is filled with the default currency and focus moves to the amount. Otherwise
    ''' the rate and decimals are loaded for the typed currency, and the proposed amount in
    ''' TxtMoneda32 is then recalculated.
    ''' </summary>
    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
        If Not TextBox5.Text.Trim = "" Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox24, Label55, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
            If cmdAceptaFormaPago.Enabled Then
                If TextBox24.Text.Trim = "" Then
                    MonedaPredeterminadaPago()
                    TxtMoneda32.Focus()
                Else
                    MonedaCotizacionPago()
                    '---------------------- Cod Moneda ------------------------
                    codmoneda = TextBox24.Tag
                    Moneda = TextBox24.Text
                    '--------------------- fin Cod Moneda ---------------------
                    DecimalMonedaPago()
                End If
            End If
            ' For "RET" the amount is always the retention total. Otherwise, when Moneda equals
            ' NumMoneda, the pending difference is used as is. For any other currency it is
            ' converted: diferencia times TxtMoneda34 divided by TxtMoneda36, e.g. 100 × 1 / 7000
            ' = 0.0142…, shown as 0.01 with two decimals.
            If Moneda = NumMoneda Then
                If TextBox5.Text.Trim = "RET" Then
                    TxtMoneda32.Text = Math.Round(CDec(TxtTotalImporteRetencion.Text), canDecimalesFormaPago)
                Else
                    TxtMoneda32.Text = Math.Round(diferencia, canDecimalesFormaPago)
                End If
            Else
                If TextBox5.Text.Trim = "RET" Then
                    TxtMoneda32.Text = Math.Round(CDec(TxtTotalImporteRetencion.Text), canDecimalesFormaPago)
                Else
                    aux = TxtMoneda34.Text
                    importeAuxiliar = diferencia * aux
                    aux = TxtMoneda36.Text
                    TxtMoneda32.Text = Math.Round(importeAuxiliar / aux, canDecimalesFormaPago)
                End If
            End If
            TxtMoneda32.TextoSQL(TxtMoneda32.Text)
        End If
    End Sub

    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox30, Label67, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", EmpCodigo), WinPopup1)
    End Sub

    ''' <summary>
    ''' Looks up the cheque number in TextBox27 for the bank in TextBox30 and only acts when both
    ''' boxes hold text and the accept button is enabled. The bank's Tag is refreshed first because
    ''' it is built into the DEBITOS lookup condition.
    ''' </summary>
    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        If cmdAceptaFormaPago.Enabled Then

            If TextBox30.Text.Length <> 0 And TextBox27.Text.Length <> 0 Then
                TextBox30.Tag = funcion.Descripcion_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox30.Text, EmpCodigo)
                CodDebito = funcion.Validar_Tabla("CODDEBITO", "DEBITOS", "CODBANCO = " & TextBox30.Tag & " AND NUMBOLETA", TextBox27.Text.Trim, EmpCodigo)

                ' A CodDebito of 0 means no matching debit, so the cheque is treated as new. A
                ' match is refused when its payment order belongs to a different supplier than
                ' CodProveedor; otherwise the user decides whether to reuse it.
                If Not CodDebito = 0 Then
                    Dim CodProv As Long = funcion.Validar_Tabla("O.CODPROVEEDOR", "ORDENPAGOCHEQUE OC INNER JOIN ORDENPAGO O ON OC.NROORDEN = O.NROORDEN AND OC.CODEMPRESA = O.CODEMPRESA", "OC.CODDEBITO", CodDebito & "' ----", EmpCodigo)
                    If CodProv <> CodProveedor Then
                        Mensaje("Este Cheque ya existe y corresponde a otro Proveedor", WinPopup1)
                        TextBox27.Focus()
                        Exit Sub
                    End If
                    ' On Yes the stored beneficiary and due date are copied into the form, the due
                    ' date in dd/mm/yyyy form through SQL Server style 103. TextBox27.Tag keeps
                    ' the existing CodDebito so the cheque can be linked to that record.
                    If MsgBox("Este Cheque ya existe.¿Desea actualizar el importe del cheque con el importe afectado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Forma de Pago") = MsgBoxResult.Yes Then
                        TextBox26.Text = funcion.Descripcion_Tabla("NOMBREBENE", "DEBITOS", "CODDEBITO", CodDebito, EmpCodigo)
                        TextBox28.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAVENCIMIENTO,103)", "DEBITOS", "CODDEBITO", CodDebito, EmpCodigo)
                        TextBox27.Tag = CodDebito
                        TextBox26.Focus()
                    Else
                        Mensaje("Operación Cancelada", WinPopup1)
                        TextBox27.Focus()
                    End If
                Else
                    Mensaje("Cheque nuevo", WinPopup1)
                End If
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox3, Label5, "CODTIPODEBITO", "TIPODEBITO", "DESTIPODEBITO", "NUMTIPODEBITO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox4, Label7, "CODTIPOCHEQUE", "TIPOCHEQUE", "DESTIPOCHEQUE", "NUMTIPOCHEQUE", EmpCodigo), WinPopup1)

        ' Unless an existing cheque is being edited, the next cheque number is proposed from the
        ' chequebook for the bank, cheque type and account, and is refused when it passes RANGO2.
        ' For example, with RANGO2 = 500 and ULTIMONUMERO = 500 the next number is 501, so the box
        ' is cleared; with ULTIMONUMERO = 499 it gets 500.
        If Not modificarCheque Then
            If CLng(funcion.Descripcion_Tabla("RANGO2", "CHEQUERA", "CODBANCO = " & TextBox30.Tag & "" & _
                                         "  and CODTIPOCHEQUE = " & TextBox4.Tag & " AND NUMCUENTA", _
                                         TextBox29.Text.Trim, EmpCodigo)) < Val(funcion.Descripcion_Tabla("ULTIMONUMERO+1", "CHEQUERA", "CODBANCO = " & TextBox30.Tag & "" & _
                             "  and CODTIPOCHEQUE = " & TextBox4.Tag & " AND NUMCUENTA", _
                             TextBox29.Text.Trim, EmpCodigo)) Then
                Mensaje("El número de Cheque generado supera el rango establecido, verifique la chequera", WinPopup1)
                TextBox27.Text = ""

            Else
                TextBox27.Text = funcion.Descripcion_Tabla("ULTIMONUMERO+1", "CHEQUERA", "CODBANCO = " & TextBox30.Tag & "" & _
                               "  and CODTIPOCHEQUE = " & TextBox4.Tag & " AND NUMCUENTA", _
                               TextBox29.Text.Trim, EmpCodigo)
                ' A "0" result is shown as an empty box instead of a cheque number.
                If TextBox27.Text = "0" Then
                    TextBox27.Text = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty due date is allowed. Text that IsDate cannot parse is cleared after the message,
    ''' and the check is skipped while the accept button is disabled.
    ''' </summary>
    Private Sub TextBox28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.Validated
        If cmdAceptaFormaPago.Enabled Then
            If TextBox28.Text.Trim <> "" Then
                If Not IsDate(TextBox28.Text.Trim) Then
                    Mensaje("La fecha esta mal escrita", WinPopup1)
                    TextBox28.Text = ""
                End If
            End If
        End If
    End Sub

    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox32, Label68, "CODTARJETA", "TIPOTARJETA", "DESTARJETA", "NUMTIPOTARJE", EmpCodigo), WinPopup1)

    End Sub

    ''' <summary>
    ''' The account is looked up within the bank in TextBox30.Tag. Its currency is then compared
    ''' with the payment currency in TextBox24.Tag, and Val turns an empty Tag into 0, so a missing
    ''' currency also counts as a mismatch.
    ''' </summary>
    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox29, Label50, "CODBANCO", "CUENTABANCARIA", "DESCRIPCION", "CODBANCO = " & Val(TextBox30.Tag) & " AND NUMCUENTA", EmpCodigo), WinPopup1)
        '------------COD BANCO---------

        If Not TextBox30.Text.Trim = "" And Not TextBox29.Text.Trim = "" Then
            Label50.Tag = funcion.Descripcion_Tabla("CODMONEDA", "CUENTABANCARIA", "CODBANCO = " & Val(TextBox30.Tag) & " AND NUMCUENTA", TextBox29.Text, EmpCodigo)

            If Not Val(Label50.Tag) = Val(TextBox24.Tag) Then

                Mensaje("La moneda de la cuenta es distinta a la ingresada", WinPopup1)
                TextBox29.Focus()
            End If


        End If
    End Sub

    ''' <summary>
    ''' Entering an empty currency box fills it with the default currency right away, before the
    ''' user types anything.
    ''' </summary>
    Private Sub TextBox24_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.GotFocus

        If TextBox24.Text = "" Then
            MonedaPredeterminadaPago()
        End If
    End Sub

    ''' <summary>
    ''' Loads the default currency chosen by PRIORIDAD. The bindings are added only to copy the
    ''' first row's description, number and code into Label55 and TextBox24, and are cleared right
    ''' after, so the controls keep those values without staying tied to the DataSet.
    ''' </summary>
    Private Sub MonedaPredeterminadaPago()
        Try
            Dim dtstemp As New DataSet
            dtstemp = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox24.DataBindings.Clear()
            Label55.DataBindings.Clear()
            Label55.DataBindings.Add(New Binding("Text", dtstemp, "Table.DESMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Text", dtstemp, "Table.NUMMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Tag", dtstemp, "Table.CODMONEDA"))
            TextBox24.DataBindings.Clear()
            Label55.DataBindings.Clear()
            '------------CODMONEDA POR DEFECTO----------
            '---------------------- Cod Moneda ------------------------

            codmoneda = TextBox24.Tag
            Moneda = TextBox24.Text
            '--------------------- fin Cod Moneda ---------------------
            DecimalMonedaPago()
            MonedaCotizacionPago()

        Catch
        Finally
            If TextBox24.Text = "" Then

                Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rates for the currency in TextBox24.Tag on the date in Fecha2. Cotizacion1Compra
    ''' goes to TxtMoneda36, the divisor of the conversion, and Cotizacion2Compra goes to
    ''' TxtMoneda34, the multiplier. The same bind-then-clear pattern copies the first row's values
    ''' into the boxes.
    ''' </summary>
    Private Sub MonedaCotizacionPago()
        Try
            Dim dtsCotizacion As New DataSet
            dtsCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox24.Tag, Fecha2.FechaCadena)
            TxtMoneda36.DataBindings.Clear()
            TxtMoneda34.DataBindings.Clear()
            TxtMoneda36.DataBindings.Add(New Binding("Text", dtsCotizacion, "Table.Cotizacion1Compra"))
            TxtMoneda34.DataBindings.Add(New Binding("Text", dtsCotizacion, "Table.Cotizacion2Compra"))

            TxtMoneda36.DataBindings.Clear()
            TxtMoneda34.DataBindings.Clear()
            DecimalCotizacion()

            TxtMoneda36.TextoSQL(TxtMoneda36.Text)
            TxtMoneda34.TextoSQL(TxtMoneda34.Text)


        Catch
        Finally
            If TxtMoneda36.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' When the currency's DECIMALES is 0, amounts in both the payment amount box and TxtMoneda32
    ''' use no decimals; any other value gives CANDECIMALESIMPORTE places. The same count drives the
    ''' rounding in TextBox24_Validated.
    ''' </summary>
    Private Sub DecimalMonedaPago()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Moneda, EmpCodigo) = 0 Then

            canDecimalesFormaPago = 0

        Else
            canDecimalesFormaPago = CANDECIMALESIMPORTE
        End If
        TxtImporteFormaPago.TxtMonedaDecimales = canDecimalesFormaPago
        TxtMoneda32.TxtMonedaDecimales = canDecimalesFormaPago
    End Sub
    ''' <summary>
    ''' Sets only TxtMoneda32's decimals, based on the company's main-currency setting, and
    ''' overrides what DecimalMonedaPago set when it runs later.
    ''' </summary>
    Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda32.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda32.TxtMonedaDecimales = 0
        End If
    End Sub

    ''' <summary>
    ''' Receipts of type "RET" must pass three checks before the payment line is added: a complete
    ''' date in Fecha4, that date inside PERIODO1..PERIODO2, and a validity date for the receipt
    ''' number that has not passed. Each failure sets control to 1, shows TabPage6 and stops without
    ''' adding the line.
    ''' </summary>
    Private Sub cmdAceptaFormaPago_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptaFormaPago.Click
        If TextBox6.Text = "RET" Then
            Dim FechaR As String = Fecha4.Text
            Dim longitud As Integer = FechaR.Length
            ' "  /  /    " is what an empty masked date box returns, and anything shorter than 10
            ' characters is an incomplete dd/mm/yyyy date.
            If FechaR = "  /  /    " Or longitud < 10 Then
                control = 1
                TabControl1.SelectedTab = TabPage6
                Mensajes("Ingrese la fecha (DD/MM/AAAA)")
                Fecha4.Focus()
                Exit Sub
            End If
            ' A "0" in either period bound is treated as no period configured, which blocks the
            ' receipt.
            If Not PERIODO1 = "0" And Not PERIODO2 = "0" Then

                FechaPeriodo1 = PERIODO1
                FechaPeriodo2 = PERIODO2
                FECHAVAL = Fecha4.Text
                If FECHAVAL < FechaPeriodo1 Or FECHAVAL > FechaPeriodo2 Then
                    control = 1
                    TabControl1.SelectedTab = TabPage6
                    Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                    Fecha4.Focus()
                    Exit Sub
                End If

            Else
                control = 1
                TabControl1.SelectedTab = TabPage6
                Mensaje("No se cuenta con el periodo de validez de comprobantes")
                TextBox6.Focus()
                Exit Sub

            End If

            ' The validity date comes from the active range whose RANGO1..RANGO2 contains the
            ' receipt number in TextBox7 for the receipt code in TextBox6.Tag, and a "0" result
            ' means no such range.
            validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox6.Tag) & " AND " & Val(TextBox7.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)

            If Not validez = "0" Then

                FechaValidez = CDate(validez)
                HOY = Fecha4.Text

                ' The receipt is refused only when its validity date falls before the receipt
                ' date, so a validity date equal to the receipt date still passes.
                If FechaValidez < HOY Then
                    control = 1
                    TabControl1.SelectedTab = TabPage6
                    Mensajes("El timbrado del comprobante ya vencio")
                    TextBox6.Focus()
                    Exit Sub
                End If
            Else
                control = 1
                TabControl1.SelectedTab = TabPage6
                Mensajes("El comprobante no tiene fecha de validez")
                TextBox6.Focus()
                Exit Sub
            End If
        End If
        AgregarDetalleFormaPago()
    End Sub

    Private Sub cmdEliminaFormaPago_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminaFormaPago.Click

        EliminarDetalleFormaPago()

    End Sub

End Class
