' Removes sale detail lines and wires up the keyboard, focus and hover behaviour of the sale
' form's entry fields. EliminarDetalle does the main work. It drops the selected row of detVentas
' and the promotion rows tied to that product. It then re-checks whether the product's subcategory
' still earns a promotion, and if not, removes the promotion rows and reprices those lines.
' Finally it purges the product's rows from detTarjeta, detSimcard and detDsn. It relies on form
' state set elsewhere: Linea as the 1-based selected line and TextBox9.Tag as that line's product
' code. KeyPress handlers move focus on Enter (13), open MdBuscador lookups on '*' (42) where they
' handle it, and swallow Chr(0); paired images swap visibility on hover, so the clicks land on the
' second image of each pair.
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The record-navigation buttons only delegate to Anterior, Siguiente and Ultimo.
    ''' </summary>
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
    ''' Puts a command word into txtFocus and focuses it, so the action is left to txtFocus's own
    ''' handling of that text rather than to this click.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click

        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub
    ''' <summary>
    ''' Runs buscar and then returns focus to product entry.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click

        buscar()
        TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Removes the current detail line after the user answers Yes in frmMensaje. When Linea is 0 no
    ''' data changes, but the grid rebinding and focus at the end still run. Each child table is
    ''' cleaned with the same steps: filter DefaultView by product, delete the matches, clear the
    ''' filter.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim i As Integer
        Dim indice, hasta As Long
        If Linea <> 0 Then

            Dim frmMensaje As New frmMensaje
            frmMensaje.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            frmMensaje.ShowDialog()
            If frmMensaje.DialogResult = DialogResult.Yes Then

                Dim dtConcepto As New DataSet
                i = Linea - 1 'La busca e elimina del dataView

                ' Linea is reset before the Try, so even after a failure below no line stays
                ' selected. A repeated delete click then does nothing until a new line is chosen.
                Linea = 0
                Try

                    Me.detVentas.Rows(i).Delete()

                    ' Promotion rows added for this product carry its code in
                    ' CodProductopromocion. TextBox9.Tag must still hold the deleted line's
                    ' product code.
                    Me.detVentas.DefaultView.RowFilter = "CodProductopromocion = " & TextBox9.Tag & " "

                    ' The loop always deletes view row 0. After each Delete the view shrinks,
                    ' indice -= 1 cancels the Next, and hasta tracks the remaining count. With 3
                    ' matches, hasta goes 2, 1, 0, -1; on the fourth pass 0 <= -1 fails and Exit
                    ' For ends it, because the For limit itself was fixed at 2 when the loop
                    ' began.
                    hasta = Me.detVentas.DefaultView.Count - 1
                    For indice = 0 To hasta
                        If indice <= hasta Then
                            Me.detVentas.DefaultView.Delete(CInt(indice))
                            hasta -= 1
                            indice -= 1
                        Else
                            Exit For
                        End If
                    Next
                    ' Clearing the filter restores every row to the default view that the grid
                    ' shows, and lets the next filter start from the whole table.
                    detVentas.DefaultView.RowFilter = ""

                    ''''''''''''''''''''' PROMOCIONES '''''''''''''''''''''
                    '''VERIFICAR SI EXISTE ALGUNA PROMOCION ACTIVADA PARA QUITAR, YA QUE SE QUITO EL PRODUCTO

                    Dim codCliente As Decimal = CDec(funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo))
                    ' The client's type and the removed product's subcategory are read by code
                    ' from the database; both feed the promotion check below.
                    Dim codSubCategoriaProd As Decimal = CDec(funcion.Validar_Tabla("CODSUBCATEGORIA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo))

                    Dim unidadesPromocion As String
                    ' Compute works on the table, not the filtered view, and totals CantidadAux
                    ' over the lines still in the subcategory. With no such lines the result is
                    ' DBNull and unidadesPromocion is left unassigned.
                    Dim objEsUnidadesPromocion As Object = detVentas.Compute("Sum(CantidadAux)", "CodSubCat=" & codSubCategoriaProd & "")
                    If objEsUnidadesPromocion Is DBNull.Value = False Then unidadesPromocion = CStr(objEsUnidadesPromocion)

                    ''Busca si con las unidades que quedan sigue logrando la promocion
                    Me.dr2 = Me.sentpromociones.ExisteSubCategoriaEnPromocion(CDec(codSubCategoriaProd), Me.Fecha1.Text, CDec(unidadesPromocion), Me.TextBox36.Tag, Me.TextBox17.Tag, codCliente)

                    If Me.dr2.HasRows = False Then  'Si no alcanza el numero de articulos para entrar en la promocion

                        ' The promotion no longer applies, so every promotion row generated for
                        ' this subcategory is removed with the same shrinking-view loop.
                        Me.detVentas.DefaultView.RowFilter = "CodSubCatPromocion = " & codSubCategoriaProd & " "
                        hasta = Me.detVentas.DefaultView.Count - 1
                        For indice = 0 To hasta
                            If indice <= hasta Then
                                Me.detVentas.DefaultView.Delete(CInt(indice))
                                hasta -= 1
                                indice -= 1
                            Else
                                Exit For
                            End If
                        Next
                        detVentas.DefaultView.RowFilter = ""

                        ' The remaining lines of the subcategory are then repriced at their gross
                        ' price with no discount.
                        Dim porcDescuento, descuento, exento, venta, iva, descuentoTotal, porcIvaSubcat, base, montoReal As Decimal


                        For i = 0 To Me.detVentas.Rows.Count - 1

                            ' porcDescuento stays 0, so descuento and descuentoTotal below always
                            ' come out 0 and PorDesc is written as 0.
                            porcDescuento = 0
                            If IsDBNull(detVentas.Rows().Item(i).Item("CodSubCat")) = False Then
                                If Val(detVentas.Rows().Item(i).Item("CodSubCat")) = Val(codSubCategoriaProd) Then

                                    Dim gravada1 As Decimal = CDec(detVentas.Rows().Item(i).Item("Gravada"))
                                    Dim porcIva1 As Decimal = CDec(detVentas.Rows().Item(i).Item("PorIva"))
                                    Dim porcDescuentoSKU1 As Decimal = 0


                                    Dim ivaCalculo1, importeIvaExcluido1 As Decimal
                                    ivaCalculo1 = 1 + (porcIva1 / 100)
                                    importeIvaExcluido1 = 1

                                    ' base divides the VAT out of a gross price and montoReal is
                                    ' the rate applied. An exempt client (ClienteExento = 1) gets
                                    ' 0 and 0; an untaxed line under CALCIVA = 1 gets 1 and 0.
                                    If ClienteExento <> 1 Then '''Porque si el cliente es Exento No le calcula IVA
                                        If CALCIVA = 1 Then

                                            ' A taxed line takes its own rate; an exempt one base 1
                                            ' and rate porcDescuentoSKU1 (0).
                                            If gravada1 <> 0 Then '''''

                                                base = ivaCalculo1    'Y la gravada no es 0, => calcula iva por la fórmula
                                                montoReal = porcIva1
                                            Else
                                                base = importeIvaExcluido1  'sino agarra la base = 1
                                                montoReal = porcDescuentoSKU1
                                            End If
                                        Else 'Si el cliente No es Exento, y NO se usa IVA por cotizacion usa la formula
                                            base = ivaCalculo1
                                            montoReal = porcIva1
                                        End If

                                    Else 'Si el cliente SI es Exento
                                        base = 0
                                        montoReal = 0
                                    End If

                                    Dim precioSinDescuentoCadaUno, cantidadPromoEliminada As Decimal

                                    precioSinDescuentoCadaUno = CDec(detVentas.Rows().Item(i).Item("PrecioVentaBruto")) 'Para cada Unidad el precio original en gs
                                    cantidadPromoEliminada = CDec(detVentas.Rows().Item(i).Item("Cantidad"))
                                    descuento = Math.Round((precioSinDescuentoCadaUno * porcDescuento) / 100, canDecimales)
                                    descuentoTotal = Math.Round(((cantidadPromoEliminada * precioSinDescuentoCadaUno * porcDescuento) / 100), canDecimales)

                                    ' Example, taxed line: price 11000, Cantidad 2 and PorIva 10
                                    ' give base 1.1, Gravada 22000, a net unit of 10000 and Iva
                                    ' 2*10000*10/100 = 2000. An untaxed line puts 2*11000 into
                                    ' Exenta and 0 into Gravada and Iva.
                                    If detVentas.Rows().Item(i).Item("Gravada") = 0 Then
                                        exento = cantidadPromoEliminada * precioSinDescuentoCadaUno
                                        venta = 0
                                        iva = 0

                                        porcIvaSubcat = precioSinDescuentoCadaUno - descuento
                                    Else
                                        exento = 0
                                        venta = cantidadPromoEliminada * precioSinDescuentoCadaUno
                                        porcIvaSubcat = precioSinDescuentoCadaUno - descuento

                                        ' The division is skipped for exempt clients, whose base
                                        ' is 0; their montoReal of 0 makes Iva 0 anyway.
                                        If ClienteExento <> 1 Then
                                            porcIvaSubcat = porcIvaSubcat / base
                                        Else
                                            porcIvaSubcat = porcIvaSubcat
                                        End If

                                        iva = ((cantidadPromoEliminada * porcIvaSubcat * montoReal) / 100) 'IVA TOTAL de la linea
                                    End If


                                    ' Overwrites the row's amounts with the recomputed,
                                    ' undiscounted figures.
                                    detVentas.Rows(i).Item("PorDesc") = 0
                                    detVentas.Rows(i).Item("Descuento") = descuentoTotal
                                    detVentas.Rows(i).Item("Exenta") = exento
                                    detVentas.Rows(i).Item("Gravada") = venta
                                    detVentas.Rows(i).Item("Iva") = iva

                                End If
                            End If
                        Next i
                    End If
                    '''FIN PROMOCIONES

                    Me.detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "


                    ' Removes the card rows registered for the deleted product, using the same
                    ' shrinking-view loop as above.
                    hasta = Me.detTarjeta.DefaultView.Count - 1
                    For indice = 0 To hasta
                        If indice <= hasta Then
                            Me.detTarjeta.DefaultView.Delete(CInt(indice))
                            hasta -= 1
                            indice -= 1
                        Else
                            Exit For
                        End If
                    Next
                    Me.detTarjeta.DefaultView.RowFilter = ""

                    ' detTpy is rebuilt from scratch out of the remaining card rows. With none
                    ' left, both card grids are unbound.
                    If detTarjeta.Rows.Count = 0 Then
                        dgtarjetas.DataSource = Nothing
                        Me.detTpy.Rows.Clear()
                        dgTpy.DataSource = Nothing
                    Else
                        Me.detTpy.Rows.Clear()
                        For i = 0 To Me.detTarjeta.Rows.Count - 1
                            Me.detTarjeta.Rows(i).Item("Lin") = i + 1
                            ' Renumbers Lin 1..n and reloads each remaining DesdeCodigo to
                            ' HastaCodigo range through CargarTarjetas, passing TextBox35.Tag.
                            CargarTarjetas(Me.detTarjeta.Rows(i).Item("CodProducto"), Me.detTarjeta.Rows(i).Item("DesdeCodigo"), Me.detTarjeta.Rows(i).Item("HastaCodigo"), Me.detTarjeta.Rows(i).Item("Cantidad"), TextBox35.Tag)
                        Next
                    End If

                    ' Same purge for the product's SIM card rows; Lin is renumbered afterwards so
                    ' the lines stay consecutive.
                    Me.detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "


                    hasta = Me.detSimcard.DefaultView.Count - 1
                    For indice = 0 To hasta
                        If indice <= hasta Then
                            Me.detSimcard.DefaultView.Delete(CInt(indice))
                            hasta -= 1
                            indice -= 1
                        Else
                            Exit For
                        End If
                    Next
                    Me.detSimcard.DefaultView.RowFilter = ""
                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.DataSource = Nothing
                    Else
                        For i = 0 To Me.detSimcard.Rows.Count - 1
                            Me.detSimcard.Rows(i).Item("Lin") = i + 1
                        Next
                    End If

                    ' Same purge for detDsn. When it empties, both dgDsn and dgEsn are unbound.
                    Me.detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "

                    hasta = Me.detDsn.DefaultView.Count - 1
                    For indice = 0 To hasta
                        If indice <= hasta Then
                            Me.detDsn.DefaultView.Delete(CInt(indice))
                            hasta -= 1
                            indice -= 1
                        Else
                            Exit For
                        End If
                    Next
                    Me.detDsn.DefaultView.RowFilter = ""

                    If detDsn.Rows.Count = 0 Then
                        dgDsn.DataSource = Nothing
                        dgEsn.DataSource = Nothing
                    Else
                        For i = 0 To Me.detDsn.Rows.Count - 1
                            Me.detDsn.Rows(i).Item("Lin") = i + 1
                        Next
                    End If

                Catch ex As Exception
                    ' A failure is only shown to the user. The renumbering, totals and button
                    ' states below still run on whatever state the tables were left in.
                    MsgBox(ex.ToString)
                End Try

                ' Renumbers the remaining sale lines so each row's Lin equals its row index + 1,
                ' the same numbering Linea uses to find a row.
                For i = 0 To Me.detVentas.Rows.Count - 1
                    Me.detVentas.Rows(i).Item("Lin") = i + 1
                Next

                ' Resets the detail state and recalculates the totals now that amounts and rows
                ' have changed.
                EstadoDetalle = 0
                MakeTotales()

                ' With no lines left, the header groups, TextBox6 (the currency picked from
                ' MONEDA) and the client box become editable again. While lines exist, the
                ' currency stays locked.
                If Me.detVentas.Rows.Count = 0 Then
                    Me.GroupBox2.Enabled = True
                    Me.GroupBox7.Enabled = True
                    Me.TextBox6.Enabled = True
                    Me.TextBox2.ReadOnly = False
                Else
                    Me.TextBox6.Enabled = False
                End If

                ' The payment-acceptance button is enabled only while at least one line exists;
                ' CalcularVuelto then runs on the new totals.
                If Me.detVentas.Rows.Count <> 0 Then
                    cmdAceptaFormaCobro.Enabled = True
                Else
                    cmdAceptaFormaCobro.Enabled = False
                End If
                CalcularVuelto()
            Else
                ' On No, nothing is removed: the grid selection is cleared and focus returns to
                ' product entry.
                Me.dgDetalle.UnSelect(Me.dgDetalle.CurrentRowIndex)
                Me.TextBox9.Focus()
            End If
            ' Runs after either answer, clearing the entry fields and releasing the dialog.
            limpiarDetalle()
            frmMensaje.Dispose()
        End If

        ' Everything from here runs even when Linea was 0. TextBox7 unlocks once the sale has no
        ' lines, and the grid is rebound with its current cell on the last row.
        If detVentas.Rows.Count = 0 Then
            TextBox7.ReadOnly = False
        End If
        If detVentas.Rows.Count <> 0 Then
            Me.dgDetalle.DataSource = Me.detVentas
            i = Me.detVentas.Rows.Count - 1
            Dim c As New DataGridCell(i, 0)
            Me.dgDetalle.CurrentCell = c
        Else
            ' With no rows, the table styles are cleared as well, so the grid is left empty.
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
        End If
        Me.TextBox9.Focus()


    End Sub
    ''' <summary>
    ''' Hover swap: the 1 image hides and the 2 image shows under the pointer, and leaving the 2
    ''' image restores the 1 image. The Click handlers are attached to the 2 images.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Me.Nuevo1.Visible = False
        Me.Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Me.Nuevo1.Visible = True
        Me.Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Me.Zoom1.Visible = False
        Me.Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Me.Zoom1.Visible = True
        Me.Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Me.Volcar1.Visible = False
        Me.Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Me.Volcar1.Visible = True
        Me.Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Me.Borrar1.Visible = False
        Me.Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Me.Borrar1.Visible = True
        Me.Borrar2.Visible = False
    End Sub

    Private Sub Copiar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Copiar1.MouseMove
        Me.Copiar1.Visible = False
        Me.Copiar2.Visible = True
    End Sub

    Private Sub Copiar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Copiar2.MouseLeave
        Me.Copiar1.Visible = True
        Me.Copiar2.Visible = False
    End Sub
    ''' <summary>
    ''' MoverLinea gets True on focus and False on leaving. For TextBox9 the focus flag is False
    ''' while the box is read-only.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, Not TextBox9.ReadOnly)
    End Sub
    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub

    ''' <summary>
    ''' An empty TextBox35 takes the tag and text of TextBox17, the same value passed as codSucursal
    ''' to ClienteRapido.
    ''' </summary>
    Private Sub TextBox35_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.GotFocus
        MoverLinea(sender, True)
        If TextBox35.Text.Trim.Length = 0 Then
            TextBox35.Tag = TextBox17.Tag
            TextBox35.Text = TextBox17.Text
        End If
    End Sub

    Private Sub TextBox36_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox36.GotFocus
        MoverLinea(sender, True)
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

    ''' <summary>
    ''' Same command-through-txtFocus pattern as Volcar2_Click, with a different command string.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Characters not in StringCadena are zeroed and swallowed at the end, so Enter, '+' and '*'
    ''' act only if StringCadena contains them.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim i As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(i)) = 0 Then
            i = 0
        End If

        ' Enter on an empty box fills in the client number of CodClienteGeneral, then moves to
        ' product entry.
        If i = 13 Then
            If Me.TextBox2.Text.Trim.Length = 0 Then
                Me.TextBox2.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", CodClienteGeneral, EmpCodigo)
                Me.TextBox9.Focus()
            Else
                Me.TextBox9.Focus()
            End If
        End If

        ' '+' opens ClienteRapido with the current branch and seller, and this form is disabled
        ' while it is open. OK copies the new client's number and name; any other result clears
        ' the client.
        If i = 43 Then
            Mensajes("Ingrese datos del Nuevo Cliente")

            Dim frmCliente As New ClienteRapido

            Me.Enabled = False
            frmCliente.codSucursal = CLng(Me.TextBox17.Tag)
            frmCliente.codVendedor = CLng(Me.TextBox7.Tag)

            If frmCliente.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.TextBox2.Text = frmCliente.TextBox1.Text
                Me.Label19.Text = frmCliente.TextBox3.Text + " " + frmCliente.TextBox2.Text
            Else
                Me.TextBox2.Tag = 0
                Me.TextBox2.Text = ""
                Me.Label19.Text = ""
            End If
            frmCliente.Dispose()
            Me.Enabled = True
            Me.TextBox2.Focus()
            ' Validated is called directly so the client fields are resolved the same way as after
            ' normal typing.
            Me.TextBox2_Validated(sender, e)


            ' Zeroing i makes the final check swallow the '+' so it is not typed into the box.
            i = 0
        End If

        ' '*' opens the client lookup only while the box is editable; a key of "0" means nothing
        ' was picked.
        If i = 42 Then

            If Me.TextBox2.ReadOnly = False Then
                MdBuscador.Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")


                If MdBuscador.Campo_clave_tablas <> "0" Then
                    Me.TextBox2.Tag = Val(MdBuscador.Campo_clave_tablas)
                    Me.TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Me.Label19.Text = MdBuscador.Campo_descripcion_tablas
                End If
            End If
            e.Handled = True

        End If

        ' Swallows the filtered-out characters, including the '+' handled above.
        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' picks a voucher type from TIPOCOMPROBANTE and Enter moves to TextBox7. This handler has
    ''' no character filter, so only Chr(0) reaches the final check.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim i As Short = Asc(e.KeyChar)

        If i = 13 Then
            Me.TextBox7.Focus()
        End If

        If i = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox3.Tag = Val(MdBuscador.Campo_clave_tablas)
                Me.TextBox3.Text = MdBuscador.Campo_numero_tablas
                Me.Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim i As Short = Asc(e.KeyChar)

        If i = 13 Then
            Me.Fecha1.Focus()
        End If

        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes to DateTimePicker1 while TextBox6 is enabled. Once TextBox6 is locked, as
    ''' EliminarDetalle leaves it while lines exist, Enter goes to cmdGrabar instead. '*' only shows
    ''' a message.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim i As Short = Asc(e.KeyChar)

        If i = 13 Then
            If Me.TextBox6.Enabled = True Then
                Me.DateTimePicker1.Focus()
            Else
                cmdGrabar.Focus()
            End If
        End If
        If i = 42 Then
            Mensajes("Fecha de Hoy...")
            e.Handled = True
        End If

        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' looks up the currency. Enter goes to TxtMoneda17 when it is editable, otherwise to
    ''' TextBox44.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim i As Short = Asc(e.KeyChar)

        If i = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox6.Tag = Val(MdBuscador.Campo_clave_tablas)
                Me.TextBox6.Text = MdBuscador.Campo_numero_tablas
                Me.Label21.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True

        End If

        If i = 13 Then
            If TxtMoneda17.ReadOnly = False Then
                Me.TxtMoneda17.Focus()
            Else
                Me.TextBox44.Focus()
            End If
        End If

        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from TxtMoneda1 to TxtMoneda2; the next handler then moves on to the client box.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim i As Short = Asc(e.KeyChar)
        If i = 13 Then
            Me.TxtMoneda2.Focus()
        End If

        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress

        Dim i As Short = Asc(e.KeyChar)
        If i = 13 Then
            Me.TextBox2.Focus()
        End If

        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' runs the product search only while cmdGrabar is enabled, copying the picked key and
    ''' number into TextBox9. EliminarDetalle later relies on that Tag.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim i As Short = Asc(e.KeyChar)
        If i = 42 Then
            If Me.cmdGrabar.Enabled = True Then
                consultaproductos()
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    Me.TextBox9.Tag = MdBuscador.Campo_clave_tablas
                    Me.TextBox9.Text = MdBuscador.Campo_numero_tablas
                End If
            End If
            e.Handled = True
        End If

        ' Enter resolves the typed barcode to a product code and routes by its CODLINEANEGOCIO: 1
        ' goes to TextBox43, anything else to TextBox36.
        If i = 13 Then
            Dim CodProducto As Long

            CodProducto = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text.Trim, EmpCodigo)

            If funcion.Validar_Tabla("CODLINEANEGOCIO", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo) = 1 Then
                Me.TextBox43.Focus()
            Else
                Me.TextBox36.Focus()
            End If

        End If

        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' KeyDown handles keys that KeyPress does not: the arrows move between fields. F5 sets both
    ''' panel flags even when cmdGrabar is disabled, but opens Panel10 only when it is enabled.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox18.Focus()
            Case Keys.Down
                Me.TextBox36.Focus()
            Case Keys.F5
                MostrarPanel = True
                YaMostroPrimerPanel = True
                If Me.cmdGrabar.Enabled = True Then
                    Me.Panel10.Visible = True
                    Me.TxtMoneda34.Focus()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves from TextBox10 to TextBox35.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim i As Short = Asc(e.KeyChar)
        If i = 13 Then
            Me.TextBox35.Focus()
        End If

        If i = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
