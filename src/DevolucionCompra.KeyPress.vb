' Handles the keyboard and detail logic of a purchase-return form. It recalculates totals from the
' detDevolucion table, removes detail lines together with their linked SIM card, DSN and card
' rows, and drives data entry through KeyPress and KeyDown handlers. Enter moves focus along a
' fixed field order. An asterisk opens Buscar_Tabla lookups, whose results come back through the
' shared Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas values and go into
' each box's Tag, its Text and a label. Keys kept in Tag feed later lookups: the provider
' (TextBox2.Tag) and voucher type (TextBox8.Tag) go into the purchase search SQL, and the chosen
' purchase (TextBox7.Tag) narrows the product search.
Partial Public Class DevolucionCompra
    Inherits System.Windows.Forms.Form


    '/*****************************DETALLE*************************************
    '/* Variables utilizadas para controlar el detalle del formulario         *
    '/***************************************************************************
    REM/*/**/*************************MANEJO DE SIM CARD************************

    Private Sub MakeTotales()

        ' MakeTotales walks every row of detDevolucion once, summing Exenta, Gravada, Iva,
        ' Descuento and cantidad. It writes the discount to TxtMoneda10, exempt plus taxed to
        ' TxtMoneda9, exempt to TxtMoneda7, taxed to TxtMoneda8, tax to TxtMoneda11 and the net to
        ' TxtMoneda12. For example, rows (Exenta 50, Descuento 5, Iva 0) and (Gravada 110, Iva 10,
        ' Descuento 0) give 160 in TxtMoneda9, 5 in TxtMoneda10 and 155 in TxtMoneda12.
        Dim valor As Decimal
        Dim decExenta As Decimal
        Dim decGravada As Decimal
        Dim decImpuesto As Decimal
        Dim decDescuento As Decimal
        Dim decCantidad As Decimal
        ' decAplicaIva starts at 1 and nothing in this routine changes it, so the taxed base
        ' stored later is Gravada minus tax.
        Dim decAplicaIva As Integer = 1

        Dim txtGravada As String
        ''**Generar Detalle**
        descuentogra = 0
        ' Both discount accumulators live at class level, so they are zeroed here before each
        ' recount; without this each call would add onto the previous totals.
        descuentoexe = 0

        Dim filas As Integer
        filas = detDevolucion.Rows.Count

        Dim i As Integer
        ' Rows are read with a 1-based i through Rows(i - 1); with no rows the loop is skipped and
        ' every total is written as zero.
        For i = 1 To filas
            valor = detDevolucion.Rows(i - 1).Item("Exenta")
            decExenta = decExenta + valor
            valor = detDevolucion.Rows(i - 1).Item("Gravada")
            decGravada = decGravada + valor
            valor = detDevolucion.Rows(i - 1).Item("Iva")
            decImpuesto = decImpuesto + valor
            ' A row's discount goes to descuentogra when its Iva is above zero and to descuentoexe
            ' otherwise, while decDescuento below gets every row's discount regardless.
            If detDevolucion.Rows(i - 1).Item("Iva") > 0 Then
                descuentogra = descuentogra + detDevolucion.Rows(i - 1).Item("Descuento")
            Else
                descuentoexe = descuentoexe + detDevolucion.Rows(i - 1).Item("Descuento")

            End If
            valor = detDevolucion.Rows(i - 1).Item("Descuento")
            decDescuento += valor
            valor = detDevolucion.Rows(i - 1).Item("cantidad")
            decCantidad = decCantidad + valor
            valor = 0
        Next i

        TxtMoneda10.TextoSQL(decDescuento)
        TxtMoneda9.TextoSQL(decExenta + decGravada)
        TxtMoneda7.TextoSQL(decExenta)
        TxtMoneda8.TextoSQL(decGravada)

        Dim t As Decimal
        Dim tGraIva As Decimal

        ' Tax is rounded to canDecimales before it is shown and before it is subtracted from the
        ' taxed total, so the shown tax and the stored base agree.
        decImpuesto = Math.Round(decImpuesto, canDecimales)

        If decAplicaIva = 0 Then

            TxtMoneda11.Text = decImpuesto

            t = decImpuesto
        Else

            TxtMoneda11.Text = decImpuesto
            t = decImpuesto
        End If

        TxtMoneda11.TextoSQL(t)

        Dim imp As String

        ' The decimal becomes text in the current culture, then dots are dropped and commas become
        ' dots; with a comma decimal separator, 150,25 ends up as "150.25" in TxtMoneda11.Tag.
        imp = decImpuesto
        imp = imp.Replace(".", "")
        imp = imp.Replace(",", ".")
        TxtMoneda11.Tag = imp

        ' With decAplicaIva at 1, Gravada is treated as including tax: Gravada 110 with Iva 10
        ' gives a base of 100, stored in TxtMoneda8.Tag as the same dot-decimal text as the tax.
        If decAplicaIva = 1 Then
            tGraIva = decGravada - decImpuesto
        Else
            tGraIva = decGravada
        End If


        tGraIva = Math.Round(tGraIva, canDecimales)

        txtGravada = tGraIva

        txtGravada = txtGravada.Replace(".", "")
        txtGravada = txtGravada.Replace(",", ".")
        TxtMoneda8.Tag = txtGravada


        ' The net is exempt plus taxed minus all discounts, whether a discount came from a taxed
        ' or an exempt row.
        TxtMoneda12.TextoSQL((decExenta + decGravada) - decDescuento)


    End Sub

    ''' <summary>
    ''' Toolbar buttons only forward to the form routines of the same name, so behavior changes
    ''' belong in those routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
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
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    ''' <summary>
    ''' Volcar2 does what Enter on TxtMoneda4 does: it puts "linea" into txtFocus and focuses it, so
    ''' the button and the keyboard take the same route.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    Private Sub EliminarDetalle()
        '/*Eliminar detalle de la imagen*/

        Dim r As Integer
        ' linea holds the selected row as a 1-based number, with 0 meaning no row is selected. A
        ' non-zero value deletes that one line; zero offers to clear the whole detail.
        If linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Devolución") = MsgBoxResult.Yes Then
                Dim ds As New DataSet
                ' r is the 0-based index of the row. linea is reset before the delete so a later
                ' call does not act on the same number again.
                r = linea - 1
                linea = 0
                Try
                    '/*Eliminar detalle*/
                    detDevolucion.Rows(r).Delete()



                    REM/*ELIMINANANDO DE LA TABLA DE SIMDARD*/
                    detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ' The child view is filtered by the product code in TextBox9.Tag, so TextBox9
                    ' must still hold the deleted line's product. Every SIM card row of that
                    ' product is removed, not only those tied to this one line.
                    Dim longtsimcar As Long
                    longtsimcar = detSimcard.DefaultView.Count - 1
                    ' A VB For loop reads its upper bound once, so lowering longtsimcar cannot
                    ' stop it. Instead, each pass deletes view index i, lowers the bound and steps
                    ' i back, and the If test ends the loop. With 3 matching rows, view index 0 is
                    ' deleted three times as the rest move up, longtsimcar falls from 2 to -1, and
                    ' the next pass exits. With no matches the bound is -1 and nothing runs.
                    For i = 0 To longtsimcar
                        If i <= longtsimcar Then
                            detSimcard.DefaultView.Delete(i)
                            longtsimcar -= 1
                            i -= 1
                        Else : Exit For
                        End If
                    Next
                    ' The filter is cleared so the grid and later code see every row again.
                    detSimcard.DefaultView.RowFilter = ""

                    ' With no SIM rows left the grid is unbound; otherwise Lin is renumbered from
                    ' 1 so the numbering has no gaps. r can be reused here because the main row is
                    ' already deleted.
                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.DataSource = Nothing
                    Else

                        For r = 0 To detSimcard.Rows.Count - 1
                            detSimcard.Rows(r).Item("Lin") = r + 1
                        Next

                    End If
                    REM/*ELIMINANDO DE LA TABLA DE DSN*/
                    detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ' DSN rows of the same product are removed with the same bound-and-step-back
                    ' loop, then the table is renumbered or its grid unbound.
                    Dim longtdsn As Long
                    longtdsn = detDsn.DefaultView.Count - 1
                    For i = 0 To longtdsn
                        If i <= longtdsn Then
                            detDsn.DefaultView.Delete(i)
                            longtdsn -= 1
                            i -= 1
                        Else : Exit For
                        End If
                    Next
                    detDsn.DefaultView.RowFilter = ""


                    If detDsn.Rows.Count = 0 Then
                        dgDsn.DataSource = Nothing
                    Else
                        For r = 0 To detDsn.Rows.Count - 1
                            detDsn.Rows(r).Item("Lin") = r + 1
                        Next
                    End If
                    REM/*ELIMINANDO DE LA TABLA DE TARJETAS*/
                    detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ' Card rows of the product go the same way, followed by the same
                    ' renumber-or-unbind step.
                    Dim longtTarjeta As Long
                    longtTarjeta = detTarjeta.DefaultView.Count - 1
                    For i = 0 To longtTarjeta
                        If i <= longtTarjeta Then
                            detTarjeta.DefaultView.Delete(i)
                            longtTarjeta -= 1
                            i -= 1
                        Else : Exit For
                        End If
                    Next
                    detTarjeta.DefaultView.RowFilter = ""


                    If detTarjeta.Rows.Count = 0 Then
                        dgtarjetas.DataSource = Nothing
                    Else
                        For r = 0 To detTarjeta.Rows.Count - 1
                            detTarjeta.Rows(r).Item("Lin") = r + 1
                        Next
                    End If

                Catch ex As Exception
                    ' A failure in the deletes shows the exception text and then asks for a line
                    ' to be selected; execution still goes on to the renumbering below.
                    MsgBox(ex.ToString)
                    Call mensaje("Seleccione una linea!")
                End Try
                '/*Renombrar las lineas*/
                For r = 0 To detDevolucion.Rows.Count - 1
                    ' Main detail lines are renumbered 1..n after the delete so Lin stays a
                    ' gapless sequence.
                    detDevolucion.Rows(r).Item("Lin") = r + 1
                Next

                estadoDetalle = 0

                ' Totals are rebuilt only after the row is gone and the child tables are trimmed.
                MakeTotales()

                ' The currency box TextBox6 is unlocked only when no detail lines remain, so the
                ' currency cannot change under existing lines.
                If detDevolucion.Rows.Count = 0 Then
                    TextBox6.Enabled = True
                Else
                    TextBox6.Enabled = False
                End If
            Else
                ' When the user declines, the grid selection is dropped and focus returns to the
                ' product box.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            ' agregarNuevoDetalle runs whether or not the single-line delete was confirmed.
            agregarNuevoDetalle()

        Else
            ' With no line selected, a Yes clears the main table and all three child tables,
            ' recounts totals to zero, unlocks the currency and returns early. A No falls through
            ' to the grid refresh below.
            If MsgBox("¿Desea eliminar todo el detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Devolución") = MsgBoxResult.Yes Then

                detDevolucion.Rows.Clear()
                detSimcard.Rows.Clear()
                detDsn.Rows.Clear()
                detTarjeta.Rows.Clear()
                MakeTotales()
                TextBox6.Enabled = True
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                TextBox2.Focus()
                Return

            End If
        End If
        ' The grid is rebound and its current cell moved to the last row. TextBox7 and TextBox8
        ' are read-only while lines exist, so the purchase and voucher type cannot change under
        ' them, and they become editable again when the detail is empty.
        If detDevolucion.Rows.Count <> 0 Then
            dgDetalle.DataSource = detDevolucion

            Dim c As Integer
            c = detDevolucion.Rows.Count - 1
            Dim currentCell As New DataGridCell(c, 0)
            dgDetalle.CurrentCell = currentCell

            TextBox7.ReadOnly = True
            TextBox8.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

            TextBox7.ReadOnly = False
            TextBox8.ReadOnly = False
        End If

        TextBox9.Focus()
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress

        Dim i As Short ' /*i = código de la tecla presionada*/

        i = Asc(e.KeyChar) ' /*Código práctico*/

        ' Characters not found in StringCadena turn i into 0 and are swallowed, so Enter and the
        ' asterisk only work here if StringCadena contains them.
        If InStr(StringCadena, Chr(i)) = 0 Then ' /*Si el carácter es válido, enviamos a windows el valor de la tecla presionada*/
            i = 0 '/*Si no es válido, enviamos a windows 0, para que ignore la tecla*/
        End If
        If i = 13 Then '/*Si es enter*/
            TextBox2.Focus()
        End If

        ' An asterisk opens the branch lookup. A Campo_clave_tablas of "0" means nothing was
        ' chosen and leaves the box unchanged. Otherwise the key goes to Tag through Val, the
        ' visible number to Text and the description to Label30.
        If i = 42 Then 'Si es asterisco

            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", " NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox11.Tag = Val(Campo_clave_tablas)
                TextBox11.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If


            ' Marking the asterisk handled keeps it out of the box's text.
            e.Handled = True
        End If

        If i = 0 Then '/*Si está oculta la tecla presionada*/
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim i As Short ' /*i = código de la tecla presionada*/


        i = Asc(e.KeyChar) ' /*Código práctico*/

        ' This is the same StringCadena filter as TextBox11, with the same need for 13 and 42 to
        ' be in the string.
        If InStr(StringCadena, Chr(i)) = 0 Then ' /*Si el carácter es válido, enviamos a windows el valor de la tecla presionada*/
            i = 0 '/*Si no es válido, enviamos a windows 0, para que ignore la tecla*/
        End If
        If i = 13 Then '/*Si es enter*/
            TextBox3.Focus()
        End If

        ' The provider lookup opens only while TextBox2 is editable, and it also lists RUC and
        ' cédula columns. Unlike TextBox11, the key is stored in Tag without Val.
        If i = 42 And TextBox2.ReadOnly = False Then  'Si es asterisco

            Call Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar PROVEEDOR", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas

            End If

            e.Handled = True
        End If

        If i = 0 Then '/*Si está oculta la tecla presionada*/
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim i As Short ' /*i = código de la tecla presionada*/

        i = Asc(e.KeyChar) ' /*Código práctico*/

        ' TextBox3 has no StringCadena filter, so every key reaches the box. Enter moves on to
        ' TextBox4, and an asterisk opens the voucher-type lookup.
        If i = 13 Then '/*Si es enter*/
            TextBox4.Focus()
        End If

        If i = 42 Then 'Si es asterisco

            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas

            End If


            e.Handled = True
        End If

        If i = 0 Then '/*Si está oculta la tecla presionada*/
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim i As Short ' /*i = código de la tecla presionada*/

        i = Asc(e.KeyChar) ' /*Código práctico*/

        ' With no filter, i is 0 only for a NUL character, so the last test fires only for that
        ' character.
        If i = 13 Then '/*Si es enter*/
            TextBox12.Focus()
        End If

        If i = 0 Then '/*Si está oculta la tecla presionada*/
            e.Handled = True
        End If

    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim i As Short ' /*i = código de la tecla presionada*/

        i = Asc(e.KeyChar) ' /*Código práctico*/

        ' Enter on the date goes to TextBox8, the voucher-type box.
        If i = 13 Then '/*Si es enter*/
            TextBox8.Focus()
        End If

        If i = 0 Then '/*Si está oculta la tecla presionada*/
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim i As Short ' /*i = código de la tecla presionada*/

        i = Asc(e.KeyChar) ' /*Código práctico*/

        If i = 13 Then '/*Si es enter*/
            TextBox9.Focus()
        End If

        ' The purchase lookup keeps purchases with ESTADO null or 5 that belong to the provider in
        ' TextBox2.Tag and the voucher type in TextBox8.Tag. Both Tags are pasted into the SQL
        ' text, so they must be set first. The list shows voucher code plus purchase number, the
        ' provider name and the date as dd/mm/yyyy (style 103).
        If i = 42 Then 'Si es asterisco

            Call Buscar_Tabla("COMPRAS C INNER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE " + _
                              "INNER JOIN PROVEEDOR P ON C.CODPROVEEDOR = P.CODPROVEEDOR", _
                               "LTRIM(RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(C.NUMCOMPRA))", _
                                "C.CODCOMPRA", _
                                "RTRIM(C.NUMCOMPRA)", _
                               "Buscar Compras", _
                              "(C.ESTADO IS NULL or ESTADO = 5) AND C.CODPROVEEDOR = " & TextBox2.Tag & " AND C.CODCOMPROBANTE = " & TextBox8.Tag & " AND C.CODEMPRESA = ", "", "", _
                              "LTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE))", _
                               "Proveedor", _
                                "CONVERT(VARCHAR(10),C.FECHACOMPRA,103)", _
                               "Fecha", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                ' Only the key and the number are kept; no description label is filled for the
                ' purchase.
                TextBox7.Tag = Val(Campo_clave_tablas)
                TextBox7.Text = Campo_numero_tablas
            End If

            e.Handled = True
        End If

        If i = 0 Then '/*Si está oculta la tecla presionada*/
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim i As Short ' /*i = código de la tecla presionada*/

        i = Asc(e.KeyChar) ' /*Código práctico*/

        If i = 13 Then '/*Si es enter*/
            TextBox7.Focus()
        End If

        ' This is the same voucher-type lookup as TextBox3, but the key goes through Val and the
        ' description goes to Label23.
        If i = 42 Then 'Si es asterisco

            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", _
                              "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox8.Tag = Val(Campo_clave_tablas)
                TextBox8.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas

            End If

            e.Handled = True
        End If

        If i = 0 Then '/*Si está oculta la tecla presionada*/
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim i As Short ' /*i = código de la tecla presionada*/

        i = Asc(e.KeyChar) ' /*Código práctico*/

        If i = 42 Then 'Si es asterisco

            ' With no purchase chosen, all active products are listed. Once a purchase is set,
            ' only products on that purchase's detail rows or with ACTUALIZARSTOCK = 0 are listed,
            ' with the purchased quantity rounded to CANDECIMALESCANTIDAD decimals, or 0 when no
            ' detail line matches.
            If TextBox7.Text = "" Then
                Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", _
                                  "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", _
                                  "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            Else

                Call Buscar_Tabla("PRODUCTOS P LEFT OUTER JOIN COMPRASDETALLE CD " + _
                                  "ON P.CODPRODUCTO = CD.CODPRODUCTO", _
                                  "P.DESPRODUCTO", "P.CODPRODUCTO", _
                                  "P.CODIGOBARRA", "Buscar Productos", _
                                  "(CD.CODCOMPRA = " & Val(TextBox7.Tag) & " OR P.ACTUALIZARSTOCK = 0) AND P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", _
                                  "", "", "P.CODIGOORIGINAL", "Código Original", _
                                  "CONVERT(VARCHAR, P.FECHAINGRESO, 103)", _
                                  "Ingreso", "ISNULL(ROUND(CD.CANTIDADCOMPRA, " + CANDECIMALESCANTIDAD + "),0)", "Cantidad", "", "", "")
            End If


            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas



            End If

            e.Handled = True
        End If
        ' Enter on an empty product box ends line entry: the detail inputs are cleared, and focus
        ' goes to Grabar when lines exist or to Cancelar when there are none.
        If i = 13 Then
            If TextBox9.Text = "" Then
                LimpiarDetalle()

                If detDevolucion.Rows.Count = 0 Then
                    cmdCancelar.Focus()
                Else
                    cmdGrabar.Focus()
                End If
            Else
                ' When the product's MANEJAVENC value in PRODUCTOS is 1, Fecha3 and TextBox45 are
                ' unlocked and focused first. Otherwise both are locked and emptied, and entry
                ' jumps to TxtMoneda3.
                If funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) = 1 Then
                    Fecha3.ReadOnly = False
                    TextBox45.ReadOnly = False
                    Fecha3.Focus()
                Else
                    Fecha3.ReadOnly = True
                    TextBox45.ReadOnly = True
                    Fecha3.Text = ""
                    TextBox45.Text = ""
                    TxtMoneda3.Focus()

                End If
            End If
        End If
        If i = 0 Then '/*Si está oculta la tecla presionada*/
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress

        Dim i As Short ' /*i = código de la tecla presionada*/

        i = Asc(e.KeyChar) ' /*Código práctico*/

        If i = 13 Then '/*Si es enter*/
            TxtMoneda4.Focus()
        End If

        If i = 0 Then '/*Si está oculta la tecla presionada*/
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress

        Dim i As Short ' /*i = código de la tecla presionada*/

        i = Asc(e.KeyChar) ' /*Código práctico*/

        ' Enter on TxtMoneda4 takes the same step as Volcar2.
        If i = 13 Then '/*Si es enter*/
            txtFocus.Text = "linea"
            txtFocus.Focus()


        End If

        If i = 0 Then '/*Si está oculta la tecla presionada*/
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim i As Short ' /*i = código de la tecla presionada*/

        i = Asc(e.KeyChar) ' /*Código práctico*/

        ' An asterisk opens the currency lookup; TextBox6 gets the key and number but no
        ' description label.
        If i = 42 Then 'Si es asterisco

            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas

            End If

            e.Handled = True
        End If

        ' Enter goes on to TxtMoneda1, whose own Enter leads to the product box TextBox9.
        If i = 13 Then '/*Si es enter*/
            TxtMoneda1.Focus()
        End If

        If i = 0 Then '/*Si está oculta la tecla presionada*/
            e.Handled = True
        End If

    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim i As Short ' /*i = código de la tecla presionada*/

        i = Asc(e.KeyChar) ' /*Código práctico*/

        If i = 13 Then '/*Si es enter*/
            TextBox9.Focus()
        End If


        If i = 0 Then '/*Si está oculta la tecla presionada*/
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown

        ' Arrow keys follow their own chain, which differs from the Enter order. Enter on
        ' TextBox11 goes to TextBox2, but Down goes to TextBox3, and Up wraps around to
        ' TxtMoneda4.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select

    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select

    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select


    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select

    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown


        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                ' Down from the product box goes to Fecha3 even when it is read-only, whereas
                ' Enter skips it for products without the MANEJAVENC flag.
                Fecha3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                ' Down from TxtMoneda4 wraps back to TextBox11, closing the arrow loop.
                TextBox11.Focus()
        End Select
    End Sub
End Class
