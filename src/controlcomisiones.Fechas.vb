Imports SentOTTelecel

Partial Public Class controlcomisiones
    Inherits System.Windows.Forms.Form

    '
    'Agrega Los datos al Dataset y al Grid
    '
    Private Sub MakeDataSet()

        ' Copies the eight amount boxes into the current detail row. linea is the 1-based number
        ' of that row, so linea 3 writes to Rows(2), and the row must already exist. The text is
        ' assigned as-is and the DataTable converts it to each column's type.
        dtDetalle.Rows(linea - 1).Item("facant") = TxtMoneda1.Text
        dtDetalle.Rows(linea - 1).Item("descant") = TxtMoneda2.Text
        dtDetalle.Rows(linea - 1).Item("saldoant") = TxtMoneda3.Text
        dtDetalle.Rows(linea - 1).Item("comision") = TxtMoneda4.Text
        dtDetalle.Rows(linea - 1).Item("factura") = TxtMoneda5.Text
        dtDetalle.Rows(linea - 1).Item("descuento") = TxtMoneda6.Text
        dtDetalle.Rows(linea - 1).Item("pago") = TxtMoneda7.Text
        dtDetalle.Rows(linea - 1).Item("retencion") = TxtMoneda8.Text
        ' The grid style is rebuilt before the table is rebound, so the columns show with the
        ' detail layout.
        MakeStyleDetalle()

        If dtDetalle.Rows.Count > 0 Then
            dgdetalle.DataSource = dtDetalle

            ' The cursor moves to the last row, so the newest line stays visible. With 5 rows, pos
            ' is 4.
            Dim pos As Integer = dtDetalle.Rows.Count - 1 'Para Situar el Puntero en el Utimo Nro. de Fila
            Dim tgcs As New DataGridCell(pos, 0)
            dgdetalle.CurrentCell = tgcs
        Else
            ' With no rows, the style and source are cleared so the grid shows no stale columns.
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If

    End Sub
    '
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        ' Up and Down move focus in the chain TxtMoneda1 ↔ Fecha1 ↔ Fecha2 ↔ TextBox2. Setting
        ' Handled stops the control from also handling the arrow key itself.
        If e.KeyCode = Keys.Up Then
            TxtMoneda1.Focus()
            e.Handled = True
        End If
        If e.KeyCode = Keys.Down Then
            Fecha2.Focus()
            e.Handled = True
        End If

    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        If e.KeyCode = Keys.Up Then
            Fecha1.Focus()
            e.Handled = True
        End If
        If e.KeyCode = Keys.Down Then
            TextBox2.Focus()
            e.Handled = True
        End If

    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim teclapress As Short

        ' 13 is Enter, which moves focus to Fecha2. 42 is the asterisk, which shows the control's
        ' Mensaje text through Principal.Mensaje.
        teclapress = Asc(e.KeyChar)
        If teclapress = 13 Then
            Fecha2.Focus()
        End If
        If teclapress = 42 Then
            Principal.Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim teclapress As Short

        ' Enter here sends focus back to Fecha1, so Enter toggles between the two date fields
        ' instead of leaving them.
        teclapress = Asc(e.KeyChar)
        If teclapress = 13 Then
            Fecha1.Focus()
        End If
        If teclapress = 42 Then
            Principal.Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The duplicate checks run only in insert mode, that is while Grabar is enabled and its
        ' caption is "&Grabar". In modify mode the month and year already belong to the loaded
        ' sheet.
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then

                If TextBox2.Text.Length > 0 And TextBox1.Text.Length > 0 Then
                    ' Looks for a COMIBAN sheet with this month for the company and year,
                    ' appending the year to the condition through Val. Val turns non-numeric text
                    ' into 0, so "abc" is checked as year 0. A result above zero counts as a
                    ' match.
                    Dim vcod As Long = Principal.funcion.Validar_Tabla("CODOPERACION", "COMIBAN", "MES", TextBox1.Text.Trim, EmpCodigo & " AND ANHO = " & Val(TextBox2.Text.Trim) & " ")
                    If vcod > 0 Then
                        Principal.Mensaje("Mes y Año de planilla ya Existe")
                        TextBox1.Focus()
                    Else
                        ' Even when the month is new, a detail row with ACTIVO = 1 for the company
                        ' blocks the entry. Only one open sheet may exist at a time.
                        Dim vcodx As Long = Principal.funcion.Validar_Tabla("CODOPERACION", "COMIBANDETALLE", "ACTIVO", 1, EmpCodigo)
                        If vcodx > 0 Then
                            Principal.Mensaje("Aun no se han cerrado planilla anterior... Verifique por favor!!!")
                            TextBox1.Focus()
                        End If
                    End If
                Else
                    Principal.Mensaje("Debe ingresar Mes y Año de planilla")
                    TextBox1.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        If TextBox3.Text.Length > 0 Then
            ' Deactivates the operation in TextBox3 for the month and year shown. CLng requires
            ' TextBox1 and TextBox2 to hold numbers. dtDetalle is passed along, so it should still
            ' contain the loaded sheet.
            If ImportarExtractoCuenta.Desactivar(TextBox3.Text, CLng(TextBox1.Text), CLng(TextBox2.Text), UsuCodigo, EmpCodigo, dtDetalle) Then
                Mensajes("Registro Desactivado")
            Else
                Mensajes("Registro No se Desactivó")
            End If
        Else
            Principal.Mensaje("Debe indicar el codigo de operación a desactivar")
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each toolbar button calls the routine of the same name in the form's other partial file.
    ''' That keeps the click handlers free of logic.
    ''' </summary>
    Private Sub cmdEliminar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdGrabar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdModificar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdPrimero_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdCancelar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdNuevo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

End Class
