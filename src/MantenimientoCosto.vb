Imports BD.Funciones
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports WinPopup.WinPopup
Imports vbWindowsUI.Aqua
Imports SentMantenimientoCosto.sentMantenimientoCosto


''' <summary>
''' Windows form for keeping the last cost and the average cost of a product per branch. It steps
''' through the company's product codes with the navigation buttons, shows each product's costs per
''' branch in a grid, and lets the user pick a branch and enter gross costs, which GrabarPrecio
''' stores net through SentMantenimientoCosto.
''' </summary>
Public Class MantenimientoCosto


    Dim SentMantenimientoCosto As New SentMantenimientoCosto.sentMantenimientoCosto()

    ''' <summary>
    ''' When True, the next VerificarDatos call reloads the product code list. VerificarDatos sets
    ''' it back to False, so later navigation reuses the loaded list until Cancelar sets it again.
    ''' </summary>
    Dim CargarDatos As Boolean = True

    ''' <summary>
    ''' Color names taken from the two color pickers. Only ColorChanged fills them, and _Closing
    ''' writes them back to the settings file.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    Dim TEXT_ANTERIOR As String
    Dim TEXT_ACTUAL As String
    Dim anterior_prioridad As String
    Dim actual_prioridad As String
    ''' <summary>
    ''' Product codes for the company, walked by the BindingContext navigation. It is created in
    ''' texto and replaced on each reload in VerificarDatos.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As New DataTable
    ''' <summary>
    ''' Cost rows per branch for the current product, shown in dGPrecio. The DGStyle table style
    ''' maps to the table name RESULTADO.
    ''' </summary>
    Dim dt As DataTable
    Dim condicion_guardar As Boolean
    Dim estado_generacion As Integer
    Dim canDecimales As Integer
    Dim listabase As String
    Dim porcentaje As String
    Dim redondeo As String
    ''' <summary>
    ''' 0 means the branch fields are free for a new entry, so validating TextBox1 does a full
    ''' product lookup. 1 means a grid row was picked for editing, so validating TextBox1 only
    ''' restores the barcode from its Tag.
    ''' </summary>
    Dim modificar As Integer = 0


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        AsignarEventos(Me)
        ' Limpiar runs before the Load event, so the fields start empty. Configuraciones then
        ' restores the saved gradient colors before the form is first painted.
        Limpiar()
        Configuraciones()
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, _
                             ByVal e As System.EventArgs) _
                             Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        ' Refresh repaints the gradient background with the new colors. The names are kept so they
        ' can be saved when the form closes.
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString()
        color2 = BottomRightColor.Color.Name.ToString()

    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient between the two picker colors.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradientBrush As Brush
        Try
            ' LinearGradientBrush throws on an empty rectangle, for example when the client area
            ' is zero-sized. The empty Catch lets painting go on in that case.
            gradientBrush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed only if it was created, since the constructor itself may be
            ' what failed.
            If Not gradientBrush Is Nothing Then
                gradientBrush.Dispose()
            End If
        End Try

    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As EventArgs)

        Try
            ' Rebuilding the grid style on resize is wrapped so a failure here doesn't stop the
            ' repaint below.
            DGStyle()
        Catch ex As Exception

        Finally

        End Try

        Me.Refresh()
    End Sub

    Private Sub Configuraciones()

        ' The settings file ElriVo.xml is looked up in the folder of the running assembly, not in
        ' the current working directory.
        Dim config As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = config.Location
        Dim directorio As String = path

        directorio = System.IO.Path.GetDirectoryName(path)
        Dim ArchivoDeConfig As New System.IO.FileInfo(directorio + "\ElriVo.xml")

        Dim xmlconfig As XmlDocument = New XmlDocument()
        xmlconfig.Load(ArchivoDeConfig.FullName)

        ' Only add elements under configuration/Usuario are read. Their key is the form's Name
        ' plus Color1 or Color2, so each form keeps its own pair of colors in the same file.
        For Each xe As XmlNode In xmlconfig("configuration")("Usuario")
            If xe.Name = "add" Then

                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(xe.Attributes.GetNamedItem("value").Value.ToString())
                End If

                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(xe.Attributes.GetNamedItem("value").Value.ToString())
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the current color names back into the matching add entries of ElriVo.xml. Only keys
    ''' that already exist are updated; none are added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)


        Dim config As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = config.Location
        Dim directorio As String = path

        directorio = System.IO.Path.GetDirectoryName(path)
        Dim ArchivoDeConfig As New System.IO.FileInfo(directorio + "\ElriVo.xml")

        Dim xmlconfig As XmlDocument = New XmlDocument()
        ' The file is loaded again instead of reusing the copy from Configuraciones, so other
        ' entries in it are kept as they are on disk when it is saved.
        xmlconfig.Load(ArchivoDeConfig.FullName)

        For Each xe As XmlNode In xmlconfig("configuration")("Usuario")
            If xe.Name = "add" Then

                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    xe.Attributes.GetNamedItem("value").Value = color1
                End If
                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xe.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        xmlconfig.Save(ArchivoDeConfig.FullName)


    End Sub


    '______ SALIR CON ESC ______
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Code 27 is the Escape key. This handler is attached to the form's KeyPress in texto.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Enables the delete, search and navigation buttons. DeshabilitarBotones below disables the
    ''' same six buttons.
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
    ''' Reloads dtCodigo only when CargarDatos is set, and keeps the current record position across
    ''' the reload. dtCodigo must already exist, which texto ensures by running first in the Load
    ''' handler.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = SentMantenimientoCosto.DsRecorrerCodigo(Principal.EmpCodigo)
            ' The saved position is applied to the binding manager of the new table, so the user
            ' stays on the same record number after a refresh.
            Me.BindingContext(dtCodigo).Position = posicion
            ' AsignarDataBinds loads the product at the restored position into the header fields
            ' and the cost grid.
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Sub Limpiar()
        TextBox1.Text = ""
        TextBox5.Text = ""
        TxtMoneda4.Text = ""
        TextBox3.Text = ""
        Label2.Text = ""
        Label13.Text = ""
        Label3.Text = "Costo Promedio"
        ' Resetting modificar means the next validation of TextBox1 does a full product lookup
        ' again.
        modificar = 0
        dGPrecio.DataSource = Nothing
        dGPrecio.TableStyles.Clear()

    End Sub

    ''' <summary>
    ''' Creates the working tables and sets the captions, tooltips, fonts and decimal places. It
    ''' must run before any navigation, because VerificarDatos and the navigation methods use
    ''' dtCodigo.
    ''' </summary>
    Public Sub texto()

        'Tabla destino para la importacion por codigo de barras
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        'Tabla para ejecutar la grilla del subform
        dt = New DataTable("RESULTADO")

        Label1.Text = "Producto*"
        Label6.Text = "Sucursal*"
        Label10.Text = "Ultimo Costo"
        Label3.Text = "Costo Promedio"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterio"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")

        dGPrecio.CaptionText = "Costos"

        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        ' Both cost boxes use the quantity decimal setting. CargarGrilla reads its values with the
        ' amount decimal setting.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        texto()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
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
    ''' Prepares the form for a fresh search: it disables navigation and clears all fields, then
    ''' puts focus on the search button.
    ''' </summary>
    Public Sub Nuevo()

        Try
            DeshabilitarBotones()
            Limpiar()
            cmdbuscar.Focus()
            Exit Sub
        Catch Exc As Exception
            Mensaje("Ha ocurrido un error grave!!")
            Exit Sub
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Setting CargarDatos before VerificarDatos forces the product list to be read again from the
    ''' database.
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
    ''' Each navigation method first makes sure the list is loaded, then moves the binding position
    ''' and reloads the product shown at that position.
    ''' </summary>
    Public Sub Primero()

        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        ' The currency manager clamps the position, so stepping back from the first record stays
        ' on it. Siguiente likewise stays on the last record.
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
        HabilitarBotonesDet()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        ' Last record is Count - 1. For example, with 5 codes the position becomes 4.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the product search form. The chosen key comes back in the shared Campo_clave_tablas
    ''' field, where 0 means nothing was picked.
    ''' </summary>
    Private Sub Buscar()

        'FORMULARIO DE BUSQUEDAS_______NOMBRETABLA______COLUMNA_COMPARACION__COLUMNA_DE_VALOR__NOMBRE FORMULARIO
        Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

        If Campo_clave_tablas = 0 Then Exit Sub

        TextBox1.Tag = Campo_clave_tablas

        AsignarDataBindsBuscar(Campo_clave_tablas)
        ' After a product is chosen, the branch defaults to the user's current branch, and both
        ' its number and its name are looked up.
        TextBox5.Tag = Principal.SucCodigo
        TextBox5.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        Label13.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)

        TextBox5.Focus()
    End Sub


    ''' <summary>
    ''' Loads the product at the current dtCodigo position. The product code is bound into
    ''' TextBox1.Tag, then used to fetch the barcode and description.
    ''' </summary>
    Private Sub AsignarDataBinds()
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPRODUCTO"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentMantenimientoCosto.DsRecorrerDescripcion(Val(TextBox1.Tag), Principal.EmpCodigo)
        ' Adding the bindings copies the values from dtDescripcion into the controls. Clearing
        ' them right after leaves those values in place without keeping the controls tied to the
        ' table.
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        ' Order matters here: CargarGrilla reads TextBox1.Tag and TextBox1.Text, so the product
        ' fields must be filled first. The branch and cost fields are then cleared for a new
        ' entry.
        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, but the product code comes from a search result instead of the
    ''' navigation position. The Tag is bound from dtDescripcion itself.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentMantenimientoCosto.DsRecorrerDescripcion(parametro_busqueda, Principal.EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Characters not in StringCadena become 0 and are swallowed at the end. So Enter and the
        ' asterisk only take effect if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If

        'Si KeyAscii = 42, significa que se presiono la tecla "Asterisco"

        If KeyAscii = 42 And TextBox1.ReadOnly = False Then

            ' Asterisk opens the product search while the field is editable. A chosen product
            ' fills the code, barcode and description directly, without loading the grid.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then

                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If

            ' Marking the key as handled keeps the asterisk itself out of the text box.
            e.Handled = True

        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Same filtering as TextBox1. Enter moves on to the last cost, and the asterisk opens the
        ' branch search.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If


        'Si KeyAscii = 42, significa que se presiono la tecla "Asterisco"

        If KeyAscii = 42 And TextBox5.ReadOnly = False Then

            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then

                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas

            End If
            e.Handled = True

        End If
        If KeyAscii = 0 Then e.Handled = True


    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            ' Enter moves on to the average cost box, where a further Enter saves.
            TxtMoneda4.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' The arrow keys move focus through the entry fields. Down goes product, branch, last cost,
    ''' average cost, and from the average cost back to the product.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox5.Focus()
            Case Keys.Up
                TxtMoneda1.Focus()
        End Select

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda1.Focus()
            Case Keys.Up
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Up
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' When no grid row is being edited, leaving the product box validates the typed barcode
        ' and reloads the product. It then resets the branch to the user's branch.
        If modificar = 0 Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", Principal.EmpCodigo))
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
            TextBox5.Tag = Principal.SucCodigo
            TextBox5.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
            Label13.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
            TextBox5.Focus()
        Else
            ' While editing a grid row, the typed barcode is replaced by the one stored for the
            ' product in the Tag. This keeps the edited product from changing.
            TextBox1.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox1.Tag), Principal.EmpCodigo)
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' Checks the typed branch number and fills the branch description through the shared
        ' validation helper. Any message it returns is shown.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox5, Label13, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo))
    End Sub

    ''' <summary>
    ''' Reads the cost rows for the product in TextBox1.Tag and adds gross figures by applying each
    ''' row's COHEFICIENTE.
    ''' </summary>
    Private Sub CargarGrilla()

        dt = SentMantenimientoCosto.CargarCosto(Val(TextBox1.Tag), CANDECIMALESIMPORTE, Principal.EmpCodigo)
        Dim p As Integer
        For p = 0 To dt.Rows.Count - 1
            dt.Rows(p).Item("ULTIMOCOSTOSUC") = CDec(dt.Rows(p).Item("ULTIMOCOSTOSUC"))
            ' Gross value is the net cost times the coefficient, rounded to whole units. For
            ' example, 123.45 × 1.21 = 149.3745 becomes 149.
            dt.Rows(p).Item("ULTIMOCOSTOSUCBRUTO") = Math.Round(CDec(dt.Rows(p).Item("ULTIMOCOSTOSUC")) * CDec(dt.Rows(p).Item("COHEFICIENTE")), 0)
            dt.Rows(p).Item("COSTOPPSUC") = CDec(dt.Rows(p).Item("COSTOPPSUC"))
            dt.Rows(p).Item("COSTOPPSUCBRUTO") = CDec(Math.Round(dt.Rows(p).Item("COSTOPPSUC") * CDec(dt.Rows(p).Item("COHEFICIENTE")), 0))
        Next

        ' The grid is bound only when it is visible and a product is shown. An empty result clears
        ' both the style and the data source.
        If dGPrecio.Visible = True And TextBox1.Text <> "" Then
            Dim Ctrl_cell As DataGridCell
            Dim ultima_fila As Integer
            If dt.Rows.Count <> 0 Then
                DGStyle()
                dGPrecio.DataSource = dt
                ultima_fila = dt.Rows.Count - 1
                ' Selects the first cell of the last row, so the newest branch row is current.
                Ctrl_cell = (New DataGridCell(ultima_fila, 0))
                dGPrecio.CurrentCell = Ctrl_cell

            Else

                dGPrecio.TableStyles.Clear()
                dGPrecio.DataSource = Nothing
            End If
        End If
        ' Focus returns to the search button whether or not the grid was bound.
        cmdbuscar.Focus()
    End Sub
    Public Sub Grilla()
        If dGPrecio.Visible = True Then
        Else
            dGPrecio.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the read-only column layout for the cost grid. The column order here decides the
    ''' indexes used in dGPrecio_MouseUp: 0 branch number, 2 gross last cost, 4 gross average cost.
    ''' </summary>
    Private Sub DGStyle()
        Dim ts As New DataGridTableStyle
        ' The style applies only when the bound table's TableName is RESULTADO.
        ts.MappingName = "RESULTADO"
        ts.AlternatingBackColor = Color.LightGray

        Dim TextCol As New DataGridTextBoxColumn
        TextCol.MappingName = "NUMSUCURSAL"
        TextCol.HeaderText = "Sucursal" 'Encabezado del DataGrid"
        TextCol.Width = 50
        ts.GridColumnStyles.Add(TextCol)
        Dim TextCol1 As New DataGridTextBoxColumn
        TextCol1.MappingName = "ULTIMOCOSTOSUC"
        TextCol1.HeaderText = "Ultimo Costo" 'Encabezado del DataGrid"
        TextCol1.Width = 120
        ts.GridColumnStyles.Add(TextCol1)
        Dim TextCol3 As New DataGridTextBoxColumn
        TextCol3.MappingName = "ULTIMOCOSTOSUCBRUTO"
        TextCol3.HeaderText = "Ultimo Costo Bruto" 'Encabezado del DataGrid"
        TextCol3.Width = 120
        ts.GridColumnStyles.Add(TextCol3)
        Dim TextCol2 As New DataGridTextBoxColumn
        TextCol2.MappingName = "COSTOPPSUC"
        TextCol2.HeaderText = "Costo PP" 'Encabezado del DataGrid"
        TextCol2.Width = 120
        ts.GridColumnStyles.Add(TextCol2)
        Dim TextCol4 As New DataGridTextBoxColumn
        TextCol4.MappingName = "COSTOPPSUCBRUTO"
        TextCol4.HeaderText = "Costo PP Bruto" 'Encabezado del DataGrid"
        TextCol4.Width = 120
        ts.GridColumnStyles.Add(TextCol4)

        ts.SelectionBackColor = Color.PaleGreen

        dGPrecio.TableStyles.Clear()
        dGPrecio.TableStyles.Add(ts)
        dGPrecio.ReadOnly = True
        dGPrecio.CaptionText = "Costos por Sucursal"

    End Sub

    ''' <summary>
    ''' Clicking a cost row loads that branch and its gross costs into the entry fields for editing.
    ''' It also locks the branch field.
    ''' </summary>
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGPrecio.MouseUp

        Try

            modificar = 0
            Dim grd As DataGrid = ((sender))
            Dim hti As DataGrid.HitTestInfo = grd.HitTest(e.X, e.Y)
            ' A row of -1 means the click was not on a data row, such as the caption or header.
            ' The Finally block still moves focus to the last cost box.
            If hti.Row = -1 Then
                Exit Sub
            Else

                TextBox5.Text = dGPrecio.Item(hti.Row, 0)
                ' The grid shows only the branch number, so the branch code is resolved from it
                ' and then used to fetch the name.
                TextBox5.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox5.Text, Principal.EmpCodigo)
                Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox5.Tag, Principal.EmpCodigo)
                ' modificar is set before the cost boxes are filled, so any validation of the
                ' product box during this step only restores its barcode.
                modificar = 1
                ' Columns 2 and 4 are the gross values. GrabarPrecio divides them back to net when
                ' saving.
                TxtMoneda1.TextoSQL(CDec(dGPrecio.Item(hti.Row, 2)))
                TxtMoneda4.TextoSQL(CDec(dGPrecio.Item(hti.Row, 4)))
                dGPrecio.Select(hti.Row)
                cmdSiguiente.Enabled = True
                TextBox5.ReadOnly = True
                TxtMoneda1.ReadOnly = False
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            TxtMoneda1.Focus()
        End Try
        ' TEXT_ANTERIOR keeps the last cost as loaded from the grid. This line is skipped when the
        ' click missed a row, because Exit Sub leaves before it.
        TEXT_ANTERIOR = TxtMoneda1.Text
    End Sub


    ''' <summary>
    ''' Saves the costs for the product in TextBox1.Tag and the branch in TextBox5.Tag. It updates
    ''' the row if one exists for that pair and inserts it otherwise.
    ''' </summary>
    Public Sub GrabarPrecio()

        If TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese una Sucursal")
            TextBox5.Focus()
            Exit Sub
        End If
        ' Empty cost boxes are saved as zero rather than failing the conversion below.
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = "0"
        If TxtMoneda1.Text = "" Then TxtMoneda1.Text = "0"

        Dim codiva As Long
        Dim cohe As Decimal
        Dim ultimoCosto As Decimal
        Dim costopp As Decimal
        codiva = funcion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", TextBox1.Tag, Principal.EmpCodigo)
        ' If the product's VAT rate is above zero, the entered gross costs are divided by the VAT
        ' coefficient and rounded to 5 decimals. For example, 121 / 1.21 gives 100 net. With no
        ' VAT the values are stored as typed.
        If funcion.Validar_Tabla("PORCENTAJEIVA", "IVA", "CODIVA", codiva, Principal.EmpCodigo) > 0 Then
            cohe = CDec(funcion.Descripcion_Tabla("''), (COHEFICIENTE", "IVA", "CODIVA", codiva, Principal.EmpCodigo))
            ultimoCosto = Math.Round((CDec(TxtMoneda1.Text) / cohe), 5)
            costopp = Math.Round((CDec(TxtMoneda4.Text) / cohe), 5)
        Else
            ultimoCosto = CDec(TxtMoneda1.Text)
            costopp = CDec(TxtMoneda4.Text)
        End If


        If SentMantenimientoCosto.ExisteDetalleCosto(Val(TextBox1.Tag), Val(TextBox5.Tag), Principal.EmpCodigo) Then ' cuando existe el detalle con código, sucursal
            TxtMoneda1.Enabled = True
            If SentMantenimientoCosto.Modificar(Val(TextBox1.Tag), Val(TextBox5.Tag), ultimoCosto, costopp, Principal.UsuCodigo, Principal.EmpCodigo) Then
                Mensaje("Se ha modificado correctamente el Costo")

                ' After a successful save, the grid is reloaded and the entry fields are cleared
                ' for the next branch.
                CargarGrilla()

                NuevoPrecio()
                HabilitarBotones()
                HabilitarBotonesDet()
            Else
                Mensaje("El Costo no se modifico")
            End If

        Else ' cuando no existe el detalle con código y sucursal

            estado_generacion = 0


            If SentMantenimientoCosto.Insertar(Val(TextBox1.Tag), Val(TextBox5.Tag), ultimoCosto, costopp, Principal.UsuCodigo, Principal.EmpCodigo) Then
                Mensaje("Se ha guardado correctamente el Costo")
                CargarGrilla()

                NuevoPrecio()
                HabilitarBotones()
            Else
                Mensaje("El Costo no se ha guardado")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears only the branch and cost entry fields. The product stays selected.
    ''' </summary>
    Sub LimpiarDetPrecio()
        TextBox5.Text = ""
        TxtMoneda4.Text = ""
        Label13.Text = ""
        TxtMoneda1.Text = ""

    End Sub


    ''' <summary>
    ''' Starts a new branch entry for the current product. It does nothing when no product is shown.
    ''' </summary>
    Sub NuevoPrecio()
        If TextBox1.Text = "" Then

            Exit Sub
        End If
        TextBox5.ReadOnly = False

        ' Back to new-entry mode, so the branch field is editable and the product box does a full
        ' lookup again.
        modificar = 0
        LimpiarDetPrecio()

        TextBox5.Focus()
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
    End Sub


    ''' <summary>
    ''' Makes the branch field and the two TxtMoneda2 and TxtMoneda3 boxes editable again. This
    ''' undoes the branch lock set when a grid row is picked.
    ''' </summary>
    Private Sub HabilitarBotonesDet()
        TextBox5.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        TxtMoneda3.ReadOnly = False
    End Sub


    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

        ' TEXT_ACTUAL follows every edit of the last cost, next to TEXT_ANTERIOR taken when a grid
        ' row was picked.
        TEXT_ACTUAL = TxtMoneda1.Text

    End Sub

    Private Sub dGPrecio_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGPrecio.Navigate

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged


    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
        End Select
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Only digits, slash, asterisk, Backspace and Enter pass. Any other key becomes 0 and is
        ' swallowed at the end.
        Dim cadena As Object = "/0123456789*" & Chr(8) & Chr(13)
        If InStr(cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0

        ElseIf KeyAscii = 13 Then

        End If
        'Crear el formato de fecha
        If KeyAscii = 42 Then
            ' Asterisk fills in today's date in the system's short format.
            TextBox3.Text = Now.ToShortDateString
            e.Handled = True
        End If
        If KeyAscii = Keys.Back Then
        ElseIf "/" = e.KeyChar Then
        ElseIf TextBox3.Text.Trim.Length = 2 Or TextBox3.Text.Trim.Length = 5 Then
            TextBox3.AppendText("/")
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox1.Focus()
            Case Keys.Up
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            ' Enter in the average cost box saves the costs at once.
            GrabarPrecio()
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    ''' <summary>
    ''' Runs the form's start-up sequence. texto must come first, because VerificarDatos uses the
    ''' dtCodigo table that texto creates.
    ''' </summary>
    Private Sub MantenimientoCosto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub cmdPrimero_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub
End Class
