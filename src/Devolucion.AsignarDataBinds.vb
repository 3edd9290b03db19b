' Loads a return record (devolución) into the form and manages its detail lines. AsignarDataBinds
' and AsignarDataBindsBuscar briefly bind the header controls to the row that
' sentDevolucion.DsRecorrerDescripcion returns for the code in TextBox1. They then drop those
' bindings so the controls keep plain copies of the values, reformat the currency boxes, and call
' CargarDetalle. CargarDetalle rebuilds detDevolucion by passing each detail row from a data
' reader through the line-entry controls and into MakeDataSet. EliminarDetalle removes the
' selected line and the detSimcard, detDsn and detTarjetas rows for the same product, renumbers
' their Lin columns and recomputes totals. The remaining handlers forward toolbar clicks, swap
' hover images and send focus changes to MoverLinea.
Imports System.Data.SqlClient
Imports System.Globalization.CultureInfo
Imports System.Globalization.DateTimeFormatInfo
Imports sentDevolucion

Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TextBox1 is bound to dtCodigo, so its Text follows whatever position dtCodigo is on. That
    ''' code selects the row loaded into dtDescripcion. Windows Forms throws an ArgumentException
    ''' when a second binding is added for the same control property, so the two clearing calls must
    ''' run before any Add below.
    ''' </summary>
    Private Sub AsignarDataBinds()

        'Limpiamos los databind
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        'Asignamos el codigo
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODDEVOLUCION"))

        'Si hay valor en el texto del codigo
        If IsDBNull(TextBox1.Text) = False Then

            'Si encontramos codigo
            If Val(TextBox1.Text) <> 0 Then

                'Limpiamos el dataset para descripcion
                dtDescripcion.Rows.Clear()

                'Asignamos a la vaiable las columnas de la tabla mediante la funcion dsRecorrerDescripcion
                dtDescripcion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim()))
                ' Each lookup field shows its visible number (NUM*) in Text and keeps the internal
                ' key (COD*) in Tag. Code that saves or looks up related data should read Tag, not
                ' Text.
                TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
                TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
                Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
                TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
                TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
                Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
                TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
                TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
                Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
                TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDEVOLUCION"))
                Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHADEVOLUCION"))
                TextBox20.DataBindings.Add(New Binding("Text", dtDescripcion, "TIMBRADO"))
                TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
                TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
                Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
                ' Runs after the currency fields are bound and before the amount boxes receive
                ' values, so whatever it reads from the currency controls already reflects this
                ' record.
                DecimalMoneda()
                TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
                TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
                TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
                TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
                TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
                TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
                TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDEVOLUCION"))
                TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTEVENTA"))
                TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTEVENTA"))
                Label23.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTEVENTA"))
                TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
                TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENTA"))
                TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
                TextBox13.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
                Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
                Label61.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDEVOLUCION"))
                TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
                ' With the binding active, TextBox18 already shows ESTADO. An empty value or "0"
                ' leaves CheckBox1 unchecked; any other value, such as "1", checks it.
                If TextBox18.Text = "" Or TextBox18.Text = "0" Then
                    CheckBox1.Checked = False
                Else
                    CheckBox1.Checked = True
                End If

                ' Removing the bindings leaves the values the bindings pushed into the controls.
                ' From here on, edits on the form no longer write back into dtDescripcion.
                LimpiarDatabinds()
                LimpiarDatabindsMoneda()

                ' Each currency box gets its own current text passed back through TextoSQL.
                ' TxtMoneda9 and TxtMoneda17 have no binding above, so they are reformatted from
                ' whatever they already held.
                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda12.TextoSQL(TxtMoneda12.Text)
                TxtMoneda17.TextoSQL(TxtMoneda17.Text)

                ' IvaPredeterminado runs only when CALCIVA is 1, before the detail lines: MakeDataSet
                ' divides their taxed lines by its coefficient.
                If CALCIVA = 1 Then
                    IvaPredeterminado()
                End If

                CargarDetalle()

                ' These three loaders run only in this method. AsignarDataBindsBuscar does not
                ' refresh the SIM card, DSN and card grids.
                CargarDsnBinds()
                CargarSimCardBinds()
                CargarTpyBinds()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like AsignarDataBinds, with three differences: it does not bind TextBox1 to dtCodigo
    ''' and uses whatever code TextBox1 already contains, it fetches dtDescripcion before checking
    ''' that code, and it skips the DSN, SIM card and card loaders.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dtDescripcion.Rows.Clear()
        ' Val reads the leading number of the trimmed text: "12" and "12abc" both give 12, and
        ' non-numeric text gives 0. The query runs even when the result is 0, but the check below
        ' then stops any binding.
        dtDescripcion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim()))

        If IsDBNull(TextBox1.Text) = False Then
            If Val(TextBox1.Text) <> 0 Then
                TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
                TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
                Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
                TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
                TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
                Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
                TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
                TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
                Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
                TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDEVOLUCION"))
                Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHADEVOLUCION"))
                TextBox20.DataBindings.Add(New Binding("Text", dtDescripcion, "TIMBRADO"))
                TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
                TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
                Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
                DecimalMoneda()
                TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
                TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
                TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
                TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
                TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
                TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
                TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDEVOLUCION"))
                TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTEVENTA"))
                TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTEVENTA"))
                Label23.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTEVENTA"))
                TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
                TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENTA"))
                TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
                TextBox13.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
                Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
                Label61.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDEVOLUCION"))
                TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
                If TextBox18.Text = "" Or TextBox18.Text = "0" Then
                    CheckBox1.Checked = False
                Else
                    CheckBox1.Checked = True
                End If

                LimpiarDatabinds()
                LimpiarDatabindsMoneda()

                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda12.TextoSQL(TxtMoneda12.Text)
                TxtMoneda17.TextoSQL(TxtMoneda17.Text)

                If CALCIVA = 1 Then
                    IvaPredeterminado()
                End If

                CargarDetalle()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the detail table for the return in TextBox1. Each reader row is staged in the
    ''' line-entry controls, MakeDataSet is called while those controls hold the row, and the
    ''' controls are then cleared for the next row.
    ''' </summary>
    Sub CargarDetalle()

        'Se limpian las cajas de texto del detalle
        LimpiarDetalle()

        ' dr is a form-level reader shared with this method's Finally block, which closes it.
        dr = sentDevolucion.drDetalle(Val(TextBox1.Text))

        ' The detail table structure must exist before the loop, because MakeDataSet is called on
        ' every row.
        MakeTable()

        Try
            While dr.Read

                TextBox9.Tag = dr.Item("CODPRODUCTO")
                CodigoLinea.Text = dr.Item("CODLINEA")
                TextBox9.Text = dr.Item("CODIGOBARRA")

                TextBox10.Text = dr.Item("DESPRODUCTO")

                Fecha3.Text = dr.Item("FECHAVCTO")
                TextBox45.Text = dr.Item("LOTE")
                ' Overwritten on every row, so after the loop ClienteExento holds the value from
                ' the last detail row read.
                ClienteExento = dr.Item("CLIENTEEXENTO")

                TxtMoneda3.TextoSQL(dr.Item("CANTIDADDEVUELTA"))
                ' The quantity and price are read back from the boxes after TextoSQL has formatted
                ' them. VB's implicit String-to-Decimal conversion uses the current culture, so
                ' the box text must parse in that culture.
                Dim cant As Decimal = TxtMoneda3.Text

                TxtMoneda4.TextoSQL(dr.Item("PRECIOBRUTO"))
                Dim precio As Decimal = TxtMoneda4.Text

                ' A taxed line puts its amount in TxtMoneda6 and zero in TxtMoneda5; an untaxed
                ' line does the reverse. Example: price 1500, quantity 2, iva 10 puts 3000 in
                ' TxtMoneda6 and 0 in TxtMoneda5; with iva 0, TxtMoneda5 gets 3000.
                If dr.Item("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(precio * cant)
                Else
                    TxtMoneda5.TextoSQL(precio * cant)
                    TxtMoneda6.Text = 0
                End If

                ' The product's currency code goes into TextBox10.Tag before the two quotation
                ' routines run, so they work with this row's currency rather than the previous
                ' row's.
                TextBox10.Tag = dr.Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))
                TxtMoneda18.TextoSQL(dr.Item("COSTOULTIMO"))
                TxtMoneda14.TextoSQL(dr.Item("COSTOPROMEDIO"))
                TxtMoneda19.TextoSQL(dr.Item("IVA"))
                TxtMoneda21.TextoSQL(dr.Item("DESC"))

                ' MakeDataSet consumes the controls as they are now. LimpiarDetalle must follow it
                ' so no value carries over into the next row.
                MakeDataSet()

                LimpiarDetalle()
            End While
        Finally
            ' If reading a row throws, the reader is still closed and the grid is still set up
            ' before the exception leaves the method.
            dr.Close()
            MakeDataStyle()

            Try
                ' When there are rows, the grid is bound and the cursor moves to column 0 of the
                ' last row. For example, 3 rows select cell (2, 0). An empty table clears the
                ' styles and unbinds the grid, so no columns from the previous record remain.
                If Not detDevolucion.Rows.Count = 0 Then
                    dgDetalle.DataSource = detDevolucion
                    Dim ultima_fila As Integer = detDevolucion.Rows.Count - 1
                    Dim ultima_celda As DataGridCell
                    ultima_celda = New DataGridCell(ultima_fila, 0)
                    dgDetalle.CurrentCell = ultima_celda
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex2 As Exception
                ' Shows the full exception text, including the stack trace, to the user.
                MsgBox(ex2.ToString)
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' The toolbar buttons only forward to the form's record routines, so any behaviour change
    ''' belongs in those routines, not here.
    ''' </summary>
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

    ''' <summary>
    ''' Stores the keyword "linea" in txtFocus and then gives it focus. Code that reacts to txtFocus
    ''' can read this text to know which action was requested.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        Buscar()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Opens the shared search over PRODUCTOS. The selection comes back through Campo_clave_tablas
    ''' (the key) and Campo_numero_tablas (the barcode shown). A key of "0" means nothing was
    ''' chosen, and TextBox9 is left unchanged.
    ''' </summary>
    Sub Buscar()
        MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> "0" Then
            TextBox9.Tag = Val(Campo_clave_tablas)
            TextBox9.Text = Campo_numero_tablas
        End If
    End Sub


    ''' <summary>
    ''' Linea is the 1-based number of the selected detail line, and 0 means no line is selected.
    ''' With 0 the confirmation is skipped, but the grid is still refreshed at the end.
    ''' </summary>
    Private Sub EliminarDetalle()

        If Linea <> 0 Then
            Dim pregunta As New frmMensaje
            pregunta.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            pregunta.ShowDialog()

            If pregunta.DialogResult = DialogResult.Yes Then
                Dim dr4 As New DataSet
                ' Converts the 1-based line number to a row index: Linea 3 deletes row 2. Linea is
                ' reset before the delete, so the line counts as deselected even if the delete
                ' fails.
                Dim linea_borrar As Integer = Linea - 1
                Linea = 0
                Try
                    detDevolucion.Rows(linea_borrar).Delete()

                    ' The filter uses the product code in TextBox9.Tag, which must still belong to
                    ' the selected line. An empty Tag produces an invalid filter expression, and
                    ' the Catch below then reports "Seleccione una linea!".
                    detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    Dim i_simcard As Long = detSimcard.DefaultView.Count - 1

                    ' The loop keeps deleting view index 0 because the filtered view shrinks after
                    ' each delete. Example with 3 matches: i starts at 2. The first pass deletes
                    ' index 0, sets i to 1, and the counter steps back to -1, so Next returns it
                    ' to 0. The second pass deletes again and sets i to 0. The third pass deletes
                    ' again and sets i to -1. Then 0 <= -1 fails and Exit For ends the loop.
                    For contador_elementos_simcard = 0 To i_simcard
                        If contador_elementos_simcard <= i_simcard Then
                            detSimcard.DefaultView.Delete(contador_elementos_simcard)
                            i_simcard = i_simcard - 1
                            contador_elementos_simcard = contador_elementos_simcard - 1
                        Else
                            Exit For
                        End If
                    Next

                    ' The filter is cleared before renumbering so that Lin is rewritten over all
                    ' remaining rows, not only the filtered ones.
                    detSimcard.DefaultView.RowFilter = ""

                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.DataSource = Nothing
                    Else
                        ' Remaining rows are renumbered 1..n in table order, so Lin stays
                        ' continuous after a deletion.
                        For h = 0 To detSimcard.Rows.Count - 1
                            detSimcard.Rows(h).Item("Lin") = h + 1
                        Next

                    End If


                    ' Same filtered delete and renumbering as for SIM cards, applied to the DSN
                    ' rows of the same product.
                    detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    Dim i_dsn As Long = detDsn.DefaultView.Count - 1

                    For contador_elementos_dsn = 0 To i_dsn
                        If contador_elementos_dsn <= i_dsn Then
                            detDsn.DefaultView.Delete(contador_elementos_dsn)
                            i_dsn = i_dsn - 1
                            contador_elementos_dsn = contador_elementos_dsn - 1
                        Else
                            Exit For
                        End If
                    Next

                    detDsn.DefaultView.RowFilter = ""

                    If detDsn.Rows.Count = 0 Then
                        dgDsn.DataSource = Nothing
                    Else
                        For h = 0 To detDsn.Rows.Count - 1
                            detDsn.Rows(h).Item("Lin") = h + 1
                        Next

                    End If

                    ' Same filtered delete and renumbering again, for the card rows of the same
                    ' product.
                    detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    Dim i_telecel As Long = detTarjetas.DefaultView.Count - 1

                    For contador_elementos_telecel = 0 To i_telecel
                        If contador_elementos_telecel <= i_telecel Then
                            detTarjetas.DefaultView.Delete(contador_elementos_telecel)
                            i_telecel = i_telecel - 1
                            contador_elementos_telecel = contador_elementos_telecel - 1
                        Else
                            Exit For
                        End If
                    Next

                    detTarjetas.DefaultView.RowFilter = ""

                    If detTarjetas.Rows.Count = 0 Then
                        dgTarjeta.DataSource = Nothing
                    Else
                        For h = 0 To detTarjetas.Rows.Count - 1
                            detTarjetas.Rows(h).Item("Lin") = h + 1
                        Next

                    End If

                Catch ex As Exception
                    ' Any failure in the block above shows this message, and execution continues
                    ' with renumbering and totals.
                    Mensajes("Seleccione una linea!")
                End Try

                'Volvemos a organizar de nuevo los elementos de la matris de cantidad de items
                For h = 0 To detDevolucion.Rows.Count - 1
                    detDevolucion.Rows(h).Item("Lin") = h + 1
                Next

                ' Totals are recomputed from the remaining lines after every deletion.
                EstadoDetalle = 0
                MakeTotales()
                ' Once the last line is gone, TextBox7 becomes editable again. GroupBox2 is
                ' re-enabled only if TextBox8 and TextBox7 are both empty.
                If detDevolucion.Rows.Count = 0 Then
                    If TextBox8.Text = "" And TextBox7.Text = "" Then
                        GroupBox2.Enabled = True
                    End If
                    TextBox7.ReadOnly = False
                End If
            Else
                ' When the user declines, the row is deselected and focus returns to the product
                ' code field.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If

            LimpiarDetalle()
            pregunta.Dispose()
        End If

        ' Same grid refresh as in CargarDetalle; it also runs when no line was selected.
        If Not detDevolucion.Rows.Count = 0 Then
            dgDetalle.DataSource = detDevolucion
            Dim ultima_fila As Integer = detDevolucion.Rows.Count - 1
            Dim ultima_celda As DataGridCell
            ultima_celda = New DataGridCell(ultima_fila, 0)
            dgDetalle.CurrentCell = ultima_celda
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Each button is a pair of controls: moving the mouse over the idle image shows the active
    ''' one, and leaving the active one restores the idle image.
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

    ''' <summary>
    ''' Each line-entry field tells MoverLinea that it gained focus (True) or lost it (False),
    ''' passing itself as sender.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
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
    ''' Stores the keyword "agregarNuevoDetalle()" in txtFocus and then gives it focus, the same way
    ''' the Volcar2 handlers request "linea".
    ''' </summary>
    Private Sub Nuevo2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Deleting a line from the button goes through the same confirmation and cleanup as described
    ''' in EliminarDetalle.
    ''' </summary>
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

End Class
