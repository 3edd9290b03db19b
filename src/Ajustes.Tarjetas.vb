' Windows Forms code that keeps an in-memory table of numbered ranges (detTarjetas), shown in the
' dgTarjeta grid, and lets the user add, edit, delete and check those ranges. Two shared fields
' drive the editing: Linea_8 holds the 1-based grid line being worked on (0 means none), and
' EstadoDetalle8 tells GenerarTarjetas whether to overwrite that line (Modificar) or append a new
' one. EliminarTpy and GenerarTarjetas both reset these fields after use. The form also warns
' about an expiry date, checks a range against the database through sentAjustes, and uses keyboard
' shortcuts to switch overlay panels.
Imports System.Data.SqlClient
Imports System
Imports Stock.Funciones
Imports Stock.BD
Imports SentAjustes.Ajustes

Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub
    ''' <summary>
    ''' Returns True when the row was written and the grid refreshed, and False after showing any
    ''' exception. The table is built on first use, so this can run before any row exists.
    ''' </summary>
    Private Function GenerarTarjetas() As Boolean
        Try
            If detTarjetas.Rows.Count = 0 Then
                MakeTableTarjeta()
            End If
            Dim desde, hasta As String
            Dim desdeNum, hastaNum, i, cantRep As Long
            Dim lineaGrilla, longCero As Integer
            desde = "" : hasta = "" : desdeNum = 0 : hastaNum = 0
            ' Val keeps only the numeric value, so leading zeros typed by the user are lost here
            ' and added back further down.
            desdeNum = Val(TextBox5.Text.Trim)
            hastaNum = Val(TextBox20.Text.Trim)
            If EstadoDetalle8 = ESt_Detalle.Modificar Then
                desde = "" : hasta = ""
                ' Pads the start number with zeros to the typed length. For example, "0050" gives
                ' desdeNum 50, longCero 2 and DesdeCodigo "0050". If the number is not shorter
                ' than the text, longCero is zero or negative and the loop adds nothing.
                If desdeNum.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                    longCero = TextBox5.Text.Trim.Length - desdeNum.ToString.Trim.Length
                    For i = 1 To longCero
                        desde &= "0"
                    Next
                End If
                desde = desde.Trim & desdeNum.ToString.Trim
                detTarjetas.Rows(Linea_8 - 1).Item("CodProducto") = TextBox9.Tag
                detTarjetas.Rows(Linea_8 - 1).Item("NumTpy") = TextBox5.Text
                ' The count includes both ends of the range. For example, from 50 to 120 gives 120
                ' - 50 + 1 = 71.
                detTarjetas.Rows(Linea_8 - 1).Item("Cantidad") = CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1
                detTarjetas.Rows(Linea_8 - 1).Item("CantidadTotal") = CantidadAux
                detTarjetas.Rows(Linea_8 - 1).Item("DesdeCodigo") = desde.Trim
                desde = ""
                ' The end number is also padded to the length of the start box (TextBox5), not the
                ' end box. For example, with start "0050" and end "120", HastaCodigo becomes
                ' "0120".
                If hastaNum.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                    longCero = TextBox5.Text.Trim.Length - hastaNum.ToString.Trim.Length
                    For i = 1 To longCero
                        desde &= "0"
                    Next
                End If
                desde = desde.Trim & hastaNum.ToString.Trim
                detTarjetas.Rows(Linea_8 - 1).Item("HastaCodigo") = desde.Trim
                detTarjetas.Rows(Linea_8 - 1).Item("CuatroPrimero") = TextBox5.Text.Trim
                detTarjetas.Rows(Linea_8 - 1).Item("CuatroUltimo") = TextBox20.Text.Trim
                detTarjetas.Rows(Linea_8 - 1).Item("Anteriores") = 1
                detTarjetas.Rows(Linea_8 - 1).Item("Despues") = 1
                ' After an edit, the selection is cleared and the state goes back to Llenar, so
                ' the next call appends a row.
                Linea_8 = 0 : EstadoDetalle8 = ESt_Detalle.Llenar
            Else
                ' Lin is 1-based and equals the new row count, so lineaGrilla - 1 is the index of
                ' the row added just below.
                lineaGrilla = detTarjetas.Rows.Count + 1
                desde = ""
                Dim nfila As DataRow
                nfila = detTarjetas.NewRow
                nfila.Item("Lin") = lineaGrilla
                detTarjetas.Rows.Add(nfila)
                detTarjetas.Rows(lineaGrilla - 1).Item("CodProducto") = TextBox9.Tag
                If desdeNum.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                    longCero = TextBox5.Text.Trim.Length - desdeNum.ToString.Trim.Length
                    For i = 1 To longCero
                        desde &= "0"
                    Next
                End If
                desde = desde.Trim & desdeNum.ToString.Trim
                detTarjetas.Rows(lineaGrilla - 1).Item("NumTpy") = TextBox5.Text.Trim
                detTarjetas.Rows(lineaGrilla - 1).Item("Cantidad") = CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1
                detTarjetas.Rows(lineaGrilla - 1).Item("CantidadTotal") = CantidadAux
                detTarjetas.Rows(lineaGrilla - 1).Item("DesdeCodigo") = desde.Trim
                desde = ""
                If hastaNum.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                    longCero = TextBox5.Text.Trim.Length - hastaNum.ToString.Trim.Length
                    For i = 1 To longCero
                        desde &= "0"
                    Next
                End If
                desde = desde.Trim & hastaNum.ToString.Trim
                detTarjetas.Rows(lineaGrilla - 1).Item("HastaCodigo") = desde.Trim
                detTarjetas.Rows(lineaGrilla - 1).Item("CuatroPrimero") = TextBox5.Text.Trim
                detTarjetas.Rows(lineaGrilla - 1).Item("CuatroUltimo") = TextBox20.Text.Trim
                detTarjetas.Rows(lineaGrilla - 1).Item("Anteriores") = 1
                detTarjetas.Rows(lineaGrilla - 1).Item("Despues") = 1
            End If
            dgTarjeta.DataSource = detTarjetas
            MakeStyleTarjeta()
            'Procesar para agregar la ultima Fila
            Dim Reg As Integer
            ' Moves the grid cursor to the last row so that the latest entry is selected.
            Reg = detTarjetas.Rows.Count - 1
            Dim dc As New System.Windows.Forms.DataGridCell(Reg, 0)
            dgTarjeta.CurrentCell = dc
            Return True
        Catch ex As Exception
            ' Si hubiera algunn problema extraño
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function
    Private Sub pbAgregarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarTpy.Click
        CargarTpy()

    End Sub
    Private Sub pbEliminarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarTpy.Click
        EliminarTpy()
    End Sub
    ''' <summary>
    ''' Needs Linea_8 to point at a selected row. When it is 0, nothing happens.
    ''' </summary>
    Private Sub EliminarTpy()
        If detTarjetas.Rows.Count = 0 Then
            TextBox5.Focus()
            Exit Sub
        End If
        If Linea_8 <> 0 Then
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Desea eliminar el Detalle " & detTarjetas.Rows(Linea_8 - 1).Item("NUMTPY") & " "
            frm.ShowDialog()
            If frm.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                Dim ds As New DataSet
                Dim iReg As Integer
                iReg = Linea_8 - 1
                ' After the delete, the selection state is reset before the remaining rows are
                ' renumbered.
                detTarjetas.Rows(iReg).Delete()
                EstadoDetalle8 = ESt_Detalle.Llenar
                Linea_8 = 0
                ''Refrescar Codigo de la Grilla
                For iReg = 0 To detTarjetas.Rows.Count - 1
                    ' Renumbers Lin from 1 so that it keeps matching the row position, which
                    ' GenerarTarjetas relies on when it appends.
                    detTarjetas.Rows(iReg).Item("Lin") = (iReg + 1)
                Next
                If detTarjetas.Rows.Count = 0 Then
                    ' When the last row is gone, the grid's styles and binding are removed.
                    dgTarjeta.TableStyles.Clear()
                    dgTarjeta.DataSource = Nothing
                End If
                MakeStyleTarjeta()
                TextBox5.Text = "" : TextBox20.Text = ""
                TextBox5.Focus()
            Else
                ' If the user declines, the form stays in edit mode, so the next GenerarTarjetas
                ' call overwrites the selected line.
                EstadoDetalle8 = ESt_Detalle.Modificar
            End If
            frm.Dispose()
        End If
    End Sub
    Private Sub cmdMostrarTPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click

        DeshabilitarPaneles()
        Panel3.Visible = True
        Panel3.BringToFront()
        cmdSalirRango.Focus()
    End Sub
    Private Sub cmdSalirRango_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirRango.Click
        HabilitarPaneles()
        Panel3.Visible = False
        TextBox9.Focus()
    End Sub
    Sub Controlar_vencimiento()
        Dim cant_dias As Integer
        Dim fechaDesde As Date
        Dim f_actual As Date
        Dim fechaVence As Date
        ' The text "  /  /    " is an empty masked date box. The check runs only when both dates
        ' are filled in.
        If Not Fecha2.Text = "  /  /    " And Not Fecha1.Text = "  /  /    " Then
            If Fecha2.Text = "" Then
                Exit Sub
            Else
                fechaVence = Fecha2.Text
            End If
            fechaDesde = Fecha1.Text
            f_actual = Date.Now
            ' Whole days from now until the expiry date. A positive value means days remain, 0
            ' means the expiry is today, and a negative value means the date has passed.
            cant_dias = DateDiff(DateInterval.Day, f_actual, fechaVence)
            If cant_dias > 1 Then
                Mensaje("faltan " & cant_dias & " días para el vencimiento", WinPopup1)
            End If
            If cant_dias = 1 Then
                Mensaje("Mañana es la fecha de vencimiento", WinPopup1)
            End If
            If cant_dias = 0 Then
                Mensaje("La fecha de vencimiento es hoy", WinPopup1)
            End If
            If cant_dias < 0 Then
                ' cant_dias is negative here, so the message shows its absolute value.
                Mensaje("Pasarón " & Math.Abs(cant_dias) & " días del vencimiento", WinPopup1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns "0" on success and a message string on failure. It ends with no value when
    ''' TextBox9.Tag is 0. The database reader is kept in the shared field dr and is closed on every
    ''' path that opens it.
    ''' </summary>
    Private Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String
        Dim LineaPos As Integer
        If TextBox9.Tag = 0 Then Exit Function
        If detTarjetas.Rows.Count = 0 Then
            MakeTableTarjeta()
        End If

        dr = sentAjustes.CargarTarjetasValidadas(codigo, desde.Trim, hasta.Trim, sucursal)
        If Not dr.HasRows Then
            dr.Close()
            Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        End If
        Try
            ' Only the CANTIDAD of the last row read is kept in contador. A value of 0 is treated
            ' the same as finding no rows.
            While dr.Read()
                contador = dr.Item("CANTIDAD")
            End While

            If contador = 0 Then
                Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
            End If
        Catch ex As Exception
            Return "Ha ocurrido un error durante la Venta de Tpy´s"
        Finally
            dr.Close()
        End Try

        ' The grid is restyled even when the table is empty. In that case the grid is unbound
        ' instead of having its cursor moved.
        MakeStyleTarjeta()
        If detTarjetas.Rows.Count > 0 Then
            dgTarjeta.DataSource = detTarjetas
            LineaPos = detTarjetas.Rows.Count - 1
            Dim dc As New System.Windows.Forms.DataGridCell(LineaPos, 0)
            dgTarjeta.CurrentCell = dc
        Else
            dgTarjeta.DataSource = Nothing
        End If
        Return "0"
    End Function

    Private Sub Ajustes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Ctrl+Alt+C starts the system calculator. The Process object is disposed right after
        ' Start, and the calculator keeps running.
        If e.Control And e.Alt And e.KeyCode = Keys.C Then
            Dim calc As System.Diagnostics.Process
            calc = New System.Diagnostics.Process()

            calc.StartInfo.FileName = "calc.exe"  'abrimos aplicaciones de Windows
            calc.StartInfo.Arguments = "  "
            calc.Start()
            calc.Dispose()
        End If
        ' F2, F3 and F4 each disable the other panels, bring one overlay panel to the front and
        ' move focus to that panel's button.
        If e.KeyCode = Keys.F2 Then
            DeshabilitarPaneles()
            Panel3.Visible = True
            Panel3.BringToFront()
            cmdSalirRango.Focus()
        End If

        If e.KeyCode = Keys.F3 Then
            DeshabilitarPaneles()
            Panel8.Visible = True
            Panel8.BringToFront()
            TextBox21.Enabled = False
            Button4.Focus()
        End If

        If e.KeyCode = Keys.F4 Then
            DeshabilitarPaneles()
            Panel9.Visible = True
            Panel9.BringToFront()
            TextBox19.Enabled = False
            Button6.Focus()
        End If

        ' Escape closes only the first visible panel, checked in the order Panel1, Panel8, Panel9,
        ' Panel3, and then re-enables the others.
        If e.KeyCode = Keys.Escape Then
            If Panel1.Visible Then
                Panel1.Visible = False
                HabilitarPaneles()
            ElseIf Panel8.Visible Then
                Panel8.Visible = False
                HabilitarPaneles()
            ElseIf Panel9.Visible Then
                Panel9.Visible = False
                HabilitarPaneles()
            ElseIf Panel3.Visible Then
                Panel3.Visible = False
                HabilitarPaneles()
            Else
            End If
        End If

    End Sub


#End Region

End Class
