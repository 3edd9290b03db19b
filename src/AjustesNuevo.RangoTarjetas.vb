' Handles accepting a card number range on the AjustesNuevo form. The click handler validates the
' first and last numbers typed in TextBox5 and TextBox20. It then checks the range against rows
' already in detTarjetas for the same product, and against the allowed quantity CantidadAux. With
' RadioButton1 checked, GenerarTarjetas produces the row. Otherwise CargarTarjetas first queries
' SentTransferencias and stores the count found in the shared field contador, and
' GenerarTarjetasMenos then uses that count to build the row. The shared fields EstadoDetalle8 and
' Linea_8 decide whether an existing row is overwritten or a new one is appended.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.xml
Imports System.Net.Mail


Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Both branches run the same validation and differ only in how the row is produced. Every
    ''' failed check shows a message, moves focus to the offending box and exits without touching
    ''' detTarjetas.
    ''' </summary>
    Private Sub cmdAceptarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarTpy.Click

        ' RadioButton1 picks the path: when checked the row is written directly, and when
        ' unchecked the range is first queried through CargarTarjetas.
        If RadioButton1.Checked = True Then

            If TxtMoneda3.Text = "" Then
                ' An empty amount box is set to 0 before any other check.
                TxtMoneda3.Text = 0
            End If

            ' Leaving both numbers empty ends range entry rather than raising an error. The panels
            ' are re-enabled, Panel1 is hidden and focus returns to TextBox9, whose Tag holds the
            ' product code compared below.
            If TextBox5.Text.Trim.Length = 0 And TextBox20.Text.Trim.Length = 0 Then
                HabilitarPaneles()
                Panel1.Visible = False
                TextBox9.Focus()
                Exit Sub
            End If

            If TextBox5.Text.Trim.Length = 0 Then
                Mensaje("Ingrese el Primer Número", WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If

            If TextBox20.Text.Trim.Length = 0 Then
                Mensaje("Ingrese el Último Número", WinPopup1)
                TextBox20.Focus()
                Exit Sub
            End If

            ' Numbers shorter than 11 characters are refused. The equal-length rule that follows
            ' keeps the text comparisons in the overlap loop consistent with numeric order.
            If TextBox5.Text.Trim.Length < 11 Then
                Mensaje("El Primer Número debe tener al menos 11 Digitos", WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If

            If TextBox20.Text.Trim.Length < 11 Then
                Mensaje("El Último Número debe tener al menos 11 Digitos", WinPopup1)
                TextBox20.Focus()
                Exit Sub
            End If

            If TextBox5.Text.Trim.Length <> TextBox20.Text.Trim.Length Then
                Mensaje("Los Numeros deben tener la misma Longitud", WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If

            Try
                ' The last four characters of each number go into the form-level fields
                ' CuatroPrimero and CuatroUltimo. Both lengths are already at least 11, so the
                ' start index stays positive, and the Catch only reports the error and lets
                ' execution continue.
                CuatroPrimero = TextBox5.Text.Trim.Substring((TextBox5.Text.Trim.Length) - 4)
                CuatroUltimo = TextBox20.Text.Trim.Substring((TextBox20.Text.Trim.Length) - 4)
            Catch ex As Exception
                Mensaje("Ha Ocurrido un error durante la extración de los cuatros digitos de generación", WinPopup1)
            End Try

            If IsNumeric(CuatroPrimero) = False Then
                Mensaje("Los Cuatro Últimos digitos del Primer Número no es válido", WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If

            If IsNumeric(CuatroUltimo) = False Then
                Mensaje("Los Cuatro Últimos digitos del Último Número no es válido", WinPopup1)
                TextBox20.Focus()
                Exit Sub
            End If

            ' Val turns each full number into a Double, so this comparison is numeric and ignores
            ' leading zeros, e.g. 00012340025 against 00012340001.
            If Val(TextBox5.Text.Trim) > Val(TextBox20.Text.Trim) Then
                Mensaje("El Primer Número debe ser menor al Último Número", WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If

            Dim j As Long
            Dim total, cantidad, cantidadRango As Decimal

            ' cantidad counts the range from the last four digits only, e.g. 0025 - 0001 + 1 = 25.
            ' The quantity check below uses the full numbers instead.
            cantidad = CDec(Val(CuatroUltimo.Trim) - Val(CuatroPrimero.Trim)) + 1

            total = 0

            ' Bounds are compared as text against DesdeCodigo and HastaCodigo. For equal-length
            ' digit strings such as 00012340001 and 00012340025, text order equals numeric order,
            ' so two ranges overlap when each starts no later than the other ends.
            For j = 0 To Me.detTarjetas.Rows.Count - 1
                ' Rejects the range if it overlaps an existing row for the same
                ' product. The check is skipped while a row is being edited (EstadoDetalle8 <> 0).
                If (TextBox5.Text.Trim <= Me.detTarjetas.Rows(j).Item("HastaCodigo") And _
                TextBox20.Text.Trim >= Me.detTarjetas.Rows(j).Item("DesdeCodigo")) And _
                EstadoDetalle8 = 0 And Me.detTarjetas.Rows(j).Item("CodProducto") = TextBox9.Tag Then
                    Mensaje("El Rango ingresado no es válido...", WinPopup1)
                    TextBox5.Focus()
                    Exit Sub
                End If
            Next

            ' total sums Cantidad over every row of the same product, including the row being
            ' edited when EstadoDetalle8 is not 0.
            For j = 0 To Me.detTarjetas.Rows.Count - 1
                If Me.detTarjetas.Rows(j).Item("CodProducto") = TextBox9.Tag Then
                    total = total + Me.detTarjetas.Rows(j).Item("Cantidad")
                End If
            Next

            If IsDBNull(total) = True Then
                total = 0
            End If

            cantidadRango = total + (CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1)

            ' The new range adds last minus first plus one. Example: rows already total 50 and the
            ' range 00012340001 to 00012340020 adds 20, giving 70. With CantidadAux at 60 the
            ' range is refused and both boxes are cleared. In edit mode this limit is not applied.
            If Not (total + (CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1)) <= CantidadAux And EstadoDetalle8 = 0 Then
                Mensaje("El rango no corresponde a la cantidad ingresada...Verifique!!!", WinPopup1)
                TextBox5.Text = ""
                TextBox20.Text = ""
                TextBox5.Focus()
                Exit Sub
            End If

            ' On success both number boxes are cleared so the next range can be typed.
            If GenerarTarjetas() = True Then
                MsgBox("Generación de Códigos de Tarjetas Finalizada Exitosamente....", MsgBoxStyle.Information, "Tarjetas")
                TextBox5.Text = ""
                TextBox20.Text = ""
                TextBox5.Focus()
            Else
                MsgBox("Ha ocurrido un error durante la generación...", MsgBoxStyle.Exclamation, "Tarjetas")
            End If
        Else
            ' The validation below mirrors the RadioButton1 branch step for step.
            If TxtMoneda3.Text = "" Then
                TxtMoneda3.Text = 0
            End If
            If TextBox5.Text.Trim.Length = 0 And TextBox20.Text.Trim.Length = 0 Then
                HabilitarPaneles()
                Panel1.Visible = False
                TextBox9.Focus()
                Exit Sub
            End If

            If TextBox5.Text.Trim.Length = 0 Then
                Mensaje("Ingrese el Primer Número", WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If

            If TextBox20.Text.Trim.Length = 0 Then
                Mensaje("Ingrese el Último Número", WinPopup1)
                TextBox20.Focus()
                Exit Sub
            End If

            If TextBox5.Text.Trim.Length < 11 Then
                Mensaje("El Primer Número debe tener al menos 11 Digitos", WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If

            If TextBox20.Text.Trim.Length < 11 Then
                Mensaje("El Último Número debe tener al menos 11 Digitos", WinPopup1)
                TextBox20.Focus()
                Exit Sub
            End If
            If TextBox5.Text.Trim.Length <> TextBox20.Text.Trim.Length Then
                Mensaje("Los Numeros deben tener la misma Longitud", WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If

            Try
                CuatroPrimero = TextBox5.Text.Trim.Substring((TextBox5.Text.Trim.Length) - 4)
                CuatroUltimo = TextBox20.Text.Trim.Substring((TextBox20.Text.Trim.Length) - 4)
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

            If IsNumeric(CuatroPrimero) = False Then
                Mensaje("Los Cuatro Últimos digitos del Primer Número no es válido", WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If

            If IsNumeric(CuatroUltimo) = False Then
                Mensaje("Los Cuatro Últimos digitos del Último Número no es válido", WinPopup1)
                TextBox20.Focus()
                Exit Sub
            End If

            If Val(TextBox5.Text.Trim) > Val(TextBox20.Text.Trim) Then
                Mensaje("El Primer Número debe ser menor al Último Número", WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If

            Dim j As Long
            Dim total, cantidad, cantidadRango As Decimal

            cantidad = CDec(Val(CuatroUltimo.Trim) - Val(CuatroPrimero.Trim)) + 1

            total = 0

            For j = 0 To Me.detTarjetas.Rows.Count - 1
                If (TextBox5.Text.Trim <= Me.detTarjetas.Rows(j).Item("HastaCodigo") And _
                TextBox20.Text.Trim >= Me.detTarjetas.Rows(j).Item("DesdeCodigo")) And _
                EstadoDetalle8 = 0 And Me.detTarjetas.Rows(j).Item("CodProducto") = TextBox9.Tag Then
                    Mensaje("El Rango ingresado no es válido...", WinPopup1)
                    TextBox5.Focus()
                    Exit Sub
                End If
            Next

            For j = 0 To Me.detTarjetas.Rows.Count - 1
                If Me.detTarjetas.Rows(j).Item("CodProducto") = TextBox9.Tag Then
                    total = total + Me.detTarjetas.Rows(j).Item("Cantidad")
                End If
            Next

            If IsDBNull(total) = True Then
                total = 0
            End If

            cantidadRango = total + (CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1)

            If Not (total + (CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1)) <= CantidadAux And EstadoDetalle8 = 0 Then
                Mensaje("El rango no corresponde a la cantidad ingresada...Verifique!!!", WinPopup1)
                TextBox5.Text = ""
                TextBox20.Text = ""
                TextBox5.Focus()
                Exit Sub
            End If

            ' CargarTarjetas returns "0" on success and sets contador to the count found; any
            ' other return value is the message to show. On failure it is called a second time
            ' only to get that text, which repeats the query.
            If CargarTarjetas(Me.TextBox9.Tag, Me.TextBox5.Text.Trim, Me.TextBox20.Text.Trim, CLng(CDec(Val(Me.TextBox20.Text.Trim) - Val(Me.TextBox5.Text.Trim)) + 1), Me.TextBox2.Tag) <> "0" Then
                MsgBox(CargarTarjetas(Me.TextBox9.Tag, Me.TextBox5.Text.Trim, Me.TextBox20.Text.Trim, CLng(CDec(Val(Me.TextBox20.Text.Trim) - Val(Me.TextBox5.Text.Trim)) + 1), Me.TextBox2.Tag), MsgBoxStyle.Critical, "Tarjetas")
                Exit Sub
            End If

            ' GenerarTarjetasMenos reads the contador value just loaded, so it must run after a
            ' successful CargarTarjetas.
            If GenerarTarjetasMenos() = True Then
                MsgBox("Generación de Códigos de Tarjetas Finalizada Exitosamente....", MsgBoxStyle.Information, "Tarjetas")
                TextBox5.Text = ""
                TextBox20.Text = ""
                TextBox5.Focus()
            Else
                MsgBox("Ha ocurrido un error durante la generación...", MsgBoxStyle.Exclamation, "Tarjetas")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes one detail row for the range starting at TextBox5, sized by contador rather than by
    ''' the typed last number. Any exception returns False, and the caller then shows a generic
    ''' error.
    ''' </summary>
    Private Function GenerarTarjetasMenos() As Boolean
        Try
            ' MakeTableTarjeta is called only while detTarjetas has no rows.
            If detTarjetas.Rows.Count = 0 Then
                MakeTableTarjeta()
            End If

            Dim TextoDesde As String = ""

            Dim Desde As Int64
            Dim Hasta As Int64

            Dim i, cantLinea As Integer
            Dim f As DataGridCell

            Desde = Val(TextBox5.Text.Trim)
            ' The last number is rebuilt from contador. For example, 00012340001 with contador 25
            ' gives 12340025, because Val drops leading zeros, so TextBox20 now holds this
            ' unpadded value.
            TextBox20.Text = Val(TextBox5.Text) + (contador - 1)
            Hasta = Val(TextBox20.Text.Trim)

            ' EstadoDetalle8 = 2 overwrites an existing row in place. Linea_8 is that row's
            ' 1-based line, hence the - 1.
            If EstadoDetalle8 = 2 Then
                TextoDesde = ""

                ' Val lost the leading zeros, so zeros are prepended until the length matches
                ' TextBox5. For example, 12340001 (8 digits) against 11 characters gets three
                ' zeros, giving 00012340001. A longer value gets no padding, because the loop does
                ' not run for a negative count.
                If Not CStr(Desde).Trim.Length = TextBox5.Text.Trim.Length Then
                    cantLinea = TextBox5.Text.Trim.Length - CStr(Desde).Trim.Length
                    For J As Integer = 1 To cantLinea
                        TextoDesde = TextoDesde & "0"
                    Next
                End If
                TextoDesde = TextoDesde.Trim + CStr(Desde).Trim

                detTarjetas.Rows(Linea_8 - 1).Item("CodProducto") = TextBox9.Tag
                detTarjetas.Rows(Linea_8 - 1).Item("NumTpy") = TextBox5.Text
                detTarjetas.Rows(Linea_8 - 1).Item("Cantidad") = contador
                detTarjetas.Rows(Linea_8 - 1).Item("CantidadTotal") = CantidadAux
                detTarjetas.Rows(Linea_8 - 1).Item("DesdeCodigo") = TextoDesde.Trim

                TextoDesde = ""

                If Not CStr(Hasta).Trim.Length = TextBox5.Text.Trim.Length Then
                    cantLinea = TextBox5.Text.Trim.Length - CStr(Hasta).Trim.Length
                    For j As Integer = 1 To cantLinea
                        TextoDesde = TextoDesde & "0"
                    Next
                End If
                TextoDesde = TextoDesde.Trim + CStr(Hasta).Trim

                detTarjetas.Rows(Linea_8 - 1).Item("HastaCodigo") = TextoDesde.Trim
                ' These two columns store the full first number and the recomputed last number,
                ' not four digits.
                detTarjetas.Rows(Linea_8 - 1).Item("CuatroPrimero") = TextBox5.Text.Trim
                detTarjetas.Rows(Linea_8 - 1).Item("CuatroUltimo") = TextBox20.Text.Trim
                detTarjetas.Rows(Linea_8 - 1).Item("Anteriores") = 1
                detTarjetas.Rows(Linea_8 - 1).Item("Despues") = 1

                ' Resetting both fields returns the form to add mode, so the next accept appends a
                ' row and the overlap and quantity checks apply again.
                Linea_8 = 0
                EstadoDetalle8 = 0
            Else
                Dim nuevafila As DataRow
                Dim nrofila As Integer

                ' Lin numbers rows from 1. Because the row is added at the end, index nrofila - 1
                ' addresses it.
                nrofila = detTarjetas.Rows.Count + 1
                TextoDesde = ""
                nuevafila = detTarjetas.NewRow()
                nuevafila("Lin") = nrofila
                detTarjetas.Rows.Add(nuevafila)
                detTarjetas.Rows(nrofila - 1).Item("CodProducto") = TextBox9.Tag

                If Not CStr(Desde).Trim.Length = TextBox5.Text.Trim.Length Then
                    cantLinea = TextBox5.Text.Trim.Length - CStr(Desde).Trim.Length
                    For q As Integer = 1 To cantLinea
                        TextoDesde = TextoDesde & "0"
                    Next
                End If
                TextoDesde = TextoDesde.Trim + CStr(Desde).Trim

                detTarjetas.Rows(nrofila - 1).Item("NumTpy") = TextBox5.Text.Trim
                detTarjetas.Rows(nrofila - 1).Item("Cantidad") = contador
                detTarjetas.Rows(nrofila - 1).Item("CantidadTotal") = CantidadAux
                detTarjetas.Rows(nrofila - 1).Item("DesdeCodigo") = TextoDesde.Trim

                TextoDesde = ""

                If Not CStr(Hasta).Trim.Length = TextBox5.Text.Trim.Length Then
                    cantLinea = TextBox5.Text.Trim.Length - CStr(Hasta).Trim.Length
                    For q As Integer = 1 To cantLinea
                        TextoDesde = TextoDesde & "0"
                    Next
                End If
                TextoDesde = TextoDesde.Trim + CStr(Hasta).Trim

                detTarjetas.Rows(nrofila - 1).Item("HastaCodigo") = TextoDesde.Trim
                detTarjetas.Rows(nrofila - 1).Item("CuatroPrimero") = TextBox5.Text.Trim
                detTarjetas.Rows(nrofila - 1).Item("CuatroUltimo") = TextBox20.Text.Trim
                detTarjetas.Rows(nrofila - 1).Item("Anteriores") = 1
                detTarjetas.Rows(nrofila - 1).Item("Despues") = 1
            End If

            ' Rebinding and restyling after every change, then selecting the last row, keeps the
            ' grid in step with detTarjetas.
            dgTarjeta.DataSource = detTarjetas
            MakeStyleTarjeta()
            i = detTarjetas.Rows.Count - 1
            f = New DataGridCell(i, 0)
            dgTarjeta.CurrentCell = f

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns "0" when the queried range holds cards and sets the shared field contador to their
    ''' count; otherwise returns the message to display. Results arrive in the shared reader dr,
    ''' which is closed on every path that opens it.
    ''' </summary>
    Private Function CargarTarjetas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String
        ' A Tag of 0 means no product is chosen, so no query is made.
        If Me.TextBox9.Tag = 0 Then
            Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        Else
            dr = SentTransferencias.CargarTarjetas(codigo, desde.Trim, hasta.Trim, sucursal, 1)
            If Not dr.HasRows Then
                dr.Close()
                Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
            Else
                Try
                    While dr.Read
                        ' Each row read overwrites contador, so the value from the last row is the
                        ' one kept.
                        contador = dr.Item("CANTIDAD")
                    End While
                    If contador = 0 Then
                        Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
                    End If
                Catch ex As Exception
                    Return "Ha ocurrido un error durante la Transferencia de Tpy´s"
                Finally
                    ' Finally closes the reader even when the zero-count message or the Catch
                    ' message is returned.
                    dr.Close()
                End Try
                Return "0"
            End If

        End If
    End Function

End Class
