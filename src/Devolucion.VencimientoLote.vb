' Form logic for a return document's detail lines, covering bonus-line marking, three-copy
' printing, panel buttons, and expiry-date and lot entry. bonificado replays the field-validation
' handlers to add a line, then rebinds dgDetalle to detDevolucion. ImpfacturaTorvelix builds and
' prints one report per copy label. Focus moves from TextBox9 to Fecha3, then to TextBox45 and
' then to TxtMoneda3. Fecha3 requires a full date unless it is read-only. CargarLote fills
' TextBox45 with a lot that matches the product, branch and expiry month.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing
Imports Stock.Funcion
Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region
    ''' <summary>
    ''' Only runs the dialog when Linea is nonzero. On Yes, it sets EstadoDetalle to 9 and replays
    ''' the TextBox9, TxtMoneda3 and txtmoneda4 validations before sending focus to the line. On any
    ''' other answer, it unselects the current row and returns focus to TextBox9.
    ''' </summary>
    Private Sub bonificado()
        If Linea <> 0 Then
            Dim msj As New frmMensaje
            msj.lblMensaje.Text = "Es un producto Bonificado???"
            msj.ShowDialog()

            If msj.DialogResult = Windows.Forms.DialogResult.Yes Then ' Es bonificado
                Dim dsProds As New DataSet
                Dim i As Integer = Linea - 1
                Dim estadoPrevio As Integer = EstadoDetalle
                Try
                    EstadoDetalle = 9
                    ' The Validated handlers are called directly with Nothing arguments. An
                    ' exception from any of them is reported, and a state still at 9 is set back.
                    TextBox9_Validated(Nothing, Nothing)
                    TxtMoneda3_Validated(Nothing, Nothing)
                    txtmoneda4_Validated(Nothing, Nothing)
                    txtFocus.Text = "linea"
                    txtFocus_GotFocus(Nothing, Nothing)
                Catch ex As Exception
                    If EstadoDetalle = 9 Then EstadoDetalle = estadoPrevio
                    Mensajes(ex.Message)
                End Try

            Else
                Me.dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Me.TextBox9.Focus()
            End If
            msj.Dispose()
        End If

        ' Rebinding runs even when Linea is 0. It places the current cell on the last row, column
        ' 0, so 3 rows give cell (2, 0).
        If detDevolucion.Rows.Count <> 0 Then
            dgDetalle.DataSource = detDevolucion
            Dim lnfin As Integer
            lnfin = detDevolucion.Rows.Count - 1
            Dim PosicionCelda As New DataGridCell(lnfin, 0)
            dgDetalle.CurrentCell = PosicionCelda
        Else
            ' Clearing the table styles as well as the data source leaves the grid with no columns
            ' when detDevolucion is empty.
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

        End If

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    ''' <summary>
    ''' Loops a from 1 to 3, and each pass prints one labelled copy. Each copy gets a fresh report
    ''' filled from informe.ImpDevolucionTorvelix with the document number in TextBox1 and the
    ''' current label. A print error is shown and the loop still goes on to the next copy.
    ''' </summary>
    Public Sub ImpfacturaTorvelix(ByVal nomImpresora As String)
        Mensajes("Imprimiendo Comprobante...")
        Dim ltppresentacion As String
        Dim a As Integer = 1
        While (a <= 3)
            Select Case a
                Case 1
                    ltppresentacion = "O R I G I N A L"
                Case 2
                    ltppresentacion = "D U P L I C A D O"
                Case 3
                    ltppresentacion = "T R I P L I C A D O"
            End Select
            reporte = New Reportes.impDevolucionAuto
            reporte.SetDataSource(informe.ImpDevolucionTorvelix(TextBox1.Text, Candecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES, ltppresentacion))
            ''SETEA LA IMPRESORA SELECCIONADA EN EL INICIO

            reporte.PrintOptions.PrinterName = nomImpresora
            ''LLAMA A LA IMPRESORA SELECCIONADA
            Try

                ' Prints one copy, uncollated, with start and end page 0, which prints every page.
                reporte.PrintToPrinter(1, False, 0, 0)
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            reporte.Dispose()
            a += 1
        End While
    End Sub

    Private Sub Label20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label20.Click

    End Sub

    ''' <summary>
    ''' Button1, Button2 and Button7 share one pattern: they disable the panels, show one panel on
    ''' top, lock one text box and focus that panel's button.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        DeshabilitarPaneles()
        Panel1.Visible = True
        Panel1.BringToFront()
        TextBox17.Enabled = False
        cmdAceptarTpy.Focus()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        DeshabilitarPaneles()
        Panel8.Visible = True
        Panel8.BringToFront()
        TextBox21.Enabled = False
        Button4.Focus()

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        DeshabilitarPaneles()
        Panel9.Visible = True
        Panel9.BringToFront()
        TextBox5.Enabled = False
        Button6.Focus()
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move between TextBox9, Fecha3 and TextBox45.
    ''' </summary>
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox45.Focus()
        End Select
    End Sub

    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        ' Asc of the character is compared with Keys.Enter (13), which is the carriage-return
        ' code.
        Dim car As Short = Asc(e.KeyChar)

        If car = Keys.Enter Then
            TextBox45.Focus()
        End If

        ' The Enter check runs first, so Enter still moves focus even when Fecha3 is read-only and
        ' typing is swallowed.
        If Fecha3.ReadOnly = True Then e.Handled = True

        If car = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged

    End Sub

    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Dim msg As String = "Debe cargar una Fecha de Vencimiento!!"
        ' The empty mask "  /  /    " is already 10 characters long, so it needs its own test
        ' besides the length check. A 7-character text fails the length test.
        If (Not Fecha3.ReadOnly And Fecha3.Text = "  /  /    ") Or (Not Fecha3.ReadOnly And Fecha3.TextLength <> 10) Then
            Principal.Mensaje(msg, WinPopup1)
            TextBox9.Focus()
        ElseIf Fecha3.ReadOnly Then
            ' A read-only date is cleared so that no leftover date is kept.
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

    ''' <summary>
    ''' Enter moves focus on to TxtMoneda3, and a NUL character is swallowed.
    ''' </summary>
    Private Sub TextBox45_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox45.KeyPress
        Dim car As Short = Asc(e.KeyChar)

        If car = Keys.Enter Then
            TxtMoneda3.Focus()

        End If

        If car = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox45_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox45.TextChanged

    End Sub

    ''' <summary>
    ''' Reads the lot of a stock row with CANTIDAD above 0 for product TextBox9.Tag at branch
    ''' TextBox11.Tag. Fecha3.Text must have at least 10 characters for Substring(3, 7). For
    ''' dd/mm/yyyy text it keeps mm/yyyy, which the leading wildcard matches against FECHAVCTO in
    ''' style 103, so any day of that month qualifies. Quotes are doubled, and a null lot comes back
    ''' as an empty string.
    ''' </summary>
    Public Sub CargarLote()
        Dim lote As String = funcion.ExecuteScalar("SELECT ISNULL(LOTE,'') AS LOTE FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox9.Tag & _
                                                   " AND CODSUCURSAL = " & TextBox11.Tag & " AND CONVERT(VARCHAR(10),FECHAVCTO,103) LIKE '%" & Fecha3.Text.Substring(3, 7).Replace("'", "''") & "' AND CANTIDAD > 0")
        TextBox45.Text = lote
    End Sub

    Private Sub TextBox9_ReadOnlyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.ReadOnlyChanged

    End Sub

    Private Sub TextBox9_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Leave

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox8_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox8.Validating

    End Sub

    Private Sub Label61_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label61.Click

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
