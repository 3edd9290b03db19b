' Handles the card payment fields and the entry of TPY card number ranges on the sales form. Key
' handlers move focus with Enter and the arrow keys, and open table lookups when '*' is typed. A
' range is entered as a first and last number and checked in cmdAceptarTarjeta against detTarjeta
' and CantidadAux, then passed to CargarTarjetas, which queries sentVentas, and finally to
' GenerarTarjetas. Shared state includes detTarjeta, detTpy, Linea_3 (the 1-based Lin of the grid
' line clicked, 0 for none) and EstadoDetalle3 (0 while adding a line, 2 while one is loaded). A
' line must be clicked in dgtarjetas before EliminarTarjeta can remove it.
Imports Funcion.Util
Imports BD.Datos
Imports System.Data.SqlClient
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form



#Region " TARJETA "


    ''' <summary>
    ''' Only characters found in Principal.StringCadena get through. Any other keystroke is turned
    ''' into 0 and swallowed by the check at the end. Enter moves to TextBox31. '*' opens a lookup
    ''' over TIPOTARJETA and is itself swallowed.
    ''' </summary>
    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the character is absent, so a key outside the allowed set becomes
        ' keyAscii 0 and never reaches the box.
        If (InStr(Principal.StringCadena, Chr(keyAscii)) = 0) Then
            keyAscii = CShort(0)
        Else
            If keyAscii = 13 Then
                TextBox31.Focus()
            End If
            If keyAscii = 42 Then
                MdBuscador.Buscar_Tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", "Buscar Tipo de Tarjetas", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of "0" means the lookup closed without a choice, so the card type fields
                ' keep their values. Otherwise the numeric key goes to Tag, the number to Text and
                ' the description to Label56.
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox32.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox32.Text = MdBuscador.Campo_numero_tablas
                    Label56.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter jumps to TabPage2 and focuses cmdAceptaFormaCobro, so the payment form can be
    ''' confirmed straight from the keyboard.
    ''' </summary>
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            Me.TabControl1.SelectedTab = Me.TabPage2
            cmdAceptaFormaCobro.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same Enter behaviour as TextBox31.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            Me.TabControl1.SelectedTab = Me.TabPage2
            cmdAceptaFormaCobro.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down cycles TextBox23, TextBox24, TxtMoneda30, TxtMoneda29, TxtMoneda28 and back. Up walks
    ''' the same ring in reverse.
    ''' </summary>
    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda28.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox24.Focus()
        End If
    End Sub

    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox23.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda30.Focus()
        End If
    End Sub

    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox24.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda29.Focus()
        End If
    End Sub

    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda30.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda28.Focus()
        End If
    End Sub

    Private Sub TxtMoneda28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda28.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda29.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox23.Focus()
        End If
    End Sub

    ''' <summary>
    ''' TextBox30, TextBox27, TextBox29, TextBox26 and TextBox28 form a second ring. Down goes 30,
    ''' 27, 29, 26, 28 and back to 30, and Up walks it in reverse.
    ''' </summary>
    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox28.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox27.Focus()
        End If
    End Sub

    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox30.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox29.Focus()
        End If
    End Sub

    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox27.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox26.Focus()
        End If
    End Sub

    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox29.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox28.Focus()
        End If
    End Sub

    Private Sub TextBox28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox26.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox30.Focus()
        End If
    End Sub

    ''' <summary>
    ''' TextBox32 and TextBox31 are a pair, so either arrow moves to the other field.
    ''' </summary>
    Private Sub TextBox32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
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

    Private Sub cmdEliminaFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminaFormaCobro.Click
        EliminarFormaCobro()
    End Sub

    ''' <summary>
    ''' Hiding the panel clears the payment, cheque and card inputs and resets all four modificar
    ''' flags, so the next showing starts in add mode. Showing it always opens on the first tab.
    ''' </summary>
    Private Sub Panel3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.VisibleChanged
        If Panel3.Visible = False Then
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

    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
    End Sub


    ''' <summary>
    ''' All style rebuilds share one Try. An exception in one of them skips the calls after it and
    ''' is swallowed, and the form is still refreshed.
    ''' </summary>
    Private Sub Ventas_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
            MakeStyleTarjetas()
            MakeStyleRangosGenerados()
            MakeStyleRangos()
            MakeStyleDSN()
            MakeStyleSimcard()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    Private Sub pbEliminarTarjetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarTarjetas.Click
        EliminarTarjeta()
    End Sub

    ''' <summary>
    ''' The deletion uses the line chosen through dgtarjetas_MouseUp. With no lines it only returns
    ''' focus to TextBox5. After confirmation it removes the detTarjeta row and drops every detTpy
    ''' row of the product held in TextBox5.Tag. It then renumbers both tables and rebinds the
    ''' grids.
    ''' </summary>
    Private Sub EliminarTarjeta()
        If detTarjeta.Rows.Count = 0 Then
            TextBox5.Focus()
            Exit Sub
        End If
        ' Linea_3 = 0 means no line is selected, so nothing happens.
        If Linea_3 <> 0 Then
            Dim m As New frmMensaje
            ' Linea_3 holds the Lin value from column 0 of the grid, which starts at 1. For
            ' example, Lin 3 is row index 2.
            m.lblMensaje.Text = "Desea eliminar el Detalle " & detTarjeta.Rows(Linea_3 - 1)("NumTpy") & " "
            m.ShowDialog()
            If m.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim fila As Integer
                fila = Linea_3 - 1
                detTarjeta.Rows(fila).Delete()
                EstadoDetalle3 = 0
                Linea_3 = 0

                Dim dtAux As New DataTable

                ' The copy is needed because detTpy is cleared before being refilled. The filtered
                ' view keeps only rows of other products. For example, 5 rows of which 2 belong to
                ' the product leave 3 rows, renumbered Lin 1 to 3.
                dtAux = detTpy.Copy
                dtAux.DefaultView.RowFilter = ("CodProducto <> " & TextBox5.Tag & " ")

                Dim n As Long
                n = dtAux.DefaultView.Count

                detTpy.Rows.Clear()

                For fila = 0 To dtAux.DefaultView.Count - 1
                    Dim ft As Integer
                    ' ft is the new row's 1-based Lin. The empty row is added first and then
                    ' filled through index ft - 1.
                    ft = detTpy.Rows.Count + 1
                    Dim NewRowM As DataRow = detTpy.NewRow()
                    detTpy.Rows.Add(NewRowM)
                    detTpy.Rows(ft - 1)("Lin") = ft
                    detTpy.Rows(ft - 1)("CodTpy") = dtAux.DefaultView.Item(fila)("CodTpy")
                    detTpy.Rows(ft - 1)("CodProducto") = dtAux.DefaultView.Item(fila)("CodProducto")
                    detTpy.Rows(ft - 1)("NumTpy") = dtAux.DefaultView.Item(fila)("NumTpy")
                    detTpy.Rows(ft - 1)("Cantidad") = dtAux.DefaultView.Item(fila)("Cantidad")
                Next


                ' Lin is rewritten to match the row position, because Linea_3 - 1 is used as a row
                ' index.
                If detTarjeta.Rows.Count = 0 Then
                    dgtarjetas.TableStyles.Clear()
                    dgtarjetas.DataSource = Nothing
                Else
                    For fila = 0 To detTarjeta.Rows.Count - 1
                        detTarjeta.Rows(fila)("Lin") = fila + 1
                    Next
                End If

                If detTpy.Rows.Count > 0 Then
                    dgTpy.DataSource = detTpy
                    MakeStyleTpy()
                Else
                    dgTpy.DataSource = Nothing
                End If

                MakeStyleTarjetas()
                TextBox5.Text = ""
                TextBox20.Text = ""
                TextBox5.Focus()
            Else
                ' If the user answers No, the loaded line stays in edit mode.
                EstadoDetalle3 = 2
            End If
            m.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the last number. '*' opens a lookup over TPYSTOCK joined with PRODUCTOS,
    ''' limited to the branch in TextBox35.Tag, ESTADO 0 and the product in TextBox9.Tag. A non-"0"
    ''' choice puts its number into TextBox5.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox20.Focus()
        End If
        If keyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TPYSTOCK T INNER JOIN PRODUCTOS P ON T.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "T.CODTPY", "T.NUMPTY", "Buscar Tpy", "T.CODSUCURSAL = " & TextBox35.Tag & " AND T.ESTADO = 0 " & "AND T.CODPRODUCTO = " & TextBox9.Tag & "---", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox5.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            cmdAceptarTarjeta.Focus()
        End If
        ' '*' copies the first number into the last, so a single card can be entered with one key.
        ' For example, 10000000005 to 10000000005 counts as 1 card.
        If keyAscii = 42 Then
            TextBox20.Text = TextBox5.Text
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Either arrow toggles between the first and last number fields.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
            Case Keys.Down
                TextBox20.Focus()
        End Select
    End Sub
    Private Sub TextBox20_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The hit-tested row's column 0 (Lin) becomes Linea_3, and the row is then selected and loaded
    ''' into the editor. Any exception here is ignored by the empty Catch.
    ''' </summary>
    Private Sub dgtarjetas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgtarjetas.MouseUp
        Try

            Dim g As DataGrid = DirectCast(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo = g.HitTest(e.X, e.Y)
            Linea_3 = CInt(dgtarjetas.Item(myHitTest.Row, 0))
            dgtarjetas.Select(myHitTest.Row)
            CargarLineaTarjeta()
        Catch

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Loads the product and range of line Linea_3 into the editor and sets EstadoDetalle3 to 2.
    ''' That value disables the overlap test in cmdAceptarTarjeta. The product set in TextBox5.Tag
    ''' is the one whose detTpy rows EliminarTarjeta drops.
    ''' </summary>
    Private Sub CargarLineaTarjeta()
        TextBox5.Tag = detTarjeta.Rows(Linea_3 - 1)("CodProducto")
        TextBox5.Text = detTarjeta.Rows(Linea_3 - 1)("DesdeCodigo")
        TextBox20.Text = detTarjeta.Rows(Linea_3 - 1)("HastaCodigo")
        TextBox5.Focus()
        EstadoDetalle3 = 2
    End Sub


    ''' <summary>
    ''' If both number fields are empty, the click ends range entry. It re-enables the panels, hides
    ''' Panel4, returns focus to the product field and calls CapturarRangos. Otherwise the checks
    ''' run in order: both present, at least 11 characters, equal length, last four characters
    ''' numeric, first not above last, no overlap and the quantity limit. Only after all of them
    ''' pass are CargarTarjetas and GenerarTarjetas called.
    ''' </summary>
    Private Sub cmdAceptarTarjeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarTarjeta.Click
        ' An empty TxtMoneda3 is set to 0 before anything else runs.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TextBox5.Text.Trim.Length = 0 And TextBox20.Text.Trim.Length = 0 Then
            HabilitarPaneles()
            Panel4.Visible = False
            TextBox9.Focus()
            CapturarRangos()
        ElseIf TextBox5.Text.Trim.Length = 0 Then
            Mensajes("Ingrese el Primer Número")
            TextBox5.Focus()
        ElseIf TextBox20.Text.Trim.Length = 0 Then
            Mensajes("Ingrese el Último Número")
            TextBox20.Focus()
        ElseIf TextBox5.Text.Trim.Length < 11 Then
            Mensajes("El Primer Número debe tener al menos 11 Digitos")
            TextBox5.Focus()
        ElseIf TextBox20.Text.Trim.Length < 11 Then
            Mensajes("El Último Número debe tener al menos 11 Digitos")
            TextBox20.Focus()
        ElseIf TextBox5.Text.Trim.Length <> TextBox20.Text.Trim.Length Then
            Mensajes("Los Numeros deben tener la misma Longitud")
            TextBox5.Focus()
        Else
            Try
                ' The length check above guarantees at least 11 characters, so the start index of
                ' Substring is never negative. The last four characters land in the shared fields
                ' CuatroPrimero and CuatroUltimo.
                CuatroPrimero = TextBox5.Text.Trim.Substring(TextBox5.Text.Trim.Length - 4)
                CuatroUltimo = TextBox20.Text.Trim.Substring(TextBox20.Text.Trim.Length - 4)
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            If IsNumeric(CuatroPrimero) = False Then
                Mensajes("Los Cuatro Últimos digitos del Primer Número no es válido")
                TextBox5.Focus()
                Exit Sub
            End If
            If IsNumeric(CuatroUltimo) = False Then
                Mensajes("Los Cuatro Últimos digitos del Último Número no es válido")
                TextBox20.Focus()
                Exit Sub
            End If
            ' Val compares the numbers numerically, unlike the textual overlap test below.
            If Val(TextBox5.Text.Trim) > Val(TextBox20.Text.Trim) Then
                Mensajes("El Primer Número debe ser menor al Último Número")
                TextBox5.Focus()
                Exit Sub
            End If
            Dim TarjetaCargadas As Decimal
            TarjetaCargadas = 0
            Dim i As Long
            For i = 0 To detTarjeta.Rows.Count - 1
                ' The overlap test runs only while adding a new line (EstadoDetalle3 = 0), and
                ' only against lines of the same product. It rejects the new range when it
                ' overlaps an existing line. The comparison is textual, which follows
                ' numeric order only for digit strings of equal length.
                If (TextBox5.Text.Trim <= detTarjeta.Rows(i)("HastaCodigo") And TextBox20.Text.Trim >= detTarjeta.Rows(i)("DesdeCodigo")) And EstadoDetalle3 = 0 And detTarjeta.Rows(i)("CodProducto") = TextBox9.Tag Then
                    Mensajes("El Rango ingresado no es válido...")
                    TextBox5.Focus()
                    Exit Sub

                End If
            Next

            ' Adds up Cantidad over the existing lines of the current product, giving the cards
            ' already assigned to it.
            For i = 0 To detTarjeta.Rows.Count - 1

                If detTarjeta.Rows(i)("CodProducto") = TextBox9.Tag Then
                    TarjetaCargadas = TarjetaCargadas + detTarjeta.Rows(i)("Cantidad")
                End If
            Next
            If IsDBNull(TarjetaCargadas) = True Then
                TarjetaCargadas = Nothing
            End If

            ' This rejects a range that would push the product past CantidadAux. For example, with
            ' CantidadAux 20 and 15 already loaded, 10000000001 to 10000000010 adds 10, and 25 >
            ' 20 is rejected with the fields cleared.
            If TarjetaCargadas + (CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1) > CantidadAux Then
                Mensajes("El rango no corresponde a la cantidad ingresada...Verifique!!!")
                TextBox5.Text = ""
                TextBox20.Text = ""
                TextBox5.Focus()
                EstadoDetalle3 = 0
            Else
                ' CargarTarjetas returns "0" on success and message text otherwise. On failure it
                ' is called again with the same arguments to get the text for the box.
                If CargarTarjetas(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, CLng(CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1), TextBox35.Tag) <> "0" Then
                    MsgBox(CargarTarjetas(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, CLng(CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1), TextBox35.Tag), MsgBoxStyle.Critical, "Tarjetas")
                    Exit Sub
                End If
                ' When generation succeeds and MostrarPaneles is True, the fields are cleared for
                ' the next range. A False result shows a generic error.
                If GenerarTarjetas() = True Then
                    If MostrarPaneles = True Then
                        TextBox5.Text = ""
                        TextBox20.Text = ""
                        TextBox5.Focus()
                    End If
                Else
                    MsgBox("Ha ocurrido un error durante la generación...", MsgBoxStyle.Exclamation, "Tarjetas")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns "0" on success or a message for the user. With TextBox9.Tag 0 it returns Nothing
    ''' without querying. It creates the detTpy table through MakeTableTpy when that table has no
    ''' rows. The query result goes into the shared reader dr.
    ''' </summary>
    Private Function CargarTarjetas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String
        Dim dtgrilla As New DataTable
        If TextBox9.Tag = 0 Then
            Exit Function
        End If
        If detTpy.Rows.Count > 0 Then
            dtgrilla = detTpy.Copy
        Else
            MakeTableTpy()
        End If

        dr = sentVentas.CargarTarjetas(codigo, desde.Trim, hasta.Trim, sucursal)

        ' An empty result returns the not-found message after closing the reader.
        If Not dr.HasRows Then
            dr.Close()
            Return ("No existen Números de TPY´S en el rango ingresado....Verifique!!!")
        End If
        Try
            ' Each row overwrites contador, so only the last row's CANTIDAD counts. A value of 0
            ' is treated as no TPY numbers in the range.
            Do While dr.Read
                contador = dr("CANTIDAD")
            Loop
            If contador = 0 Then
                Return ("No existen Números de TPY´S en el rango ingresado....Verifique!!!")
            End If
        Catch ex As Exception
            Return ("Ha ocurrido un error durante la Venta de Tpy´s")
        Finally
            ' Finally closes the reader on every exit from the Try, including the Returns inside
            ' it.
            dr.Close()
        End Try

        ' After a successful query the Tpy grid is restyled and bound to detTpy, or unbound when
        ' detTpy has no rows.
        MakeStyleTpy()
        If detTpy.Rows.Count > 0 Then
            dgTpy.DataSource = detTpy
        Else
            dgTpy.DataSource = Nothing
        End If
        Return "0"
    End Function

    ''' <summary>
    ''' Follows the same steps and return values as CargarTarjetas, but queries through
    ''' sentVentas.CargarTarjetasValidadas.
    ''' </summary>
    Private Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String
        Dim dtgrilla As New DataTable
        If TextBox9.Tag = 0 Then
            Exit Function
        End If
        If detTpy.Rows.Count > 0 Then
            dtgrilla = detTpy.Copy
        Else
            MakeTableTpy()
        End If

        dr = sentVentas.CargarTarjetasValidadas(codigo, desde.Trim, hasta.Trim, sucursal)

        If Not dr.HasRows Then
            dr.Close()
            Return ("No existen Números de TPY´S en el rango ingresado....Verifique!!!")
        End If
        Try
            Do While dr.Read
                contador = dr("CANTIDAD")
            Loop
            If contador = 0 Then
                Return ("No existen Números de TPY´S en el rango ingresado....Verifique!!!")
            End If
        Catch ex As Exception
            Return ("Ha ocurrido un error durante la Venta de Tpy´s")
        Finally
            dr.Close()
        End Try

        MakeStyleTpy()
        If detTpy.Rows.Count > 0 Then
            dgTpy.DataSource = detTpy
        Else
            dgTpy.DataSource = Nothing
        End If
        Return "0"
    End Function
#End Region

End Class
