' Loads a stored transfer into the form and lets the user remove one of its detail lines, with
' keyboard handlers that move through the header and line fields. Header values come from a
' one-row lookup by the transfer number in TextBox8 and are copied into the controls through
' temporary data bindings that are then removed. Detail rows are read one at a time into the
' line-entry controls before MakeDataSet is called, so those controls act as a staging buffer for
' detTransferencias. Deleting a line removes its row and every card, SIM card and Dsn row with the
' same product code, renumbers what is left and recomputes totals. State shared between steps
' lives in form fields (Linea, EstadoDetalle, actualizaDetalle) and in control Tags, which hold
' internal codes while Text shows the visible numbers.
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Binding each control to dtDescripcion copies the current row's column into it; the bindings
    ''' are removed again further down, so the controls end up holding plain values rather than
    ''' staying tied to the table.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()

        dtDescripcion.Rows.Clear()
        ' Val turns empty or non-numeric text into 0, so a blank transfer number still runs the
        ' query but skips every binding below.
        dtDescripcion = SentTransferencias.DsRecorrerDescripcion(Val(TextBox8.Text.Trim), EmpCodigo)

        If Val(TextBox8.Text) <> 0 Then
            ' Each code field gets two bindings: Text shows the user-facing number and Tag keeps
            ' the internal code that the printer lookup and later queries read.
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALDES"))
            TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "SUCURSALDESTINO"))
            Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALDES"))
            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHATRANSFERENCIA"))
            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
            TextBox41.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
            TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "REFERENCIA"))
            CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ASR"))

            TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))

            ' ESTADO is read back from TextBox10 right after it is bound; only the exact text "1"
            ' checks FlatCheckBox1, and any other value clears it.
            If TextBox10.Text = "1" Then
                FlatCheckBox1.Checked = True
            Else : FlatCheckBox1.Checked = False
            End If

            ' DecimalMonedas runs before the two exchange-rate bindings are added.
            DecimalMonedas()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

            ' Val of the Tag gives 0 when the destination code is missing.
            CodSucursalDestino = Val(TextBox2.Tag)

            ' Users at level 2 look up the printer configured for the destination branch
            ' (TextBox2.Tag); everyone else uses the origin branch (TextBox1.Tag). The filter text
            ' ends with the IP column name, and IpMaquina is passed as a separate argument to
            ' Descripcion_Tabla.
            If UsuNivel = 2 Then
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" _
                                                   , IpMaquina, EmpCodigo)
            Else
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" _
                                                        , IpMaquina, EmpCodigo)
            End If

            ' This runs only after the Tag-based printer lookup above, while the bindings are
            ' still in place.
            LimpiarDatabinds()

            ' Each rate control is given its own current text back through TextoSQL once the
            ' bindings are gone.
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            ' The detail grid is reloaded only when actualizaDetalle is set; the ranges, Dsn and
            ' SIM card loaders run on every call with a nonzero transfer number.
            If actualizaDetalle = True Then
                CargarDetalle()
            End If

            CargarRangoGenerados()
            CargarDsnBinds(0)
            CargarSimCardBinds()
        End If

    End Sub

    ''' <summary>
    ''' Reads the detail lines of the transfer in TextBox8 through a data reader. Each row fills the
    ''' line-entry controls, then MakeDataSet is called and the controls are cleared for the next
    ''' row. Afterwards the grid is rebound and its cursor is placed on the last row.
    ''' </summary>
    Sub CargarDetalle()
        Dim CostoUnitario, cantidad As Decimal

        limpiarDetalle()   'limpia las casillas de cada linea en el detallegrilla

        dr = SentTransferencias.drDetalle(Val(TextBox8.Text))

        detTransferencias.Rows.Clear()

        Try
            While dr.Read

                TextBox6.Text = CStr(dr("CODIGO"))
                TextBox6.Tag = dr("CODPRODUCTO")
                TextBox7.Text = CStr(dr("DESCRIPCION"))
                CodigoLinea.Text = CStr(dr("CODLINEA"))
                TxtMoneda3.TextoSQL(CStr(dr("CANTIDAD")))

                ' Quantity and cost are read back from the controls after TextoSQL, so the line
                ' total uses the values as the controls hold them. For example, 3 units at 12.50
                ' give 37.50 in TxtMoneda5.
                cantidad = CDec(TxtMoneda3.Text)

                TxtMoneda4.TextoSQL(CStr(dr("COSTOULTIMO")))

                CostoUnitario = CDec(TxtMoneda4.Text)

                TxtMoneda5.TextoSQL(cantidad * CostoUnitario)

                TextBox7.Tag = dr("CODMONEDA")

                TxtMoneda8.TextoSQL(CStr(dr("COSTOPROMEDIO")))
                ' COSTOULTIMO feeds both TxtMoneda4, used for the line total, and TxtMoneda18.
                TxtMoneda18.TextoSQL(CStr(dr("COSTOULTIMO")))


                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()

            End While

        Finally
            ' Finally closes the reader even when a conversion fails partway through. Any such
            ' exception still propagates after the grid has been set up from the rows loaded so
            ' far.
            dr.Close()
            MakeDataStyle()
            Try
                ' With rows present, the grid is bound and its cursor is placed on the last row,
                ' first column (4 rows give cell 3,0). With none, the styles and data source are
                ' dropped so no stale layout remains.
                If detTransferencias.Rows.Count <> 0 Then

                    dgDetalle.DataSource = detTransferencias
                    Dim currentRow, currentCol As Integer
                    currentRow = detTransferencias.Rows.Count - 1
                    currentCol = 0
                    Dim FilaCol As New DataGridCell(currentRow, currentCol)
                    dgDetalle.CurrentCell = FilaCol
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing

                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try


            ' Focus goes to the New button whether or not any rows were loaded.
            Me.cmdNuevo.Focus()

        End Try

    End Sub


    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()

    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        ' Answering No leaves the form untouched; Yes cancels, re-enables the panels and reports
        ' the cancellation.
        If MsgBox("¿Desea Cancelar la Carga del Comprobante? ", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Transferencia") = MsgBoxResult.Yes Then
            Cancelar()
            HabilitarPaneles()
            Mensajes("Operación Cancelada...")
        Else : Exit Sub
        End If
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()

    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' Applies the same "linea" marker and focus move to txtFocus that Enter does in the quantity
    ''' and cost fields.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"    ' focus luego de ejecutar
        txtFocus.Focus()

    End Sub
    ''' <summary>
    ''' Linea holds the 1-based number of the selected detail line, and 0 means no selection. In
    ''' that case only the grid refresh at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Me.Linea <> 0 Then  ' guarda el número de linea seleccionado	

            If MsgBox("¿Desea eliminar el detalle del comprobante? ", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Transferencia") = MsgBoxResult.Yes Then
                ' Linea 3 maps to row index 2 of detTransferencias.
                Dim filaActual As Integer = Me.Linea - 1
                Dim ii, cc As Long
                Try

                    Dim Dtv As New DataTable
                    Dtv.Rows.Clear()

                    ' Card lines are checked with flag 0: the first two rows returned must carry
                    ' equal CANTIDAD, or the delete is refused. Exit Sub also skips the totals and
                    ' the grid refresh below.
                    If detTransferencias.Rows(filaActual)("CodLinea") = CodLineaTarjeta Then
                        Dtv = SentTransferencias.VerificarDisponibilidadParaEliminar(Val(TextBox6.Tag), Val(TextBox8.Text), 0)
                        If Dtv.Rows(0)("CANTIDAD") <> Dtv.Rows(1)("CANTIDAD") Then
                            Mensajes("Las Series de Tarjetas ya no estan disponibles, no es posible eliminar. Verifique si desea cambiar por otra serie")
                            TextBox6.Focus()
                            Exit Sub
                        End If
                    End If

                    If detTransferencias.Rows(filaActual)("CodLinea") = CodLineaDsn Then
                        ' Dsn lines are checked with flag 1 and are also refused when the first
                        ' returned quantity is zero.
                        Dtv = SentTransferencias.VerificarDisponibilidadParaEliminar(Val(TextBox6.Tag), Val(TextBox8.Text), 1)
                        If Dtv.Rows(0)("CANTIDAD") <> Dtv.Rows(1)("CANTIDAD") Or Dtv.Rows(0)("CANTIDAD") = 0 Then
                            Mensajes("Algunos equipos ya no estan disponibles, no es posible eliminar. Verifique si desea cambiar por otra serie")
                            TextBox6.Focus()
                            Exit Sub
                        End If
                    End If

                    ' Linea is reset before anything is deleted, so a repeated click without a new
                    ' selection does not delete again.
                    Me.Linea = 0

                    ' DataRow.Delete removes a row added since the last AcceptChanges outright;
                    ' otherwise the row stays in Rows, marked Deleted, and still counts in
                    ' Rows.Count.
                    detTransferencias.Rows(filaActual).Delete()

                    ' The filter is built from TextBox6.Tag, so it matches the dependent rows of
                    ' the product currently shown in the line fields.
                    detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & " "

                    ' A deleted row drops out of the filtered view, so the same index must be used
                    ' again. ii and cc both step back, and because For fixes its bound at entry,
                    ' the inner ii <= cc test is what ends the loop. With 3 matches (cc = 2),
                    ' index 0 is deleted three times, cc falls to -1, and the test 0 <= -1 exits.
                    cc = detTarjeta.DefaultView.Count - 1
                    For ii = 0 To cc
                        If ii <= cc Then
                            detTarjeta.DefaultView.Delete(ii)

                            cc = cc - 1
                            ii = ii - 1
                        Else
                            Exit For
                        End If
                    Next

                    ' The filter is cleared so the renumbering below sees every remaining row.
                    detTarjeta.DefaultView.RowFilter = ""

                    ' With no cards left, both card grids are unbound. Otherwise detTpy is rebuilt
                    ' from scratch: CargarTarjetas is called for each remaining range with the
                    ' origin branch, and Lin is renumbered 1..n.
                    If detTarjeta.Rows.Count = 0 Then
                        dgTarjeta.DataSource = Nothing


                        detTpy.Rows.Clear()
                        dgTpy.DataSource = Nothing
                    Else
                        detTpy.Rows.Clear()

                        For i As Integer = 0 To detTarjeta.Rows.Count - 1
                            detTarjeta.Rows(i)("Lin") = i + 1
                            CargarTarjetas(detTarjeta.Rows(i)("CodProducto"), detTarjeta.Rows(i)("DesdeCodigo"), detTarjeta.Rows(i)("HastaCodigo"), detTarjeta.Rows(i)("Cantidad"), TextBox1.Tag)
                        Next
                    End If


                    ' Same filtered delete loop as for cards, applied to SIM card rows of the
                    ' product. These have no dependent table to rebuild.
                    detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & " "

                    cc = detSimcard.DefaultView.Count - 1
                    For ii = 0 To cc
                        If ii <= cc Then
                            detSimcard.DefaultView.Delete(ii)

                            cc = cc - 1
                            ii = ii - 1
                        Else
                            Exit For
                        End If
                    Next

                    detSimcard.DefaultView.RowFilter = ""

                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.DataSource = Nothing
                    Else
                        For i As Integer = 0 To detSimcard.Rows.Count - 1
                            detSimcard.Rows(i)("Lin") = i + 1
                        Next
                    End If

                    ' Same filtered delete loop, applied to Dsn rows of the product.
                    detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & " "

                    cc = detDsn.DefaultView.Count - 1
                    For ii = 0 To cc
                        If ii <= cc Then
                            detDsn.DefaultView.Delete(ii)

                            cc = cc - 1
                            ii = ii - 1
                        Else
                            Exit For
                        End If
                    Next

                    detDsn.DefaultView.RowFilter = ""

                    If detDsn.Rows.Count = 0 Then
                        dgDsn.DataSource = Nothing
                    Else
                        For i As Integer = 0 To detDsn.Rows.Count - 1
                            detDsn.Rows(i)("Lin") = i + 1
                        Next
                    End If
                Catch ex As Exception

                    MsgBox(ex.ToString)
                    Mensajes("Seleccione una linea!")
                End Try

                ' EstadoDetalle returns to 0 and totals are recomputed after any confirmed delete
                ' that passed the availability checks.
                EstadoDetalle = 0

                MakeTotales()
                ' Currency and both exchange rates become editable again only once no detail rows
                ' remain.
                If detTransferencias.Rows.Count = 0 Then
                    TextBox5.ReadOnly = False
                    TxtMoneda1.ReadOnly = False
                    TxtMoneda2.ReadOnly = False
                End If


            Else
                ' On No, the grid selection is cleared and focus returns to the product code.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox6.Focus()
            End If
            ' The line-entry controls are cleared whether the user answered Yes or No.
            limpiarDetalle()
        End If

        ' The grid refresh also runs when no line was selected, placing the cursor on the last row
        ' or clearing the grid as in CargarDetalle.
        If detTransferencias.Rows.Count <> 0 Then

            dgDetalle.DataSource = detTransferencias
            Dim currentRow, currentCol As Integer
            currentRow = detTransferencias.Rows.Count - 1
            currentCol = 0
            Dim FilaCol As New DataGridCell(currentRow, currentCol)
            dgDetalle.CurrentCell = FilaCol
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Hovering swaps Volcar1 for Volcar2, and leaving Volcar2 swaps them back; only Volcar2 has a
    ''' click handler.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True

    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Same hover swap for the delete buttons; Borrar2 is the one that triggers EliminarDetalle.
    ''' </summary>
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Entering a line field calls MoverLinea with True, and leaving it calls MoverLinea with
    ''' False.
    ''' </summary>
    Private Sub TextBox6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub Txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub Txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub


    Private Sub Txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub

    Private Sub Txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, False)
    End Sub

    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"

        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Keys not in StringCadena are turned into 0 and swallowed. Enter and '*' act only if
    ''' StringCadena contains them, because both are tested inside the accepted branch.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TextBox2.Focus()
            End If
            If ch = 42 Then
                buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", _
                             "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

                ' A zero key means the lookup closed without a choice, so the code, number and
                ' description keep their previous values.
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas

                End If
                e.Handled = True
            End If
        End If
        If ch = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same filtering and lookup as the origin branch, applied to the destination branch; Enter
    ''' moves on to the voucher type.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TextBox3.Focus()
            End If
            If ch = 42 Then
                buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", _
                             "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label3.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If


        End If

        If ch = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' No StringCadena filter here, so every key reaches the field; '*' opens the voucher type
    ''' lookup and is swallowed.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim ch As Short = Asc(e.KeyChar)

        If ch = 13 Then
            TextBox4.Focus()
        End If
        If ch = 42 Then
            buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", _
                         "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then

                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If

        If ch = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim ch As Short = Asc(e.KeyChar)

        If ch = 13 Then
            Fecha1.Focus()
        End If


        If ch = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' When the currency is locked (ReadOnly), Enter skips straight to the product code.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim ch As Short = Asc(e.KeyChar)

        If ch = 13 Then

            If TextBox5.ReadOnly = True Then
                TextBox6.Focus()
            Else
                TextBox5.Focus()
            End If

        End If
        If ch = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' '*' opens the currency lookup, and Enter moves to the first exchange rate.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim ch As Short = Asc(e.KeyChar)

        If ch = 42 Then
            buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", _
                         "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            e.Handled = True

        End If

        If ch = 13 Then
            TxtMoneda1.Focus()
        End If


        If ch = 0 Then e.Handled = True
    End Sub
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim ch As Short = Asc(e.KeyChar)

        If ch = 13 Then
            TxtMoneda2.Focus()
        End If
        If ch = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If ch = 13 Then
            TextBox11.Focus()
        End If
        If ch = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' '*' runs the product search only while Save is enabled, but it is swallowed in every case.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress



        Dim ch As Short = Asc(e.KeyChar)

        If ch = 42 Then


            If cmdGrabar.Enabled = True Then

                buscar()

            End If
            e.Handled = True
        End If

        If ch = 13 Then
            TxtMoneda3.Focus()
        End If
        If ch = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter sets the "linea" marker and moves focus to txtFocus, the same step the Volcar2 button
    ''' uses.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim ch As Short = Asc(e.KeyChar)

        If ch = 13 Then
            txtFocus.Text = "linea"

            txtFocus.Focus()
        End If

        If ch = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move between the product code and the cost field.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown


        Select Case e.KeyCode
            Case Keys.Up

                TextBox6.Focus()

            Case Keys.Down
                TxtMoneda4.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Enter in the cost field uses the same "linea" marker and focus step as in the quantity
    ''' field.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim ch As Short = Asc(e.KeyChar)


        If ch = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If ch = 0 Then e.Handled = True

    End Sub


End Class
