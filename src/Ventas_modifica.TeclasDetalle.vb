' Edits the detail lines of a sale, keeping the card, SIM-card and ESN/DSN child tables in step
' with the main detail table, and drives keyboard navigation across the form. EliminarDetalle
' removes the selected line, then deletes the child rows for the same product code. It renumbers
' every table's "Lin" column and recomputes totals and change. Image pairs swap on hover, and
' clicks are handled on the hover image. The focus handlers report to MoverLinea. The key handlers
' move focus on Enter or arrows, and on '*' they open Buscar_Tabla, whose pick comes back through
' the shared Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas fields.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Math

Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Me.Linea holds the selected detail row as a 1-based number, with 0 meaning no row is
    ''' selected; with 0 the prompt and deletion are skipped, but the grid is still rebound and
    ''' focus returns to TextBox9 at the end.
    ''' </summary>
    Private Sub EliminarDetalle()
        'Elimina un detalle si ya no se usa mas
        Dim mensaje As frmMensaje

        If Me.Linea <> 0 Then
            mensaje = New frmMensaje
            mensaje.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            mensaje.ShowDialog()

            If mensaje.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                Dim aux As New DataSet, Lin As Integer, index As Long, index2 As Long
                ' Converts the 1-based Linea to a 0-based row index (Linea 3 gives row 2) and
                ' clears Linea at once, so a repeated call cannot delete another row before a new
                ' one is selected.
                Lin = Me.Linea - 1
                Me.Linea = 0
                Try
                    'Primero borrar del detalle de tarjetas, codigo y sim card para evitar INEXEC!!!!!
                    'depende si el detalle viene de tarjetas prepagas o sim card telefonias.
                    detVentas.Rows(Lin).Delete()

                    'Borrando filas en detalle de tarjetas
                    '***********************************************************************************
                    detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ' The RowFilter string is built by concatenating TextBox9.Tag, so the view
                    ' holds only child rows for the deleted line's product code. A VB For bound is
                    ' evaluated once, so the loop keeps deleting position 0 and stops through the
                    ' inner check. Trace with 3 rows: index starts at 2; each pass deletes
                    ' position 0, lowers index and resets index2 to 0; after the third delete
                    ' index is -1, the check fails and Exit For ends the loop.
                    index = detTarjeta.DefaultView.Count - 1
                    For index2 = 0 To index
                        If index2 <= index Then
                            detTarjeta.DefaultView.Delete(index2)
                            index = index - 1
                            index2 = index2 - 1
                        Else
                            Exit For
                        End If
                    Next
                    ' Clears the filter so the grids and the renumbering loop below see the whole
                    ' table again.
                    detTarjeta.DefaultView.RowFilter = ""

                    ' With no card rows left, both card grids are unbound and the derived detTpy
                    ' table is emptied as well.
                    If detTarjeta.Rows.Count = 0 Then
                        Me.dgtarjetas.DataSource = Nothing
                        Me.detTpy.Rows.Clear()
                        Me.dgTpy.DataSource = Nothing
                    Else
                        Me.detTpy.Rows.Clear() 'Vacia el detalle TPY porque se vuelve a llenar, c/ union!!
                        ' Renumbers Lin as 1..n and calls CargarTarjetas for every remaining card
                        ' row, with its product, code range and quantity and the branch in
                        ' TextBox35.Tag, so detTpy is rebuilt from scratch. Lin is reused here
                        ' because the deleted row index is no longer needed.
                        For Lin = 0 To Me.detTarjeta.Rows.Count - 1
                            Me.detTarjeta.Rows(Lin)("Lin") = Lin + 1
                            CargarTarjetas(Me.detTarjeta.Rows(Lin)("CodProducto"), Me.detTarjeta.Rows(Lin)("DesdeCodigo"), Me.detTarjeta.Rows(Lin)("HastaCodigo"), Me.detTarjeta.Rows(Lin)("Cantidad"), TextBox35.Tag)
                        Next

                    End If
                    'borrando filas en detralle de lote simcard
                    '***********************************************************************************
                    detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ' Same filtered delete-from-position-0 loop as for cards, applied to SIM-card
                    ' rows of the same product code.
                    index = detSimcard.DefaultView.Count - 1
                    For index2 = 0 To index
                        If index2 <= index Then
                            detSimcard.DefaultView.Delete(index2)
                            index = index - 1
                            index2 = index2 - 1
                        Else
                            Exit For
                        End If
                    Next
                    detSimcard.DefaultView.RowFilter = ""
                    ' SIM-card rows feed no derived table here, so only their Lin column is
                    ' renumbered.
                    If detSimcard.Rows.Count = 0 Then
                        Me.dgSimcard.DataSource = Nothing
                    Else
                        For Lin = 0 To Me.detSimcard.Rows.Count - 1
                            Me.detSimcard.Rows(Lin)("Lin") = Lin + 1
                        Next
                    End If
                    'borrando filas en detralle de lote esn - dsn
                    '***********************************************************************************
                    detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ' Same deletion for ESN/DSN rows; when the table ends up empty, both the DSN
                    ' and the ESN grids are unbound because they share detDsn.
                    index = detDsn.DefaultView.Count - 1
                    For index2 = 0 To index
                        If index2 <= index Then
                            detDsn.DefaultView.Delete(index2)
                            index = index - 1
                            index2 = index2 - 1
                        Else
                            Exit For
                        End If
                    Next
                    detDsn.DefaultView.RowFilter = ""
                    If detDsn.Rows.Count = 0 Then
                        Me.dgDsn.DataSource = Nothing
                        Me.dgEsn.DataSource = Nothing
                    Else
                        For Lin = 0 To Me.detDsn.Rows.Count - 1
                            Me.detDsn.Rows(Lin)("Lin") = Lin + 1
                        Next
                    End If


                Catch e As Exception
                    ' Any exception in the cascade is shown with its full text, and execution
                    ' continues with the renumbering, totals and button states below.
                    MsgBox(e.ToString())
                End Try
                For Lin = 0 To Me.detVentas.Rows.Count - 1
                    Me.detVentas.Rows(Lin)("Lin") = Lin + 1
                Next
                Me.EstadoDetalle = 0

                ' Totals are recomputed before the button states are set, and CalcularVuelto runs
                ' last, after MakeTotales.
                MakeTotales()
                ' While the sale has no lines, the header group boxes and TextBox6 (the currency
                ' field, looked up in MONEDA) are editable; once any line exists the currency is
                ' locked.
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True

                    TextBox6.Enabled = True

                Else
                    TextBox6.Enabled = False
                End If
                ' The payment-acceptance button is enabled only when at least one detail line
                ' remains.
                If detVentas.Rows.Count <> 0 Then
                    cmdAceptaFormaCobro.Enabled = True
                Else
                    cmdAceptaFormaCobro.Enabled = False
                End If
                CalcularVuelto()

            Else
                ' On any answer other than Yes, nothing is deleted; the grid row is unselected and
                ' the cursor goes back to the product field.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            ' The detail entry fields are cleared and the dialog is disposed whatever the answer
            ' was.
            limpiarDetalle()
            mensaje.Dispose()

        End If
        ' With lines present, the grid is rebound and the current cell moves to the last row,
        ' column 0; with none, the table styles are dropped and the grid is unbound.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = detVentas
            Dim row As Integer
            row = detVentas.Rows.Count - 1
            dgDetalle.CurrentCell = New DataGridCell(row, 0)

        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

        End If
        TextBox9.Focus()
    End Sub


    ''' <summary>
    ''' Each toolbar button is a pair of images: moving over the "1" image hides it and shows the
    ''' "2" image, and leaving the "2" image swaps them back. Click handlers are attached to the "2"
    ''' images because those are the ones visible under the pointer.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub
    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True

    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub Copiar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Copiar1.MouseMove
        Copiar1.Visible = False
        Copiar2.Visible = True
    End Sub

    Private Sub Copiar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Copiar2.MouseLeave
        Copiar1.Visible = True
        Copiar2.Visible = False
    End Sub


    ''' <summary>
    ''' TextBox9 reports True to MoverLinea on focus only while it is editable; the other detail
    ''' fields always report True on focus, and every field reports False when it loses focus.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, Not TextBox9.ReadOnly)


    End Sub

    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox35_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.GotFocus
        MoverLinea(sender, True)
        ' An empty branch field defaults to the branch in TextBox17, copying both the code in Tag
        ' and the visible number in Text.
        If TextBox35.Text.Trim.Length = 0 Then
            TextBox35.Tag = TextBox17.Tag
            TextBox35.Text = TextBox17.Text

        End If
    End Sub

    Private Sub TextBox36_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox36.GotFocus
        MoverLinea(sender, True)
        If TextBox36.Text.Trim.Length = 0 Then
            ' An empty price-list field takes its code from RetornarPrioridad and its display
            ' number from PRECIOPRIORIDAD. If that code is 0, the code in TextBox14.Tag is used
            ' instead and the lookup is repeated, replacing the first result.
            TextBox36.Tag = RetornarPrioridad
            TextBox36.Text = funcion.Descripcion_Tabla("NUMPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", TextBox36.Tag, EmpCodigo)
            If TextBox36.Tag = 0 Then
                TextBox36.Tag = TextBox14.Tag
                TextBox36.Text = funcion.Descripcion_Tabla("NUMPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", TextBox36.Tag, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox35_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox36_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox36.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' Instead of adding a line directly, the click writes the keyword "agregarNuevoDetalle()"
        ' into txtFocus and moves focus there.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()

    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Any character missing from StringCadena becomes 0 and is swallowed at the end of the
        ' handler, so Enter, '+' and '*' act only if StringCadena contains them.
        Dim Key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Key)) = 0 Then Key = 0

        If Key = 13 Then
            ' Enter on an empty client field fills in the number of the client CodClienteGeneral.
            ' Either way, focus then moves to the product field.
            If TextBox2.Text.Trim.Length = 0 Then
                TextBox2.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", CodClienteGeneral, EmpCodigo)
                TextBox9.Focus()
            Else
                TextBox9.Focus()
            End If
        End If

        ' '+' opens the quick client registration dialog with this form disabled, passing in the
        ' branch from TextBox17 and the seller from TextBox7. On OK the client number and the name
        ' (TextBox3 + " " + TextBox2) are copied back; otherwise the client is cleared.
        If Key = 43 Then
            Principal.Mensaje("Ingrese datos del Nuevo Cliente", WinPopup1)
            Dim ClienteREgistro As New ClienteRapido

            Me.Enabled = False
            ClienteREgistro.codSucursal = TextBox17.Tag
            ClienteREgistro.codVendedor = TextBox7.Tag

            If ClienteREgistro.ShowDialog() = Windows.Forms.DialogResult.OK Then
                TextBox2.Text = ClienteREgistro.TextBox1.Text
                Label19.Text = ClienteREgistro.TextBox3.Text + " " + ClienteREgistro.TextBox2.Text
            Else
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label19.Text = ""
            End If
            ClienteREgistro.Dispose()
            Me.Enabled = True
            TextBox2.Focus()
            ' TextBox2_Validated is called directly so the new or cleared client goes through the
            ' same validation as a typed one. Key is then set to 0 so the '+' itself is not typed.
            TextBox2_Validated(sender, e)
            Key = 0

        End If


        If Key = 42 Then
            ' '*' searches CLIENTES by surname plus name, also showing RUC and cédula columns. A
            ' key of "0" means nothing was picked and leaves the field unchanged; otherwise the
            ' numeric key goes to Tag, the number to Text and the description to Label19.
            Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Val(Campo_clave_tablas)
                TextBox2.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter hides TextBox4 and loads the current voucher number from Label61 into TextBox42
        ' for editing.
        If KeyAscii = 13 Then
            TextBox4.Visible = False
            TextBox42.Text = Label61.Text
            TextBox42.Focus()
        End If

        ' '*' picks a voucher type; the key is stored with Val in Tag, the number in Text and the
        ' description in Label20.
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Val(Campo_clave_tablas)
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        ' This handler has no character filter, so KeyAscii is 0 only for a NUL character.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then Fecha1.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' Enter skips the currency field and goes to the save button when TextBox6 has been
            ' locked because the sale already has lines.
            If TextBox6.Enabled = True Then
                TextBox6.Focus()
            Else
                Me.cmdGrabar.Focus()
            End If
        End If

        ' '*' only shows a popup and swallows the key; no date is set here.
        If KeyAscii = 42 Then
            Principal.Mensaje("Fecha de Hoy...", WinPopup1)
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox6.Tag = Val(Campo_clave_tablas)
                TextBox6.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        ' After the currency, Enter goes to TxtMoneda17 when it is editable and otherwise straight
        ' to the client field.
        If KeyAscii = 13 Then
            If TxtMoneda17.ReadOnly = False Then
                TxtMoneda17.Focus()
            Else
                TextBox2.Focus()
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter chains TxtMoneda1 to TxtMoneda2 and then on to the client field.
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            ' '*' opens the product search only while the save button is enabled, and the '*' is
            ' swallowed in both cases.
            If Me.cmdGrabar.Enabled = True Then
                buscar()
            End If
            e.Handled = True
        End If

        If KeyAscii = 13 Then
            TextBox36.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox42_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox42.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            ' Enter accepts a voucher number of exactly 13 trimmed characters into Label61. A
            ' shorter or longer one asks for confirmation, and on No focus stays in TextBox42 and
            ' the handler exits before moving on to TextBox6.
            If TextBox42.Text.Trim.Length = 13 Then
                Label61.Text = TextBox42.Text
            Else
                If MsgBox("En número de comprobante es menor a 13 digitos, ¿Desea continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ventas") = MsgBoxResult.Yes Then
                    Label61.Text = TextBox42.Text
                Else
                    TextBox42.Focus()
                    Exit Sub
                End If
            End If
            TextBox6.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        ' Up goes to TextBox18 and Down to the price-list field. F5 sets MostrarPanel and
        ' YaMostroPrimerPanel even when saving is disabled, but Panel10 is shown and focused only
        ' while cmdGrabar is enabled.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()

            Case Keys.Down
                TextBox36.Focus()

            Case Keys.F5

                MostrarPanel = True
                YaMostroPrimerPanel = True
                If Me.cmdGrabar.Enabled = True Then
                    Panel10.Visible = True
                    TxtMoneda34.Focus()
                End If
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox35.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox35_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim accion As Object

        ' Allowed characters are Spanish letters including ñ and accented vowels, / & # @, digits,
        ' backspace, Enter, space and '*'; anything else becomes 0 and is swallowed.
        accion = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " *"

        If InStr(CStr(accion), Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If

        ' The branch lookup runs only while the field is editable, and it updates only Tag and
        ' Text.
        If KeyAscii = 42 And TextBox35.ReadOnly = False Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox35.Tag = Val(Campo_clave_tablas)
                TextBox35.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TextBox36_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox36.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim accion As Object

        accion = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " *"

        If InStr(CStr(accion), Chr(KeyAscii)) = 0 Then KeyAscii = 0

        ' Enter goes to the branch field when it is enabled, otherwise to TxtMoneda3, passing over
        ' TextBox10; only the Down arrow reaches TextBox10.
        If KeyAscii = 13 Then
            If TextBox35.Enabled = True Then
                TextBox35.Focus()
            Else
                TxtMoneda3.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' '*' picks a price list from PRECIOPRIORIDAD, storing the key with Val in Tag and the
            ' number in Text.
            Buscar_Tabla("PRECIOPRIORIDAD", "DESPRIORIDAD", "CODPRIORIDAD", "NUMPRIORIDAD", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox36.Tag = Val(Campo_clave_tablas)
                TextBox36.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        ' Arrow order in the detail entry is TextBox9, TextBox36, TextBox10, TextBox35, then
        ' TxtMoneda3 through TxtMoneda6, with Down from TxtMoneda6 wrapping back to TextBox9.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox36.Focus()
            Case Keys.Down
                TextBox35.Focus()

        End Select

    End Sub

    Private Sub TextBox35_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox35.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()

        End Select
    End Sub

    Private Sub TextBox36_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox36.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox10.Focus()

        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' The comparison is on text, so only a field holding exactly "0" sends focus to
            ' TxtMoneda4. Any other content, including an empty one, writes "linea" into txtFocus
            ' and focuses it.
            If TxtMoneda4.Text = "0" Then
                TxtMoneda4.Focus()
            Else
                txtFocus.Text = "linea"
                txtFocus.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up from the first amount field returns to the product field, passing over the price-list,
    ''' TextBox10 and branch fields.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()

        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter steps from TxtMoneda4 to TxtMoneda5 and on to TxtMoneda6. TxtMoneda5 has no
        ' KeyDown handler here, so arrows do nothing special there.
        If KeyAscii = 13 Then
            TxtMoneda5.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()

        End Select
    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda6.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter on the last amount field always writes "linea" into txtFocus and focuses it.
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                ' Down from the last amount field wraps to the product field to start the next
                ' line.
                TextBox9.Focus()

        End Select

    End Sub
End Class
