Imports System.Data.SqlClient
Imports funcion
Imports BD

Partial Public Class Transferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs its checks only when expiry tracking is on (manejavenc = 1): it requires a valid date,
    ''' gives two warnings that do not block, then fills the lot in TextBox45 and refuses a date
    ''' whose lot has no stock in the origin branch.
    ''' </summary>
    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Mensaje(Fecha3.Mensaje, WinPopup1)
        If manejavenc = 1 Then
            ' Text equal to the bare mask means no digit was typed.
            If Fecha3.Text = "  /  /    " Then
                Mensaje("Debe ingresar fecha de vencimiento")
                Fecha3.Focus()
                Exit Sub
            End If
            If Not IsDate(Fecha3.FechaCadena) Then
                Fecha3.Focus()
                Exit Sub
            Else
                ' Neither warning stops the handler, so the lot lookup still runs.
                If Fecha3.FechaDate < Fecha1.FechaDate Then
                    Mensaje("La Fecha de Vencimiento es menor a la Fecha de la Factura", WinPopup1)
                End If
                ' The limit is day 1 of the current month, built as "01/month/year" and parsed by
                ' CDate, so an earlier day of this month passes.
                If CDate(Fecha3.Text) < CDate("01/" & Today.Month & "/" & Today.Year) Then
                    MsgBox("La fecha de Vencimiento es menor o igual a la fecha de hoy!!")
                End If
                ' ExecuteScalar returns the first column of the first row, so when several stocked
                ' lots share that date only one lands in TextBox45. A null lot becomes an empty
                ' string.
                TextBox45.Text = funcion.ExecuteScalar("SELECT ISNULL(LOTE,'') FROM PRODUCTOSUCURSALVENCIMIENTO " & _
                     " WHERE CODPRODUCTO = " & TextBox6.Tag & " " & _
                     " AND CODSUCURSAL = " & TextBox1.Tag & " AND FECHAVCTO = '" & Replace(Fecha3.Text, "'", "''") & "' AND CANTIDAD > 0")
                ' The quantity is read for that exact lot, so this check depends on the step
                ' above. Zero or less clears the date and sends focus back to the product.
                If CDbl(funcion.ExecuteScalar("SELECT CANTIDAD FROM PRODUCTOSUCURSALVENCIMIENTO " & _
                     " WHERE CODSUCURSAL = " & TextBox1.Tag & " AND CODPRODUCTO = " & TextBox6.Tag & " " & _
                     " AND FECHAVCTO = '" & Replace(Fecha3.Text, "'", "''") & "' AND LOTE = '" & Replace(TextBox45.Text, "'", "''") & "'")) <= 0 Then
                    MessageBox.Show("Atención!! Este producto con el vencimiento ingresado no tiene existencia en esta Sucursal, favor verifique!!", "Transferencias", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Fecha3.Text = ""
                    TextBox6.Focus()
                    Exit Sub
                End If
            End If
        Else
            Fecha3.Text = ""
        End If
    End Sub

    Private Sub TextBox45_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox45.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox45_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox45.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter moves on to the quantity, and a NUL character is swallowed.
        If KeyAscii = Keys.Enter Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox45_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox45.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate
    End Sub

    ''' <summary>
    ''' Matches by month only: Substring(3, 7) of a dd/MM/yyyy text gives MM/yyyy, and style 103
    ''' renders FECHAVCTO the same way, so the LIKE suffix accepts any day of that month.
    ''' Fecha3.Text must hold at least ten characters.
    ''' </summary>
    Public Sub CargarLote()
        Dim ConjuntoAux As String
        ConjuntoAux = funcion.ExecuteScalar("SELECT ISNULL(LOTE,'') AS LOTE FROM PRODUCTOSUCURSALVENCIMIENTO" & _
                      " WHERE CODPRODUCTO = " & TextBox6.Tag & _
                      " AND CODSUCURSAL = " & TextBox1.Tag & _
                      " AND CONVERT(VARCHAR(10),FECHAVCTO,103) LIKE '%" & Replace(Fecha3.Text.Substring(3, 7), "'", "''") & "'" & " AND CANTIDAD > 0 ")
        TextBox45.Text = ConjuntoAux
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged

    End Sub

End Class
