' Loads a stored return document into this form and manages its detail lines. AsignarDataBinds
' takes the key from dtCodigo into TextBox1 and fetches the header through
' sentDevolucion.DsRecorrerDescripcion. It binds the header fields to controls only long enough to
' copy their values, then removes the bindings and loads the detail lines through CargarDetalle.
' Each detail line passes through the same entry controls the user edits and is then appended to
' detDevolucion by MakeDataSet. The form shares TextBox1 as the document key, and detDevolucion,
' detSimcard, detDsn, detTarjetas and Me.Linea as detail state; EliminarDetalle edits that state
' and renumbers it.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

#Region " CODIGO DE PROGRAMADOR PARA LOS BOTONES ESTANDARES"

    ''' <summary>
    ''' Header loader for the record currently selected in dtCodigo; it also refreshes the detail
    ''' grid and the dependent Dsn, sim card and card tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        ' Windows Forms rejects a second binding for the same control property, so any bindings
        ' left from the previous record are removed before new ones are added.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' TextBox1 is the only control bound to dtCodigo; its text becomes the key for both the
        ' header query and the detail query in CargarDetalle.
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODDEVOLUCION"))
        If IsDBNull(TextBox1.Text) Then Exit Sub
        ' Val gives 0 for empty or non-numeric text, for example "" or "abc", so when no record is
        ' selected the method stops with the other controls left unbound.
        If Val(TextBox1.Text) = 0 Then Exit Sub
        dtDescripcion.Rows.Clear()
        ' Val(" 15 ".Trim) gives 15, and that code selects the header row whose columns are bound
        ' below.
        dtDescripcion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        ' In each pair the Text shows the visible number and the Tag keeps the internal code;
        ' sucursal, comprobante, moneda, sale comprobante, sale and vendedor follow the same
        ' pattern.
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

        ' Runs once the currency fields hold this record's values and before the amount fields are
        ' bound.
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

        ' Label61 shows the same NUMDEVOLUCION as TextBox4.
        Label61.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDEVOLUCION"))


        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
        ' An empty ESTADO or "0" leaves CheckBox1 unchecked; any other text, for example "1",
        ' checks it. Or evaluates both comparisons.
        If TextBox18.Text = "" Or TextBox18.Text = "0" Then
            CheckBox1.Checked = False
        Else
            CheckBox1.Checked = True
        End If

        ' The bound values are already copied, so the bindings are dropped; the controls keep
        ' their text, and later edits do not write back to dtDescripcion.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each amount control passes its own current text through TextoSQL. TxtMoneda9 and
        ' TxtMoneda17 are not bound above, so they are reprocessed with whatever text they already
        ' hold.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        ' The default VAT step (only when Principal.CALCIVA is 1) runs before the detail lines are
        ' loaded after the header: MakeDataSet divides their taxed lines by its coefficient.
        If Principal.CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        CargarDetalle()

        ' The Dsn, sim card and card tables are loaded only after the detail lines.
        CargarDsnBinds()
        CargarSimCardBinds()
        CargarTpyBinds()
    End Sub
    ''' <summary>
    ''' Search variant of AsignarDataBinds. It does not bind TextBox1 to dtCodigo, so it uses
    ''' whatever key TextBox1 already holds. It ends after CargarDetalle and does not load the Dsn,
    ''' sim card or card tables.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        ' The header query runs before the key is checked, so with TextBox1 "0" dtDescripcion is
        ' still replaced by the result for 0 before the method exits.
        dtDescripcion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        If IsDBNull(TextBox1.Text) Then Exit Sub
        If Val(TextBox1.Text) = 0 Then Exit Sub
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

        If Principal.CALCIVA = 1 Then
            IvaPredeterminado()
        End If

        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Rebuilds detDevolucion from the stored lines of the document in TextBox1. The detail entry
    ''' controls act as a staging buffer: each reader row is written into them, MakeDataSet turns
    ''' them into a grid row, and LimpiarDetalle empties them for the next row.
    ''' </summary>
    Public Sub CargarDetalle()
        LimpiarDetalle()
        dr = sentDevolucion.drDetalle(Val(TextBox1.Text))
        ' MakeTable is called before reading, so the rows added by MakeDataSet go into the table
        ' it prepares.
        MakeTable()
        Try
            While (dr.Read() = True)
                TextBox9.Tag = dr.Item("CODPRODUCTO")
                CodigoLinea.Text = dr.Item("CODLINEA")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                ClienteExento = dr.Item("CLIENTEEXENTO")
                TxtMoneda3.TextoSQL(dr.Item("CANTIDADDEVUELTA"))
                Dim Cantidad, Precio As Decimal
                ' Cantidad and Precio are read back from the controls after TextoSQL, so the
                ' arithmetic uses the text those controls end up showing.
                Cantidad = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr.Item("PRECIOBRUTO"))
                Precio = TxtMoneda4.Text
                ' A positive iva puts the line total into TxtMoneda6 and zero into TxtMoneda5;
                ' otherwise the total goes to TxtMoneda5. For example, quantity 2 at price 5000
                ' with iva 10 gives TxtMoneda6 = 10000 and TxtMoneda5 = 0.
                If dr.Item("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Precio * Cantidad)
                Else
                    TxtMoneda5.TextoSQL(Precio * Cantidad)
                    TxtMoneda6.Text = 0
                End If
                ' The product's currency code must be in TextBox10.Tag before the two per-line
                ' routines after it run.
                TextBox10.Tag = dr.Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))
                TxtMoneda18.TextoSQL(dr.Item("COSTOULTIMO"))
                TxtMoneda14.TextoSQL(dr.Item("COSTOPROMEDIO"))
                TxtMoneda19.TextoSQL(dr.Item("IVA"))
                TxtMoneda21.TextoSQL(dr.Item("DESC"))
                MakeDataSet()
                ' Clearing here keeps values from one reader row from carrying into the next.
                LimpiarDetalle()
            End While
        Finally
            ' In Finally, so the reader is closed and the grid refreshed even when a row fails to
            ' convert; that exception still propagates, because the outer Try has no Catch.
            dr.Close()
            MakeDataStyle()
            Try
                ' With rows, the grid shows detDevolucion and its current cell moves to the last
                ' row, for example row 2, column 0 when there are 3 rows. With none, its styles
                ' and source are cleared so no earlier lines remain visible.
                If detDevolucion.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detDevolucion
                    Dim pos As Integer
                    pos = detDevolucion.Rows.Count - 1
                    Dim ultimafila As DataGridCell
                    ultimafila = New DataGridCell(pos, 0)
                    dgDetalle.CurrentCell = ultimafila
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Any failure while the grid is set up is shown as the full exception text instead
                ' of propagating.
                MsgBox(ex.ToString)
            End Try
        End Try


    End Sub

    ''' <summary>
    ''' The standard toolbar handlers here only forward to the form's record routines Nuevo,
    ''' Modificar, Grabar, Cancelar, Eliminar and the navigation routines.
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

#End Region

    ''' <summary>
    ''' txtFocus receives a command text and then the focus; what happens next depends on the code
    ''' reacting to txtFocus.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub


    ''' <summary>
    ''' Opens the product search and returns focus to the barcode field whether or not a product was
    ''' chosen.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        Buscar()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' The arguments give the search the PRODUCTOS table, the description, key and barcode columns,
    ''' and the dialog title.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
        ' A key of "0" means nothing was chosen, so the barcode field keeps its previous Tag and
        ' Text.
        If Not MdBuscador.Campo_clave_tablas = "0" Then
            ' The product code goes to Tag as a number, and the chosen barcode to Text.
            TextBox9.Tag = Val(MdBuscador.Campo_clave_tablas)
            TextBox9.Text = MdBuscador.Campo_numero_tablas
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected detail line after confirmation, together with every sim card, Dsn and
    ''' card row for the product code in TextBox9.Tag, then renumbers all the tables and recomputes
    ''' totals.
    ''' </summary>
    Private Sub EliminarDetalle()

        ' Me.Linea is the 1-based selected line, and 0 means no line is selected; in that case
        ' only the grid refresh at the end runs.
        If Me.Linea <> 0 Then
            Dim Mensaje As New frmMensaje
            Mensaje.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            Mensaje.ShowDialog()
            If Mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim dts As New DataSet
                Dim LineaTemp As Integer
                ' The line number is turned into a row index, for example Linea 3 becomes row 2,
                ' and Linea is reset before the delete so it no longer points at the removed row.
                LineaTemp = Me.Linea - 1
                Me.Linea = 0

                Try
                    detDevolucion.Rows(LineaTemp).Delete()


                    '--- Borramos el detalle del simcard---
                    Dim ContadorSimcard As Long
                    ' The dependent rows are found by the product code in TextBox9.Tag, so that
                    ' Tag must hold the deleted line's product; the filter reads, for example,
                    ' "CodProducto = 15 ".
                    detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ContadorSimcard = detSimcard.DefaultView.Count - 1
                    ' The For limit is fixed when the loop starts, and each delete drops a row
                    ' from the filtered view. Stepping i back keeps it at 0 while the counter
                    ' shrinks. With 2 matches the counter starts at 1: delete and go to 0, delete
                    ' and go to -1, then 0 <= -1 fails and Exit For ends the loop.
                    For i = 0 To ContadorSimcard
                        If i <= ContadorSimcard Then
                            detSimcard.DefaultView.Delete(i)
                            ContadorSimcard = ContadorSimcard - 1
                            i = i - 1
                        Else
                            Exit For
                        End If
                    Next
                    ' The filter is cleared before renumbering, so Lin is rewritten as 1 to n over
                    ' all the rows.
                    detSimcard.DefaultView.RowFilter = ""
                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.DataSource = Nothing
                    Else
                        For i = 0 To detSimcard.Rows.Count - 1
                            detSimcard.Rows(i)("Lin") = i + 1
                        Next
                    End If

                    '--- Borramos el detalle del Dsn ---
                    Dim ContadorDsn As Long
                    ' Same filtered delete-and-renumber sequence as the sim card table, applied to
                    ' detDsn.
                    detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ContadorDsn = detDsn.DefaultView.Count - 1
                    For i = 0 To ContadorDsn
                        If i <= ContadorDsn Then
                            detDsn.DefaultView.Delete(i)
                            ContadorDsn = ContadorDsn - 1
                            i = i - 1
                        Else
                            Exit For
                        End If
                    Next
                    detDsn.DefaultView.RowFilter = ""
                    If detDsn.Rows.Count = 0 Then
                        dgDsn.DataSource = Nothing
                    Else
                        For i = 0 To detDsn.Rows.Count - 1
                            detDsn.Rows(i)("Lin") = i + 1
                        Next
                    End If

                    '--- Borramos el detalle del Tarjeta ---
                    Dim ContadorTarjeta As Long
                    ' Same sequence again for the card table detTarjetas.
                    detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ContadorTarjeta = detTarjetas.DefaultView.Count - 1
                    For i = 0 To ContadorTarjeta
                        If i <= ContadorTarjeta Then
                            detTarjetas.DefaultView.Delete(i)
                            ContadorTarjeta = ContadorTarjeta - 1
                            i = i - 1
                        Else
                            Exit For
                        End If
                    Next
                    detTarjetas.DefaultView.RowFilter = ""
                    If detTarjetas.Rows.Count = 0 Then
                        dgTarjeta.DataSource = Nothing
                    Else
                        For i = 0 To detTarjetas.Rows.Count - 1
                            detTarjetas.Rows(i)("Lin") = i + 1
                        Next
                    End If
                Catch ex As Exception
                    ' Any failure in the deletions, for example an index past the last row, is
                    ' reported as a request to select a line.
                    Mensajes("Seleccione una linea!")
                End Try
                ' Renumbers the detail lines so Lin stays 1 to n after the removal.
                For i = 0 To detDevolucion.Rows.Count - 1
                    detDevolucion.Rows(i)("Lin") = i + 1
                Next

                EstadoDetalle = 0
                ' Totals are recomputed from the remaining lines.
                MakeTotales()

                ' When no lines remain, the sale number becomes editable again, and GroupBox2 is
                ' enabled only if the sale comprobante and sale number are both empty.
                If detDevolucion.Rows.Count = 0 Then
                    If TextBox8.Text = "" And TextBox7.Text = "" Then
                        GroupBox2.Enabled = True
                    End If
                    TextBox7.ReadOnly = False
                End If
            Else
                ' A declined confirmation only clears the grid selection and returns focus to the
                ' barcode field.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            ' Entry controls are cleared whatever the answer, and the dialog is then released.
            Call LimpiarDetalle()
            Mensaje.Dispose()
        End If
        ' The refresh runs whether or not anything was deleted; it shows the last row as in
        ' CargarDetalle, or clears the grid when it is empty.
        If detDevolucion.Rows.Count <> 0 Then
            dgDetalle.DataSource = detDevolucion
            Dim pos As Integer
            pos = detDevolucion.Rows.Count - 1
            Dim ultimafila As DataGridCell
            ultimafila = New DataGridCell(pos, 0)
            dgDetalle.CurrentCell = ultimafila
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

  

#Region "Mues_Ocul_Botones"
    ''' <summary>
    ''' Each button is a pair of controls: hovering hides version 1 and shows version 2, and leaving
    ''' version 2 restores version 1. The click handlers are attached to the version 2 controls.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
#End Region

#Region "Codigo del programador para movel la linea en la dgs"

    ''' <summary>
    ''' The six detail entry controls call MoverLinea with True when they gain focus and False when
    ''' they lose it.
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

#End Region

    ''' <summary>
    ''' Passes the command text "agregarNuevoDetalle()" through txtFocus, the same way the Volcar2
    ''' click passes "linea".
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
    ''' The delete button acts on the line whose 1-based number is in Me.Linea.
    ''' </summary>
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
End Class
