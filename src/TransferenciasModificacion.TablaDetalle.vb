' Drives a transfer-editing form made of header fields, a grid of product lines held in the
' detTransferencias DataTable, and side panels that open for certain product lines. A line is
' typed into TextBox6, TextBox7 and the TxtMoneda3/4/5/8 boxes, checked by agregarDetalle, and
' then written by MakeDataSet: it is appended as a new row, or it overwrites row Linea-1 when
' CargarLinea has set EstadoDetalle to 2. limpiar resets every field, table and state counter, and
' HabilitarBotones and DeshabilitarBotones switch the buttons between browsing and editing. On
' load, Texto runs before limpiar, because limpiar clears detTarjeta, which in this file only
' Texto's MakeTableTarjeta creates. The hidden txtFocus box holds a short text command that its
' GotFocus handler reads to add a line or to start a new one.
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refresh repaints at once so OnPaintBackground uses the new colours. The colour names are
    ''' then kept in Color1 and Color2; a named colour gives a name such as "Red", while a custom
    ''' colour gives its hex ARGB form.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background fill with a diagonal gradient over the whole client area,
    ''' running from TopLeftColor at the top-left corner to BottomRightColor at the bottom-right.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Drawing.Brush = Nothing
        Try
            ' LinearGradientBrush throws on an empty rectangle, as happens when the form is
            ' minimised. The empty Catch then leaves the background unpainted instead of letting
            ' the paint fail.
            brush = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            ' The brush stays Nothing if its constructor threw, so it is disposed only when it was
            ' actually created.
            If Not (brush Is Nothing) Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to a blank, editable state. It empties the fields, clears and unbinds each
    ''' detail grid, rebuilds the tables, zeroes every state counter, and undoes the locks that
    ''' agregarDetalle and DeshabilitarPaneles apply.
    ''' </summary>
    Public Sub limpiar()
        actualizaDetalle = True
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox20.Text = ""
        TextBox21.Text = ""
        TextBox22.Text = ""
        TextBox41.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        CheckBox1.Checked = False
        FlatCheckBox1.Checked = False
        ' Each grid is unbound after its rows are cleared. detTarjeta and detRango are only
        ' emptied here, not rebuilt, so they keep their existing columns.
        detTarjeta.Rows.Clear()
        dgTarjeta.DataSource = Nothing
        detTransferencias.Rows.Clear()
        dgDetalle.DataSource = Nothing
        detTpy.Rows.Clear()
        dgTpy.DataSource = Nothing
        detRango.Rows.Clear()
        dgRangosGenerados.DataSource = Nothing
        detDsn.Rows.Clear()
        dgDsn.DataSource = Nothing
        detSimcard.Rows.Clear()
        dgSimcard.DataSource = Nothing
        detTarjetaModificacion.Rows.Clear()
        dgActual.DataSource = Nothing

        detEquipoModificacion.Rows.Clear()
        dgEquipoActual.DataSource = Nothing

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        CodigoLinea.Text = ""
        TxtMoneda8.Visible = False
        TxtMoneda9.Text = ""
        TxtMoneda9.Visible = False
        ' Gets the same decimal count that Texto gives the quantity box TxtMoneda3, since
        ' agregarDetalle compares TxtMoneda3 against this limit as decimals.
        TxtMoneda9.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda15.Text = ""
        TxtMoneda15.Visible = False
        TxtMoneda18.Text = ""
        ' Follows TxtMoneda15, which the line above has just hidden, so both always start hidden.
        TxtMoneda18.Visible = TxtMoneda15.Visible

        Label2.Text = ""
        Label3.Text = ""
        Label5.Text = ""
        Label9.Text = ""
        TextBox8.Visible = False
        ' agregarDetalle opens Panel1, Panel7 and Panel8 for tarjeta, aparatos and SIMCARD lines;
        ' hiding every panel closes any that was left open.
        Panel1.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
        Panel7.Visible = False
        Panel8.Visible = False
        TextBox9.Enabled = True
        TextBox20.Enabled = True
        TextBox21.Enabled = True
        TextBox22.Enabled = True
        ' Replaces the detail tables with new, empty DataTables. The grids were unbound above and
        ' stay without a source until agregarDetalle binds dgDetalle again.
        MakeTable()
        MakeTableTpy()
        MakeTableDsn()
        MakeTableSimcard()
        MakeTableTarjetaModificacion()
        MakeTableEquipoModificacion()

        Me.cmdGrabar.Text = ""
        ' With EstadoDetalle at 0, the next MakeDataSet appends a row instead of overwriting row
        ' Linea-1.
        Estado = 0
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle9 = 0
        EstadoDetalle10 = 0
        ' Re-enables the fields that DeshabilitarPaneles turns off.
        ObjetosEstado(True)
        ' Restores the wider set of controls that DeshabilitarPaneles turns off, including the
        ' detail grid, Panel2 and the three show buttons.
        HabilitarPaneles()
        ' Header fields locked once the detail had lines become editable again.
        TextBox5.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        TxtMoneda2.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Runs once on load. It sets captions, makes the cost, total and description boxes read-only,
    ''' styles the number field, and builds the detail tables, including the tarjeta table that
    ''' limpiar only empties.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Sucursal Origen*"
        Label4.Text = "Sucursal Destino*"
        Label6.Text = "Tipo Comprobante*"
        Label7.Text = "Número"
        Label8.Text = "Fecha*"
        Label10.Text = "Moneda*"
        Label11.Text = "Cotizacion 1"
        Label12.Text = "Referencia"
        Label17.Text = "Código*"
        Label16.Text = "Descripción"
        Label15.Text = "Cantidad"
        Label14.Text = "Costo"
        Label13.Text = "Total"
        Label18.Text = "Total Factura"
        Label19.Text = "Total Cantidad*"
        CheckBox1.Text = "Movimiento ASR"
        ' The user cannot type into these boxes, but CargarLinea still fills TxtMoneda4 and
        ' TxtMoneda5 from code.
        TxtMoneda4.ReadOnly = True
        TxtMoneda5.ReadOnly = True
        TextBox7.ReadOnly = True
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        TextBox41.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox41.ForeColor = Color.Black
        TextBox8.Visible = False
        MakeTable()
        MakeTableTpy()
        MakeTableTarjeta()
        MakeTableDsn()
        MakeTableSimcard()
        ' The quantity box gets CANDECIMALESCANTIDAD decimals, the same count that limpiar gives
        ' the limit box TxtMoneda9.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD

    End Sub
    ''' <summary>
    ''' Removes the data bindings from the header and line fields so they can be bound again.
    ''' Binding the same property twice through DataBindings.Add throws, so this must run before
    ''' they are rebound.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox41.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        CodigoLinea.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        FlatCheckBox1.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha1.Refresh()
        Label2.DataBindings.Clear()
        Label3.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label9.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Clears only the line-entry fields, leaving the header and the grid untouched. It brings
    ''' Volcar1 and Borrar1 in front of Volcar2 and Borrar2, so the first button of each overlapping
    ''' pair is the one shown.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda6.ReadOnly = False
    End Sub
    ''' <summary>
    ''' Browse mode: only Modificar, Buscar and the four navigation buttons can be used, and the
    ''' Volcar and Borrar buttons are hidden. Nuevo is disabled here and in DeshabilitarBotones
    ''' alike.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Edit mode, the reverse of HabilitarBotones: only Grabar and Cancelar work, navigation is off
    ''' so the record cannot change while it is being edited, and the line buttons are shown.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled() = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' Sets Enabled on the four header fields to the given value. The function never assigns a
    ''' result, so by VB rules it returns False.
    ''' </summary>
    Private Function ObjetosEstado(ByVal estado As Boolean) As Boolean
        TextBox1.Enabled = estado
        TextBox5.Enabled = estado
        TxtMoneda1.Enabled = estado
        TxtMoneda2.Enabled = estado
    End Function

    ''' <summary>
    ''' The order of calls is needed: Texto creates detTarjeta before limpiar clears its rows, and
    ''' CargarDatos becomes True only after all setup has run.
    ''' </summary>
    Private Sub TransferenciasModificacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        HabilitarBotones()
        Texto()
        limpiar()
        MoverLinea(Me, False)
        Configuraciones()
        CargarDatos = True
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds every grid style on each resize. An exception in one builder is swallowed and skips
    ''' the builders after it; Refresh then repaints the gradient for the new client size.
    ''' </summary>
    Private Sub TransferenciasModificacion_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
            MakeStyleRangosGenerados()
            MakeStyleRangos()
            MakeStyleTarjeta()
            MakeStyleDSN()
            MakeStyleSimcard()
        Catch ex As System.Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Creates a new, empty detTransferencias. Lin, CodProducto and CodLinea are Int64, while
    ''' Cantidad, the two costs and Total are strings holding the boxes' text, which is why
    ''' CargarLinea converts them back to Decimal. The order in which columns are added does not set
    ''' the grid order; MakeDataStyle does.
    ''' </summary>
    Private Sub MakeTable()
        detTransferencias = New DataTable("detTransferencias")
        Dim Linea As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim Codigo As DataColumn = New DataColumn("Codigo", GetType(System.String))
        Dim CodProducto As DataColumn = New DataColumn("CodProducto", GetType(System.Int64))
        Dim CodLinea As DataColumn = New DataColumn("CodLinea", GetType(System.Int64))
        Dim Descripcion As DataColumn = New DataColumn("Descripcion", GetType(System.String))
        Dim Cantidad As DataColumn = New DataColumn("Cantidad", GetType(System.String))
        Dim CostoUltimo As DataColumn = New DataColumn("CostoUltimo", GetType(System.String))
        Dim CostoPromedio As DataColumn = New DataColumn("CostoPromedio", GetType(System.String))
        Dim Total As DataColumn = New DataColumn("Total", GetType(System.String))
        Dim Rangos As DataColumn = New DataColumn("Rangos", GetType(System.String))
        detTransferencias.Columns.Add(Linea)
        detTransferencias.Columns.Add(Descripcion)
        detTransferencias.Columns.Add(CodProducto)
        detTransferencias.Columns.Add(CodLinea)
        detTransferencias.Columns.Add(Codigo)
        detTransferencias.Columns.Add(Cantidad)
        detTransferencias.Columns.Add(CostoUltimo)
        detTransferencias.Columns.Add(CostoPromedio)
        detTransferencias.Columns.Add(Total)
        detTransferencias.Columns.Add(Rangos)
    End Sub

    ''' <summary>
    ''' Writes the line-entry fields into detTransferencias. When EstadoDetalle is 2, set by
    ''' CargarLinea, row Linea-1 is overwritten. Otherwise a row is appended with Lin one past the
    ''' current count: for example, with 3 rows the new row gets Lin 4 at index 3.
    ''' </summary>
    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            detTransferencias.Rows(Linea - 1)("Codigo") = TextBox6.Text
            detTransferencias.Rows(Linea - 1)("Descripcion") = TextBox7.Text
            detTransferencias.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detTransferencias.Rows(Linea - 1)("CostoUltimo") = TxtMoneda4.Text
            detTransferencias.Rows(Linea - 1)("CostoPromedio") = TxtMoneda8.Text
            detTransferencias.Rows(Linea - 1)("Total") = TxtMoneda5.Text
            ' The product id comes from TextBox6.Tag, not from its text; the text goes into
            ' Codigo.
            detTransferencias.Rows(Linea - 1)("CodProducto") = TextBox6.Tag
            detTransferencias.Rows(Linea - 1)("CodLinea") = CodigoLinea.Text
            detTransferencias.Rows(Linea - 1)("Rangos") = ""
            ' These resets make the next call append, unless CargarLinea selects a row again.
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim cuantos As Integer = detTransferencias.Rows.Count + 1
            Dim row As DataRow
            row = detTransferencias.NewRow
            row("Lin") = cuantos
            ' The row is added before its fields are filled, so Rows(cuantos - 1) is the new row.
            detTransferencias.Rows.Add(row)
            detTransferencias.Rows(cuantos - 1)("Codigo") = TextBox6.Text
            detTransferencias.Rows(cuantos - 1)("Descripcion") = TextBox7.Text
            detTransferencias.Rows(cuantos - 1)("Cantidad") = TxtMoneda3.Text
            detTransferencias.Rows(cuantos - 1)("CostoUltimo") = TxtMoneda4.Text
            detTransferencias.Rows(cuantos - 1)("CostoPromedio") = TxtMoneda8.Text
            detTransferencias.Rows(cuantos - 1)("Total") = TxtMoneda5.Text
            detTransferencias.Rows(cuantos - 1)("CodProducto") = TextBox6.Tag
            detTransferencias.Rows(cuantos - 1)("CodLinea") = CodigoLinea.Text
            detTransferencias.Rows(cuantos - 1)("Rangos") = ""
        End If
        ' Runs after every append and every overwrite, so it follows each change to the lines.
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Lays out dgDetalle's columns. The style applies only because MappingName equals the table
    ''' name "detTransferencias". CostoPromedio has width 0, so it stays in the table but is not
    ''' seen.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim tableStyle As New DataGridTableStyle
        tableStyle.MappingName = "detTransferencias"
        tableStyle.AlternatingBackColor = Color.LightGray
        tableStyle.AllowSorting = False
        Dim TextCol As DataGridTextBoxColumn
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Nº"
        TextCol.Width = 50
        tableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Codigo"
        TextCol.HeaderText = "Codigo"
        TextCol.Width = 85
        tableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Descripcion"
        TextCol.HeaderText = "Descripción"
        TextCol.Width = 208
        tableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 75
        tableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CostoUltimo"
        TextCol.HeaderText = "Costo"
        TextCol.Width = 80
        tableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CostoPromedio"
        TextCol.HeaderText = "Costo Promedio"
        TextCol.Width = 0
        tableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Total"
        TextCol.HeaderText = "Total"
        TextCol.Width = 80
        tableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Rangos"
        TextCol.HeaderText = "Rangos"
        TextCol.Width = 150
        tableStyle.GridColumnStyles.Add(TextCol)
        ' The selected row takes the current bottom-right gradient colour; ColorChanged does not
        ' call this method, so the selection colour updates only when the style is rebuilt.
        tableStyle.SelectionBackColor = BottomRightColor.Color
        ' The grid is read-only, so lines are edited only through the entry fields and
        ' MakeDataSet.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tableStyle)
    End Sub
    ''' <summary>
    ''' Sets Linea and EstadoDetalle to 0 so the next MakeDataSet appends rather than overwrites. It
    ''' then empties the entry fields and puts the cursor in the code box.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        Linea = 0
        EstadoDetalle = 0
        limpiarDetalle()
        TextBox6.Focus()
    End Sub
    ''' <summary>
    ''' Loads row Linea-1 into the entry fields for editing and sets EstadoDetalle to 2, so the next
    ''' agregarDetalle overwrites that same row. The caller must first set Linea as a 1-based row
    ''' number.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox6.Text = detTransferencias.Rows(Linea - 1)("Codigo")
        TextBox6.Tag = detTransferencias.Rows(Linea - 1)("CodProducto")
        TextBox7.Text = detTransferencias.Rows(Linea - 1)("Descripcion")
        CodigoLinea.Text = detTransferencias.Rows(Linea - 1)("CodLinea")
        ' The numeric columns are stored as strings, so each one is read back as a Decimal and
        ' written to its box as text before that box's TextoSQL is called with it.
        Dim Cantidad As Decimal = detTransferencias.Rows(Linea - 1)("Cantidad")
        Dim CostoUltimo As Decimal = detTransferencias.Rows(Linea - 1)("CostoUltimo")
        Dim CostoPromedio As Decimal = detTransferencias.Rows(Linea - 1)("CostoPromedio")
        Dim Total As Decimal = detTransferencias.Rows(Linea - 1)("Total")
        TxtMoneda3.Text = Cantidad
        TxtMoneda4.Text = CostoUltimo
        TxtMoneda5.Text = Total
        TxtMoneda8.Text = CostoPromedio
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        MakeTotales()
        TextBox6.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Validates the entry fields and commits them through MakeDataSet. It then opens the tarjeta,
    ''' aparatos or SIMCARD panel when the committed line's code calls for it.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox6.Text = "" Then
            Mensajes("El codigo ingresado no existe")
            TextBox6.Focus()
        Else
            If TxtMoneda3.Text = "" Then
                TxtMoneda3.Text = 0
            End If
            If TxtMoneda4.Text = "" Then
                TxtMoneda4.Text = 0
            End If
            ' The text is compared as a number, so an empty quantity or cost, already set to 0
            ' above, is rejected just like one typed as zero. txtFocus is set to "nolimpia" so
            ' txtFocus_GotFocus neither starts a new line nor moves the focus away.
            If TxtMoneda3.Text = 0 Then
                Mensajes("Ingrese la cantidad")
                txtFocus.Text = "nolimpia"
                TxtMoneda3.Focus()
            ElseIf TxtMoneda4.Text = 0 Then
                Mensajes("Atención...No ha ingresado el Costo")
                txtFocus.Text = "nolimpia"
                TxtMoneda4.Focus()
            Else
                If TxtMoneda9.Text = "" Then
                    TxtMoneda9.Text = 0
                End If
                ' The limit applies only when cantidadmaxima is not "0". For example, with
                ' TxtMoneda9 at 10, a quantity of 12 is refused and the line is not saved.
                If Not cantidadmaxima = "0" Then
                    If CDec(TxtMoneda3.Text) > CDec(TxtMoneda9.Text) Then
                        Mensajes("El Límite de Cantidad que tiene " & Label3.Text & " es de unid. :" & TxtMoneda9.Text & " ")
                        txtFocus.Text = "nolimpia"
                        TextBox6.Focus()
                        Exit Sub
                    End If
                End If
                MakeDataSet()
                dgDetalle.DataSource = detTransferencias
                MakeDataStyle()
                ' Once the grid has a row, TextBox5, TxtMoneda1 and TxtMoneda2 become read-only;
                ' limpiar makes them editable again.
                If detTransferencias.Rows.Count > 0 Then
                    TextBox5.ReadOnly = True
                    TxtMoneda1.ReadOnly = True
                    TxtMoneda2.ReadOnly = True
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
                ' The quantity and product id are saved before limpiarDetalle empties the fields.
                ' CodigoLinea is not cleared there, so the line checks below still see the
                ' committed line's code.
                CantidadAux = CDec(TxtMoneda3.Text)
                CodigoProducto = CLng(TextBox6.Tag)
                limpiarDetalle()
                ' Moves the grid cursor to the last row. After an earlier row is edited, the
                ' cursor still goes to the last row, not to the edited one.
                Dim fila As Integer = detTransferencias.Rows.Count - 1
                Dim c As DataGridCell
                c = New DataGridCell(fila, 0)
                dgDetalle.CurrentCell = c
                ' Val compares the codes as numbers, so " 12" matches 12. For a matching line the
                ' form is locked with DeshabilitarPaneles and that line's own panel opens; a
                ' tarjeta line whose product is CARGAEXPRES is skipped. The three checks are
                ' separate Ifs and do not stop one another.
                If Val(CodigoLinea.Text.Trim) = Val(CodLineaTarjeta) And TextBox6.Tag <> CARGAEXPRES Then
                    Mensajes("Estas Ingresando la Linea Tarjeta...")
                    DeshabilitarPaneles()
                    Panel1.Visible = True
                    TextBox9.Text = ""
                    TextBox20.Text = ""
                    TextBox9.Enabled = True
                    TextBox20.Enabled = True
                    CargarTarjetasTpyModificacion(0)
                    TextBox9.Focus()
                End If
                If Val(CodigoLinea.Text.Trim) = Val(CodLineaDsn) Then
                    Mensajes("Estas Ingresando la Linea Aparatos")
                    DeshabilitarPaneles()
                    Panel7.Visible = True
                    TextBox21.Text = ""
                    TextBox21.Enabled = True
                    CargarDsnBinds(0)
                    TextBox21.Focus()
                End If
                If Val(CodigoLinea.Text.Trim) = Val(CodLineaSimCard) Then
                    Mensajes("Estas Ingresando la Linea SIMCARD")
                    DeshabilitarPaneles()
                    Panel8.Visible = True
                    TextBox22.Text = ""
                    TextBox22.Enabled = True
                    TextBox22.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Locks the header, the line entry, the grid, Panel2 and the show buttons, so only the panel
    ''' that agregarDetalle has just opened stays usable. HabilitarPaneles re-enables this exact
    ''' set.
    ''' </summary>
    Private Sub DeshabilitarPaneles()
        TextBox1.Enabled = False
        TextBox2.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        TextBox5.Enabled = False
        Fecha1.Enabled = False
        TxtMoneda1.Enabled = False
        TxtMoneda2.Enabled = False
        TextBox6.Enabled = False
        TextBox7.Enabled = False
        TxtMoneda3.Enabled = False
        TxtMoneda4.Enabled = False
        TxtMoneda5.Enabled = False
        TxtMoneda6.Enabled = False
        TxtMoneda7.Enabled = False
        dgDetalle.Enabled = False
        Panel2.Enabled = False
        cmdMostrarTPY.Enabled = False
        CmdMostrarESN.Enabled = False
        cmdMostrarSimcard.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        TextBox1.Enabled = True
        TextBox2.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox5.Enabled = True
        Fecha1.Enabled = True
        TxtMoneda1.Enabled = True
        TxtMoneda2.Enabled = True
        TextBox6.Enabled = True
        TextBox7.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda5.Enabled = True
        TxtMoneda6.Enabled = True
        TxtMoneda7.Enabled = True
        dgDetalle.Enabled = True
        Panel2.Enabled = True
        cmdMostrarTPY.Enabled = True
        CmdMostrarESN.Enabled = True
        cmdMostrarSimcard.Enabled = True
    End Sub

    ''' <summary>
    ''' Acts on a text command left in the hidden txtFocus box. For "linea", the text is first set
    ''' to "agregarNuevoDetalle()". Unless agregarDetalle replaces it with "nolimpia" on a rejected
    ''' line, the second If also runs and starts a new blank line.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            ' A rejected line leaves the focus on the box that agregarDetalle chose.
            If txtFocus.Text <> "nolimpia" Then
                TextBox6.Focus()
            End If
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox6.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            TextBox6.Focus()
        End If
    End Sub

End Class
