' Handles the purchase-order screen: loading a stored order, the toolbar buttons, the detail-line
' grid and keyboard movement between fields. Loading binds the header controls to a one-row table
' returned by sentOrdenCompra, copies the values, then removes the bindings. The order's lines are
' then read into detOrdenCompra and shown in dgDetalle. Many lookup fields keep the visible number
' in Text and the internal code in Tag, and later lookups read the Tag. Enter moves focus along a
' fixed chain of fields, "*" opens a search window through MdBuscador, and writing a command text
' into txtFocus before focusing it is how the line controls ask for a line to be committed.
Imports System.Data.SqlClient
Partial Public Class OrdenCompra
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region

#Region " Mantenimiento "
    ''' <summary>
    ''' Loads the order whose number is typed in TextBox1, not the value passed in, and then its
    ''' detail lines; a blank or non-numeric TextBox1 gives Val 0, so nothing is loaded and the form
    ''' is left with its bindings cleared.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        ' Existing bindings must go first, because WinForms throws if a second binding is added
        ' for a property that is already bound, as happens on every load after the first.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Dispose()
        dtDescripcion.Clear()
        dtDescripcion = sentOrdenCompra.DsRecorrerDescripcion(Val(Me.TextBox1.Text.Trim), EmpCodigo)
        If Val(Me.TextBox1.Text) <> 0 Then
            ' Each lookup field gets two bindings: Text shows the user-facing number and Tag keeps
            ' the internal code that later queries use.
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
            TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
            Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPROVEEDOR"))

            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

            TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "PLAZO"))
            Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMORDENCOMPRA"))
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAORDEN"))

            TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
            DecimalMoneda()
            DecimalCotizacion()

            TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTRANSPORTE"))
            TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSPORTE"))
            Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTRANSPORTE"))

            TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

            TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRESPONSABLE"))
            Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRESPONSABLE"))
            ' The printer lookup concatenates the branch and voucher-type Tag values into its
            ' condition, so it must run after those Tags are filled by the bindings above.
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

            ' Once values are copied, the bindings are dropped: the controls keep their text,
            ' edits no longer write back to dtDescripcion, and the next load can bind again
            ' without conflict.
            LimpiarDatabinds()
            LimpiarDatabindsMoneda()

            ' The exchange rates are passed back through TextoSQL only after unbinding, so the
            ' bound values cannot overwrite the result.
            TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
            ' The detail is loaded last so the grid matches the same order number as the header.
            CargarDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Uses the line-entry controls as a staging area: each reader row is written into them as if
    ''' typed, MakeDataSet is called, and limpiarDetalle empties them before the next row.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()
        Dim ImporteGravado As Decimal
        Dim Cantidad As Decimal

        ' A new DataSet drops whatever lines a previous order left behind before MakeTable runs.
        myDataSet = New DataSet()
        dr = sentOrdenCompra.drDetalle(Val(Me.TextBox1.Text))
        MakeTable()
        Try
            While dr.Read()
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                Me.TxtMoneda3.TextoSQL(dr("CANTIDAD"))
                ' The quantity is read back from the control, so it is the value as TextoSQL left
                ' it, not the raw column.
                Cantidad = TxtMoneda3.Text
                Me.TxtMoneda4.TextoSQL(dr("COSTO"))
                ImporteGravado = TxtMoneda4.Text
                ' Line amount is quantity times cost, e.g. CANTIDAD 3 and COSTO 12.50 give 37.50
                ' in TxtMoneda5.
                Me.TxtMoneda5.TextoSQL(Cantidad * ImporteGravado)
                TextBox10.Tag = dr("codmoneda")
                Me.TxtMoneda18.TextoSQL(dr("ULTIMOCOSTO"))
                Me.TxtMoneda19.TextoSQL(dr("PORCENTAJEIVA"))
                Me.DecimalCotizacionProducto()
                Me.CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            MakeDataStyle()
            Try
                ' With rows, the grid is bound and the current cell moves to the last line, e.g. 4
                ' rows put it on row 3, column 0; with none, styles and source are cleared so no
                ' stale columns stay.
                If detOrdenCompra.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detOrdenCompra")
                    Dim fila As Integer = detOrdenCompra.Rows.Count - 1
                    Dim cel As DataGridCell = New DataGridCell(fila, 0)
                    dgDetalle.CurrentCell = cel
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Grid errors are only shown to the user, not rethrown, so focus still moves on.
                MsgBox(ex.ToString)
            End Try
            cmdNuevo.Focus()
        End Try
    End Sub


#End Region

#Region " Codigo generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' The toolbar click handlers only delegate, so the button logic lives in Nuevo, Modificar,
    ''' Grabar and the other routines.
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

#Region "Codigo Detalle"
    ''' <summary>
    ''' Sends the "linea" command through txtFocus, the same signal Enter in the cost field sends,
    ''' so both paths commit a line the same way.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' Linea holds the 1-based number of the selected grid line, and 0 means none, in which case no
    ''' confirmation is shown and only the grid is refreshed.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim ds As New DataSet
                ' The row index is one less than the line number, e.g. Linea 3 deletes row 2;
                ' Linea is reset at once so pressing again without reselecting does nothing.
                Dim indice As Integer = Linea - 1
                Linea = 0
                Try
                    detOrdenCompra.Rows(indice).Delete()
                Catch ex As Exception
                    Me.Mensajes("Seleccione una linea!")
                End Try

                For indice = 0 To detOrdenCompra.Rows.Count - 1
                    detOrdenCompra.Rows(indice)("Lin") = indice + 1
                Next indice
                Me.EstadoDetalle = 0
                MakeTotales()
                ' Currency and rate fields become editable again only when no lines are left.
                If detOrdenCompra.Rows.Count = 0 Then
                    Me.TextBox6.ReadOnly = False
                    Me.TxtMoneda1.ReadOnly = False
                    Me.TxtMoneda2.ReadOnly = False
                End If
            Else
                ' On a No answer the selection is cleared and focus returns to the barcode field
                ' for entry.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            Me.limpiarDetalle()
            msg.Dispose()
        End If

        ' Same grid refresh as in CargarDetalle: the last line becomes current, or the grid is
        ' emptied when no rows remain.
        If detOrdenCompra.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detOrdenCompra")
            Dim fila As Integer = detOrdenCompra.Rows.Count - 1
            Dim cel As DataGridCell = New DataGridCell(fila, 0)
            dgDetalle.CurrentCell = cel
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Each button is a pair of controls with one visible at a time: moving over the plain one
    ''' swaps in the other, and leaving the other swaps back.
    ''' </summary>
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
    ''' <summary>
    ''' Focus changes on the line-entry fields call MoverLinea with True on enter and False on
    ''' leave.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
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
    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, False)
    End Sub
    ''' <summary>
    ''' Posts a different command text, "agregarNuevoDetalle()", through the same txtFocus signal.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

#End Region

#Region "Key Press"
    ''' <summary>
    ''' Characters not found in StringCadena are swallowed by setting KeyAscii to 0; Enter only
    ''' moves to TextBox3 if StringCadena contains Chr(13).
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox3.Focus()
            If KeyAscii = Asc("*") And TextBox2.ReadOnly = False Then
                ' "*" opens the supplier search only while the field is editable; a key of 0 means
                ' nothing was chosen, so the fields stay unchanged.
                MdBuscador.Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = MdBuscador.Campo_numero_tablas
                    ' The label is filled from the supplier table as surname plus name, not from
                    ' the search window's own description.
                    Label19.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", MdBuscador.Campo_clave_tablas, EmpCodigo)
                End If
                ' The "*" is always swallowed so it never appears in the field.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then Fecha1.Focus()
        ' Voucher-type search: on a choice, Tag gets the code, Text the number and the label the
        ' search window's own description.
        If KeyAscii = Asc("*") And TextBox3.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' KeyAscii is 0 here only for a null character, since these handlers filter nothing.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then Fecha1.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        ' Header Enter chain: TextBox2, TextBox3, Fecha1, TextBox18, then TextBox7.
        If KeyAscii = 13 Then TextBox18.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        ' Currency search follows the same Tag, Text and label pattern, only while TextBox6 is
        ' editable.
        If KeyAscii = Asc("*") And TextBox6.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Me.Label21.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' Second header chain: TextBox6, TxtMoneda1, TxtMoneda2, then TextBox5.
        If KeyAscii = 13 Then TxtMoneda1.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda2.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox5.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        ' Product search runs only while cmdGrabar is enabled; the "*" is swallowed either way.
        If KeyAscii = Asc("*") Then
            If Me.cmdGrabar.Enabled = True Then
                ConsultaProductos()
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = MdBuscador.Campo_clave_tablas.Trim
                    TextBox9.Text = MdBuscador.Campo_numero_tablas.Trim
                End If
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys move through the line fields: Up from the barcode field leaves the line for the
    ''' second rate field.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda2.Focus()
            Case Keys.Down : TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda4.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TxtMoneda4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter in the cost field commits the line by sending the "linea" command through txtFocus.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda3.Focus()
            ' Down from the cost field wraps back to the barcode field to start the next line.
            Case Keys.Down : TextBox9.Focus()
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' After the supplier number is validated, the shared check looks it up against the supplier
    ''' table and any text it returns goes to Mensajes.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo))
    End Sub

#End Region

End Class
