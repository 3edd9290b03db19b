' Handles the card range entry of the sales edit form, along with some shared keyboard, panel,
' discount and resize behavior. The user types a first number in TextBox5 and a last number in
' TextBox20. cmdAceptarTarjeta_Click checks the range against the typed text, existing detTarjeta
' rows and CantidadAux, then asks CargarTarjetas to confirm it in the database before
' GenerarTarjetas builds the detail. Clicking a row of dgtarjetas loads it back through
' CargarLineaTarjeta, which sets Linea_3 and EstadoDetalle3 = 2; EliminarTarjeta and the overlap
' check both read that state.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form
    'Variables Generales

    'Variables para Detalle Tarjetas

    'Variables Globales de Formas de Cobro


    Private Sub TextBox32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
        ' Up and Down both send focus to the other box, so the arrow keys just toggle between the
        ' two fields.
        If e.KeyCode = Keys.Up Then
            TextBox31.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox31.Focus()
        End If
    End Sub

    Private Sub TextBox31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox31.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox32.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox32.Focus()
        End If
    End Sub

    Private Sub cmdAceptaFormaCobro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptaFormaCobro.Click
        AgregarFormaCobro()
    End Sub

    Private Sub cmdEliminaFormaCobro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminaFormaCobro.Click
        EliminarFormaCobro()
    End Sub

    ''' <summary>
    ''' Hiding the payment panel clears every entry area and resets all four modify flags, so the
    ''' next time it opens it starts in add mode rather than editing a stale line.
    ''' </summary>
    Private Sub Panel3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.VisibleChanged
        If Me.Panel3.Visible = False Then
            LimpiarFormaCobro()
            LimpiarCheque()
            LimpiarTarjeta()
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            Me.TabControl1.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Only acts while cmdGrabar is enabled. An empty field is turned into 0 first, so CDec never
    ''' sees an empty string.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If cmdGrabar.Enabled = True Then
            If TxtMoneda17.Text.Length = 0 Then TxtMoneda17.Text = 0
            Dim porcentaje As Decimal = CDec(TxtMoneda17.Text)
            ' With a limit of 10 and an entry of 12.5, the message is shown, the field is reset
            ' through TextoSQL(0) and focus returns to it.
            If porcentaje > PORCIENTODESCUENTO Then
                ' The rounding is written back into PORCIENTODESCUENTO itself, not only into the
                ' message text.
                PORCIENTODESCUENTO = Math.Round(PORCIENTODESCUENTO, 2)
                Mensajes("UD. necesita autorización para realizar un Descuento mayor a  " & PORCIENTODESCUENTO & " % !!...")
                TxtMoneda17.TextoSQL(0)
                TxtMoneda17.Focus()
            End If
            ' Totals are recalculated here only when CALCDESC is 1, whether or not the discount
            ' was rejected.
            If CALCDESC = 1 Then MakeTotales()
        End If
    End Sub

    ''' <summary>
    ''' Any exception is swallowed, so a failing style call skips the calls after it, but the form
    ''' is still refreshed.
    ''' </summary>
    Private Sub Ventas_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            Call MakeDataStyle()
            Call MakeStyleTarjetas()
            Call MakeStyleRangosGenerados()
            Call MakeStyleRangos()
            Call MakeStyleDSN()
            Call MakeStyleSimcard()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    Private Sub pbEliminarTarjetas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbEliminarTarjetas.Click
        EliminarTarjeta()
    End Sub

    ''' <summary>
    ''' Linea_3 holds the 1-based Lin of the selected line, and 0 means nothing is selected, in
    ''' which case nothing happens. The row index used is Linea_3 - 1, which relies on Lin being
    ''' renumbered consecutively below.
    ''' </summary>
    Private Sub EliminarTarjeta()
        If Me.detTarjeta.Rows.Count = 0 Then
            Me.TextBox5.Focus() : Exit Sub
        End If

        If Linea_3 <> 0 Then
            Dim msg As New frmMensaje

            msg.lblMensaje.Text = "Desea eliminar el Detalle " & Me.detTarjeta.Rows(Me.Linea_3 - 1)("NumTpy") & " "

            msg.ShowDialog()

            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim dsEliminar As DataSet = New DataSet
                Dim indice As Integer = Me.Linea_3 - 1
                Me.detTarjeta.Rows(indice).Delete()
                ' Clearing both values returns the entry to add mode, so a second delete needs a
                ' new row click.
                EstadoDetalle3 = 0 : Linea_3 = 0


                ' Rebuilds detTpy without the rows whose CodProducto equals TextBox5.Tag, which
                ' CargarLineaTarjeta set to the product of the loaded line. Survivors are re-added
                ' with Lin renumbered from 1; for example, rows 1–4 with rows 2 and 3 removed
                ' become Lin 1 and 2.
                Dim dtDetalle As DataTable = New DataTable
                dtDetalle = Me.detTpy.Copy
                dtDetalle.DefaultView.RowFilter = "CodProducto <> " & TextBox5.Tag & " "
                Dim cant As Long = dtDetalle.DefaultView.Count()

                Me.detTpy.Rows.Clear()

                For x As Integer = 0 To dtDetalle.DefaultView.Count - 1
                    Dim numLinea As Integer = Me.detTpy.Rows.Count + 1
                    Dim temp As DataRow = Me.detTpy.NewRow
                    Me.detTpy.Rows.Add(temp)
                    Me.detTpy.Rows(numLinea - 1)("Lin") = numLinea

                    Me.detTpy.Rows(numLinea - 1)("CodTpy") = dtDetalle.DefaultView(x)("CodTpy")
                    Me.detTpy.Rows(numLinea - 1)("CodProducto") = dtDetalle.DefaultView(x)("CodProducto")
                    Me.detTpy.Rows(numLinea - 1)("NumTpy") = dtDetalle.DefaultView(x)("NumTpy")
                    Me.detTpy.Rows(numLinea - 1)("Cantidad") = dtDetalle.DefaultView(x)("Cantidad")
                Next x

                ' Renumbering keeps Lin equal to row position plus one, the mapping that
                ' dgtarjetas_MouseUp and CargarLineaTarjeta depend on.
                If Me.detTarjeta.Rows.Count = 0 Then
                    Me.dgtarjetas.TableStyles.Clear()
                    Me.dgtarjetas.DataSource = Nothing
                Else
                    For x As Integer = 0 To Me.detTarjeta.Rows.Count - 1
                        Me.detTarjeta.Rows(x)("Lin") = x + 1
                    Next x
                End If
                If Me.detTpy.Rows.Count > 0 Then
                    Me.dgTpy.DataSource = Me.detTpy
                    Call MakeStyleTpy()
                Else
                    Me.dgTpy.DataSource = Nothing
                End If
                Call MakeStyleTarjetas()
                Me.TextBox5.Text = ""
                Me.TextBox20.Text = ""
                Me.TextBox5.Focus()
            Else
                ' Answering No keeps the line loaded in edit state.
                EstadoDetalle3 = 2
            End If
            msg.Dispose()
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        ' Enter moves on to the last number. '*' (42) opens a lookup over stock limited to the
        ' branch in TextBox35.Tag, state 0 and the product in TextBox9.Tag; the chosen number is
        ' copied in only when the returned key is not "0". Character 0 is swallowed.
        Select Case CShort(Asc(e.KeyChar))
            Case 13 : Me.TextBox20.Focus()
            Case 42
                Call Buscar_Tabla("TPYSTOCK T INNER JOIN PRODUCTOS P ON T.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "T.CODTPY", "T.NUMPTY", "Buscar Tpy", "T.CODSUCURSAL = " & Me.TextBox35.Tag & " AND T.ESTADO = 0 " & "AND T.CODPRODUCTO = " & Me.TextBox9.Tag & "---", "", "", "", "", "", "", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = "0" Then Me.TextBox5.Text = MdBuscador.Campo_numero_tablas
                e.Handled = True
            Case 0 : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Select Case CShort(Asc(e.KeyChar))
            Case 13 : Me.cmdAceptarTarjeta.Focus()
            ' '*' copies the first number into the last, which gives a range of one card.
            Case 42 : Me.TextBox20.Text = Me.TextBox5.Text : e.Handled = True
            Case 0 : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox20.Focus()
            Case Keys.Down : Me.TextBox20.Focus()
        End Select
    End Sub
    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox5.Focus()
            Case Keys.Down : Me.TextBox5.Focus()
        End Select
    End Sub

    'Eventos de Click
    Private Sub dgtarjetas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgtarjetas.MouseUp
        ' Column 0 of the clicked row holds Lin, which becomes Linea_3. Clicks that do not land on
        ' a row make the lookup fail, and the empty Catch ignores them.
        Try
            Dim hi As DataGrid = CType(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo = hi.HitTest(e.X, e.Y)
            Linea_3 = dgtarjetas.Item(myHitTestInfo.Row, 0)
            Me.dgtarjetas.Select(myHitTestInfo.Row)
            CargarLineaTarjeta()
        Catch
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Sets EstadoDetalle3 to 2, which turns off the overlap check in cmdAceptarTarjeta_Click so
    ''' the loaded range is not rejected against itself.
    ''' </summary>
    Private Sub CargarLineaTarjeta()
        TextBox5.Tag = detTarjeta.Rows(Linea_3 - 1)("CodProducto")
        TextBox5.Text = detTarjeta.Rows(Linea_3 - 1)("DesdeCodigo")
        TextBox20.Text = detTarjeta.Rows(Linea_3 - 1)("HastaCodigo")
        TextBox5.Focus()
        EstadoDetalle3 = 2
    End Sub

    Private Sub cmdAceptarTarjeta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptarTarjeta.Click
        ' An empty TxtMoneda3 is set to 0 before any validation runs.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0

        'validar completitud de datos
        If Me.TextBox5.Text.Trim.Length = 0 And Me.TextBox20.Text.Trim.Length = 0 Then
            HabilitarPaneles()
            Panel4.Visible = False
            TextBox9.Focus()
            CapturarRangos()
            Exit Sub
        ElseIf Me.TextBox5.Text.Trim.Length = 0 Then
            Mensaje("Ingrese el Primer Número", WinPopup1)
            Me.TextBox5.Focus() : Exit Sub
        ElseIf Me.TextBox20.Text.Trim.Length = 0 Then
            Mensaje("Ingrese el Último Número", WinPopup1)
            Me.TextBox20.Focus() : Exit Sub
        ElseIf Me.TextBox5.Text.Trim.Length < 11 Then
            Mensaje("El Primer Número debe tener al menos 11 Digitos", WinPopup1)
            Me.TextBox5.Focus() : Exit Sub
        ElseIf Me.TextBox20.Text.Trim.Length < 11 Then
            Mensaje("El Último Número debe tener al menos 11 Digitos", WinPopup1)
            Me.TextBox20.Focus() : Exit Sub
        ElseIf Not Me.TextBox5.Text.Trim.Length = Me.TextBox20.Text.Trim.Length Then
            Mensaje("Los Numeros deben tener la misma Longitud", WinPopup1)
            Me.TextBox5.Focus() : Exit Sub
        Else
            Try
                ' Takes the last four characters; for example, "12345678901" gives "8901". Only
                ' these are checked for being numeric.
                CuatroPrimero = Me.TextBox5.Text.Trim.Substring(Me.TextBox5.Text.Trim.Length - 4)
                CuatroUltimo = Me.TextBox20.Text.Trim.Substring(Me.TextBox20.Text.Trim.Length - 4)
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try

            If Not IsNumeric(Me.CuatroPrimero) Then
                Mensaje("Los Cuatro Últimos digitos del Primer Número no es válido", WinPopup1)
                Me.TextBox5.Focus() : Exit Sub
            ElseIf Not IsNumeric(Me.CuatroUltimo) Then
                Mensaje("Los Cuatro Últimos digitos del Último Número no es válido", WinPopup1)
                Me.TextBox20.Focus() : Exit Sub
            ElseIf Val(Me.TextBox5.Text.Trim) > Val(Me.TextBox20.Text.Trim) Then
                Mensaje("El Primer Número debe ser menor al Último Número", WinPopup1)
                Me.TextBox5.Focus() : Exit Sub
            End If


            Dim CantidadRango = CDec(Val(Me.CuatroUltimo.Trim) - Val(Me.CuatroPrimero.Trim)) + 1
            Dim Total As Decimal = 0


            For x As Long = 0 To Me.detTarjeta.Rows.Count - 1
                ' A new range is rejected when it overlaps an existing
                ' range of the same product. The check runs only for a new line (EstadoDetalle3 =
                ' 0), not while a loaded line is being edited (2).
                If (Me.TextBox5.Text.Trim <= Me.detTarjeta.Rows(x)("HastaCodigo") And Me.TextBox20.Text.Trim >= Me.detTarjeta.Rows(x)("DesdeCodigo")) And EstadoDetalle3 = 0 And Me.detTarjeta.Rows(x)("CodProducto") = Me.TextBox9.Tag Then
                    Mensaje("El Rango ingresado no es válido...", WinPopup1)
                    Me.TextBox5.Focus()
                    Exit Sub
                End If
            Next x

            ' Total is the quantity already assigned to the current product (TextBox9.Tag) across
            ' all detail rows.
            For x As Long = 0 To Me.detTarjeta.Rows.Count - 1
                If Me.detTarjeta.Rows(x)("CodProducto") = Me.TextBox9.Tag Then
                    Total += Me.detTarjeta.Rows(x)("Cantidad")
                End If
            Next x

            If IsDBNull(Total) Then
                Total = 0
            End If

            Dim TotalX As Decimal = Total + CDec(Val(Me.TextBox20.Text.Trim) - Val(Me.TextBox5.Text.Trim)) + 1

            ' With CantidadAux 100 and Total 60, a range from 12345678901 to 12345678950 adds 50,
            ' giving 110 > 100. The range is rejected, the boxes are cleared and the line goes
            ' back to add mode.
            If Total + CDec(Val(Me.TextBox20.Text.Trim) - Val(Me.TextBox5.Text.Trim)) + 1 > Me.CantidadAux Then
                Mensaje("El rango no corresponde a la cantidad ingresada...Verifique!!!", WinPopup1)
                Me.TextBox5.Text = ""
                Me.TextBox20.Text = ""
                Me.TextBox5.Focus()
                EstadoDetalle3 = 0
            Else
                Dim dt As DataTable = New DataTable
                If Me.detTarjeta.Rows.Count > 0 Then dt = Me.detTarjeta.Copy

                ' CargarTarjetas returns "0" on success and a message otherwise. On failure it is
                ' called a second time to fetch that message for display.
                If Not CargarTarjetas(TextBox9.Tag, Me.TextBox5.Text.Trim, Me.TextBox20.Text.Trim, CDec(Val(Me.TextBox20.Text.Trim) - Val(Me.TextBox5.Text.Trim)) + 1, Me.TextBox35.Tag) = "0" Then
                    MsgBox(CargarTarjetas(TextBox9.Tag, Me.TextBox5.Text.Trim, Me.TextBox20.Text.Trim, CDec(Val(Me.TextBox20.Text.Trim) - Val(Me.TextBox5.Text.Trim)) + 1, Me.TextBox35.Tag), MsgBoxStyle.Critical, "Tarjetas")
                    Exit Sub
                Else
                    If GenerarTarjetas() Then
                        ' The boxes are cleared for the next range only when MostrarPaneles
                        ' returns True.
                        If MostrarPaneles Then
                            Me.TextBox5.Text = ""
                            Me.TextBox20.Text = ""
                            Me.TextBox5.Focus()
                        End If
                    Else
                        MsgBox("Ha ocurrido un error durante la generación...", MsgBoxStyle.Exclamation, "Tarjetas")
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns "0" when the database reports at least one matching number, and a message string
    ''' otherwise. When no product is selected (TextBox9.Tag = 0), it exits with Nothing, which the
    ''' caller's "0" comparison treats as a failure.
    ''' </summary>
    Private Function CargarTarjetas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String
        If Me.TextBox9.Tag = 0 Then Exit Function


        Dim dtDetalle As New DataTable
        ' If detTpy has rows they are copied; otherwise MakeTableTpy is called so detTpy has its
        ' columns before the grid is styled and bound.
        If detTpy.Rows.Count > 0 Then
            dtDetalle = detTpy.Copy
        Else
            MakeTableTpy()
        End If

        ' Uses the form-level reader dr, which must be closed before any other query reuses it;
        ' every path below closes it.
        dr = sentVentas.CargarTarjetas(codigo, desde.Trim, hasta.Trim, sucursal)
        If Not dr.HasRows Then dr.Close() : Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        Try
            ' Only the CANTIDAD of the last row read survives in contador. Zero means the range
            ' exists but holds no usable numbers.
            While dr.Read
                contador = CLng(dr("CANTIDAD"))
            End While
            If contador = 0 Then Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        Catch ex As Exception
            ' Any read or conversion error becomes a fixed message, and Finally still closes the
            ' reader.
            Return "Ha ocurrido un error durante la Venta de Tpy´s"
        Finally
            dr.Close()
        End Try

        MakeStyleTpy()

        ' The grid is bound only when detTpy holds rows, so an empty table leaves the current
        ' DataSource unchanged.
        If detTpy.Rows.Count > 0 Then
            Me.dgTpy.DataSource = detTpy

            Dim RowId As Integer
            RowId = detTpy.Rows.Count - 1

            Dim celda As New DataGridCell(RowId, 0)
        End If
        Return "0"

    End Function

    ''' <summary>
    ''' Follows exactly the same steps and return contract as CargarTarjetas, but queries through
    ''' sentVentas.CargarTarjetasValidadas.
    ''' </summary>
    Private Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String
        If Me.TextBox9.Tag = 0 Then Exit Function


        Dim dtDetalle As New DataTable
        If detTpy.Rows.Count > 0 Then
            dtDetalle = detTpy.Copy
        Else
            MakeTableTpy()
        End If

        dr = sentVentas.CargarTarjetasValidadas(codigo, desde.Trim, hasta.Trim, sucursal)
        If Not dr.HasRows Then dr.Close() : Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        Try
            While dr.Read
                contador = CLng(dr("CANTIDAD"))
            End While
            ' As in CargarTarjetas, a zero count from the last row read is reported as "no numbers
            ' in the range."
            If contador = 0 Then Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        Catch ex As Exception
            Return "Ha ocurrido un error durante la Venta de Tpy´s"
        Finally
            dr.Close()
        End Try

        MakeStyleTpy()

        If detTpy.Rows.Count > 0 Then
            Me.dgTpy.DataSource = detTpy

            Dim RowId As Integer
            RowId = detTpy.Rows.Count - 1

            Dim celda As New DataGridCell(RowId, 0)
        End If
        Return "0"

    End Function

End Class
