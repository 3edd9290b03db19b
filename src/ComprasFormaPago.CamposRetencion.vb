Partial Public Class ComprasFormaPago
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when Enter (code 13) is pressed and TextBox6 holds "RET". The date is then checked
    ''' in this order: the mask is filled, the date lies within the period, and the comprobante's
    ''' validity date has not passed. Only when all three pass does focus move to the accept button
    ''' on TabPage2. Code 42 is '*', which shows the date control's own message.
    ''' </summary>
    Private Sub Fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        Dim fec As String
        Dim fecLen As Integer
        If k = 13 Then
            If TextBox6.Text = "RET" Then
                fec = Fecha4.Text
                fecLen = fec.Length
                ' The value "  /  /    " is the mask with nothing typed. Any text shorter than 10
                ' characters is a partial DD/MM/AAAA date and is also rejected.
                If fec = "  /  /    " Or fecLen < 10 Then
                    Mensaje("Ingrese la fecha (DD/MM/AAAA)", WinPopup1)
                    Fecha4.Focus()
                    Exit Sub
                End If
                ' When either Principal period bound is "0", no period has been set. The user is
                ' sent back to TextBox6 instead of the date.
                If Principal.PERIODO1 <> "0" And Principal.PERIODO2 <> "0" Then
                    FechaPeriodo1 = Principal.PERIODO1
                    FechaPeriodo2 = Principal.PERIODO2
                    FECHAVAL = Fecha4.Text
                    If FECHAVAL < FechaPeriodo1 Or FECHAVAL > FechaPeriodo2 Then
                        Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                        Fecha4.Focus()
                        Exit Sub
                    End If
                Else
                    Mensaje("No se cuenta con el periodo de validez de comprobantes")
                    TextBox6.Focus()
                    Exit Sub
                End If
                ' Looks up FECHAVALIDEZ for the range whose RANGO1..RANGO2 contains the numeric
                ' value of TextBox7 for this comprobante code (TextBox6.Tag). A result of "0"
                ' means no active range matched.
                validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox6.Tag) & " AND " & Val(TextBox7.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EMPCODIGO)
                If validez <> "0" Then
                    Principal.FechaValidez = CDate(validez)
                    HOY = Fecha4.Text

                    ' The timbrado counts as expired only when its validity date is strictly
                    ' before the entered date. A validity date equal to the entered date still
                    ' passes.
                    If CDate(Principal.FechaValidez) < HOY Then
                        Mensaje("El timbrado del comprobante ya vencio", WinPopup1)
                        If TextBox6.Text = "" Then
                            TextBox7.Text = ""
                            TextBox6.Focus()
                        Else
                            TextBox6.Focus()
                        End If
                        Exit Sub
                    Else
                        ' FEC_TEM1 keeps the accepted date only on the success path. Any earlier
                        ' Exit Sub leaves its previous value untouched.
                        FEC_TEM1 = Fecha4.Text
                        TabControl1.SelectedTab = TabPage2
                        cmdAceptaFormaPago.Focus()
                    End If
                Else
                    Mensaje("El comprobante no tiene fecha de validez", WinPopup1)
                    TextBox6.Focus()
                End If
            End If
        End If
        If k = 42 Then
            Mensaje(Fecha4.Mensaje, WinPopup1)
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim tim As String
        ' When control equals 1, the whole check is skipped. In both branches the flag is reset to
        ' 0, so the skip applies to one validation only.
        If control <> 1 Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox6, Label9, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EMPCODIGO), WinPopup1)
            If Not modificarRetencion Then
                ' RANGO2 and ULTIMO+1 are read from DETPC for this branch, comprobante and machine
                ' IP. When the next number would exceed RANGO2, the range is used up and the
                ' number is cleared.
                Dim CommProbantePC As Long = funcion.Descripcion_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & Val(TextBox6.Tag) & " AND IP ", IpMaquina, EMPCODIGO)
                If CommProbantePC < Val(funcion.Descripcion_Tabla("ULTIMO+1", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & Val(TextBox6.Tag) & " AND IP ", IpMaquina, EMPCODIGO)) Then
                    Mensaje("El número de Retención supera el rango establecido, verifique el rango del comprobante", WinPopup1)
                    TextBox7.Text = ""
                    TextBox6.Focus()
                    Exit Sub
                Else
                    ' The same ULTIMO+1 query is run again to fill TextBox7. A result of "0" means
                    ' no DETPC row exists, so the field is left empty.
                    TextBox7.Text = funcion.Descripcion_Tabla("ULTIMO+1", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & Val(TextBox6.Tag) & " AND IP ", IpMaquina, EMPCODIGO)
                    If TextBox7.Text = "0" Then

                        TextBox7.Text = ""
                    Else
                        TextBox7.Tag = TextBox7.Text
                        TextBox7.Text = ""
                        Dim cadenaCod As String = TextBox7.Tag

                        ' The loop runs from length+1 to 7, so it pads to 7 digits. For example,
                        ' "45" has length 2, the loop runs 3..7 (five zeros), and the result is
                        ' "0000045". Text of 7 or more digits is left as is.
                        If Len(cadenaCod) < 13 Then

                            Dim cantidad As Integer
                            cantidad = Len(cadenaCod) + 1
                            For i = cantidad To 7
                                cadenaCod = "0" + cadenaCod
                                tim = tim + "0"
                            Next
                        End If
                        ' The padded sequence is prefixed with the branch and cash-register
                        ' timbrado parts to build the full comprobante number.
                        TextBox7.Text = SucursalTimbrado + CajaTimbrado + cadenaCod

                        ' Calling TextBox7_Validated directly applies the duplicate and timbrado
                        ' checks to the generated number. That handler assigns a class-level tim,
                        ' while this method's local tim shadows it.
                        TextBox7_Validated(Nothing, Nothing)

                        tim = funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOSACTIVOS", " CAST('" & TextBox7.Text.Trim & "' AS NUMERIC(18,0)) BETWEEN RANGO1 AND RANGO2 AND ACTIVO = 1 AND CODCOMPROBANTE", TextBox6.Tag, EMPCODIGO)
                        Label13.Text = "Timbrado: " & tim.Trim
                        Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.6!, System.Drawing.FontStyle.Bold)
                        Label13.ForeColor = System.Drawing.Color.Black

                        ' timbradoRetencion is replaced only when a timbrado was found. On "0" it
                        ' keeps whatever value it had before.
                        If tim = "0" Then

                        Else
                            timbradoRetencion = tim
                        End If

                        ' Confirms that the number falls inside a range that belongs to the found
                        ' timbrado. "0" means no such range, and focus goes to TextBox5.
                        Dim timbNroVali As String = funcion.Descripcion_Tabla("RANGO2", "RANGOSACTIVOS", " NROTIMBRADO = " & tim & "AND CAST('" & Me.TextBox7.Text.Trim & "' AS NUMERIC(18,0)) BETWEEN RANGO1 AND RANGO2  AND CODCOMPROBANTE ", TextBox6.Tag, EMPCODIGO)
                        If timbNroVali = "0" Then
                            Mensaje("El número del Comprobante se encuentra fuera del rango de ese Nro. Timbrado. Favor verificar!", WinPopup1)
                            TextBox5.Focus()
                            Exit Sub
                        End If

                        Dim nroTimEstado As String
                        nroTimEstado = funcion.Descripcion_Tabla("ACTIVO", "RANGOSACTIVOS", " NROTIMBRADO = " & tim & "AND CAST('" & Me.TextBox7.Text.Trim & "' AS NUMERIC(18,0)) BETWEEN RANGO1 AND RANGO2  AND CODCOMPROBANTE ", TextBox6.Tag, EMPCODIGO)

                        ' An ACTIVO value of 0 means the range exists but is disabled. That
                        ' message goes through Mensajes rather than Mensaje.
                        If nroTimEstado = 0 Then
                            Mensajes("El numero de timbrado no se encuentra activo. Favor Verificar!")
                            TextBox7.Focus()
                            Exit Sub
                        End If

                        ' A full number must be 13 digits. A shorter one switches to tab index 4
                        ' and sets aceptar to False so the form knows the entry is not acceptable.
                        If TextBox7.Text.Trim().Length < 13 Then
                            TabControl1.SelectedIndex = 4
                            Mensaje("El número del Comprobante debe tener 13 digitos", WinPopup1)
                            aceptar = False
                            TextBox7.Focus()
                        End If
                    End If
                End If
            End If
            control = 0
        Else
            control = 0
        End If

    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim Lbl As New Label
        ' Single quotes are doubled so the typed number stays inside the SQL string literal given
        ' to CAST. Text that is not numeric still makes the CAST fail on the server.
        tim = funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOSACTIVOS", " CAST('" & TextBox7.Text.Trim.Replace("'", "''") & "' AS NUMERIC(18,0)) BETWEEN RANGO1 AND RANGO2 AND ACTIVO = 1 AND CODCOMPROBANTE", TextBox6.Tag, EMPCODIGO)
        Label13.Text = "Timbrado: " & tim.Trim
        Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.6!, System.Drawing.FontStyle.Bold)
        Label13.ForeColor = System.Drawing.Color.Black
        ' The duplicate check runs only while the accept button is enabled.
        If cmdAceptaFormaPago.Enabled Then
            Dim codigoRetencion As Long
            TextBox7.Tag = codigoRetencion
            ' Searches PAGORETENCION for a retention with the same comprobante code, number and
            ' timbrado. The COMPRASRETENCION lookup below then tests whether that retention is
            ' linked to the current purchase.
            codigoRetencion = funcion.Validar_Tabla("CODRETEN", "PAGORETENCION", "CODCOMPROBANTE = " & Val(TextBox6.Tag) & " AND NUMRETEN ", TextBox7.Text.Trim, EMPCODIGO & " AND NROTIMBRADO = " & tim & "")
            Dim Busqueda As Long = funcion.Validar_Tabla("CODCOMPRA", "COMPRASRETENCION", "CODRETEN = " & codigoRetencion & " AND CODCOMPRA", CodigoCompra.ToString & "' ----", EMPCODIGO)

            ' The warning fires only when a retention already exists (nonzero code) and it is not
            ' linked to this purchase. Re-entering the purchase's own retention number therefore
            ' does not warn.
            If Not codigoRetencion = 0 And Busqueda = 0 Then
                Mensaje("Ya existe una Retención con el Número ingresado", WinPopup1)
                TextBox7.Focus()
            End If
        End If

        If tim = "0" Then

        Else
            timbradoRetencion = tim
        End If

        ' Same range and active checks as in TextBox6_Validated, repeated here so that numbers
        ' typed by hand are also verified. The only difference is that focus returns to TextBox7.
        Dim timbNroVali As String = funcion.Descripcion_Tabla("RANGO2", "RANGOSACTIVOS", " NROTIMBRADO = " & tim & "AND CAST('" & Me.TextBox7.Text.Trim.Replace("'", "''") & "' AS NUMERIC(18,0)) BETWEEN RANGO1 AND RANGO2  AND CODCOMPROBANTE ", TextBox6.Tag, EMPCODIGO)
        If timbNroVali = "0" Then
            Mensaje("El número del Comprobante se encuentra fuera del rango de ese Nro. Timbrado. Favor verificar!", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        Dim nroTimEstado As String
        nroTimEstado = funcion.Descripcion_Tabla("ACTIVO", "RANGOSACTIVOS", " NROTIMBRADO = " & tim & "AND CAST('" & Me.TextBox7.Text.Trim.Replace("'", "''") & "' AS NUMERIC(18,0)) BETWEEN RANGO1 AND RANGO2  AND CODCOMPROBANTE ", TextBox6.Tag, EMPCODIGO)

        If nroTimEstado = 0 Then
            Mensajes("El numero de timbrado no se encuentra activo. Favor Verificar!")
            TextBox7.Focus()
            Exit Sub
        End If

        ' The subtraction relies on late-bound numeric conversion of the text. Non-numeric text
        ' raises InvalidCastException. For example, "0010010000046" becomes 10010000045 and is
        ' padded back to "0010010000045".
        Dim v As String = TextBox7.Text
        Dim Cod As String = v - 1
        Do While Cod.Length < 13
            Cod = "0" & Cod
        Loop

        If grabar = 0 Then

        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus round a cycle: TextBox6 down to TextBox7, down to Fecha4, and
    ''' down back to TextBox6. Up goes the other way.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha4.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the same cycle: Up returns to TextBox6, and Down wraps to Fecha4.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                Fecha4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Closes the cycle: Up goes to TextBox7, and Down wraps to TextBox6.
    ''' </summary>
    Private Sub Fecha4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Unlike the Enter handler, this checks the validity date before the period. On an expired
    ''' timbrado it does not exit: it clears TextBox7 and Label13, resets the date to today, and
    ''' then still checks the period.
    ''' </summary>
    Private Sub Fecha4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha4.Validated
        Dim fec As String
        Dim fecLen As Integer
        If TextBox6.Text = "RET" Then
            fec = Fecha4.Text
            fecLen = fec.Length
            If fec = "  /  /    " Or fecLen < 10 Then
                Mensaje("Ingrese la fecha (DD/MM/AAAA)", WinPopup1)
                Fecha4.Focus()
                Exit Sub
            End If
            validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox6.Tag) & " AND " & Val(TextBox7.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EMPCODIGO)
            If validez <> "0" Then
                Principal.FechaValidez = CDate(validez)
                HOY = Fecha4.Text
                If CDate(Principal.FechaValidez) < HOY Then
                    Mensaje("El timbrado del comprobante ya vencio", WinPopup1)
                    TextBox7.Text = ""
                    TextBox7.Focus()
                    Fecha4.Text = Now.ToShortDateString
                    Label13.Text = ""
                End If
            Else
                Mensaje("El comprobante no tiene fecha de validez", WinPopup1)
                TextBox6.Focus()
            End If
            ' The period bounds are compared only after the validity check. A failure here returns
            ' focus before FEC1 is set.
            If Principal.PERIODO1 <> "0" And Principal.PERIODO2 <> "0" Then
                FechaPeriodo1 = Principal.PERIODO1
                FechaPeriodo2 = Principal.PERIODO2
                FECHAVAL = Fecha4.Text
                If FECHAVAL < FechaPeriodo1 Or FECHAVAL > FechaPeriodo2 Then
                    Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                    Fecha4.Focus()
                    Exit Sub
                End If
            Else
                Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
                TextBox6.Focus()
                Exit Sub
            End If
        End If
        ' FEC1 is set on every validation that reaches this point. That includes comprobantes
        ' other than "RET", which skip all the date checks.
        FEC1 = Fecha4.Text

    End Sub

    ''' <summary>
    ''' "0" is the result the lookup helpers use for "nothing found", so passing it shows no popup.
    ''' Any other text is shown in WinPopup1, which appears automatically and hides itself with a
    ''' ghost fade at speed 25.
    ''' </summary>
    Private Sub Mensajes(ByVal Mensajes_desplegar As String)
        If Mensajes_desplegar = "0" Then
            Exit Sub
        Else
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = Mensajes_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True

        End If
    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub TextBox24_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Nothing runs per keystroke in TextBox7. Its checks happen only in TextBox7_Validated, after
    ''' focus leaves the field.
    ''' </summary>
    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub


    Private Sub Fecha4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha4.TextChanged

    End Sub

End Class
