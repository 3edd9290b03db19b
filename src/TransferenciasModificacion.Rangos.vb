' Fills TextBox20 from the number in TextBox9, using quantities already recorded for the current
' product in detTarjeta and detTpy. CapturarRangos turns every product's rows in detTarjeta into a
' text of code pairs and stores it in the Rangos column of detTransferencias. Both routines set a
' RowFilter on detTarjeta's shared DefaultView and reset it to an empty string before they go on,
' so neither leaves a filter behind for the other. The remaining handlers show popup messages,
' pass two button clicks to loaders and move focus between fields from the keyboard.
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        Dim CantidadAgrupada As Decimal = 0
        Dim cantidadPy As Decimal = 0
        ' TextBox20 is filled only while it is still empty, so a value the user typed is never
        ' overwritten.
        If TextBox9.Text.Trim.Length > 0 And TextBox20.Text.Trim.Length = 0 Then
            If IsNumeric(TextBox9.Text.Trim) Then
                ' TextBox6.Tag is placed in the filter without quotes, so CodProducto is compared
                ' to it as a number.
                detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & " "
                detTpy.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & " "
                If detTarjeta.DefaultView.Count <> 0 Then
                    For i As Long = 0 To detTarjeta.DefaultView.Count - 1
                        CantidadAgrupada = CantidadAgrupada + detTarjeta.DefaultView(i)("Cantidad")
                    Next
                    If detTpy.DefaultView.Count > 0 Then
                        If detTpy.DefaultView.Count < CantidadAux Then
                            cantidadPy = detTpy.DefaultView.Count - CantidadAgrupada
                        End If
                    End If
                End If

                ' The filters are cleared here because CapturarRangos uses the same DefaultView
                ' and scans its rows.
                detTarjeta.DefaultView.RowFilter = ""
                detTpy.DefaultView.RowFilter = ""
                ' The offset added to TextBox9 is CantidadAux - 1, minus the summed quantity and
                ' cantidadPy. If the offset is negative, the start value is used as it is.
                ' Example: "00100", CantidadAux 10, summed 3, cantidadPy 0 gives 100 + 6 = 106.
                If (CantidadAux - 1) - CantidadAgrupada - cantidadPy < 0 Then
                    TextBox20.Text = Val(TextBox9.Text)
                Else
                    TextBox20.Text = Val(TextBox9.Text) + ((CantidadAux - 1) - CantidadAgrupada - cantidadPy)
                End If

                ' Pads with leading zeros to TextBox9's width, so 106 becomes "00106". When
                ' TextBox20 is already as long or longer, the loop bound is below 1 and nothing is
                ' added.
                If TextBox20.Text.Trim.Length <> TextBox9.Text.Trim.Length Then
                    For i As Long = 1 To TextBox9.Text.Trim.Length - TextBox20.Text.Trim.Length
                        TextBox20.Text = "0" & TextBox20.Text
                    Next
                End If

            End If
        End If
    End Sub
    Function CapturarRangos() As String
        Dim Cadena As String = ""
        If detTarjeta.Rows.Count = 0 Then
            Cadena = "0"
        End If
        Cadena = ""
        ' Each transfer row gets its own string of "Desde / Hasta  --  " pairs, one for each
        ' detTarjeta row with the same product. Cadena is emptied after each write, so one
        ' product's ranges never carry into the next.
        For i As Long = 0 To detTransferencias.Rows.Count - 1
            detTarjeta.DefaultView.RowFilter = "CodProducto = " & detTransferencias.Rows(i)("CodProducto") & " "
            If detTarjeta.DefaultView.Count > 0 Then
                detTarjeta.DefaultView.RowFilter = ""
                ' The filter only checks whether any range exists. It is cleared first, and the
                ' scan then walks the unfiltered Rows and matches the product code itself.
                For j As Long = 0 To detTarjeta.Rows.Count - 1
                    If detTransferencias.Rows(i)("CodProducto") = detTarjeta.Rows(j)("CodProducto") Then
                        Cadena = Cadena & detTarjeta.Rows(j)("DesdeCodigo") & " / " & detTarjeta.Rows(j)("HastaCodigo") & Space(2) & " -- " & Space(2)
                    End If
                Next
            Else
                detTarjeta.DefaultView.RowFilter = ""
            End If

            detTransferencias.Rows(i)("Rangos") = Cadena
            Cadena = ""
        Next
        ' The results reach callers through the Rangos column, because Cadena was emptied at the
        ' end of the last pass.
        Return Cadena
    End Function

    Private Sub Mensajes(ByVal Mensajes_desplegar As String)
        'Mensajes del sistema
        If Mensajes_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = Mensajes_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Private Sub cmddisponible_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmddisponible.Click
        CargarTarjetasTpyModificacion(1)
    End Sub

    Private Sub cmdEquipoDisponible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEquipoDisponible.Click
        CargarDsnBinds(1)
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        ' Up moves focus to TxtMoneda2. Down moves it to TextBox6, the same field Enter goes to in
        ' the KeyPress handler.
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda2.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox6.Focus()
        End If
        ' Asc of a null character returns 0, and that keystroke is swallowed.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
