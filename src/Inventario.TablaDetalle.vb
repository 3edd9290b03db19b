Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing
Imports Stock.BD
Imports System.IO
Imports System.Xml
Imports System.Reflection

Partial Public Class Inventario
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Handler attached to the form's KeyPress event in Texto; pressing Escape closes the form,
    ''' which raises Inventario_Closing and writes the window settings back to the XML file.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keyAscii As Short = Asc(e.KeyChar)       'Detecta la tecla pulsada
        If keyAscii = 27 Then       'Si es la tecla Escape
            Close()
        End If
    End Sub
    ''' <summary>
    ''' Reads this form's saved settings from the XML file next to the executing assembly. Under
    ''' configuration/Usuario, an add element whose key equals the form's Name picks the window
    ''' state, and keys with the suffixes Color1 and Color2 pick the two gradient colors. For a form
    ''' named Inventario, the keys read are "Inventario", "InventarioColor1" and "InventarioColor2".
    ''' Inventario_Load calls it last, so these values override anything set earlier in loading.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim configfile As FileInfo
        Dim configdirectory As String = Assembly.Location
        Dim configfilename As String = configdirectory
        configfilename = Path.GetDirectoryName(configdirectory)
        ' The file path is the assembly's directory joined with a backslash and the file name, so
        ' the file must sit beside the program, not in the working directory.
        configfile = New FileInfo(configfilename & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        ' With no resolver, loading does not fetch external DTDs or entities referenced by the
        ' file.
        xmlDoc.XmlResolver = Nothing
        ' Load throws if ElriVo.xml is missing beside the executable.
        xmlDoc.Load(configfile.FullName)
        Dim node As XmlNode
        ' The element indexers return only the first configuration and first Usuario element, so
        ' both must exist; the loop walks every child node, and the Name check skips comments and
        ' other elements.
        For Each node In xmlDoc("configuration")("Usuario")
            If node.Name = "add" Then
                ' Each add element is expected to carry both key and value attributes, because
                ' .Value is read from GetNamedItem without a check.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Only the exact text "1" maximizes the window; any other value restores the
                    ' normal state.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next node

    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones: it reloads the same file, overwrites the value of each matching
    ''' add element from the current form state, and saves. Only keys that already exist are
    ''' updated; no add element is created, so a form with no entries keeps nothing. Color1 and
    ''' Color2 are only as current as the last ColorChanged event.
    ''' </summary>
    Private Sub Inventario_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim configfile As FileInfo
        Dim configdirectory As String = Assembly.Location
        Dim configfilename As String = configdirectory
        configfilename = Path.GetDirectoryName(configdirectory)
        configfile = New FileInfo(configfilename & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(configfile.FullName)
        Dim node As XmlNode
        For Each node In xmlDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' A minimized window is not maximized, so it is stored as "0" and reopens in
                    ' the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next node
        ' Saving writes the whole document back, replacing the file.
        xmlDoc.Save(configfile.FullName)
    End Sub

    ''' <summary>
    ''' Shared by both color pickers. Refresh repaints the gradient through OnPaintBackground. The
    ''' Color.Name strings kept in Color1 and Color2 are what Closing writes out; a known color
    ''' gives a name such as "Red", and a custom color gives its ARGB value in hex.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Me.Color1 = TopLeftColor.Color.Name.ToString()
        Me.Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Replaces the default background fill with a diagonal gradient across the client area,
    ''' running from TopLeftColor in one corner to BottomRightColor in the opposite corner.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim Fondo As Brush

        ' The empty Catch means any failure in building or filling, such as the ArgumentException
        ' LinearGradientBrush raises for a zero-size rectangle when the form is minimized, leaves
        ' the background unpainted instead of escaping the paint call.
        Try
            Fondo = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
            TopLeftColor.Color, _
              BottomRightColor.Color, _
              System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(Fondo, Me.ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ handle, so it is released in Finally whether or not painting
            ' succeeded.
            If Not Fondo Is Nothing Then
                Fondo.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form to an empty document. It clears header and entry fields, sets defaults
    ''' (TextBox8 to "0", TextBox13 to "1"), removes bindings, hides helper boxes, and empties and
    ''' detaches the four detail grids. It then rebuilds their tables, hides the three serial-entry
    ''' panels, zeroes the EstadoDetalle flags, and finishes with limpiarDetalle.
    ''' </summary>
    Public Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""

        Fecha1.ResetText()

        TextBox8.Text = "0"
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox13.Text = "1"
        CodigoLinea.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TextBox5.Text = ""          ''Tarjeta
        TextBox19.Text = ""         ''Simcard
        TextBox21.Text = ""         ''ESN
        Label1.Text = ""
        Label20.Text = ""
        cmdGrabar.Text = ""
        ' Removing the bindings stops these boxes from following whatever record they were last
        ' bound to, so the blank text set above stays.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        '15-8
        TxtMoneda18.DataBindings.Clear()

        TextBox1.Visible = False
        TextBox13.Visible = False
        TextBox6.Visible = False
        TextBox8.Visible = False
        TxtMoneda1.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False


        ' The old tables are emptied and the grids detached before MakeTable and its siblings
        ' below replace the tables with new, empty ones.
        detInventario.Rows.Clear()
        dgDetalle.DataSource = Nothing

        detDsn.Rows.Clear()
        dgDsn.DataSource = Nothing

        detSimcard.Rows.Clear()
        dgSimcard.DataSource = Nothing

        detTarjetas.Rows.Clear()
        dgTarjeta.DataSource = Nothing

        RadioButton1.Checked = True
        TextBox2.Enabled = True
        CheckBox1.Enabled = True

        MakeTable()
        MakeTableDsn()

        MakeTableSimcard()
        MakeTableTarjetas()
        Panel1.Visible = False
        Panel8.Visible = False
        Panel9.Visible = False

        ' EstadoDetalle 0 makes the next agregarDetalle append a line instead of overwriting one,
        ' which happens at 2.
        EstadoDetalle = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0


        limpiarDetalle()

    End Sub

    ''' <summary>
    ''' Clears only the line-entry fields and not the header. Each "1" button is raised above its
    ''' "2" partner in z-order, so the "1" member shows where they overlap.
    ''' </summary>
    Private Sub limpiarDetalle()
        Nuevo1.BringToFront()
        Nuevo2.SendToBack()
        Copiar1.BringToFront()
        Copiar2.SendToBack()
        Zoom1.BringToFront()
        Zoom2.SendToBack()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        Fecha3.ResetText()


        '15-8
        TextBox45.Text = ""

    End Sub

    ''' <summary>
    ''' One-time setup run from Inventario_Load before limpiar. It creates dtCodigo and
    ''' dtDescripcion, sets captions and the decimal counts of the amount boxes, builds the detail
    ''' tables, styles the number box, and hooks Escape. Quantity boxes take CANDECIMALESCANTIDAD,
    ''' and cost boxes take CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")


        Label5.Text = "Sucursal*"
        Label2.Text = "Tipo de Comprobante*"
        Label3.Text = "Número"
        Label4.Text = "Fecha*"
        Label8.Text = "Código*"
        Label9.Text = "Descripción"
        Label10.Text = "Cantidad"
        Label6.Text = "Costo"

        RadioButton1.Text = "General"
        RadioButton2.Text = "Parcial"

        'Detaler Inventario
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        '15-8
        TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE


        CodigoLinea.Visible = False

        'llamando al detalle.-
        MakeTable()
        MakeTableDsn()
        MakeTableSimcard()
        MakeTableTarjetas()
        Label3.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed

        ' Because the handler is added here, calling Texto a second time would attach Salir twice.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Browse state: new, delete, search and navigation are on, save and cancel are off, and the
    ''' detail-line buttons are hidden. DeshabilitarBotones is the editing counterpart; cmdModificar
    ''' stays disabled in both.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True

        Nuevo1.Visible = False
        Nuevo2.Visible = False
        Volcar1.Visible = False
        Volcar2.Visible = False
        Zoom1.Visible = False
        Zoom2.Visible = False
        Copiar1.Visible = False
        Copiar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False

        Nuevo1.Visible = True
        Nuevo2.Visible = True
        Volcar1.Visible = True
        Volcar2.Visible = True
        Zoom1.Visible = True
        Zoom2.Visible = True
        Copiar1.Visible = True
        Copiar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' Startup order: wire control events, set browse buttons, build captions and tables, clear,
    ''' run MoverLinea, set CargarDatos, then apply the saved window state and colors last.
    ''' </summary>
    Private Sub Inventario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        HabilitarBotones()
        Texto()
        limpiar()
        MoverLinea(Me, False)
        CargarDatos = True
        Configuraciones()
        cmdNuevo.Focus()      'Para que pueda ejecutar el evento ValidationError
    End Sub

    ''' <summary>
    ''' Schema of the detail lines. Cantidad and both cost columns are String, so MakeDataSet's
    ''' Decimal values are stored as text. CodProducto and CodLinea are Int64, so whatever is
    ''' written to them must convert to a whole number. Column lookups by name ignore case, which is
    ''' why "LOTE" and "VENCIMIENTO" elsewhere find Lote and Vencimiento.
    ''' </summary>
    Private Sub MakeTable()
        detInventario = New DataTable("detInventario")
        Dim Lin As DataColumn = _
              New DataColumn("Lin", GetType(Int64))

        Dim Codigo As DataColumn = _
                New DataColumn("Codigo", GetType(String))

        Dim CodProducto As DataColumn = _
                New DataColumn("CodProducto", GetType(Int64))

        Dim Descripcion As DataColumn = _
        New DataColumn("Descripcion", GetType(String))

        Dim Cantidad As DataColumn = _
       New DataColumn("Cantidad", GetType(String))

        Dim ultimoCosto As DataColumn = _
       New DataColumn("UltimoCosto", GetType(String))

        Dim CostoPromedio As DataColumn = _
     New DataColumn("CostoPromedio", GetType(String))

        Dim CodLinea As DataColumn = _
      New DataColumn("CodLinea", GetType(Int64))

        Dim Vencimiento As DataColumn = _
            New DataColumn("Vencimiento", GetType(String))


        Dim Lote As DataColumn = _
      New DataColumn("Lote", GetType(String))


        ' The add order sets the table's column order; the grid shows its own order from
        ' MakeDataStyle.
        detInventario.Columns.Add(Lin)
        detInventario.Columns.Add(Codigo)
        detInventario.Columns.Add(Descripcion)
        detInventario.Columns.Add(Cantidad)
        detInventario.Columns.Add(CodProducto)
        detInventario.Columns.Add(CostoPromedio)
        detInventario.Columns.Add(ultimoCosto)
        detInventario.Columns.Add(CodLinea)
        detInventario.Columns.Add(Vencimiento)
        detInventario.Columns.Add(Lote)


    End Sub

    ''' <summary>
    ''' Writes the entry fields into detInventario. When EstadoDetalle is 2 it overwrites row Linea;
    ''' otherwise it appends a row whose Lin is the row count plus one. With 3 rows, the new line
    ''' gets Lin 4 at index 3. CDec needs numeric text in the three amount boxes, and agregarDetalle
    ''' fills blanks with 0 first.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim CantText As Decimal = CDec(TxtMoneda3.Text)
        Dim PrecioText As Decimal = CDec(TxtMoneda4.Text)
        '15-8
        Dim CostoPromText As Decimal = CDec(TxtMoneda18.Text)


        TxtMoneda3.TextoText(CantText)
        TxtMoneda4.TextoText(PrecioText)
        TxtMoneda18.TextoSQL(CostoPromText)
        If EstadoDetalle = 2 Then   'Esto significa q se esta editando..
            ' Linea is 1-based, so Linea - 1 is the row index.
            detInventario.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detInventario.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detInventario.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detInventario.Rows(Linea - 1).Item("UltimoCosto") = PrecioText
            detInventario.Rows(Linea - 1).Item("CostoPromedio") = CostoPromText
            detInventario.Rows(Linea - 1).Item("CodProducto") = TextBox9.Tag
            detInventario.Rows(Linea - 1).Item("CodLinea") = CodigoLinea.Text
            detInventario.Rows(Linea - 1).Item("VENCIMIENTO") = Fecha3.Text
            detInventario.Rows(Linea - 1).Item("LOTE") = TextBox45.Text
            ' Clearing Linea and the state ends edit mode, so the next line is appended.
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim Newline As Integer _
                    = detInventario.Rows.Count + 1
            Dim newCustomersRow As DataRow
            newCustomersRow = detInventario.NewRow()
            newCustomersRow("Lin") = Newline
            ' Rows.Add appends at the end, so index Newline - 1 is the row just added, and its
            ' fields are filled in place after adding.
            detInventario.Rows.Add(newCustomersRow)
            detInventario.Rows(Newline - 1).Item("Codigo") = TextBox9.Text
            detInventario.Rows(Newline - 1).Item("Descripcion") = TextBox10.Text
            detInventario.Rows(Newline - 1).Item("Cantidad") = TxtMoneda3.Text
            detInventario.Rows(Newline - 1).Item("UltimoCosto") = PrecioText
            detInventario.Rows(Newline - 1).Item("CostoPromedio") = CostoPromText
            detInventario.Rows(Newline - 1).Item("CodProducto") = TextBox9.Tag
            detInventario.Rows(Newline - 1).Item("CodLinea") = CodigoLinea.Text
            detInventario.Rows(Newline - 1).Item("LOTE") = TextBox45.Text
            detInventario.Rows(Newline - 1).Item("VENCIMIENTO") = Fecha3.Text

        End If


    End Sub

    ''' <summary>
    ''' Builds the grid's table style. MappingName must equal detInventario's TableName for the
    ''' style to apply. Only seven columns are shown; CodProducto, CostoPromedio and CodLinea stay
    ''' hidden. Description takes the form width minus 514, so a 1000-pixel form gives it 486. It
    ''' runs after every added line, so that width follows the form's current size.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim tableStyle As DataGridTableStyle = New DataGridTableStyle()
        tableStyle.MappingName = "detInventario"
        tableStyle.AlternatingBackColor = Color.LightGray

        Dim LinColumnStyle As DataGridTextBoxColumn = _
             New DataGridTextBoxColumn()
        LinColumnStyle.MappingName = "Lin"
        LinColumnStyle.HeaderText = ""
        LinColumnStyle.Width = 30
        tableStyle.GridColumnStyles.Add(LinColumnStyle)

        Dim CodigoColumnStyle As DataGridTextBoxColumn = _
             New DataGridTextBoxColumn()
        CodigoColumnStyle.MappingName = "Codigo"
        CodigoColumnStyle.HeaderText = "Código"
        CodigoColumnStyle.Width = 180
        tableStyle.GridColumnStyles.Add(CodigoColumnStyle)

        Dim DescColumnStyle As DataGridTextBoxColumn = _
         New DataGridTextBoxColumn()
        DescColumnStyle.MappingName = "Descripcion"
        DescColumnStyle.HeaderText = "Descripción"
        DescColumnStyle.Width = Me.Width - 514
        tableStyle.GridColumnStyles.Add(DescColumnStyle)

        Dim vencimientoColumnStyle As DataGridTextBoxColumn = _
      New DataGridTextBoxColumn()
        vencimientoColumnStyle.MappingName = "Vencimiento"
        vencimientoColumnStyle.HeaderText = "Vencimiento"
        vencimientoColumnStyle.Width = 70
        tableStyle.GridColumnStyles.Add(vencimientoColumnStyle)

        'Lote
        Dim LoteColumnStyle As DataGridTextBoxColumn = _
          New DataGridTextBoxColumn()
        LoteColumnStyle.MappingName = "Lote"
        LoteColumnStyle.HeaderText = "Lote"
        LoteColumnStyle.Width = 70
        tableStyle.GridColumnStyles.Add(LoteColumnStyle)

        Dim CantColumnStyle As DataGridTextBoxColumn = _
     New DataGridTextBoxColumn()
        CantColumnStyle.MappingName = "Cantidad"
        CantColumnStyle.HeaderText = "Cantidad"
        CantColumnStyle.Width = 104
        tableStyle.GridColumnStyles.Add(CantColumnStyle)

        Dim PrecioColumnStyle As DataGridTextBoxColumn = _
     New DataGridTextBoxColumn()
        PrecioColumnStyle.MappingName = "UltimoCosto"
        PrecioColumnStyle.HeaderText = "Costo"
        PrecioColumnStyle.Width = 104
        tableStyle.GridColumnStyles.Add(PrecioColumnStyle)

        tableStyle.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True
        ' The collection refuses two styles with the same MappingName, so the old style is removed
        ' before the new one is added.
        dgDetalle.TableStyles.Clear()

        dgDetalle.TableStyles.Add(tableStyle)


    End Sub
    ''' <summary>
    ''' Leaves edit mode and clears the entry fields so the next agregarDetalle appends a new line.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        Linea = 0
        EstadoDetalle = 0
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Reverse of MakeDataSet: copies row Linea into the entry fields and sets EstadoDetalle to 2,
    ''' so the next agregarDetalle overwrites that row. The caller sets Linea between 1 and the row
    ''' count, and every copied column must hold a value, as rows from MakeDataSet do.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detInventario.Rows(Linea - 1).Item("Codigo")
        TextBox9.Tag = detInventario.Rows(Linea - 1).Item("CodProducto")
        TextBox10.Text = detInventario.Rows(Linea - 1).Item("Descripcion")
        TxtMoneda3.Text = detInventario.Rows(Linea - 1).Item("Cantidad")
        TxtMoneda4.Text = detInventario.Rows(Linea - 1).Item("UltimoCosto")
        TxtMoneda18.Text = detInventario.Rows(Linea - 1).Item("CostoPromedio")
        CodigoLinea.Text = detInventario.Rows(Linea - 1).Item("CodLinea")
        TextBox45.Text = detInventario.Rows(Linea - 1).Item("LOTE")
        Fecha3.Text = detInventario.Rows(Linea - 1).Item("VENCIMIENTO")
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TextBox9.Focus()
        EstadoDetalle = 2

    End Sub

    ''' <summary>
    ''' Validates the entry, rejects a line whose code, expiry and lot match an existing line, and
    ''' writes the line through MakeDataSet. It then restyles the grid, opens the serial panel the
    ''' line's CodigoLinea calls for, and selects the last row. Blank quantity or cost becomes 0 and
    ''' is then rejected, so both must be nonzero.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text.Length = 0 Then
            Mensaje("Debe cargar un Producto", Nothing)
            TextBox9.Focus()
            Exit Sub
        End If
        ' The boxes hold text, and comparing with 0 relies on Visual Basic's implicit numeric
        ' conversion.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If
        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad", Nothing)
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text = 0 Then
            Mensaje("Ingrese el Costo", Nothing)
            TxtMoneda4.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text = 0 And TxtMoneda4.Text = 0 Then
            Mensaje("Debe cargar valores numéricos en una columna", Nothing)
            TxtMoneda3.Focus()
            Exit Sub
        End If
        Dim I As Long
        For I = 1 To detInventario.Rows.Count
            If EstadoDetalle = 2 And I <> Linea Then
                If detInventario.Rows(I - 1).Item("codigo") = TextBox9.Text And detInventario.Rows(I - 1).Item("Vencimiento") = Fecha3.FechaCadena And detInventario.Rows(I - 1).Item("Lote") = TextBox45.Text Then
                    Mensaje("Ya existe este codigo en el detalle", Nothing)
                    TextBox9.Focus()
                    Exit Sub
                End If
            ElseIf EstadoDetalle = 0 Then
                If detInventario.Rows(I - 1).Item("codigo") = TextBox9.Text And detInventario.Rows(I - 1).Item("Vencimiento") = Fecha3.FechaCadena And detInventario.Rows(I - 1).Item("Lote") = TextBox45.Text Then
                    Mensaje("Ya existe este codigo en el detalle", Nothing)
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Next
        MakeDataSet()
        MakeDataStyle()
        'guardando la cantidad para controlar el stock en produccion
        CantidadAux = TxtMoneda3.Text
        'CARGAR DETALLE DE TARJETAS
        If (Val(CodigoLinea.Text.Trim) = Val(TARJETAS)) And TextBox9.Tag <> CARGAEXPRES Then
            Mensaje("Estas Ingresando la Linea Tarjetas", Nothing)
            DeshabilitarPaneles()
            Panel1.Visible = True
            TextBox5.Text = ""
            TextBox5.Enabled = True
            TextBox5.Focus()
        End If

        'CARGAR DETALLE DE aparatos
        If Val(CodigoLinea.Text.Trim) = Val(ESN) Then
            Mensaje("Estas Ingresando la Linea Aparatos", Nothing)
            DeshabilitarPaneles()
            Panel8.Visible = True
            TextBox21.Text = ""
            TextBox21.Enabled = True
            TextBox21.Focus()
        End If
        'FIN DE APARATOOS

        ''Carga linea de Simcard
        If Val(CodigoLinea.Text.Trim) = Val(SIMCARD) Then
            Mensaje("Estas Ingresando la Linea SIMCARD", Nothing)
            DeshabilitarPaneles()
            Panel9.Visible = True
            TextBox19.Text = ""
            TextBox19.Enabled = True
            TextBox19.Focus()
        End If
        ' The grid is rebound and its current cell moved to the last row; after an edit that is
        ' still the last row, not the edited one.
        Try
            If detInventario.Rows.Count <> 0 Then
                dgDetalle.DataSource = detInventario
                Dim CurrRow As Integer = detInventario.Rows.Count - 1
                Dim gridLoc As DataGridCell = New DataGridCell(CurrRow, 0)
                dgDetalle.CurrentCell = gridLoc
            Else
                ' With no lines left, the style and data source are removed so the grid shows
                ' nothing.
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the characters of text that also appear in ValidChars, in their original order; "a1b2"
    ''' with "0123456789" gives "12". Each character is taken with Mid$, and InStr returns its
    ''' position in ValidChars, which is nonzero when found. If nothing matches, the result is
    ''' Nothing, the default for a String function.
    ''' </summary>
    Public Shared Function FilterString(ByRef text As String, _
 ByRef ValidChars As String) As String
        'the valid chars are in the string ValidChars.
        Dim pos As Integer
        Dim Length As Integer
        Length = Len(text)
        'get the length of the string to check
        For pos = 1 To Length
            If InStr(ValidChars, Mid$(text, pos, 1)) Then
                FilterString = FilterString + Mid$(text, pos, 1)
            End If
        Next pos
        Exit Function
    End Function

    ''' <summary>
    ''' Does not add the line directly: it writes the command name into txtFocus and focuses it, so
    ''' txtFocus_GotFocus does the work.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' txtFocus serves as a command channel whose Text names the action to run when it gains focus.
    ''' "linea" runs agregarDetalle. A changed row count or edit state means a line was written, so
    ''' the command becomes "agregarNuevoDetalle()". For example, with 2 rows, a valid line makes 3,
    ''' and the fields are cleared for the next line.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus

        If txtFocus.Text = "linea" Then
            Dim filasAntes As Integer = detInventario.Rows.Count
            Dim estadoAntes = EstadoDetalle
            agregarDetalle()
            ' Focusing a control that already has focus does not raise GotFocus again, which is
            ' why the If below, not this Focus call, performs the clearing.
            If detInventario.Rows.Count <> filasAntes Or EstadoDetalle <> estadoAntes Then
                txtFocus.Text = "agregarNuevoDetalle()"
                txtFocus.Focus()
            Else
                ' A rejected line empties the command, so a later return of focus to txtFocus runs
                ' nothing.
                txtFocus.Text = ""
            End If
        End If
        ' This check runs in the same call after a "linea" command, so a line that was added ends
        ' with the entry fields cleared for the next one.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            ' Moving focus to TextBox9 takes it off txtFocus, so the next Focus call on txtFocus
            ' raises GotFocus again.
            TextBox9.Focus()
        End If

    End Sub

End Class
