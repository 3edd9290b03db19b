Imports Funcion.Funcion
Imports System.Data.SqlClient
Imports System.threading

Partial Public Class Inventario
    Inherits System.Windows.Forms.Form


    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentInventario.DsRecorrerDescripcion(parametro_busqueda)

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL")) : TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO")) : TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMINVENTARIO"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAINVENTARIO"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "ESTADO"))
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))

        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIPOINVENTARIO"))


        ' The quotation boxes are unbound right after the bound value lands in Text, so the values
        ' stay as plain text and later edits never write back to dtDescripcion; TextoSQL is then
        ' called on the copied text.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)


        ' CargarDetalle reads its record key from TextBox1, not from parametro_busqueda, so
        ' callers must put the same key into TextBox1 before calling this routine, as
        ' BuscarXNumero does.
        CargarDetalle()
        CargarDsnBinds()
        CargarSimCardBinds()
        CargarTpyBinds()
    End Sub

    ''' <summary>
    ''' Rebuilds detInventario from the detail rows of the record whose key is in TextBox1. Each row
    ''' read is written into the line-entry controls, MakeDataSet is called while those values are
    ''' in place, and the controls are cleared again, so the entry controls act as a staging area
    ''' between the reader and the table.
    ''' </summary>
    Sub CargarDetalle()
        limpiarDetalle()
        detInventario.Rows.Clear()
        ' Val yields 0 for empty or non-numeric text, so an empty TextBox1 asks for the details of
        ' key 0.
        dr = sentInventario.drDetalle(Val(TextBox1.Text))
        Try

            While dr.Read
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox9.Tag = (dr("CODPRODUCTO"))
                CodigoLinea.Text = dr("CODLINEA")
                TextBox10.Text = dr("DESPRODUCTO")
                TextBox10.Tag = dr("CODMONEDA")
                ' CotizacionMonedaProducto reads TextBox10.Tag, so the product currency must be
                ' assigned just above before this call; it fills TxtMoneda15 with that currency's
                ' quotation for the date in Fecha1.
                CotizacionMonedaProducto()
                TxtMoneda3.Text = dr("CANTIDAD")
                TxtMoneda4.Text = dr("COSTOULTIMO")
                TxtMoneda18.Text = dr("COSTOPROMEDIO")

                ' TextoSQL is called on each amount box only after its Text is assigned, the same
                ' pattern used for the header quotations.
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                Fecha3.Text = dr("VENCIMIENTO")
                TextBox45.Text = dr("LOTE")
                MakeDataSet()
                ' Clearing after each row means the next row starts from empty controls, and no
                ' values of the last row stay in the entry controls after the loop.
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            MakeDataStyle()
            Try
                ' With rows present the grid is bound and the current cell moves to the last row;
                ' for 5 rows that is cell (4, 0). With none, the table styles are removed and the
                ' grid is unbound so no rows from an earlier record stay visible.
                If (detInventario.Rows.Count <> 0) Then

                    dgDetalle.DataSource = detInventario
                    Dim ultimafila As Integer = detInventario.Rows.Count - 1
                    Dim mnicell As DataGridCell = New DataGridCell(ultimafila, 0)
                    dgDetalle.CurrentCell = mnicell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Binding errors are shown in a message box and not raised to the caller.
                MsgBox(ex.ToString)
            End Try
        End Try

        sentInventario.drDetalle(Val(TextBox1.Text)).Close()
    End Sub

    ''' <summary>
    ''' The toolbar buttons only forward to the record-level routines, so any change to saving,
    ''' cancelling or navigation belongs in those routines rather than in the handlers.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' The text written into txtFocus before it takes focus differs by caller: "linea" here and
        ' for Enter in TxtMoneda4, "agregarNuevoDetalle()" for Nuevo2. The focus handling of
        ' txtFocus can tell the actions apart by that text.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        buscar()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Opens the product lookup over PRODUCTOS joined to LINEA and RUBRO, listed by DESPRODUCTO and
    ''' keyed by CODPRODUCTO, with the current TextBox9 text passed as the starting search value.
    ''' Only the barcode and description are copied back. TextBox9.Tag, the product key, is set
    ''' later by TextBox9_Validated when it looks the barcode up.
    ''' </summary>
    Sub buscar()
        MdBuscador.Buscar_Tabla("PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA " & _
        "INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO", _
        "P.DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", _
        "Buscar Productos", "P.CODEMPRESA = ", _
        "", "", "", " ", " ", _
        "", "", "", "", "", TextBox9.Text.Trim())
        'Comprobar que hayamos seleccionado un elemento y que no se haya cerrado el formulario con X
        If MdBuscador.Campo_clave_tablas <> "0" Then
            ' TextBox9 is the barcode box; TextBox9_Validated and the Enter handler both look
            ' products up by CODIGOBARRA using this text.
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas

        End If
    End Sub


    ''' <summary>
    ''' Deletes the selected detail line after confirmation. Linea is the 1-based line number, and 0
    ''' means nothing is selected, in which case nothing happens. Every ESN, SIM card and card row
    ''' whose CodProducto equals TextBox9.Tag is removed along with the line. Lin is then renumbered
    ''' in all four tables so that line numbers keep matching row positions.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            msg.ShowDialog()
            If msg.DialogResult = DialogResult.Yes Then
                Dim contador As Integer
                Dim f As Long

                Dim ds As New DataSet

                detInventario.Rows(Linea - 1).Delete()
                ' TextBox9.Tag must already hold the product key of the line being deleted,
                ' because it drives the cascade in all three sub-tables.
                detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                ' Deleting from a filtered view drops the row from the view, and the next matching
                ' row slides into the same index. Decrementing both indice and f keeps deleting
                ' index 0 while the check against f stops the loop; the For bound itself is
                ' evaluated only once. With 3 matches, f goes 2, 1, 0, -1, and the fourth pass
                ' fails 0 <= -1 and exits. With no matches, f is -1 and the loop body never runs.
                f = detSimcard.DefaultView.Count - 1
                For indice As Long = 0 To f
                    If indice <= f Then
                        detSimcard.DefaultView.Delete(indice)
                        f -= 1 : indice -= 1
                    Else : Exit For
                    End If
                Next
                ' The filter is cleared so the renumbering below and the bound grid see the whole
                ' table again.
                detSimcard.DefaultView.RowFilter = ""
                If detSimcard.Rows.Count = 0 Then
                    dgSimcard.DataSource = Nothing
                Else
                    ' Lin is renumbered 1..n across all products, not per product.
                    For contador = 0 To detSimcard.Rows.Count - 1
                        detSimcard.Rows(contador).Item("Lin") = contador + 1
                    Next
                End If

                detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                f = detDsn.DefaultView.Count - 1
                For indice As Long = 0 To f
                    If indice <= f Then
                        detDsn.DefaultView.Delete(indice)
                        f -= 1 : indice -= 1
                    Else : Exit For
                    End If
                Next
                detDsn.DefaultView.RowFilter = ""
                If detDsn.Rows.Count = 0 Then
                    dgDsn.DataSource = Nothing
                Else
                    For contador = 0 To detDsn.Rows.Count - 1
                        detDsn.Rows(contador).Item("Lin") = contador + 1
                    Next
                End If

                detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                f = detTarjetas.DefaultView.Count - 1
                For indice As Long = 0 To f
                    If indice <= f Then
                        detTarjetas.DefaultView.Delete(indice)
                        f -= 1 : indice -= 1
                    Else : Exit For
                    End If
                Next
                detTarjetas.DefaultView.RowFilter = ""
                If detTarjetas.Rows.Count = 0 Then
                    dgTarjeta.DataSource = Nothing
                Else
                    For contador = 0 To detTarjetas.Rows.Count - 1
                        detTarjetas.Rows(contador).Item("Lin") = contador + 1
                    Next
                End If

                ' detInventario is renumbered before MakeDataStyle and rebinding, so the grid
                ' shows the new 1..n numbering.
                For contador = 0 To detInventario.Rows.Count - 1
                    detInventario.Rows(contador)("Lin") = contador + 1
                Next
                If detInventario.Rows.Count = 0 Then
                    dgDetalle.DataSource = Nothing
                Else
                    MakeDataStyle()
                    dgDetalle.DataSource = detInventario
                    limpiarDetalle()
                End If
                ' EstadoDetalle 0 is the new-line state. In it, TextBox9_Validated checks the
                ' barcode against every line and reloads the product data.
                EstadoDetalle = 0
                limpiarDetalle()
            End If
            ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is
            ' disposed here. This happens whatever the answer was.
            msg.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The image buttons come in pairs. Moving over the normal image (Nuevo1, Zoom1, Volcar1) swaps
    ''' in its hover twin, and leaving the twin swaps back. The click handlers are attached to the
    ''' twins (Nuevo2, Zoom2, Volcar2, Borrar2).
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

    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        ' The line-entry controls call MoverLinea with True on focus and False on leaving.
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

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, False)
    End Sub

    Private Sub Nuevo2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Volcar2.Click has two handlers. Both run on every click and set the same text and focus.
    ''' </summary>
    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' The header keys follow one convention: Enter (13) moves to the next field; '*' (42) opens
    ''' the lookup and is marked handled so it is not typed; character 0 is swallowed. Enter itself
    ''' is not marked handled.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox3.Focus()
            Case 42
                MdBuscador.Buscar_Tabla("SUCURSAL", _
                    "DESSUCURSAL", _
                    "CODSUCURSAL", _
                    "NUMSUCURSAL", _
                    "Buscar Sucursal", _
                    "", _
                    "", _
                    "", "", "", "", "", "", "", "", "", "")
                'Comprobar que hayamos seleccionado un elemento y que no se haya cerrado el formulario con X
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    ' A Campo_clave_tablas of "0" means nothing was chosen. Otherwise the key goes
                    ' to Tag through Val, the number to Text and the description to the label.
                    TextBox2.Tag = Val(MdBuscador.Campo_clave_tablas) : TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Label1.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
        End Select
        If Asc(e.KeyChar) = 0 Then : e.Handled = True : End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox4.Focus()
            Case 42
                MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", _
                    "DESCOMPROBANTE", _
                    "CODCOMPROBANTE", _
                    "NUMTIPOCOMPRO", _
                    "Buscar Tipo Comprobante", _
                    "", _
                    "", _
                    "", "", "", "", "", "", "", "", "", "")
                'Comprobar que hayamos seleccionado un elemento y que no se haya cerrado el formulario con X
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox3.Tag = Val(MdBuscador.Campo_clave_tablas) : TextBox3.Text = MdBuscador.Campo_numero_tablas
                    Label20.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
        End Select
        If Asc(e.KeyChar) = 0 Then : e.Handled = True : End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Fecha1.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then : e.Handled = True : End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox9.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then : e.Handled = True : End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        ' '*' opens the product lookup only while cmdGrabar is enabled, but the asterisk is
        ' swallowed either way.
        If Asc(e.KeyChar) = 42 Then
            If cmdGrabar.Enabled Then
                buscar()
                e.Handled = True
            End If
            e.Handled = True
        End If

        If Asc(e.KeyChar) = 13 Then
            ' manejavenc is looked up for the barcode among the active products of the company. A
            ' value of 1 sends focus to Fecha3, otherwise focus goes to the quantity. The value is
            ' kept for the Down-arrow handler as well.
            manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
            If manejavenc = 1 Then
                Fecha3.Focus()
            Else
                TxtMoneda3.Focus()
            End If

        End If
        If Asc(e.KeyChar) = 0 Then : e.Handled = True : End If
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                ' Down reuses manejavenc from the last Enter or Validated check, so it reflects
                ' the last barcode looked up, which may differ from the current text.
                If manejavenc = 1 Then
                    Fecha3.Focus()
                Else
                    TxtMoneda3.Focus()
                End If
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TxtMoneda3.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then : e.Handled = True : End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TxtMoneda4.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then : e.Handled = True : End If
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                txtFocus.Text = "linea"
                txtFocus.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then : e.Handled = True : End If
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            ' Both Up and Down from the quantity return to the barcode box.
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The routine checks TextBox2 against SUCURSAL using cmdGrabar, TextBox2 and Label1, and
        ' the text it returns is shown through Mensaje.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label1, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", _
                "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

        ' The next number is proposed only while saving is enabled, the voucher type is editable
        ' and the form is not in modification mode ("&Grabar Mod."), so a record being modified
        ' keeps its number. A TextBox3.Tag of 0 means no voucher type is selected.
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False And cmdGrabar.Text <> "&Grabar Mod." Then
            If TextBox3.Tag <> 0 Then

                nomImpresora = ""

                Dim huboError As Boolean = False
                Try
                    ' DETPC is queried for this branch (TextBox2.Tag), voucher type (TextBox3.Tag)
                    ' and machine IP. The filter ends in "AND IP" and IpMaquina is passed as the
                    ' compared value. The query returns the printer name, the last used number
                    ' ULTIMO and the upper bound RANGO2.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & _
                        TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & _
                        TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then

                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & _
                        " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If
                    If TextBox4.Text <> "" Then
                        ' The proposal is ULTIMO + 1 and is dropped once it passes RANGO2. With
                        ' ULTIMO 120 and RANGO2 200, the result is 121. With ULTIMO 200, the
                        ' result is 201, which exceeds 200, so the box is cleared.
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            TextBox4.Text = ""
                        End If
                    End If

                Catch
                    ' The Catch clears the voucher type fields. huboError suppresses the "no
                    ' range" message in Finally, which also runs here with TextBox4 empty, so the
                    ' user sees only one message.
                    huboError = True
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                    nomImpresora = ""
                    TextBox3.Tag = 0 : TextBox3.Text = "" : Label20.Text = "" : TextBox4.Text = ""
                Finally
                    ' An empty number (no DETPC row, exhausted range, or error) clears the voucher
                    ' type and returns focus to TextBox3, so the header cannot be completed
                    ' without a number.
                    If TextBox4.Text = "" Then
                        If Not huboError Then Mensaje("Este comprobante no tiene un rango de número asignado")
                        nomImpresora = ""
                        TextBox3.Tag = 0 : TextBox3.Text = "" : Label20.Text = "" : TextBox4.Text = ""
                        TextBox3.Focus()
                    Else

                        ' Both "" and "0" count as no printer. Otherwise a PrintDocument is
                        ' created only to test PrinterSettings.IsValid for the name. An invalid
                        ' name empties nomImpresora and is reported, but the number already
                        ' proposed is kept.
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida")
                        Else
                            Dim pd As New System.Drawing.Printing.PrintDocument
                            pd.PrinterSettings.PrinterName = nomImpresora
                            If Not pd.PrinterSettings.IsValid Then
                                Mensaje("La impresora especificada no es válida")
                                nomImpresora = ""
                            End If
                            pd.Dispose()
                        End If
                    End If
                End Try

            Else
                ' With no voucher type selected, the printer and the proposed number are cleared.
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

End Class
