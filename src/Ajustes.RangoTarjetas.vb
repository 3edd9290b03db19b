' Handles the accept action for a card-number range on the adjustments form: it validates the
' first and last numbers, rejects ranges that overlap rows already in detTarjetas for the same
' product or that exceed the expected quantity, then records the range. When RadioButton1 is
' checked the range goes straight to GenerarTarjetas; otherwise CargarTarjetas first asks the
' database how many cards exist in the range, and GenerarTarjetasMenos writes a row sized to that
' count. The methods share form-level state: detTarjetas, EstadoDetalle8 (fill versus modify),
' Linea_8, CantidadAux, the reader dr and contador. CargarTarjetas must run before
' GenerarTarjetasMenos because it sets contador.
Imports LaMarvin.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Image
Imports System.Drawing.Bitmap
Imports System.Drawing.Color
Imports WinPopup.WinPopup
Imports Fecha.Fecha
Imports TxtMoneda.TxtMoneda
Imports Funcion.Funcion
Imports BD.BD
Imports SentAjustes.Ajustes


Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

#End Region

    ''' <summary>
    ''' Both radio branches repeat the same validation chain; they differ only after the quantity
    ''' check, where the first calls GenerarTarjetas and the second checks the database before
    ''' calling GenerarTarjetasMenos.
    ''' </summary>
    Private Sub cmdAceptarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarTpy.Click

        If Me.RadioButton1.Checked = True Then

            ' An empty amount box is set to 0 so later code reading it gets a number.
            If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0

            ' Leaving both boxes empty means finishing range entry: panels are re-enabled, Panel1
            ' is hidden and focus returns to the product box. Otherwise each number must be
            ' present, have at least 11 characters and match the other's length, checked in that
            ' order so only the first failure is reported.
            If TextBox5.Text.Trim.Length = 0 And TextBox20.Text.Trim.Length = 0 Then
                Call Me.HabilitarPaneles()
                Me.Panel1.Visible = False
                TextBox9.Focus()
                Exit Sub

            ElseIf TextBox5.Text.Trim.Length = 0 Then
                Principal.Mensaje("Ingrese el Primer Número", Me.WinPopup1)
                TextBox5.Focus()
                Exit Sub

            ElseIf TextBox20.Text.Trim.Length = 0 Then
                Principal.Mensaje("Ingrese el Último Número", Me.WinPopup1)
                TextBox20.Focus()
                Exit Sub

            ElseIf TextBox5.Text.Trim.Length < 11 Then
                Principal.Mensaje("El Primer Número debe tener al menos 11 Digitos", Me.WinPopup1)
                TextBox5.Focus()
                Exit Sub

            ElseIf TextBox20.Text.Trim.Length < 11 Then
                Principal.Mensaje("El Último Número debe tener al menos 11 Digitos", Me.WinPopup1)
                TextBox20.Focus()
                Exit Sub

            ElseIf TextBox5.Text.Trim.Length <> TextBox20.Text.Trim.Length Then
                Principal.Mensaje("Los Numeros deben tener la misma Longitud", Me.WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If

            Try
                ' Keeps the last four characters of each number in form-level fields. The length
                ' check above guarantees at least 11 characters, so the start index is never
                ' negative.
                CuatroPrimero = TextBox5.Text.Trim.Substring(TextBox5.Text.Trim.Length - 4)
                CuatroUltimo = TextBox20.Text.Trim.Substring(TextBox20.Text.Trim.Length - 4)
            Catch ex As Exception
                Principal.Mensaje("Ha Ocurrido un error durante la extración de los cuatros digitos de generación", Me.WinPopup1)
            End Try

            If Not IsNumeric(CuatroPrimero) Then
                Principal.Mensaje("Los Cuatro Últimos digitos del Primer Número no es válido", Me.WinPopup1)
                TextBox5.Focus()
                Exit Sub

            ElseIf Not IsNumeric(CuatroUltimo) Then
                Principal.Mensaje("Los Cuatro Últimos digitos del Último Número no es válido", Me.WinPopup1)
                TextBox20.Focus()
                Exit Sub
            End If

            ' The numbers are compared as values from Val, so leading zeros do not affect the
            ' order check.
            If Val(TextBox5.Text.Trim) > Val(TextBox20.Text.Trim) Then
                Principal.Mensaje("El Primer Número debe ser menor al Último Número", Me.WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If

            Dim j As Long
            Dim AuxCantidadTotal As Decimal
            AuxCantidadTotal = 0

            ' A range is rejected when it overlaps a range already
            ' entered for the same product. Codes compare as strings, which follows numeric order
            ' only when both have the same number of digits.
            For j = 0 To detTarjetas.Rows.Count - 1

                ' Two ranges overlap when the new start is at most the stored end and the new end
                ' is at least the stored start. For example, stored 10000000005 to 10000000020 and
                ' new 10000000001 to 10000000006 give 01 <= 20 and 06 >= 05, so the new one is
                ' rejected. The check only runs in the fill state, so editing an existing row
                ' skips it.
                If (TextBox5.Text.Trim <= detTarjetas.Rows(j)("HastaCodigo") And TextBox20.Text.Trim >= detTarjetas.Rows(j)("DesdeCodigo")) _
                  And (EstadoDetalle8 = ESt_Detalle.Llenar) And detTarjetas.Rows(j)("CodProducto") = TextBox9.Tag Then
                    Principal.Mensaje("El Rango ingresado no es válido...", WinPopup1)
                    TextBox5.Focus()

                    Exit Sub

                End If

            Next

            ' Adds up the quantities of all rows already entered for this product.
            For j = 0 To detTarjetas.Rows.Count - 1

                If detTarjetas.Rows(j)("CodProducto") = TextBox9.Tag Then

                    AuxCantidadTotal = AuxCantidadTotal + detTarjetas.Rows(j)("Cantidad")

                End If

            Next
            If IsDBNull(AuxCantidadTotal) Then AuxCantidadTotal = 0

            ' The new range holds last minus first plus one cards. With 95 cards already entered,
            ' CantidadAux 100 and range 10000000001 to 10000000010 (10 cards), 105 exceeds 100 and
            ' both boxes are cleared. Like the overlap test, this applies only in the fill state.
            If (AuxCantidadTotal + (CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1)) > CantidadAux And EstadoDetalle8 = ESt_Detalle.Llenar Then
                Principal.Mensaje("El rango no corresponde a la cantidad ingresada...Verifique!!!", WinPopup1)

                TextBox5.Text = ""
                TextBox20.Text = ""
                TextBox5.Focus()
                Exit Sub
            End If

            ' After a successful generation both boxes are cleared so the next range can be typed.
            If GenerarTarjetas() = True Then
                MsgBox("Generación de Códigos de Tarjetas Finalizada Exitosamente....", MsgBoxStyle.Information, "Tarjetas")
                TextBox5.Text = ""
                TextBox20.Text = ""
                TextBox5.Focus()

            Else
                MsgBox("Ha ocurrido un error durante la generación...", MsgBoxStyle.Exclamation, "Tarjetas")
            End If

        Else

            ' Same validation as the first branch, except that a failed digit extraction shows the
            ' exception text.
            If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0

            If TextBox5.Text.Trim.Length = 0 And TextBox20.Text.Trim.Length = 0 Then
                Call Me.HabilitarPaneles()
                Me.Panel1.Visible = False
                TextBox9.Focus()
                Exit Sub

            ElseIf TextBox5.Text.Trim.Length = 0 Then
                Principal.Mensaje("Ingrese el Primer Número", Me.WinPopup1)
                TextBox5.Focus()
                Exit Sub

            ElseIf TextBox20.Text.Trim.Length = 0 Then
                Principal.Mensaje("Ingrese el Último Número", Me.WinPopup1)
                TextBox20.Focus()
                Exit Sub

            ElseIf TextBox5.Text.Trim.Length < 11 Then
                Principal.Mensaje("El Primer Número debe tener al menos 11 Digitos", Me.WinPopup1)
                TextBox5.Focus()
                Exit Sub

            ElseIf TextBox20.Text.Trim.Length < 11 Then
                Principal.Mensaje("El Último Número debe tener al menos 11 Digitos", Me.WinPopup1)
                TextBox20.Focus()
                Exit Sub

            ElseIf TextBox5.Text.Trim.Length <> TextBox20.Text.Trim.Length Then
                Principal.Mensaje("Los Numeros deben tener la misma Longitud", Me.WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If

            Try
                CuatroPrimero = TextBox5.Text.Trim.Substring(TextBox5.Text.Trim.Length - 4)
                CuatroUltimo = TextBox20.Text.Trim.Substring(TextBox20.Text.Trim.Length - 4)
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

            If Not IsNumeric(CuatroPrimero) Then
                Principal.Mensaje("Los Cuatro Últimos digitos del Primer Número no es válido", Me.WinPopup1)
                TextBox5.Focus()
                Exit Sub

            ElseIf Not IsNumeric(CuatroUltimo) Then
                Principal.Mensaje("Los Cuatro Últimos digitos del Último Número no es válido", Me.WinPopup1)
                TextBox20.Focus()
                Exit Sub
            End If

            If Val(TextBox5.Text.Trim) > Val(TextBox20.Text.Trim) Then
                Principal.Mensaje("El Primer Número debe ser menor al Último Número", Me.WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If

            Dim j As Long
            Dim AuxCantidadTotal As Decimal
            AuxCantidadTotal = 0

            ' Same overlap test as the first branch.
            For j = 0 To detTarjetas.Rows.Count - 1

                If (TextBox5.Text.Trim <= detTarjetas.Rows(j)("HastaCodigo") And TextBox20.Text.Trim >= detTarjetas.Rows(j)("DesdeCodigo")) _
                  And (EstadoDetalle8 = ESt_Detalle.Llenar) And detTarjetas.Rows(j)("CodProducto") = TextBox9.Tag Then
                    Principal.Mensaje("El Rango ingresado no es válido...", WinPopup1)
                    TextBox5.Focus()

                    Exit Sub

                End If

            Next

            For j = 0 To detTarjetas.Rows.Count - 1

                If detTarjetas.Rows(j)("CodProducto") = TextBox9.Tag Then

                    AuxCantidadTotal = AuxCantidadTotal + detTarjetas.Rows(j)("Cantidad")

                End If

            Next
            If IsDBNull(AuxCantidadTotal) Then AuxCantidadTotal = 0

            ' Same quantity limit as the first branch, counting the range as last minus first plus
            ' one cards.
            If (AuxCantidadTotal + (CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1)) > CantidadAux And EstadoDetalle8 = ESt_Detalle.Llenar Then
                Principal.Mensaje("El rango no corresponde a la cantidad ingresada...Verifique!!!", WinPopup1)

                TextBox5.Text = ""
                TextBox20.Text = ""
                TextBox5.Focus()
                Exit Sub

            End If

            ' CargarTarjetas returns "0" when the range has cards in the database and sets
            ' contador to their count; any other return value is a message for the user.
            If CargarTarjetas(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, Convert.ToInt64(CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1), TextBox2.Tag) <> "0" Then
                ' The call is repeated to get the message text, which runs the database query a
                ' second time.
                MsgBox(CargarTarjetas(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, Convert.ToInt64(CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1), TextBox2.Tag), MsgBoxStyle.Critical, "Tarjetas")
                Exit Sub
            End If

            ' GenerarTarjetasMenos uses the contador set above to size the stored range.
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
    ''' Writes the range into detTarjetas and refreshes the grid. In the modify state it overwrites
    ''' the row at Linea_8 and returns to the fill state; otherwise it appends a row. Returns True
    ''' on success and False if any step throws.
    ''' </summary>
    Private Function GenerarTarjetasMenos() As Boolean

        Dim CodigoAux As String
        Dim celda As DataGridCell

        Dim Uno As Long
        Dim Dos As Long

        Dim Linea_8A As Integer
        Dim c As Integer
        Dim dr As DataRow
        Dim PosFila As Integer

        Dim l As Long

        Try
            ' An empty detail table is rebuilt by MakeTableTarjeta before rows are written.
            If detTarjetas.Rows.Count = 0 Then
                MakeTableTarjeta()

            End If
            CodigoAux = ""

            Uno = Val(TextBox5.Text.Trim)
            ' The last number is recomputed from the first plus the database count, so the stored
            ' range always holds contador cards. With first 10000000001 and contador 25, the last
            ' becomes 10000000025.
            TextBox20.Text = Val(TextBox5.Text) + (contador - 1)

            Dos = Val(TextBox20.Text.Trim)

            If EstadoDetalle8 = ESt_Detalle.Modificar Then
                CodigoAux = ""
                ' Val drops leading zeros, so the number is left-padded back to the typed length.
                ' For "00012345678", Uno prints as 12345678 (8 digits), c is 3 and the result is
                ' "00012345678" again.
                If CStr(Uno).Trim.Length <> TextBox5.Text.Trim.Length Then

                    c = TextBox5.Text.Trim.Length - CStr(Uno).Trim.Length

                    For l = 1 To c
                        CodigoAux = CodigoAux & "0"
                    Next

                End If

                CodigoAux = CodigoAux.Trim & CStr(Uno).Trim
                ' Linea_8 is a 1-based line number, so the row index is one less.
                detTarjetas.Rows(Linea_8 - 1)("CodProducto") = TextBox9.Tag
                detTarjetas.Rows(Linea_8 - 1)("NumTpy") = TextBox5.Text
                detTarjetas.Rows(Linea_8 - 1)("Cantidad") = contador
                detTarjetas.Rows(Linea_8 - 1)("CantidadTotal") = CantidadAux
                detTarjetas.Rows(Linea_8 - 1)("DesdeCodigo") = CodigoAux.Trim
                CodigoAux = ""

                ' The end code is padded to the first number's length; both inputs were checked to
                ' have equal length.
                If CStr(Dos).Trim.Length <> TextBox5.Text.Trim.Length Then

                    c = TextBox5.Text.Trim.Length - CStr(Dos).Trim.Length

                    For l = 1 To c
                        CodigoAux = CodigoAux & "0"
                    Next

                End If

                CodigoAux = CodigoAux.Trim & CStr(Dos).Trim

                detTarjetas.Rows(Linea_8 - 1)("HastaCodigo") = CodigoAux.Trim
                detTarjetas.Rows(Linea_8 - 1)("CuatroPrimero") = TextBox5.Text.Trim
                detTarjetas.Rows(Linea_8 - 1)("CuatroUltimo") = TextBox20.Text.Trim
                detTarjetas.Rows(Linea_8 - 1)("Anteriores") = 1
                detTarjetas.Rows(Linea_8 - 1)("Despues") = 1
                ' Clearing Linea_8 and returning to the fill state means the next accept appends a
                ' new row instead of editing this one.
                Linea_8 = 0
                EstadoDetalle8 = ESt_Detalle.Llenar


            Else
                'Generar en la tabla detTarjeta
                Linea_8A = detTarjetas.Rows.Count + 1
                CodigoAux = ""
                dr = detTarjetas.NewRow
                ' Lin is the new row's 1-based position. The row is added before its other columns
                ' are filled through the index Linea_8A - 1.
                dr("Lin") = Linea_8A
                detTarjetas.Rows.Add(dr)
                detTarjetas.Rows(Linea_8A - 1)("CodProducto") = TextBox9.Tag
                If CStr(Uno).Trim.Length <> TextBox5.Text.Trim.Length Then

                    c = TextBox5.Text.Trim.Length - CStr(Uno).Trim.Length
                    For l = 1 To c
                        CodigoAux = CodigoAux & "0"
                    Next

                End If
                CodigoAux = CodigoAux.Trim & CStr(Uno).Trim
                detTarjetas.Rows(Linea_8A - 1)("NumTpy") = TextBox5.Text.Trim
                detTarjetas.Rows(Linea_8A - 1)("Cantidad") = contador
                detTarjetas.Rows(Linea_8A - 1)("CantidadTotal") = CantidadAux
                detTarjetas.Rows(Linea_8A - 1)("DesdeCodigo") = CodigoAux.Trim
                CodigoAux = ""
                If CStr(Dos).Trim.Length <> TextBox5.Text.Trim.Length Then

                    c = TextBox5.Text.Trim.Length - CStr(Dos).Trim.Length

                    For l = 1 To c
                        CodigoAux = CodigoAux & "0"
                    Next

                End If
                CodigoAux = CodigoAux.Trim & CStr(Dos).Trim
                detTarjetas.Rows(Linea_8A - 1)("HastaCodigo") = CodigoAux.Trim
                ' These two columns receive the full trimmed text of both boxes, not only their
                ' last four digits.
                detTarjetas.Rows(Linea_8A - 1)("CuatroPrimero") = TextBox5.Text.Trim
                detTarjetas.Rows(Linea_8A - 1)("CuatroUltimo") = TextBox20.Text.Trim
                detTarjetas.Rows(Linea_8A - 1)("Anteriores") = 1
                detTarjetas.Rows(Linea_8A - 1)("Despues") = 1

            End If

            ' Rebinding the grid and reapplying MakeStyleTarjeta shows the changed rows; the
            ' current cell then moves to the first column of the last row.
            dgTarjeta.DataSource = detTarjetas

            MakeStyleTarjeta()

            PosFila = detTarjetas.Rows.Count - 1

            celda = New DataGridCell(PosFila, 0)
            Me.dgTarjeta.CurrentCell = celda

            GenerarTarjetasMenos = True

        Catch ex As Exception
            ' Any exception is reported only through the False result; the caller shows a generic
            ' error message.
            GenerarTarjetasMenos = False
        End Try

    End Function

    ''' <summary>
    ''' Asks SentTransferencias.CargarTarjetas how many cards of product codigo exist between desde
    ''' and hasta for branch sucursal, and stores that count in the form field contador. Returns "0"
    ''' on success or a message string otherwise. When TextBox9.Tag is 0 no return value is
    ''' assigned.
    ''' </summary>
    Private Function CargarTarjetas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String

        If TextBox9.Tag = 0 Then

        Else
            ' The result goes into the form-level reader dr, which must be closed on every path
            ' before another query reuses it.
            dr = SentTransferencias.CargarTarjetas(codigo, desde.Trim, hasta.Trim, sucursal, 1)

            If dr.HasRows = False Then
                dr.Close()
                CargarTarjetas = "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
                Exit Function
            Else
                Try

                    ' Each row overwrites contador, so after the loop it holds the CANTIDAD of the
                    ' last row read.
                    Do While dr.Read

                        contador = dr("CANTIDAD")

                    Loop

                    ' A zero count is treated like an empty result. Exiting here still runs the
                    ' Finally block.
                    If contador = 0 Then
                        CargarTarjetas = "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
                        Exit Function
                    End If

                Catch ex As Exception
                    CargarTarjetas = "Ha ocurrido un error durante la Transferencia de Tpy´s"
                    Exit Function

                Finally

                    ' Runs on success, on a zero count and after an exception, so the reader is
                    ' closed on every path that opened it.
                    dr.Close()


                End Try

            End If

            ' "0" is the success value the caller tests for.
            CargarTarjetas = "0"
        End If

    End Function

End Class
