''' <summary>
''' Maintains the price rows of one product at a time. The product comes from record navigation over
''' dtCodigo, from the product search or from a typed barcode, and CargarGrilla fills the grid with
''' the price rows returned for it. Clicking a grid row copies its branch, list, currency, priority,
''' client type, prices, dates and quantities into the detail boxes, sets modificar to 1 and locks
''' branch, list and currency. GrabarPrecio then updates the matching row or inserts a new one, and
''' EliminarPrecio deletes it. CargarDatos decides when VerificarDatos reloads the product list, and
''' the gradient colours are read from ElriVo.xml at construction and written back on closing.
''' </summary>
Public Class MantenimientoPrecio
    ''' <summary>
    ''' Data access object behind the form: product lists and descriptions, the price rows for the
    ''' grid, the existence check, and price insert, update and delete all go through it.
    ''' </summary>
    Dim SentPrecio As New sentMantenimientoPrecio.sentMantenimientoPrecio
    ''' <summary>
    ''' True means dtCodigo is stale: the next VerificarDatos reloads it and sets this back to
    ''' False. Starts True so the first Load fills the list; Eliminar and Cancelar set it again to
    ''' force a reload.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    'boton para cambiar el color
    Dim color1 As String
    ''' <summary>
    ''' color1 and color2 hold the colour names chosen in ColorChanged, and
    ''' MantenimientoPrecio_Closing writes them into ElriVo.xml; they are assigned nowhere else in
    ''' this class.
    ''' </summary>
    Dim color2 As String

    ''' <summary>
    ''' TEXT_ANTERIOR and anterior_prioridad take the price and priority text right after a grid row
    ''' is loaded, while TEXT_ACTUAL and actual_prioridad follow every later edit through the
    ''' TextChanged handlers.
    ''' </summary>
    Dim TEXT_ANTERIOR As String
    Dim TEXT_ACTUAL As String
    Dim anterior_prioridad As String
    Dim actual_prioridad As String

    ''' <summary>
    ''' dtCodigo is the product list walked by Primero, Anterior, Siguiente and Ultimo through the
    ''' form's BindingContext; dtDescripcion holds the barcode and description of the current
    ''' product; dt holds the price rows shown in dGPrecio. texto creates all three empty before
    ''' anything reads them.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dt As DataTable
    Dim condicion_guardar As Boolean
    Private estado_generacion As Integer
    ''' <summary>
    ''' Decimal places for TxtMoneda1, set by DecimalMoneda from the chosen currency: 0 for a
    ''' currency whose DECIMALES column is "0", otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer


    ''' <summary>
    ''' Read from the TIPOLISTA row of the chosen list in GrabarPrecio and handed unchanged, as
    ''' text, to Modificar or Insertar; nothing in this class computes with them.
    ''' </summary>
    Dim listabase As String
    Dim porcentaje As String
    Dim redondeo As String

    ''' <summary>
    ''' Edit mode of the detail boxes: 1 after a grid row was loaded by dGPrecio_MouseUp, 0
    ''' otherwise. TextBox1_Validated reloads the product only while it is 0; Limpiar, NuevoPrecio
    ''' and the start of each grid click reset it.
    ''' </summary>
    Dim modificar As Integer = 0

    ''' <summary>
    ''' Builds the controls first, since Limpiar and Configuraciones both touch them. The data
    ''' tables are only created later by texto in the Load handler, so nothing that reads dtCodigo,
    ''' dtDescripcion or dt may be moved into this constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        AsignarEventos(Me)
        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        Limpiar()
        ' Configuraciones runs in the constructor with no handler. A missing ElriVo.xml, or a
        ' file without configuration/Usuario, makes construction of the form fail.
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Repaints at once so OnPaintBackground draws the new gradient, then keeps each colour's Name:
    ''' a known colour gives its name, a custom one gives its ARGB value as hex text.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Configuraciones turns this name back into a colour with ColorGuardado.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor instead
    ''' of the base background paint. LinearGradientBrush throws when the rectangle has zero width
    ''' or height, as when the form is minimized; the empty Catch lets that paint pass silently, and
    ''' Finally disposes the brush whenever one was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim backBrush As System.Drawing.Brush = Nothing
        Try
            backBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(backBrush, Me.ClientRectangle)
        Catch
        Finally
            If backBrush IsNot Nothing Then
                backBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The grid style is rebuilt and any error from it ignored; Refresh repaints the whole form
    ''' because the gradient depends on ClientRectangle.
    ''' </summary>
    Private Sub MantenimientoPrecio_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            DGStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Loads ElriVo.xml from the folder of the running assembly, with no XmlResolver so no external
    ''' DTD or entity is fetched, and walks the children of configuration/Usuario. Each add element
    ''' whose key is the form's Name followed by Color1 or Color2 sets the matching picker; for a
    ''' form named MantenimientoPrecio the keys are MantenimientoPrecioColor1 and
    ''' MantenimientoPrecioColor2.
    ''' </summary>
    Private Sub Configuraciones()
        Dim exE As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ruta As String = exE.Location
        Dim Dir As String = ruta
        Dir = System.IO.Path.GetDirectoryName(ruta)
        Dim file As New System.IO.FileInfo(Dir + "\ElriVo.xml")
        Dim myXML As System.Xml.XmlDocument = New System.Xml.XmlDocument
        myXML.XmlResolver = Nothing
        myXML.Load(file.FullName)
        Dim mynodo As System.Xml.XmlNode
        For Each mynodo In myXML("configuration")("Usuario")
            ' Children that are not add elements, such as comments, are skipped by this name test.
            If mynodo.Name = "add" Then
                If mynodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(mynodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If mynodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(mynodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reopens the same file and rewrites only the value of add entries already keyed for this
    ''' form; a missing key is never created, so colours persist only for entries already present.
    ''' The whole document is saved back, so other entries keep their content.
    ''' </summary>
    Private Sub MantenimientoPrecio_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim exE As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ruta As String = exE.Location
        Dim Dir As String = ruta
        Dir = System.IO.Path.GetDirectoryName(ruta)
        Dim file As New System.IO.FileInfo(Dir + "\ElriVo.xml")
        Dim myXML As System.Xml.XmlDocument = New System.Xml.XmlDocument
        myXML.XmlResolver = Nothing
        myXML.Load(file.FullName)
        Dim mynodo As System.Xml.XmlNode
        For Each mynodo In myXML("configuration")("Usuario")
            If mynodo.Name = "add" Then
                If mynodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    mynodo.Attributes.GetNamedItem("value").Value = color1

                End If
                If mynodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    mynodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        myXML.Save(file.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by texto; character code 27, Escape, closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()

    End Sub
    ''' <summary>
    ''' Enables the delete and search buttons and the four navigation buttons; DeshabilitarBotones
    ''' disables the same six.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True

        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub
    Public Sub DeshabilitarBotones()

        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False

        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub
    ''' <summary>
    ''' Reloads the product list only when CargarDatos is set, keeping the record position: the old
    ''' position is saved, the old table emptied, a fresh one fetched for EmpCodigo and the position
    ''' put back before the product is bound. The CurrencyManager clamps the restored position, so
    ''' being on the sixth product when the reload returns three lands on the third.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ' Read before the table is replaced: BindingContext keeps one manager per data source
            ' object, so the new table gets its own manager starting at 0 and needs the explicit
            ' restore.
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = SentPrecio.DsRecorrerCodigo(EmpCodigo)
            BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If

    End Sub
    ''' <summary>
    ''' Resets the form to no product: empties the product box, the detail boxes other than
    ''' TxtMoneda1, and their labels, sets modificar to 0, unbinds the grid and drops its styles.
    ''' Tags are left as they are.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""

        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox8.Text = ""


        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label2.Text = ""
        Label13.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Label23.Text = ""
        modificar = 0
        dGPrecio.DataSource = Nothing
        dGPrecio.TableStyles.Clear()

    End Sub
    ''' <summary>
    ''' Run once from Load, before any loading. It creates the three empty tables that
    ''' VerificarDatos and AsignarDataBinds clear before reloading, so those calls would fail on
    ''' Nothing if they ran first; it also sets captions, tooltips and fonts.
    ''' </summary>
    Public Sub texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dt = New DataTable("RESULTADO")
        Label1.Text = "Producto*"
        Label6.Text = "Sucursal*"
        Label7.Text = "Tipo Lista*"
        Label14.Text = "Moneda*"
        Label12.Text = "Prioridad*"
        Label10.Text = "Precio Base"
        Label15.Text = "Cantidad Máxima"
        Label16.Text = "Cantidad Mínima"
        Label22.Text = "Tipo de Cliente"


        cmdEliminar.Text = "&Eliminar"

        cmdbuscar.Text = "&Buscar"

        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        Tool.SetToolTip(cmdEliminar, "Elimina un registro")

        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")

        dGPrecio.CaptionText = "Precios"

        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        ' Each call of texto adds one more Salir handler to the form's KeyPress; Load calls it
        ' once.
        AddHandler KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' Order matters: texto creates the tables, and since CargarDatos starts True, VerificarDatos
    ''' then loads the product list and binds the first product.
    ''' </summary>
    Private Sub MantenimientoPrecio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        texto()
        HabilitarBotones()
        VerificarDatos()


    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
        HabilitarBotonesDet()

    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub


    ''' <summary>
    ''' Prepares for a new product: disables the record buttons, clears everything and puts focus on
    ''' the search button. Any exception only shows a generic message.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            cmdbuscar.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!", Nothing)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation showing the current description, then deletes every price list of the
    ''' product whose code is in TextBox1.Tag. On success the product list is forced to reload at
    ''' the same position, the grid is refilled and focus goes to the list box.
    ''' </summary>
    Public Sub Eliminar()

        If MsgBox("¿Esta Seguro de Eliminar todas las Listas del Producto? " & vbCrLf & Label2.Text, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Mantenimiento de Precio") = MsgBoxResult.Yes Then

            If SentPrecio.EliminarTodo(Val(TextBox1.Tag), UsuCodigo, EmpCodigo) Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registros Eliminados", Nothing)
                CargarGrilla()
                HabilitarBotonesDet()
                TextBox6.Focus()
            Else
                Mensaje("Registro no fue Eliminado", Nothing)
            End If


        End If

    End Sub
    ''' <summary>
    ''' Discards the current work: unlocks the product box, enables the record buttons and forces a
    ''' reload of the product list, which rebinds the product at the saved position.
    ''' </summary>
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
        HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' Primero, Anterior, Siguiente and Ultimo share one pattern: VerificarDatos applies any
    ''' pending reload, the CurrencyManager position moves, and AsignarDataBinds loads that product
    ''' and its prices. Positions outside the list are clamped, so Anterior on the first product and
    ''' Siguiente on the last reload the same product.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()

        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()


    End Sub
    Public Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
        HabilitarBotonesDet()

    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()

    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()

    End Sub

    ''' <summary>
    ''' Opens the product search limited by the condition text passed in, unlike the asterisk search
    ''' of the product box, which passes none. A zero Campo_clave_tablas is taken as no pick;
    ''' otherwise the product is loaded by its code and branch and currency get the defaults
    ''' SucCodigo and MONEDA1.
    ''' </summary>
    Private Sub Buscar()
        Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", " CODLINEANEGOCIO IN (2, 3) AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            ' Each lookup field keeps the same split: Tag holds the internal code, Text the
            ' visible number and a label the description; saves and deletes read the Tags.
            TextBox5.Tag = SucCodigo
            TextBox5.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            TextBox9.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)
            TextBox9.Text = MONEDA1
            Label4.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)
            TextBox5.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Loads the product at the current position of dtCodigo. Binding TextBox1.Tag to CODPRODUCTO
    ''' copies the current row's code, which is then used to fetch the barcode and description that
    ''' two more bindings copy in. All bindings are then removed, leaving the copied values in the
    ''' controls without ties to the tables, and the grid and detail boxes are refreshed.
    ''' </summary>
    Private Sub AsignarDataBinds()
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPRODUCTO"))
        dtDescripcion.Rows.Clear()

        dtDescripcion = SentPrecio.DsRecorrerDescripcion(Val(TextBox1.Tag), EmpCodigo)


        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))


        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        Call CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()
    End Sub
    ''' <summary>
    ''' Same flow as AsignarDataBinds, but the product code comes from the caller instead of
    ''' dtCodigo, and TextBox1.Tag is filled from the fetched description row. Callers pass a
    ''' numeric code, which VB converts to text for the parameter.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        dtDescripcion.Rows.Clear()

        dtDescripcion = SentPrecio.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)

        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        Call CargarGrilla()

        LimpiarDetPrecio()
        HabilitarBotonesDet()
    End Sub
    ''' <summary>
    ''' Characters outside StringCadena are zeroed and swallowed, so the asterisk only reaches the
    ''' search if StringCadena contains it. Enter jumps to the list box; asterisk opens the product
    ''' search with no condition text while the box is editable and copies the pick into Tag, Text
    ''' and label without reloading prices, which happens when the box is validated.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then TextBox6.Focus()

        If KeyAscii = 42 And TextBox1.ReadOnly = False Then
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same filter and asterisk search as the product box, here over branches; a pick fills the
    ''' branch code, number and description, and Enter moves to the list box.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then TextBox6.Focus()

        If KeyAscii = 42 And TextBox5.ReadOnly = False Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Asterisk searches price list types while the box is editable; Enter moves on to the currency
    ''' box, whose value TextBox6_Validated then fills from the list.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then TextBox9.Focus()

        If KeyAscii = 42 And TextBox6.ReadOnly = False Then
            Call Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Listas de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label3.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' The priority search has no ReadOnly test, unlike the branch, list and currency boxes; Enter
    ''' moves to the client type box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then TextBox8.Focus()

        If KeyAscii = 42 Then
            Call Buscar_Tabla("PRECIOPRIORIDAD", "DESPRIORIDAD", "CODPRIORIDAD", "NUMPRIORIDAD", "Prioridad de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Currency search runs only while the box is editable, and NuevoPrecio and HabilitarBotonesDet
    ''' keep it read-only, so the currency normally comes from the list. Enter moves to the priority
    ''' box.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then TextBox7.Focus()

        If KeyAscii = 42 And TextBox9.ReadOnly = False Then
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The Down arrow walks product, branch, list, currency, priority, client type, price,
    ''' promotion price, date from, date to and back to the product; the two quantity boxes are
    ''' reached through Enter from the date-to box. Up from the product box goes to the price box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                cmdbuscar.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up from the price box skips the client type box and lands on priority.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' While modificar is 0 the typed barcode goes through validacion_codigo_tabla_dependiente with
    ''' its result shown by Mensaje, the product is reloaded by its code, and branch and currency
    ''' get the defaults SucCodigo and MONEDA1. While a grid row is loaded the text is reset to the
    ''' barcode of the code still in Tag, so the product stays the same during an edit.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If modificar = 0 Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo), Nothing)
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
            TextBox5.Tag = SucCodigo
            TextBox5.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            TextBox9.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)
            TextBox9.Text = MONEDA1
            Label4.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)
            TextBox5.Focus()
        Else
            TextBox1.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox1.Tag), EmpCodigo)
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox5, Label13, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), Nothing)

    End Sub
    ''' <summary>
    ''' After the list check, a list code above 0 brings its own currency: the currency code is read
    ''' from the list and its number and description from MONEDA. A list whose currency code comes
    ''' back 0 clears the currency and sends focus back to the list box.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox6, Label3, "CODLISTA", "TIPOLISTA", "DESLISTA", "NUMLISTA", EmpCodigo), Nothing)
        If TextBox6.Tag > 0 Then
            TextBox9.Tag = funcion.Descripcion_Tabla("CODMONEDA", "TIPOLISTA", "CODLISTA", CStr(TextBox6.Tag), EmpCodigo)
            TextBox9.Text = funcion.Descripcion_Tabla("RTRIM(NUMMONEDA)", "MONEDA", "CODMONEDA", CStr(TextBox9.Tag), EmpCodigo)
            Label4.Text = funcion.Descripcion_Tabla("RTRIM(DESMONEDA)", "MONEDA", "CODMONEDA", CStr(TextBox9.Tag), EmpCodigo)
            If TextBox9.Tag = 0 Then
                Mensaje("La Lista seleccionada. No tiene una moneda asignada, Verifique...", Nothing)
                TextBox9.Text = ""
                Label4.Text = ""
                TextBox6.Focus()
            End If
        End If
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox7, Label5, "CODPRIORIDAD", "PRECIOPRIORIDAD", "DESPRIORIDAD", "NUMPRIORIDAD", EmpCodigo), Nothing)
    End Sub
    ''' <summary>
    ''' The currency decides the decimals of the price box, so DecimalMoneda runs after every
    ''' currency check.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox9, Label4, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        DecimalMoneda()
    End Sub

    ''' <summary>
    ''' Fetches every price row of the current product and computes the gross columns as net price
    ''' and promotion price times COHEFICIENTE, rounded to whole units when the row's DECIMALES is 0
    ''' and to 5 places otherwise. Net 84.03 with coefficient 1.19 gives 99.9957, shown as 100
    ''' without decimals. Math.Round on Decimal rounds halves to even.
    ''' </summary>
    Private Sub CargarGrilla()
        dt = SentPrecio.CargarPrecio(Val(TextBox1.Tag), CANDECIMALESIMPORTE, EmpCodigo)
        Dim cont As Integer
        For cont = 0 To (dt.Rows.Count - 1)
            dt.Rows(cont)("PRECIOVENTANETO") = CDec(dt.Rows(cont)("PRECIOVENTANETO"))
            dt.Rows(cont)("PRECIOPROMOCION") = CDec(dt.Rows(cont)("PRECIOPROMOCION"))
            If CInt(dt.Rows(cont)("DECIMALES")) = 0 Then
                dt.Rows(cont)("PRECIOVENTABRUTO") = Math.Round(CDec(dt.Rows(cont)("PRECIOVENTANETO")) * CDec(dt.Rows(cont)("COHEFICIENTE")), 0)
                dt.Rows(cont)("PRECIOVENTABRUTOPROMOCION") = Math.Round(CDec(dt.Rows(cont)("PRECIOPROMOCION")) * CDec(dt.Rows(cont)("COHEFICIENTE")), 0)
            Else
                dt.Rows(cont)("PRECIOVENTABRUTO") = Math.Round(CDec(dt.Rows(cont)("PRECIOVENTANETO")) * CDec(dt.Rows(cont)("COHEFICIENTE")), 5)
                dt.Rows(cont)("PRECIOVENTABRUTOPROMOCION") = Math.Round(CDec(dt.Rows(cont)("PRECIOPROMOCION")) * CDec(dt.Rows(cont)("COHEFICIENTE")), 5)
            End If
        Next

        ' The table is bound only when the grid is visible and a barcode is shown; an empty result
        ' unbinds the grid instead. The current cell goes to the last row, first column.
        If dGPrecio.Visible = True And Not TextBox1.Text = "" Then
            If dt.Rows.Count <> 0 Then
                DGStyle()
                dGPrecio.DataSource = dt
                Dim c As Integer

                c = dt.Rows.Count - 1
                Dim dgc As New DataGridCell(c, 0)
                dGPrecio.CurrentCell = dgc
            Else
                dGPrecio.TableStyles.Clear()
                dGPrecio.DataSource = Nothing

            End If
        End If
        cmdbuscar.Focus()
    End Sub
    ''' <summary>
    ''' Only ever shows the grid; it neither hides nor reloads it.
    ''' </summary>
    Public Sub Grilla()
        If dGPrecio.Visible = True Then

        Else
            dGPrecio.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Builds a new style on each call with fourteen columns whose indexes are 0 branch, 1 list
    ''' number, 2 list description, 3 currency, 4 priority, 5 client type, 6 and 7 net and gross
    ''' price, 8 and 9 net and gross promotion, 10 and 11 validity from and to, 12 and 13 quantity
    ''' from and to. dGPrecio_MouseUp reads cells by these indexes. The style applies only to a
    ''' table named RESULTADO.
    ''' </summary>
    Private Sub DGStyle()
        '***************************************************************
        Dim column As DataGridTextBoxColumn
        Dim tableStyle As New DataGridTableStyle

        tableStyle.MappingName = "RESULTADO"

        tableStyle.AlternatingBackColor = Color.LightGray

        '**************************************************************
        'COLUMNAS
        column = New DataGridTextBoxColumn
        column.MappingName = "NUMSUCURSAL"
        column.HeaderText = "Sucursal"
        column.Width = 50
        tableStyle.GridColumnStyles.Add(column)


        column = New DataGridTextBoxColumn
        column.MappingName = "NUMLISTA"
        column.HeaderText = "Tipo Lista"
        column.Width = 60
        tableStyle.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "DESLISTA"
        column.HeaderText = "Tipo Lista de Precios"
        column.Width = 120
        tableStyle.GridColumnStyles.Add(column)


        column = New DataGridTextBoxColumn
        column.MappingName = "NUMMONEDA"
        column.HeaderText = "Moneda"
        column.Width = 100
        tableStyle.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "NUMPRIORIDAD"
        column.HeaderText = "Prioridad"
        column.Width = 100
        tableStyle.GridColumnStyles.Add(column)


        column = New DataGridTextBoxColumn
        column.MappingName = "NUMTIPOCLIENTE"
        column.HeaderText = "Tipo Cliente"
        column.Width = 100
        tableStyle.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "PRECIOVENTANETO"
        column.HeaderText = "Precio Neto"
        column.Width = 120
        tableStyle.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "PRECIOVENTABRUTO"
        column.HeaderText = "Precio Bruto"
        column.Width = 120
        tableStyle.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "PRECIOPROMOCION"
        column.HeaderText = "Precio Neto Promocion"
        column.Width = 90
        tableStyle.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "PRECIOVENTABRUTOPROMOCION"
        column.HeaderText = "Precio Bruto Promocion"
        column.Width = 90
        tableStyle.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "VIGENCIADESDE"
        column.HeaderText = "Vigencia Desde"
        column.Width = 80
        tableStyle.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "VIGENCIAHASTA"
        column.HeaderText = "Vigencia Hasta"
        column.Width = 80
        tableStyle.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "CANTIDADDESDE"
        column.HeaderText = "Cant. Desde"
        column.Width = 90
        tableStyle.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "CANTIDADHASTA"
        column.HeaderText = "Cant. Hasta"
        column.Width = 90
        tableStyle.GridColumnStyles.Add(column)

        tableStyle.SelectionBackColor = Color.PaleGreen


        'propiedades de datagrid
        dGPrecio.TableStyles.Clear()
        dGPrecio.TableStyles.Add(tableStyle)
        dGPrecio.ReadOnly = True
        dGPrecio.CaptionText = "Precios"
    End Sub
    ''' <summary>
    ''' Loads the clicked price row into the detail boxes for editing. Visible numbers come from the
    ''' cells; codes for branch, list, currency, priority and client type are looked up from them,
    ''' with descriptions after. The price box gets the gross price of column 7 and the promotion
    ''' box the gross promotion of column 9, which GrabarPrecio turns back into net values.
    ''' </summary>
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGPrecio.MouseUp

        Try
            modificar = 0
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)

            ' Clicks on the header, caption or empty area give row -1 and leave the boxes as they
            ' are; Finally still moves focus to the price box, but the snapshots after the Try are
            ' skipped.
            If hti.Row = -1 Then
                Exit Sub
            End If

            TextBox5.Text = CStr(dGPrecio.Item(hti.Row, 0))
            TextBox6.Text = CStr(dGPrecio.Item(hti.Row, 1))
            TextBox9.Text = CStr(dGPrecio.Item(hti.Row, 3))
            TextBox7.Text = CStr(dGPrecio.Item(hti.Row, 4))
            TextBox8.Text = CStr(dGPrecio.Item(hti.Row, 5))

            TextBox5.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox5.Text, EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(TextBox5.Tag), EmpCodigo)
            TextBox6.Tag = funcion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox6.Text, EmpCodigo)
            Label3.Text = funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox6.Text.Trim, EmpCodigo)
            TextBox9.Tag = funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox9.Text, EmpCodigo)
            Label4.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox9.Text, EmpCodigo)

            TextBox7.Tag = funcion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox7.Text, EmpCodigo)
            Label5.Text = funcion.Descripcion_Tabla("DESPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox7.Text, EmpCodigo)

            TextBox8.Tag = funcion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox8.Text, EmpCodigo)
            Label23.Text = funcion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox8.Text, EmpCodigo)

            ' From here TextBox1_Validated keeps the product; DecimalMoneda runs before the prices
            ' are written so TxtMoneda1 already has the currency's decimal count.
            modificar = 1
            Call DecimalMoneda()



            TxtMoneda1.TextoSQL(CDec(dGPrecio.Item(hti.Row, 7)))
            TxtMoneda2.TextoSQL(CDec(dGPrecio.Item(hti.Row, 12)))
            TxtMoneda3.TextoSQL(CDec(dGPrecio.Item(hti.Row, 13)))
            TxtMoneda4.TextoSQL(CDec(dGPrecio.Item(hti.Row, 9)))

            TextBox3.Text = CStr(dGPrecio.Item(hti.Row, 10))
            TextBox4.Text = CStr(dGPrecio.Item(hti.Row, 11))

            dGPrecio.Select(hti.Row)
            cmdSiguiente.Enabled = True


            ' Branch, list and currency are locked while a loaded row is edited; NuevoPrecio and
            ' HabilitarBotonesDet unlock branch and list again.
            TextBox5.ReadOnly = True
            TextBox6.ReadOnly = True
            TextBox9.ReadOnly = True
            TxtMoneda1.ReadOnly = False
        Catch ex As Exception
            ' Any failure, such as a cell that CDec cannot convert, shows the full exception text.
            MsgBox(ex.ToString)
        Finally
            TxtMoneda1.Focus()
        End Try

        TEXT_ANTERIOR = TxtMoneda1.Text
        anterior_prioridad = TextBox7.Text
    End Sub

    ''' <summary>
    ''' Saves the detail boxes as a price of the current product. Branch, list, currency and
    ''' priority are required in that order; the first empty one gets a message and the focus. The
    ''' entered prices become net values, the list's base list, percentage and rounding are read,
    ''' and the row is updated when ExisteDetallePrecio finds one for the same keys, or inserted
    ''' otherwise.
    ''' </summary>
    Public Sub GrabarPrecio()


        If TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese una Sucursal", Nothing)
            TextBox5.Focus()
            Exit Sub
        ElseIf TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese un Tipo de Lista", Nothing)
            TextBox6.Focus()
            Exit Sub
        ElseIf TextBox9.Text.Trim = "" Then
            Mensaje("Ingrese una Moneda", Nothing)
            TextBox9.Focus()
            Exit Sub
        ElseIf TextBox7.Text.Trim = "" Then
            Mensaje("Ingrese una Prioridad", Nothing)
            TextBox7.Focus()
            Exit Sub
        End If

        If Not CDec(TxtMoneda3.Text) = 0 And Not CDec(TxtMoneda4.Text) = 0 Then
            If CDec(TxtMoneda3.Text) < CDec(TxtMoneda2.Text) Then
                Mensaje("La cantidad máxima no puede ser menor a la cantidad mínima", Nothing)
                TxtMoneda3.Focus()
                Exit Sub
            End If
            If TxtMoneda4.Text = "" Then
                TxtMoneda4.Text = "0"
            End If

        End If
        Dim iva As Long
        Dim coeficiente As Decimal
        Dim PrecioVentaNeto As Decimal
        Dim PrecioVentaNetoPromocion As Decimal
        'OBTENER PORCENTAJE DE IVA Y COEFIIENTE
        iva = funcion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox1.Tag), EmpCodigo)
        ' When the product's IVA code has a percentage above 0, both entered prices are divided by
        ' that IVA's coefficient and rounded to 5 places: 119 with coefficient 1.19 stores 100,
        ' and 100 with 1.21 stores 82.64463. With no percentage the prices are stored as typed.
        If funcion.Validar_Tabla("PORCENTAJEIVA", "IVA", "CODIVA", iva, EmpCodigo) > 0 Then
            coeficiente = CDec(funcion.Descripcion_Tabla("''), (COHEFICIENTE", "IVA", "CODIVA", iva, EmpCodigo))
            PrecioVentaNeto = Math.Round(CDec(TxtMoneda1.Text) / coeficiente, 5)
            PrecioVentaNetoPromocion = Math.Round(CDec(TxtMoneda4.Text) / coeficiente, 5)
        Else
            PrecioVentaNeto = CDec(TxtMoneda1.Text)
            PrecioVentaNetoPromocion = CDec(TxtMoneda4.Text)
        End If

        listabase = funcion.Descripcion_Tabla("CODLISTABASE", "TIPOLISTA", "CODLISTA", CStr(TextBox6.Tag), EmpCodigo)
        porcentaje = funcion.Descripcion_Tabla("PORCENTAJE", "TIPOLISTA", "CODLISTA", CStr(TextBox6.Tag), EmpCodigo)
        redondeo = funcion.Descripcion_Tabla("REDONDEO", "TIPOLISTA", "CODLISTA", CStr(TextBox6.Tag), EmpCodigo)

        ' ExisteDetallePrecio receives product, branch, company, list, currency, TextBox2.Tag,
        ' priority and client type. Modificar and Insertar take branch and client type in
        ' different positions, so keep each argument list in its own order.
        If SentPrecio.ExisteDetallePrecio(Val(TextBox1.Tag), Val(TextBox5.Tag), EmpCodigo, Val(TextBox6.Tag), Val(TextBox9.Tag), Val(TextBox2.Tag), Val(TextBox7.Tag), Val(TextBox8.Tag)) Then
            TxtMoneda1.Enabled = True

            If SentPrecio.Modificar(Val(TextBox1.Tag), Val(TextBox6.Tag), Val(TextBox9.Tag), Val(TextBox7.Tag), Val(TextBox5.Tag), Val(TextBox8.Tag), CStr(PrecioVentaNeto), listabase, porcentaje, redondeo, UsuCodigo, EmpCodigo, 0, CStr(PrecioVentaNetoPromocion), TextBox3.Text, TextBox4.Text, CStr(TxtMoneda2.Text), CStr(TxtMoneda3.Text)) Then
                Mensaje("Se ha modificado correctamente el Precio", Nothing)
                ' After either save the grid is refilled and the detail boxes are cleared for the
                ' next price; the update path also unlocks the detail boxes.
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
                HabilitarBotonesDet()
            Else
                Mensaje("El Precio no se modifico", Nothing)
            End If


        Else
            estado_generacion = 0
            If SentPrecio.Insertar(Val(TextBox1.Tag), Val(TextBox6.Tag), Val(TextBox9.Tag), Val(TextBox7.Tag), Val(TextBox8.Tag), Val(TextBox5.Tag), CStr(PrecioVentaNeto), listabase, porcentaje, redondeo, UsuCodigo, EmpCodigo, estado_generacion, CStr(PrecioVentaNetoPromocion), TextBox3.Text, TextBox4.Text, CStr(TxtMoneda2.Text), CStr(TxtMoneda3.Text)) Then
                Mensaje("Se ha guardado correctamente el Precio", Nothing)
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
            Else
                Mensaje("El Precio no se ha guardado", Nothing)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Empties every detail box and label, including both prices, while the product, its label and
    ''' all Tags stay; Tags are only replaced by searches, validation and grid clicks.
    ''' </summary>
    Public Sub LimpiarDetPrecio()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox8.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label13.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Label23.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda4.Text = ""


    End Sub
    ''' <summary>
    ''' Starts a new price for the shown product: does nothing without a barcode, unlocks branch and
    ''' list, keeps currency locked because it follows the list, and sets modificar to 0.
    ''' </summary>
    Public Sub NuevoPrecio()
        If TextBox1.Text = "" Then
            Exit Sub
        End If
        TextBox5.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox9.ReadOnly = True

        modificar = 0
        LimpiarDetPrecio()
        TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' Confirmation comes first, then the checks for a price and a product. The row is identified
    ''' by product, list, currency, priority and branch codes plus the price box's TxtMonedaBase;
    ''' client type is not passed. On success the grid is refilled and the boxes cleared.
    ''' </summary>
    Public Sub EliminarPrecio()
        If MsgBox("¿Esta Seguro de Eliminar el Precio? " & TxtMoneda1.Text & " de la Lista " & TextBox6.Text, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Mantenimiento de Precio") = MsgBoxResult.Yes Then

            If TxtMoneda1.Text = "" Then
                Mensaje("No ha elegido un Precio a eliminar", Nothing)
                Exit Sub
            End If

            If TextBox1.Text = "" Then
                Mensaje("No ha seleccionado una producto", Nothing)
                Exit Sub
            End If
            If SentPrecio.Eliminar(Val(TextBox1.Tag), Val(TextBox6.Tag), Val(TextBox9.Tag), Val(TextBox7.Tag), Val(TextBox5.Tag), TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                Mensaje("El Precio se ha eliminado", Nothing)
                CargarGrilla()
                NuevoPrecio()
            Else
                Mensaje("El Precio no se ha eliminado", Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' A currency whose DECIMALES column reads "0" gets 0 decimals; any other value gets the global
    ''' CANDECIMALESIMPORTE. Only TxtMoneda1 receives the count.
    ''' </summary>
    Public Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Val(TextBox9.Tag), EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda1.TxtMonedaDecimales = CStr(canDecimales)
    End Sub

    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    Private Sub cmdNuevoPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoPre.Click
        NuevoPrecio()
    End Sub

    Private Sub cmdGrabarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarPre.Click
        GrabarPrecio()
    End Sub

    Private Sub cmdEliminarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarPre.Click
        EliminarPrecio()
    End Sub
    ''' <summary>
    ''' Unlocks branch, list and both quantity boxes while keeping currency locked, since
    ''' TextBox6_Validated fills it from the chosen list.
    ''' </summary>
    Private Sub HabilitarBotonesDet()
        TextBox5.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox9.ReadOnly = True
        TxtMoneda2.ReadOnly = False
        TxtMoneda3.ReadOnly = False
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged
        TEXT_ACTUAL = TxtMoneda1.Text
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        actual_prioridad = TextBox7.Text

    End Sub

    Private Sub dGPrecio_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGPrecio.Navigate

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Date entry for validity from: only digits, slash, asterisk, backspace and Enter pass.
    ''' Asterisk writes today's short date and Enter moves to the date-to box. When the box holds 2
    ''' or 5 characters and the key is neither backspace nor slash, a slash is appended before the
    ''' key's character lands, so keys 1, 2 and 3 give 12/3.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim _Letras = "/0123456789*" & Chr(8) & Chr(13)

        If InStr(_Letras, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            TextBox3.Text = Now.ToShortDateString
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
        If Not KeyAscii = 8 And Not e.KeyChar = "/" And (TextBox3.Text.Trim.Length = 2 Or TextBox3.Text.Trim.Length = 5) Then
            TextBox3.AppendText("/")
        End If
    End Sub

    Private Sub TextBox4_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TextBox4.Layout

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged


    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same date entry as TextBox3 for validity to; Enter moves to the minimum quantity box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim _Letras = "/0123456789*" & Chr(8) & Chr(13)

        If InStr(_Letras, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If
        If KeyAscii = 42 Then
            TextBox4.Text = Now.ToShortDateString
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
        If Not KeyAscii = 8 And Not e.KeyChar = "/" And (TextBox4.Text.Trim.Length = 2 Or TextBox4.Text.Trim.Length = 5) Then
            TextBox4.AppendText("/")
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated

    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub Label16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label16.Click

    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter fills an empty minimum with 0, so GrabarPrecio can convert it with CDec, then moves to
    ''' the maximum.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            If TxtMoneda2.Text.Trim = "" Then
                TxtMoneda2.Text = 0
            End If
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Last step of the Enter chain that runs through list, currency, priority, client type, price,
    ''' promotion, dates and quantities: Enter here fills an empty maximum with 0 and saves the
    ''' price at once.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            If TxtMoneda3.Text.Trim = "" Then
                TxtMoneda3.Text = 0
            End If

            GrabarPrecio()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda3_StyleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.StyleChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.Click

    End Sub

    ''' <summary>
    ''' Only checks when both boxes hold parsable dates and date-to is earlier; unparsable text
    ''' passes this check, and refocusing leaves the value as typed.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Not TextBox4.Text = "" Then
            If IsDate(TextBox4.Text) AndAlso IsDate(TextBox3.Text) AndAlso CDate(TextBox4.Text) < CDate(TextBox3.Text) Then
                Mensaje("La fecha Hasta no puede ser menor a la fecha desde", Nothing)
                TextBox4.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Client type search opens on asterisk with no ReadOnly test; Enter moves to the price box.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then TxtMoneda1.Focus()

        If KeyAscii = 42 Then

            Call Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    ''' <summary>
    ''' Client type is checked like the other lookup boxes, through
    ''' validacion_codigo_tabla_dependiente with its message shown by Mensaje.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox8, Label23, "CODTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", "NUMTIPOCLIENTE", EmpCodigo), Nothing)
    End Sub

End Class
