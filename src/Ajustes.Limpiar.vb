' Runs the Ajustes form, which enters a voucher's item lines (code, description, quantity, cost,
' total) into the detAjustes table shown in dgDetalle. The form paints a diagonal gradient from
' two colour pickers and restores window state and those colours from an XML settings file on
' load, writing them back on closing. Load calls Texto, then Limpiar, then Configuraciones. Line
' editing relies on shared fields: CargarLinea sets EstadoDetalle to 2 for the 1-based row in
' Linea, and MakeDataSet either overwrites that row or appends one when EstadoDetalle is 0. The
' text of txtFocus acts as a command string that its GotFocus handler reads.
Imports SentAjustes.Ajustes
Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refresh repaints the gradient. The colour names are kept so Ajustes_Closing can write them to the
    ''' settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a ForwardDiagonal gradient, so TopLeftColor sits at the
    ''' top-left corner and BottomRightColor at the bottom-right. An exception while drawing ends
    ''' the paint without being rethrown, and Finally still releases the brush.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim mipincel As Brush
        Try

            mipincel = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(mipincel, Me.ClientRectangle)

        Catch
        Finally
            ' LinearGradientBrush throws for a zero-width or zero-height rectangle, as when the
            ' form is minimized, so the brush may never have been assigned.
            If Not (mipincel Is Nothing) Then
                mipincel.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Not bound by Handles; Texto attaches it to the form's KeyPress. Escape closes the form, and
    ''' it asks for confirmation first while cmdGrabar is enabled, which DeshabilitarBotones does
    ''' for the whole time a voucher is being entered.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The Escape character has code 27, the same number as Keys.Escape, so comparing the
        ' character code with the Keys value works for this key.
        Dim key As Short = Asc(e.KeyChar)
        If (key = System.Windows.Forms.Keys.Escape) Then
            If Me.cmdGrabar.Enabled = True Then
                If MsgBox("¿Desea Cancelar la carga de este Comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajustes") = MsgBoxResult.Yes Then
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' This reads ElriVo.xml from the assembly's folder. Load throws when the file is missing.
    ''' Every "add" entry under configuration/Usuario must carry both key and value attributes. Keys
    ''' are the form Name (value "1" means maximized) and the Name plus "Color1" or "Color2".
    ''' </summary>
    Private Sub Configuraciones()
        Dim currentAssem As System.Reflection.Assembly
        currentAssem = System.Reflection.Assembly.GetExecutingAssembly()
        Dim seteo As System.IO.FileInfo
        ' Configuraciones and Ajustes_Closing build the same path, next to the executing assembly,
        ' so both read and write one file.
        seteo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(currentAssem.Location) & "\ElriVo.xml")

        Dim xmldoc As New System.Xml.XmlDocument
        ' With no resolver, DTDs or external entities that the file refers to are not fetched
        ' while loading.
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(seteo.FullName)
        ' Item returns the first child element with that name. If "configuration" or "Usuario" is
        ' absent, the loop has nothing to enumerate and throws, so both elements must exist.
        For Each item As System.Xml.XmlNode In xmldoc.Item("configuration").Item("Usuario")
            If item.Name = "add" Then
                ' If the form's Name were "Ajustes", the matched keys would be "Ajustes",
                ' "AjustesColor1" and "AjustesColor2". Any value other than "1" for the first key,
                ' including "0" or an empty string, gives a Normal window.
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If item.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(item.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(item.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rewrites only entries that already exist: a key missing from the file is not added, so that
    ''' setting is never saved. Color1 and Color2 hold the names captured by ColorChanged.
    ''' Color.Name gives a known name such as "Red" for named colours and an eight-digit hex ARGB
    ''' string for others.
    ''' </summary>
    Private Sub Ajustes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim currentAssem As System.Reflection.Assembly
        currentAssem = System.Reflection.Assembly.GetExecutingAssembly()
        Dim seteo As System.IO.FileInfo
        seteo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(currentAssem.Location) & "\ElriVo.xml")

        Dim xmldoc As New System.Xml.XmlDocument
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(seteo.FullName)
        For Each item As System.Xml.XmlNode In xmldoc.Item("configuration").Item("Usuario")
            If item.Name = "add" Then
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimized and Normal both store "0", so a form closed while minimized
                    ' reopens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        item.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        item.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then item.Attributes.GetNamedItem("value").Value = Color1
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then item.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        ' Overwrites the file in place. An exception from Load or Save escapes this Closing
        ' handler.
        xmldoc.Save(seteo.FullName)
    End Sub

    ''' <summary>
    ''' Returns the form to an empty voucher: header and line fields, the four detail tables and
    ''' their grids, the sign radio buttons and the extra-data panels. The grids are unbound before
    ''' MakeTable and its siblings create new table objects, and they stay unbound until
    ''' agregarDetalle binds them again.
    ''' </summary>
    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.Textbox4.Text = ""
        Me.Fecha1.Text = ""
        Me.Fecha1.ResetText()
        Me.TextBox7.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        ' TextBox13 is reset to "1" rather than emptied, unlike the other text fields.
        Me.TextBox13.Text = "1"
        Me.TextBox5.Text = ""
        Me.TextBox20.Text = ""
        Me.Fecha2.Text = ""
        Me.Fecha2.ResetText()
        Me.detAjustes.Rows.Clear()
        Me.dgDetalle.DataSource = Nothing
        Me.detDsn.Rows.Clear()
        Me.dgDsn.DataSource = Nothing
        Me.detSimcard.Rows.Clear()
        Me.dgSimcard.DataSource = Nothing
        Me.detTarjetas.Rows.Clear()
        Me.dgTarjeta.DataSource = Nothing
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda6.Text = ""
        Me.TxtMoneda12.Text = ""
        Me.TxtMoneda15.Text = ""
        Me.TxtMoneda18.Text = ""
        Me.TxtMoneda19.Text = ""
        Me.CodigoLinea.Text = ""
        Me.TextBox21.Text = ""
        Me.TextBox19.Text = ""
        Me.Label1.Text = ""
        Me.Label20.Text = ""
        Me.Label29.Text = ""
        Me.RadioButton1.Checked = True
        Me.cmdGrabar.Text = ""
        ' With EstadoDetalle at 0, the next agregarDetalle appends a row instead of overwriting
        ' one. EstadoDetalle8 is the only flag reset to a named ESt_Detalle value.
        EstadoDetalle = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = ESt_Detalle.Llenar
        EstadoDetalle9 = 0
        EstadoDetalle10 = 0
        EstadoDetalle11 = 0
        EstadoDetalle12 = 0
        actualizaDetalle = True
        ' The sign radio buttons are unlocked again here, because agregarDetalle disables them
        ' once detAjustes has rows.
        RadioButton1.Enabled = True
        RadioButton2.Enabled = True
        Panel1.Visible = False
        Panel3.Visible = False
        Panel8.Visible = False
        Panel9.Visible = False
        ' limpiarDetalle clears several fields that were already emptied above, and it also
        ' restores the stacking order of the detail buttons.
        limpiarDetalle()
        MakeTable()
        MakeTableDsn()
        MakeTableSimcard()
        MakeTableTarjeta()
    End Sub

    ''' <summary>
    ''' Removes existing bindings so these controls can be bound to another source. WinForms throws
    ''' if the same property is bound twice.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.Textbox4.DataBindings.Clear()
        Me.Fecha1.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox9.DataBindings.Clear()
        Me.TextBox10.DataBindings.Clear()
        Me.TextBox13.DataBindings.Clear()
        Me.CodigoLinea.DataBindings.Clear()
        Me.Label1.DataBindings.Clear()
        Me.Label20.DataBindings.Clear()
        Me.Label29.DataBindings.Clear()
        Me.Fecha2.DataBindings.Clear()

    End Sub
    Private Sub LimpiarDatabindsMoneda()
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda4.DataBindings.Clear()
        Me.TxtMoneda6.DataBindings.Clear()
        Me.TxtMoneda12.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda18.DataBindings.Clear()
        Me.TxtMoneda19.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Brings the "1" button of each overlapping pair to the front and clears the line-entry
    ''' fields. TextBox9.Tag, CodigoLinea, TxtMoneda18 and TxtMoneda19 keep their values, which
    ''' agregarDetalle relies on after calling this.
    ''' </summary>
    Private Sub limpiarDetalle()
        Me.Nuevo1.BringToFront()
        Me.Nuevo2.SendToBack()
        Me.Copiar1.BringToFront()
        Me.Copiar2.SendToBack()
        Me.Zoom1.BringToFront()
        Me.Zoom2.SendToBack()
        Me.Volcar1.BringToFront()
        Me.Volcar2.SendToBack()
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda6.Text = ""
    End Sub

    ''' <summary>
    ''' One-time setup called from Ajustes_Load. It uses AddHandler, so a second call would attach
    ''' Salir again and each Escape press would be handled twice.
    ''' </summary>
    Private Sub Texto()
        ' These two tables are created empty with only a name and no columns.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Me.Label5.Text = "Sucursal*"
        Me.Label2.Text = "Tipo de Comprobante*"
        Me.Label3.Text = "Numero"
        Me.Label4.Text = "Fecha*"
        Me.Label8.Text = "Codigo*"
        Me.Label9.Text = "Descripcion"
        Me.Label10.Text = "Cantidad"
        Me.Label11.Text = "Costo"
        Me.Label13.Text = "Total"
        Me.Label18.Text = "Total Comprobante"
        Me.Label28.Text = "Concepto*"
        Me.RadioButton1.Text = "En más (+)"
        Me.RadioButton2.Text = "En menos (-)"
        Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Me.TxtMoneda2.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Me.TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Me.TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Me.TextBox1.Visible = False
        Me.TextBox13.Visible = False 'porcentaje 
        Me.TextBox6.Visible = False 'transportista
        Me.TxtMoneda1.Visible = False 'saldocta cobro
        Me.TxtMoneda2.Visible = False 'saldo cta ejecu
        Me.TxtMoneda15.Visible = False 'saldo cta proveedor
        Me.TxtMoneda18.Visible = False 'SaldoCtaCajero
        Me.TxtMoneda19.Visible = False
        Me.CodigoLinea.Visible = False
        ' Ajustes_Load calls Limpiar right after this method, and Limpiar builds the four tables
        ' again. The tables from that second call are the ones that get used.
        MakeTable()
        MakeTableDsn()
        MakeTableSimcard()
        MakeTableTarjeta()
        Me.Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Textbox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Textbox4.ForeColor = Color.IndianRed
        Me.RadioButton1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.RadioButton1.ForeColor = Color.IndianRed
        Me.RadioButton2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.RadioButton2.ForeColor = Color.IndianRed
        AddHandler Me.KeyPress, AddressOf Me.Salir

    End Sub

    ''' <summary>
    ''' Browse mode: navigation, new, delete and search are enabled, save, cancel and modify are
    ''' disabled, and the detail-line buttons are hidden. This method does not touch cmdMostrarTPY,
    ''' CmdMostrarESN or cmdMostrarSimcard, which DeshabilitarBotones disables.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True

        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True

        Me.Nuevo1.Visible = False
        Me.Nuevo2.Visible = False
        Me.Volcar1.Visible = False
        Me.Volcar2.Visible = False
        Me.Zoom1.Visible = False
        Me.Zoom2.Visible = False
        Me.Copiar1.Visible = False
        Me.Copiar2.Visible = False
        Me.Borrar1.Visible = False
        Me.Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Entry mode, the inverse of HabilitarBotones. Enabling cmdGrabar here is what makes Salir ask
    ''' before closing.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False

        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
        Me.cmdMostrarTPY.Enabled = False
        Me.CmdMostrarESN.Enabled = False
        Me.cmdMostrarSimcard.Enabled = False
        Me.Nuevo1.Visible = True
        Me.Nuevo2.Visible = True
        Me.Volcar1.Visible = True
        Me.Volcar2.Visible = True
        Me.Zoom1.Visible = True
        Me.Zoom2.Visible = True
        Me.Copiar1.Visible = True
        Me.Copiar2.Visible = True
        Me.Borrar1.Visible = True
        Me.Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' Texto runs before Limpiar, so captions, hidden controls and the Salir handler are in place
    ''' first. Configuraciones runs last, so the saved window state and colours are applied to the
    ''' finished form. If the settings file is missing, its exception stops the handler before
    ''' cmdNuevo receives focus.
    ''' </summary>
    Private Sub Ajustes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        HabilitarBotones()
        Me.Texto()
        Limpiar()
        MoverLinea(Me, False)
        CargarDatos = True
        Configuraciones()
        Me.cmdNuevo.Focus()
    End Sub


    ''' <summary>
    ''' Creates a new detAjustes table each time. The columns are added in a different order from
    ''' their declarations. Quantity and cost columns are String and hold text copied from the
    ''' boxes. Lin, CodProducto and CodLinea are Long, so any text stored in them must convert to a
    ''' whole number.
    ''' </summary>
    Private Sub MakeTable()
        detAjustes = New DataTable("detAjustes")
        Dim cLin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim cCodigo As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim cCodProducto As DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim cCodLinea As DataColumn = New DataColumn("CodLinea", GetType(Long))
        Dim cDescripcion As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim cCantidad As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim cEliminado As DataColumn = New DataColumn("Eliminado", GetType(Short))
        Dim cUltimoCosto As DataColumn = New DataColumn("UltimoCosto", GetType(String))
        Dim cCostoPromedio As DataColumn = New DataColumn("Costopromedio", GetType(String))
        Dim cCosto As DataColumn = New DataColumn("Costo", GetType(String))
        Dim cTotal As DataColumn = New DataColumn("Total", GetType(String))
        detAjustes.Columns.Add(cLin)
        detAjustes.Columns.Add(cCodigo)
        detAjustes.Columns.Add(cDescripcion)
        detAjustes.Columns.Add(cCantidad)
        detAjustes.Columns.Add(cEliminado)
        detAjustes.Columns.Add(cCodProducto)
        detAjustes.Columns.Add(cCodLinea)
        detAjustes.Columns.Add(cCostoPromedio)
        detAjustes.Columns.Add(cUltimoCosto)
        detAjustes.Columns.Add(cCosto)
        detAjustes.Columns.Add(cTotal)
    End Sub
    ''' <summary>
    ''' When EstadoDetalle is 2, the method overwrites row Linea-1, since Linea is 1-based, and then
    ''' resets Linea and EstadoDetalle to 0. Otherwise it appends a row: with 3 rows present, the
    ''' new row gets Lin 4 at index 3. Either way it finishes with MakeTotales.
    ''' </summary>
    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            detAjustes.Rows(Linea - 1).Item("Codigo") = Me.TextBox9.Text
            detAjustes.Rows(Linea - 1).Item("Descripcion") = Me.TextBox10.Text
            detAjustes.Rows(Linea - 1).Item("Cantidad") = Me.TxtMoneda3.Text
            detAjustes.Rows(Linea - 1).Item("UltimoCosto") = Me.TxtMoneda18.Text
            detAjustes.Rows(Linea - 1).Item("Costopromedio") = Me.TxtMoneda19.Text
            detAjustes.Rows(Linea - 1).Item("Costo") = Me.TxtMoneda4.Text
            detAjustes.Rows(Linea - 1).Item("Total") = Me.TxtMoneda6.Text
            ' Every row written here is marked as not deleted.
            detAjustes.Rows(Linea - 1).Item("Eliminado") = 0
            detAjustes.Rows(Linea - 1).Item("CodProducto") = TextBox9.Tag
            ' CodLinea is a Long column, so CodigoLinea must hold a whole number when a line is
            ' stored.
            detAjustes.Rows(Linea - 1).Item("CodLinea") = Me.CodigoLinea.Text
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim nroitem As Integer = detAjustes.Rows.Count + 1
            Dim nrowD As DataRow = detAjustes.NewRow
            nrowD.Item("Lin") = nroitem
            detAjustes.Rows.Add(nrowD)
            detAjustes.Rows(nroitem - 1).Item("Codigo") = Me.TextBox9.Text
            detAjustes.Rows(nroitem - 1).Item("Descripcion") = Me.TextBox10.Text
            detAjustes.Rows(nroitem - 1).Item("Cantidad") = Me.TxtMoneda3.Text
            detAjustes.Rows(nroitem - 1).Item("UltimoCosto") = Me.TxtMoneda18.Text
            detAjustes.Rows(nroitem - 1).Item("Costopromedio") = Me.TxtMoneda19.Text
            detAjustes.Rows(nroitem - 1).Item("Costo") = Me.TxtMoneda4.Text
            detAjustes.Rows(nroitem - 1).Item("Total") = Me.TxtMoneda6.Text
            detAjustes.Rows(nroitem - 1).Item("Eliminado") = 0
            detAjustes.Rows(nroitem - 1).Item("CodProducto") = TextBox9.Tag
            detAjustes.Rows(nroitem - 1).Item("CodLinea") = Me.CodigoLinea.Text

        End If
        MakeTotales()

    End Sub
    ''' <summary>
    ''' The style applies to the grid only because its MappingName equals the table name given in
    ''' MakeTable. Only the six listed columns appear, with widths adding up to 791 pixels. Clearing
    ''' TableStyles first keeps a single style in place, however many times this method runs.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim Columna As DataGridTextBoxColumn
        Dim StyleDataGrid As New DataGridTableStyle
        StyleDataGrid.MappingName = "detAjustes"
        StyleDataGrid.AlternatingBackColor = Drawing.Color.LightGray
        StyleDataGrid.AllowSorting = False
        Columna = New DataGridTextBoxColumn()
        Columna.MappingName = "Lin"
        Columna.HeaderText = ""
        Columna.Width = 35
        StyleDataGrid.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn()
        Columna.MappingName = "Codigo"
        Columna.HeaderText = "Codigo"
        Columna.Width = 90
        StyleDataGrid.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn()
        Columna.MappingName = "Descripcion"
        Columna.HeaderText = "Descripción"
        Columna.Width = 415
        StyleDataGrid.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn()
        Columna.MappingName = "Cantidad"
        Columna.HeaderText = "Cantidad"
        Columna.Width = 79
        StyleDataGrid.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn()
        Columna.MappingName = "Costo"
        Columna.HeaderText = "Costo"
        Columna.Width = 86
        StyleDataGrid.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn()
        Columna.MappingName = "Total"
        Columna.HeaderText = "Total"
        Columna.Width = 86
        StyleDataGrid.GridColumnStyles.Add(Columna)

        StyleDataGrid.SelectionBackColor = Color.PaleGreen
        Me.dgDetalle.ReadOnly = True
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.TableStyles.Add(StyleDataGrid)
    End Sub
    ''' <summary>
    ''' Switches to new-line mode. Because EstadoDetalle returns to 0, any edit of an existing row
    ''' in progress is dropped.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        EstadoDetalle = 0
        Me.TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' The reverse of MakeDataSet: loads row Linea-1 into the entry fields and sets EstadoDetalle
    ''' to 2, so the next save overwrites that row. The caller must set Linea first. Looking up
    ''' "CostoPromedio" finds the "Costopromedio" column because DataTable column lookup ignores
    ''' case when there is no exact match.
    ''' </summary>
    Private Sub CargarLinea()
        Me.TextBox9.Text = detAjustes.Rows(Linea - 1).Item("Codigo")
        Me.TextBox9.Tag = detAjustes.Rows(Linea - 1).Item("CodProducto")
        Me.CodigoLinea.Text = detAjustes.Rows(Linea - 1).Item("CodLinea")
        Me.TextBox10.Text = detAjustes.Rows(Linea - 1).Item("Descripcion")
        Me.TxtMoneda3.Text = detAjustes.Rows(Linea - 1).Item("Cantidad")
        Me.TxtMoneda4.Text = detAjustes.Rows(Linea - 1).Item("Costo")
        Me.TxtMoneda6.Text = detAjustes.Rows(Linea - 1).Item("Total")
        Me.TxtMoneda18.Text = detAjustes.Rows(Linea - 1).Item("UltimoCosto")
        Me.TxtMoneda19.Text = detAjustes.Rows(Linea - 1).Item("CostoPromedio")
        MakeTotales()
        Me.TextBox9.Focus()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Checks the fields in order. An empty code shows a message. An empty quantity or cost exits
    ''' silently after setting txtFocus to "nolimpia". A zero quantity or cost shows a message. Only
    ''' when all checks pass does it check for duplicates, store the row and refresh the grid.
    ''' </summary>
    Public Sub agregarDetalle()

        If Me.TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe", WinPopup1)
            Me.TextBox9.Focus()
        ElseIf Me.TxtMoneda3.Text = "" Then
            txtFocus.Text = "nolimpia"
            Exit Sub
        ElseIf Me.TxtMoneda4.Text = "" Then
            txtFocus.Text = "nolimpia"
            Exit Sub
        ElseIf Me.TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            Me.TxtMoneda3.Focus()
        ElseIf Me.TxtMoneda4.Text = 0 Then
            Mensaje("Ingrese el Costo del Producto ", WinPopup1)
            txtFocus.Text = "nolimpia"
            Me.TxtMoneda4.Focus()
        Else

            Dim indice As Long = 1
            Dim cant As Long = detAjustes.Rows.Count
            For indice = indice To cant
                ' When editing row 2, a code equal to row 2's own code is accepted, but one equal
                ' to row 1's code is rejected. In new mode every row is checked. Any EstadoDetalle
                ' value other than 0 or 2 skips the check.
                If EstadoDetalle = 2 And Not (indice = Me.Linea) Then
                    If detAjustes.Rows(indice - 1).Item("codigo") = Me.TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        Me.TextBox9.Focus()
                        Exit Sub
                    End If
                ElseIf EstadoDetalle = 0 Then
                    If detAjustes.Rows(indice - 1).Item("codigo") = Me.TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        Me.TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            Next
            MakeDataSet()
            MakeDataStyle()
            Me.dgDetalle.DataSource = detAjustes
            ' Once any line exists, the sign radio buttons are locked, so every line of one
            ' voucher shares the same sign.
            If detAjustes.Rows.Count <= 0 Then
                Me.dgDetalle.TableStyles.Clear()
                Me.dgDetalle.DataSource = Nothing
                Me.RadioButton1.Enabled = True
                Me.RadioButton2.Enabled = True
            Else
                Me.RadioButton1.Enabled = False
                Me.RadioButton2.Enabled = False
            End If



            ' Read before limpiarDetalle empties TxtMoneda3.
            CantidadAux = Me.TxtMoneda3.Text
            limpiarDetalle()

            ' Moves the grid cursor to the last row, even when the line just saved was an edited
            ' earlier row.
            Dim Fila As Integer = detAjustes.Rows.Count - 1
            Dim Columna As Integer = 0
            Dim Celda As DataGridCell = New DataGridCell(Fila, Columna)
            Me.dgDetalle.CurrentCell = Celda

            ' CodigoLinea and TextBox9.Tag survive limpiarDetalle, so these tests see the line
            ' just stored. Val compares numbers, so " 5" and "05" both equal 5. The tarjetas panel
            ' does not open for the CARGAEXPRES product.
            If Val(CodigoLinea.Text.Trim) = Val(Principal.TARJETAS) And TextBox9.Tag <> Principal.CARGAEXPRES Then
                Mensaje("Estas Ingresando la Linea Tarjetas", WinPopup1)
                DeshabilitarPaneles()
                Me.Panel1.Visible = True
                Me.TextBox5.Text = ""
                Me.TextBox20.Text = ""
                Me.TextBox5.Enabled = True
                Me.TextBox20.Enabled = True
                Me.TextBox5.Focus()
            End If
            If Val(CodigoLinea.Text.Trim) = Val(Principal.ESN) Then
                Mensaje("Estas Ingresando la Linea Aparatos", WinPopup1)
                DeshabilitarPaneles()
                Me.Panel8.Visible = True
                Me.TextBox21.Text = ""
                Me.TextBox21.Enabled = True
                Me.TextBox21.Focus()
            End If

            If Val(CodigoLinea.Text.Trim) = Val(Principal.SIMCARD) Then
                Mensaje("Estas Ingresando la Linea SIMCARD", WinPopup1)
                DeshabilitarPaneles()
                Me.Panel9.Visible = True
                Me.TextBox19.Text = ""
                Me.TextBox19.Enabled = True
                Me.TextBox19.Focus()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Records the request in txtFocus and moves focus there. WinForms raises Leave and validation
    ''' events on the control being left before GotFocus fires on txtFocus, so those events run
    ''' before agregarNuevoDetalle.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()

    End Sub
    ''' <summary>
    ''' For "linea", the text is changed to "agregarNuevoDetalle()" before calling agregarDetalle,
    ''' so the second test also matches and the fields are cleared after a save. If agregarDetalle
    ''' sets the text to "nolimpia", the second test fails and the typed values remain. A rejected
    ''' empty or duplicate code leaves the text unchanged, so the entry fields are still cleared.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If Me.txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()

            Me.TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            Me.TextBox9.Focus()

        End If
        If txtFocus.Text = "nolimpiar" Then
            Me.TextBox9.Focus()
        End If
    End Sub

End Class
