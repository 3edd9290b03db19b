' Maintains the numbered receipt ranges of each branch and receipt type, which are loaded, listed,
' inserted, modified and deleted through the SentRangoComprobante and SentRangoComprobanteDetalle
' objects. Load builds the empty tables, reads the window settings from ElriVo.xml, fills the grid
' and lists the installed printers. Picking a row, from the Buscar lookup or by clicking the grid,
' copies its values into the edit fields, stores its key in CODRANGO and sets estado to 2.
' GrabarDetPc inserts when estado is 0 and modifies the CODRANGO row when it is 2. Closing writes
' the window state and gradient colours back to the same XML file.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Partial Public Class RangosActivos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data-access objects. SentRangoComprobante feeds the navigation tables dtCodigo and
    ''' dtDescripcion, and SentRangoComprobanteDetalle feeds the grid and runs the insert, modify
    ''' and delete calls.
    ''' </summary>
    Dim SentRangoComprobante As New SentRangoComprobante.RangoComprobante
    Dim SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' VerificarDatos reloads dtCodigo only while this flag is True, and it clears the flag after
    ''' the first load. Later Anterior, Siguiente and Ultimo calls therefore move through the table
    ''' already loaded and do not query again.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim color1 As String
    Dim color2 As String
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim condicion_guardar As Boolean
    ''' <summary>
    ''' DGStyle maps its table style to the name "Resultado". A DataTable bound to the grid gets the
    ''' custom columns only when its TableName matches that name.
    ''' </summary>
    Dim dt As New DataTable("Resultado")
    ''' <summary>
    ''' Edit mode read by GrabarDetPc: 0 inserts a new range and 2 modifies the row in CODRANGO.
    ''' Buscar and a grid click set it to 2. Limpiar, NuevoDetPc, a successful delete and any modify
    ''' attempt set it back to 0.
    ''' </summary>
    Dim estado As Long = 0
    ''' <summary>
    ''' 1 when CheckBox1 is ticked and 0 otherwise, recomputed on each save and passed as the active
    ''' flag.
    ''' </summary>
    Dim activo As Long
    ''' <summary>
    ''' Key of the range that is being shown. In edit mode the duplicate checks exclude this key, so
    ''' a row does not match itself, and it identifies the row for ModificarRANGOSACTIVOS and
    ''' EliminarRANGOSACTIVOS.
    ''' </summary>
    Dim CODRANGO As Long
    ''' <summary>
    ''' Values returned by the duplicate lookups in GrabarDetPc, compared with the typed range
    ''' limits.
    ''' </summary>
    Dim RANGO1 As String
    Dim RANGO2 As String
    Dim NROTIMBRADO As String
    ''' <summary>
    ''' Snapshot of range, stamp number and active state taken when a row is picked in Buscar or
    ''' dGCotizacion_MouseUp.
    ''' </summary>
    Dim RANGO1_TEMP As String
    Dim RANGO2_TEMP As String
    Dim NROTIMBRADO_TEMP As String
    Dim ESTADO_CHEK As Boolean
    Dim ACTIVO_RANGO As Long

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#Region "Codigo para la modificacion del color del formulario"
    ''' <summary>
    ''' Keeps the colour names so that RangosActivos_Closing can write them back to the settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints first so the new gradient shows at once. Color.Name gives the known colour
        ' name, or a hex ARGB string for a custom colour, and this text is what ends up in the
        ' settings file.
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' and skips the base background paint. LinearGradientBrush throws on a zero-width or
    ''' zero-height rectangle, as happens when the form is minimised. The empty Catch absorbs that
    ''' case and the background is simply not painted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim aBrush As Brush
        Try
            aBrush = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(aBrush, ClientRectangle)
        Catch
        Finally
            ' aBrush stays Nothing when the brush constructor threw, so it is disposed only when
            ' it was created.
            If aBrush IsNot Nothing Then
                aBrush.Dispose()
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The gradient depends on ClientRectangle, so the whole form is repainted at the new size.
    ''' DGStyle rebuilds the grid style each time, and errors from it are ignored so that a resize
    ''' never fails.
    ''' </summary>
    Private Sub RangosActivos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            DGStyle()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub


#Region "Configuracion_salida"
    ''' <summary>
    ''' Reads window state and background colours from ElriVo.xml next to the executable. The keys
    ''' are the form Name, Name+"Color1" and Name+"Color2", and the value "1" means maximised. The
    ''' file and its configuration/Usuario section must exist, because Load has no handler here.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is looked up in the directory of the running assembly, not in the
        ' current working directory.
        Dim fic As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = fic.Location
        path = IO.Path.GetDirectoryName(path)
        Dim ficheroInfo As New System.IO.FileInfo(path & "\ElriVo.xml")
        Dim xmld As New Xml.XmlDocument
        ' With no resolver, loading does not fetch external DTDs or entities named in the file.
        xmld.XmlResolver = Nothing
        xmld.Load(ficheroInfo.FullName)
        ' Iterates the child nodes of configuration/Usuario and acts only on "add" elements. Each
        ' "add" element must have both key and value attributes, because GetNamedItem returns
        ' Nothing for a missing one and reading .Value from it throws.
        For Each xNodo As Xml.XmlNode In xmld("configuration")("Usuario")
            If xNodo.Name = "add" Then
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(xNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(xNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones. It updates only keys already present in the file and never adds
    ''' missing ones, then saves the whole document back. A maximised window is written as "1", and
    ''' every other state, minimised included, as "0".
    ''' </summary>
    Private Sub RangosActivos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim fic As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = fic.Location
        path = IO.Path.GetDirectoryName(path)
        Dim ficheroInfo As New System.IO.FileInfo(path & "\ElriVo.xml")
        Dim xmld As New Xml.XmlDocument
        xmld.XmlResolver = Nothing
        xmld.Load(ficheroInfo.FullName)
        For Each xNodo As Xml.XmlNode In xmld("configuration")("Usuario")
            If xNodo.Name = "add" Then
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    xNodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xNodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        xmld.Save(ficheroInfo.FullName)
    End Sub
#End Region
#Region "Boton salir formulario"
    ''' <summary>
    ''' Attached to Me.KeyPress by texto. Esc (character 27) closes the form, which then runs the
    ''' Closing handler and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Idle state: only New and Search are enabled, so nothing can be saved, cancelled or deleted
    ''' until a row is picked or a new entry starts.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevoCoti.Enabled = True
        cmdGrabarCoti.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminarCoti.Enabled = False
        cmdBuscar.Enabled = True
    End Sub

    ''' <summary>
    ''' Editing state: all five buttons are enabled. Buscar, the grid click and New switch to it.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdNuevoCoti.Enabled = True
        cmdGrabarCoti.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminarCoti.Enabled = True
        cmdBuscar.Enabled = True
    End Sub

    ''' <summary>
    ''' First-time load of the branch table, after which AsignarDataBinds binds TextBox4.Tag to it
    ''' and refreshes the grid.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ' Clears the old table before replacing the reference, so dtCodigo must already exist.
            ' texto creates it.
            dtCodigo.Rows.Clear()
            dtCodigo = SentRangoComprobante.DsRecorrerCodigoRANGOSACTIVOS(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike VerificarDatos, this always reloads, using a different query, and then fills the edit
    ''' fields through AsignarDataBindsBOTONES.
    ''' </summary>
    Public Sub VerificarDatosRANGOS()
        dtCodigo.Rows.Clear()
        dtCodigo = SentRangoComprobante.recorrer_RANGOSACTIVOS(EmpCodigo)
        AsignarDataBindsBOTONES()
    End Sub

    ''' <summary>
    ''' Full reset. Unlike LimpiarDetPc, it also hides TextBox13, unbinds the grid and returns
    ''' estado to 0. TextBox4.Tag is left as it is, so Cancelar's CargarGrilla reloads the grid for
    ''' the last branch.
    ''' </summary>
    Public Sub Limpiar()
        TextBox4.Text = ""
        TextBox9.Text = ""
        Label5.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        ComboBox1.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        TextBox13.Visible = False
        Label13.Text = ""
        dGCotizacion.DataSource = Nothing
        estado = 0
    End Sub
    Public Sub texto()
        ' These empty tables must exist before VerificarDatos and the AsignarDataBinds routines
        ' call Rows.Clear on them. That is why texto runs before VerificarDatos in RangosActivos_Load.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label4.Text = "Sucursal*"
        Label6.Text = "Tipo Comprobante*"
        Label7.Text = "Desde Nro."
        Label10.Text = "Hasta Nro."
        Label12.Text = "Nombre de Impresora"
        Label14.Text = "Ultimo Nro."
        Label16.Text = "Punto de Expedición"
        Label17.Text = "Timbrado Nro."
        Label18.Text = "Activo"
        Label1.Text = "Fecha Inicio Vigencia"
        Label15.Text = "Fecha Fin Vigencia"

        Tool.SetToolTip(cmdBuscar, "Busca estado de Comprobantes")

        dGCotizacion.CaptionText = "Rango de Comprobantes"

        ' texto runs once from Load, so the Esc handler is attached only once. Calling texto again
        ' would attach it again.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' Order matters here. texto must create dtCodigo and dtDescripcion before VerificarDatos uses
    ''' them, and Configuraciones needs ElriVo.xml. Limpiar leaves estado at 0, so the form opens in
    ''' insert mode with the idle buttons.
    ''' </summary>
    Private Sub RangosActivos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()

        Configuraciones()
        HabilitarBotones()
        VerificarDatos()

        Cargar_Impresora()
        estado = 0
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ultimo()
    End Sub
    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    ''' <summary>
    ''' Appends every installed printer name to ComboBox1. Load calls it once, and a second call
    ''' would list each printer twice.
    ''' </summary>
    Private Sub Cargar_Impresora()
        Dim pr As New System.Drawing.Printing.PrintDocument()
        Dim defaultname As String
        defaultname = pr.PrinterSettings.PrinterName
        Dim strPrinter As String
        For Each strPrinter In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            Me.ComboBox1.Items.Add(strPrinter)
        Next strPrinter
    End Sub

    Sub Nuevo()
    End Sub
    Sub Modificar()
    End Sub
    Sub Grabar()
        Dim textoMensaje As String
        If TextBox4.Text.Trim = "" Then
            textoMensaje = "Debe cargar un codigo de Sucursal...."
            Call Mensaje(textoMensaje)
            TextBox4.Focus()
        Else

        End If
    End Sub
    Sub Eliminar()
    End Sub
    ''' <summary>
    ''' VerificarDatosRANGOS reloads dtCodigo and fills the fields. Setting Position to 0 then moves
    ''' the CODSUCURSAL binding of TextBox4.Tag to the first row before the fields are filled again.
    ''' </summary>
    Public Sub Primero()
        VerificarDatosRANGOS()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBindsBOTONES()
    End Sub
    ''' <summary>
    ''' The CurrencyManager clamps Position to 0..Count-1. At the first row, Position 0 - 1 = -1 is
    ''' kept at 0, so Anterior stays on the first row and still refreshes the grid.
    ''' </summary>
    Public Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' At the last row the requested Count is clamped back to Count-1, so Siguiente stays put.
    ''' </summary>
    Public Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' With 5 rows, Position becomes 5 - 1 = 4.
    ''' </summary>
    Public Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Opens the shared lookup over the active ranges joined to branch and receipt type, showing
    ''' description, branch, active state, validity date and stamp number for the current company.
    ''' The choice comes back through the globals Campo_clave_tablas and Campo_numero_tablas, where
    ''' a key of 0 means nothing was chosen.
    ''' </summary>
    Sub Buscar()

        Buscar_Tabla("RANGOSACTIVOS RA INNER JOIN SUCURSAL S ON RA.CODSUCURSAL = S.CODSUCURSAL  INNER JOIN TIPOCOMPROBANTE TC ON RA.CODCOMPROBANTE=TC.CODCOMPROBANTE", _
        "TC.DESCOMPROBANTE", " RA.CODRANGO ", "RTRIM(TC.NUMTIPOCOMPRO)", "Estado de Comprobantes", _
        "RA.CODEMPRESA =", "", "", "(SELECT SUCU.DESSUCURSAL FROM SUCURSAL SUCU WHERE SUCU.CODSUCURSAL= S.CODSUCURSAL)", "Sucursal", "(CASE RA.ACTIVO WHEN 1 THEN 'ACTIVO' ELSE 'INACTIVO' END )", "Estado", _
        "RA.FechaValidez", "Fecha", _
        "RA.NROTIMBRADO", "Timbrado", _
        "")

        ' The chosen key goes into TextBox4.Tag, which AsignarDataBindsBuscar and
        ' CargarGrilla_BUSCAR read. TextBox4.Text shows the number.
        If Not Campo_clave_tablas = 0 Then
            TextBox4.Text = Campo_numero_tablas
            TextBox4.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas, Campo_numero_tablas)
        End If
        ' estado becomes 2, the snapshot is taken and the buttons are enabled whether or not a row
        ' was chosen.
        estado = 2

        RANGO1_TEMP = TextBox6.Text
        RANGO2_TEMP = TextBox7.Text
        NROTIMBRADO_TEMP = TextBox12.Text
        ESTADO_CHEK = CheckBox1.Checked

        DeshabilitarBotones()
    End Sub
    ''' <summary>
    ''' Binds TextBox4.Tag to CODSUCURSAL of the current dtCodigo row. The binding must exist before
    ''' Tag is read, because the description query and CargarGrilla both take the branch from Tag.
    ''' LimpiarDetPc then clears the edit fields, so navigation shows the grid but leaves the form
    ''' empty.
    ''' </summary>
    Private Sub AsignarDataBinds()

        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()
        TextBox4.DataBindings.Add(New Binding("Tag", dtCodigo, "CODSUCURSAL"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentRangoComprobante.DsRecorrerDescripcionRANGOSACTIVOS(TextBox4.Tag, EmpCodigo)

        CargarGrilla()
        LimpiarDetPc()
    End Sub
    ''' <summary>
    ''' Same binding as AsignarDataBinds, but PANTALLA_RANGOS supplies the rows, and the last row is
    ''' copied into the edit fields instead of being cleared.
    ''' </summary>
    Private Sub AsignarDataBindsBOTONES()
        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()
        TextBox4.DataBindings.Add(New Binding("Tag", dtCodigo, "CODSUCURSAL"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentRangoComprobante.PANTALLA_RANGOS(TextBox4.Tag, EmpCodigo)

        ' The last row of the result is shown. The query must return at least one row, because
        ' with none the index is -1.
        Dim row As DataRow = dtDescripcion.Rows(dtDescripcion.Rows.Count - 1)

        TextBox4.Text = row("NUMSUCURSAL")
        Label5.Text = row("DESCSUCURSAL")
        TextBox5.Text = row("NUMTIPOCOMPRO")
        Label13.Text = row("DESCOMPROBANTE")
        TextBox6.Text = row("RANGO1")
        TextBox7.Text = row("RANGO2")
        TextBox9.Text = row("ULTIMO")
        TextBox11.Text = row("PUNTOEXPEDICION")
        ComboBox1.Text = row("IMPRESORA")
        TextBox12.Text = row("NROTIMBRADO")
        ' Throughout this form Fecha1 holds FECHAVALIDEZ and Fecha2 holds FECHAINICIOVALIDEZ. The
        ' grid click and the save calls keep the same pairing.
        Fecha1.Text = row("FECHAVALIDEZ")
        Fecha2.Text = row("FECHAINICIOVALIDEZ")
        CODRANGO = row("CODRANGO")
        TextBox13.Text = row("ACTIVO")
        TextBox5.Tag = row("CODCOMPROBANTE")
        ' The ACTIVO column arrives as text. Only "SI" ticks CheckBox1, and any other value
        ' unticks it.
        If TextBox13.Text = "SI" Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If

        CargarGrilla()
    End Sub
    ''' <summary>
    ''' Queries by TextBox4.Tag, which Buscar has just set. Label5 keeps its binding to DESSUCURSAL,
    ''' but TextBox4's Text binding is removed right after it is added. CargarGrilla_BUSCAR then
    ''' overwrites both fields from the grid data.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal sucursal As Long, ByVal ip As String)

        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentRangoComprobante.DsRecorrerDescripcionRANGOSACTIVOS_BUSCAR(TextBox4.Tag, EmpCodigo)

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox4.DataBindings.Clear()

        CargarGrilla_BUSCAR()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub
    ''' <summary>
    ''' Any key not in the global StringCadena is turned into 0 and swallowed. Enter moves to
    ''' TextBox5, and '*' (42) opens the branch lookup. '*' must therefore be in StringCadena, or it
    ''' is discarded before the lookup check.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then

            TextBox5.Focus()

        End If

        If keyascii = 42 Then
            ' When a branch is chosen, its key, number and description come back through the
            ' shared Campo_* globals. e.Handled keeps the '*' out of the text.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter and '*' lookup as TextBox4, but over receipt types. It fills TextBox5.Tag with
    ''' CODCOMPROBANTE, and Enter moves to TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then

            TextBox6.Focus()

        End If

        If keyascii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Accepts only digits, Backspace (8), Enter (13) and '*'. Typing 'a', for example, gives InStr
    ''' 0, so keyascii becomes 0 and the key is swallowed. Enter moves on to TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim letra As Object, keyascii As Short
        keyascii = Asc(e.KeyChar)
        letra = "0123456789" + Chr(8) + Chr(13) + "*"

        If InStr(letra, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            TextBox7.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same digit filter for the upper limit of the range. Enter moves to TextBox9.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim letra As Object, keyascii As Short
        keyascii = Asc(e.KeyChar)
        letra = "0123456789" + Chr(8) + Chr(13) + "*"

        If InStr(letra, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            TextBox9.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            cmdGrabarCoti.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same digit filter for the last used number. Enter moves to TextBox11.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim letra As Object, keyascii As Short
        keyascii = Asc(e.KeyChar)
        letra = "0123456789" + Chr(8) + Chr(13) + "*"

        If InStr(letra, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            TextBox11.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Every key pressed in the combo, not only Enter, sends focus to TextBox12. e.Handled is left
    ''' False.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        TextBox12.Focus()
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    ''' <summary>
    ''' The arrow keys move through a closed ring: TextBox4, TextBox5, TextBox6, TextBox7, TextBox9,
    ''' TextBox11, ComboBox1, TextBox12, Fecha2, Fecha1 and back to TextBox4. Up goes the other way.
    ''' ComboBox1 has no KeyDown handler, so the ring is entered there only from its neighbours.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox9.Focus()

        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                cmdGrabarCoti.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Turns the typed branch number into its CODSUCURSAL key for the current company. A result of
    ''' 0 means no such branch, so the field is cleared and focus returns to it. An empty field sets
    ''' Tag to 0 and clears the description.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim textoMensaje As String
        If Not TextBox4.Text.Trim = "" Then
            TextBox4.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", _
           "NUMSUCURSAL", TextBox4.Text, EmpCodigo)

            If TextBox4.Tag = 0 Then
                textoMensaje = "Codigo No Existe!!!"
                Call Mensaje(textoMensaje)
                TextBox4.Text = ""
                Label5.Text = ""
                TextBox4.Focus()
            Else
                Label5.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox4.Tag, EmpCodigo)
            End If
        Else
            Label5.Text = ""
            TextBox4.Tag = 0
        End If
    End Sub

    ''' <summary>
    ''' The shared validator needs a button argument, so an enabled throw-away Button is created for
    ''' it and disposed afterwards. The text it returns is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim boton As New Button
        boton.Enabled = True
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(boton, TextBox5, Label13, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        boton.Dispose()
    End Sub
    ''' <summary>
    ''' Reloads the ranges of branch TextBox4.Tag, but only while the grid is visible. The style is
    ''' applied before binding so the custom columns are used. Then the last row is made current,
    ''' for example cell (2, 0) when there are 3 rows. An empty result removes the styles and
    ''' unbinds the grid.
    ''' </summary>
    Private Sub CargarGrilla()

        dt = SentRangoComprobanteDetalle.CargarDetPcRANGOSACTIVOS(EmpCodigo, TextBox4.Tag)

        Dim fil As Integer
        Dim cel As DataGridCell

        If dGCotizacion.Visible Then

            If dt.Rows.Count <> 0 Then
                DGStyle()
                dGCotizacion.DataSource = dt
                fil = dt.Rows.Count - 1
                cel = New DataGridCell(fil, 0)
                dGCotizacion.CurrentCell = cel
            Else
                dGCotizacion.TableStyles.Clear()
                dGCotizacion.DataSource = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Like CargarGrilla, but it uses the search query and also copies the last row into the edit
    ''' fields. Focus returns to TextBox4 whether or not rows were found.
    ''' </summary>
    Private Sub CargarGrilla_BUSCAR()

        dt = SentRangoComprobanteDetalle.CargarDetPcRANGOSACTIVOS_BUSCAR(EmpCodigo, TextBox4.Tag)

        Dim fil As Integer
        Dim cel As DataGridCell

        If dGCotizacion.Visible Then

            If dt.Rows.Count <> 0 Then
                DGStyle()
                dGCotizacion.DataSource = dt
                fil = dt.Rows.Count - 1
                cel = New DataGridCell(fil, 0)
                dGCotizacion.CurrentCell = cel

                Dim row As DataRow = dt.Rows(dt.Rows.Count - 1)

                TextBox4.Text = row("NUMSUCURSAL")
                Label5.Text = row("DESCSUCURSAL")
                TextBox5.Text = row("NUMTIPOCOMPRO")
                Label13.Text = row("DESCOMPROBANTE")
                TextBox6.Text = row("RANGO1")
                TextBox7.Text = row("RANGO2")
                TextBox9.Text = row("ULTIMO")
                TextBox11.Text = row("PUNTOEXPEDICION")
                ComboBox1.Text = row("IMPRESORA")
                TextBox12.Text = row("NROTIMBRADO")
                Fecha1.Text = row("FECHAVALIDEZ")
                Fecha2.Text = row("FECHAINICIOVALIDEZ")
                CODRANGO = row("CODRANGO")
                TextBox13.Text = row("ACTIVO")
                TextBox5.Tag = row("CODCOMPROBANTE")
                If TextBox13.Text = "SI" Then
                    CheckBox1.Checked = True
                Else
                    CheckBox1.Checked = False
                End If

            Else
                dGCotizacion.TableStyles.Clear()
                dGCotizacion.DataSource = Nothing
            End If
        End If
        TextBox4.Focus()
    End Sub

    ''' <summary>
    ''' Toggles the grid. While it is hidden, CargarGrilla and CargarGrilla_BUSCAR skip their
    ''' refresh, and CargarGrilla_BUSCAR also leaves the edit fields unfilled.
    ''' </summary>
    Sub Grilla()
        If dGCotizacion.Visible Then
            dGCotizacion.Visible = False
        Else
            dGCotizacion.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' The column order here is a contract. dGCotizacion_MouseUp reads cells by index: 0 type
    ''' number, 1 from, 2 to, 3 last, 4 printer, 5 issue point, 6 stamp, 7 start date, 8 end date, 9
    ''' active, 10 branch name, 11 branch number, 12 type key, 13 range key. Inserting or moving a
    ''' column shifts every read after it.
    ''' </summary>
    Private Sub DGStyle()
        Dim columna As DataGridTextBoxColumn
        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "Resultado"
        TableStyle.AlternatingBackColor = Color.LightGray

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Numtipocompro"
        columna.HeaderText = "Comprobante"
        columna.Width = 65
        TableStyle.GridColumnStyles.Add(columna)


        columna = New DataGridTextBoxColumn
        columna.MappingName = "Rango1"
        columna.HeaderText = "Desde Nro."
        columna.Width = 85
        TableStyle.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Rango2"
        columna.HeaderText = "Hasta Nro."
        columna.Width = 85
        TableStyle.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Ultimo"
        columna.HeaderText = "Ultimo Nro."
        columna.Width = 85
        TableStyle.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Impresora"
        columna.HeaderText = "Impresora"
        columna.Width = 60
        TableStyle.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "PUNTOEXPEDICION"
        columna.HeaderText = "Punto Exp."
        columna.Width = 70
        TableStyle.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "NROTIMBRADO"
        columna.HeaderText = "Timbrado"
        columna.Width = 50
        TableStyle.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "FECHAINICIOVALIDEZ"
        columna.HeaderText = "Inicio Vigencia"
        columna.Width = 85
        TableStyle.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "FECHAVALIDEZ"
        columna.HeaderText = "Fin Vigencia"
        columna.Width = 70
        TableStyle.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "ACTIVO"
        columna.HeaderText = "Activo"
        columna.Width = 35
        TableStyle.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "DESCSUCURSAL"
        columna.HeaderText = "Sucursal"
        columna.Width = 70
        TableStyle.GridColumnStyles.Add(columna)

        ' Width 0 hides the key columns while keeping their indexes, so MouseUp can still read
        ' them.
        columna = New DataGridTextBoxColumn
        columna.MappingName = "NUMSUCURSAL"
        columna.HeaderText = ""
        columna.Width = 0
        TableStyle.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "CODCOMPROBANTE"
        columna.HeaderText = ""
        columna.Width = 0
        TableStyle.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "CODRANGO"
        columna.HeaderText = ""
        columna.Width = 0
        TableStyle.GridColumnStyles.Add(columna)

        TableStyle.SelectionBackColor = Color.PaleGreen

        ' A TableStyles collection rejects a second style with the same MappingName. Because
        ' DGStyle runs on every resize and reload, the old style must be cleared first.
        dGCotizacion.TableStyles.Clear()
        dGCotizacion.TableStyles.Add(TableStyle)
        dGCotizacion.ReadOnly = True

    End Sub
    ''' <summary>
    ''' HitTest turns the click position into a grid row. A click on a header or empty area gives
    ''' row -1, the cell read throws, and the empty Catch swallows it. The code after the Try still
    ''' sets estado to 2 and enables the buttons.
    ''' </summary>
    Private Sub dGCotizacion_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGCotizacion.MouseUp

        Try
            Dim grilla As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = grilla.HitTest(e.X, e.Y)

            TextBox5.Text = dGCotizacion.Item(hti.Row, 0)
            TextBox6.Text = dGCotizacion.Item(hti.Row, 1)
            TextBox7.Text = dGCotizacion.Item(hti.Row, 2)
            TextBox9.Text = dGCotizacion.Item(hti.Row, 3)
            ComboBox1.Text = dGCotizacion.Item(hti.Row, 4)
            TextBox11.Text = dGCotizacion.Item(hti.Row, 5)
            TextBox12.Text = dGCotizacion.Item(hti.Row, 6)
            Fecha1.Text = dGCotizacion.Item(hti.Row, 8)
            Fecha2.Text = dGCotizacion.Item(hti.Row, 7)
            TextBox13.Text = dGCotizacion.Item(hti.Row, 9)
            If TextBox13.Text = "SI" Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If
            Label5.Text = dGCotizacion.Item(hti.Row, 10)
            TextBox4.Text = dGCotizacion.Item(hti.Row, 11)
            ' The branch key is looked up again from the hidden number column (index 11), not read
            ' from the grid.
            TextBox4.Tag = funcion.Validar_Tabla("CODSUCURSAL ", "SUCURSAL ", "NUMSUCURSAL ", TextBox4.Text, EmpCodigo)
            TextBox5.Tag = dGCotizacion.Item(hti.Row, 12)
            Label13.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox5.Tag, EmpCodigo)
            dGCotizacion.Select(hti.Row)
            ' The range key from hidden column 13 is what a later modify or delete targets.
            CODRANGO = dGCotizacion.Item(hti.Row, 13)

            RANGO1_TEMP = TextBox6.Text
            RANGO2_TEMP = TextBox7.Text
            NROTIMBRADO_TEMP = TextBox12.Text
            ESTADO_CHEK = CheckBox1.Checked
            TextBox4.Focus()

        Catch
        Finally
        End Try

        estado = 2
        DeshabilitarBotones()

    End Sub
    ''' <summary>
    ''' Checks run in order: receipt type present, both range limits numeric, then both dates. The
    ''' first failure shows a message, focuses the field and stops. Then estado chooses insert (0)
    ''' or modify (2). After a successful insert, NuovoDetPc leaves estado at 0, so the separate
    ''' estado = 2 block that follows does not also run.
    ''' </summary>
    Public Sub GrabarDetPc()
        Dim condicion As Boolean

        If TextBox5.Text.Trim = "" Then
            Mensaje("No se ha cargado un Tipo de Comprobante valido")
            TextBox5.Focus()
        Else

            If Not IsNumeric(TextBox6.Text) Then
                Mensaje("No se ha cargado un Valor de Comprobante valido")
                TextBox6.Focus()
            Else
                If Not IsNumeric(TextBox7.Text) Then
                    Mensaje("No se ha cargado un Valor de Comprovante valido")
                    TextBox7.Focus()
                Else
                    If estado = 0 Then
                        Dim lenght_fecha1 As String
                        lenght_fecha1 = Fecha1.Text
                        Dim CantCarFecha1 As Integer
                        CantCarFecha1 = lenght_fecha1.Length
                        ' The masked date box shows "  /  /    " when empty. A complete DD/MM/AAAA
                        ' entry has 10 characters, so a shorter text is treated as unfilled.
                        If (lenght_fecha1 = "  /  /    ") Or (CantCarFecha1 < 10) Then
                            Mensaje("Ingrese la fecha (DD/MM/AAAA)")
                            Fecha1.Focus()
                            Exit Sub
                        End If

                        Dim lenght_fecha2 As String
                        lenght_fecha2 = Fecha2.Text
                        Dim CantCarFecha2 As Integer
                        CantCarFecha2 = lenght_fecha2.Length
                        If (lenght_fecha2 = "  /  /    ") Or (CantCarFecha2 < 10) Then
                            Mensaje("Ingrese la fecha (DD/MM/AAAA)")
                            Fecha2.Focus()
                            Exit Sub
                        End If

                        If CheckBox1.Checked = True Then
                            activo = 1
                        Else
                            activo = 0
                        End If

                        ' Asks for the RANGO1 of an active range with the same branch, type and
                        ' lower limit. LiteralNumerico formats the number with a '.' decimal
                        ' separator whatever the culture. Here the condition text ends in "ACTIVO
                        ' " and 1 is passed as the next argument.
                        RANGO1 = funcion.Validar_Tabla("RANGO1", "RANGOSACTIVOS", "CODSUCURSAL=" & TextBox4.Tag & _
                                               " AND CODCOMPROBANTE=" & TextBox5.Tag & " AND RANGO1=" & LiteralNumerico(TextBox6.Text) & _
                                               "AND ACTIVO ", 1, EmpCodigo)

                        RANGO2 = funcion.Validar_Tabla("RANGO2", "RANGOSACTIVOS", "CODSUCURSAL=" & TextBox4.Tag & _
                                                " AND CODCOMPROBANTE=" & TextBox5.Tag & " AND RANGO2=" & LiteralNumerico(TextBox7.Text) & _
                                                " AND ACTIVO ", 1, EmpCodigo)

                        NROTIMBRADO = funcion.Validar_Tabla("NroTimbrado", "RANGOSACTIVOS", "CODSUCURSAL=" & TextBox4.Tag & _
                                            " AND CODCOMPROBANTE=" & TextBox5.Tag & " AND NroTimbrado='" & TextBox12.Text.Replace("'", "''") & "' AND ACTIVO ", 1, EmpCodigo)

                        ' Insertion is refused only when both limits match an active range. With
                        ' an existing active range from 1 to 500, typing 1 and 500 is rejected,
                        ' but typing 1 and 600 is inserted.
                        If RANGO1 = TextBox6.Text.Trim And _
                           RANGO2 = TextBox7.Text.Trim Then
                            Mensaje("Ya existe el comprobante de manera activa en la sucursal..!!!")
                            TextBox5.Focus()
                            cmdGrabarCoti.Enabled = True
                            cmdEliminarCoti.Enabled = True
                            cmdCancelar.Enabled = True
                            dGCotizacion.Visible = True

                        Else
                            ' The type description and both dates are sent as shown in the form.
                            ' The grid is reloaded and the form reset only on success.
                            condicion = SentRangoComprobanteDetalle.InsertarRANGOSACTIVOS(EmpCodigo, TextBox4.Tag, TextBox5.Tag, _
                            TextBox6.Text, TextBox7.Text, TextBox9.Text, ComboBox1.Text, UsuCodigo, TextBox11.Text, TextBox12.Text, _
                            Fecha1.Text, activo, Label13.Text.Trim, Fecha2.Text)

                            If condicion = True Then
                                Mensaje("Se ha guardado correctamente el Comprobante")
                                CargarGrilla()
                                NuevoDetPc()
                            Else
                                Mensaje("Ha ocurrido un error al tratar de guardar el Comprobante")
                            End If
                        End If

                    End If
                    If estado = 2 Then

                        Dim lenght_fecha1 As String
                        lenght_fecha1 = Fecha1.Text
                        Dim CantCarFecha1 As Integer
                        CantCarFecha1 = lenght_fecha1.Length
                        If (lenght_fecha1 = "  /  /    ") Or (CantCarFecha1 < 10) Then
                            Mensaje("Ingrese la fecha (DD/MM/AAAA)")
                            Fecha1.Focus()
                            Exit Sub
                        End If

                        Dim lenght_fecha2 As String
                        lenght_fecha2 = Fecha2.Text
                        Dim CantCarFecha2 As Integer
                        CantCarFecha2 = lenght_fecha2.Length
                        If (lenght_fecha2 = "  /  /    ") Or (CantCarFecha2 < 10) Then
                            Mensaje("Ingrese la fecha (DD/MM/AAAA)")
                            Fecha2.Focus()
                            Exit Sub
                        End If

                        If CheckBox1.Checked = True Then
                            activo = 1
                        Else
                            activo = 0
                        End If

                        ' Same lookups as the insert branch, but CODRANGO<> excludes the row being
                        ' edited, so saving it unchanged does not count as a duplicate.
                        RANGO1 = funcion.Validar_Tabla("RANGO1", "RANGOSACTIVOS", "CODSUCURSAL=" & TextBox4.Tag & _
                                                   " AND CODCOMPROBANTE=" & TextBox5.Tag & " AND RANGO1=" & LiteralNumerico(TextBox6.Text) & _
                                                 " AND CODRANGO<>" & CODRANGO & " AND ACTIVO ", 1, EmpCodigo)

                        RANGO2 = funcion.Validar_Tabla("RANGO2", "RANGOSACTIVOS", "CODSUCURSAL=" & TextBox4.Tag & _
                                                  " AND CODCOMPROBANTE=" & TextBox5.Tag & _
                                                 " AND RANGO2=" & LiteralNumerico(TextBox7.Text) & " AND CODRANGO<>" & CODRANGO & " AND ACTIVO ", 1, EmpCodigo)

                        NROTIMBRADO = funcion.Validar_Tabla("NroTimbrado", "RANGOSACTIVOS", "CODSUCURSAL=" & TextBox4.Tag & _
                                                      " AND CODCOMPROBANTE=" & TextBox5.Tag & " AND NroTimbrado='" & TextBox12.Text.Replace("'", "''") & "' AND CODRANGO<>" & CODRANGO & _
                                                      " AND ACTIVO ", 1, EmpCodigo)

                        ACTIVO_RANGO = funcion.Validar_Tabla("ACTIVO", "RANGOSACTIVOS", "CODSUCURSAL=" & TextBox4.Tag & _
                                      " AND CODCOMPROBANTE=" & TextBox5.Tag & " AND ACTIVO ", 1, EmpCodigo)

                        If RANGO1 = TextBox6.Text.Trim And _
                         RANGO2 = TextBox7.Text.Trim Then
                            Mensaje("Ya existe el comprobante de manera activa en la sucursal..!!!")
                            TextBox5.Focus()
                            cmdGrabarCoti.Enabled = True
                            cmdEliminarCoti.Enabled = True
                            cmdCancelar.Enabled = True
                            dGCotizacion.Visible = True
                        Else

                            condicion = SentRangoComprobanteDetalle.ModificarRANGOSACTIVOS(EmpCodigo, TextBox4.Tag, TextBox5.Tag, _
                                                         TextBox6.Text, TextBox7.Text, TextBox9.Text, ComboBox1.Text, UsuCodigo, TextBox11.Text, TextBox12.Text, _
                                                         Fecha1.Text, activo, CODRANGO, Label13.Text, Fecha2.Text)

                            If condicion = True Then
                                Mensaje("Se ha modificado correctamente")
                                CargarGrilla()
                                NuevoDetPc()
                            Else
                                Mensaje("Ha ocurrido un error al tratar de modificar Comprobante")

                            End If
                            ' Edit mode ends after any modify attempt, successful or not.
                            estado = 0
                        End If

                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Clears only the edit fields. The grid, TextBox13 and estado are left as they are.
    ''' </summary>
    Public Sub LimpiarDetPc()
        TextBox4.Text = ""
        Label5.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        ComboBox1.Text = ""
        Label13.Text = ""

        TextBox11.Text = ""
        TextBox12.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
    End Sub
    ''' <summary>
    ''' Starts a new entry. estado 0 makes the next save an insert.
    ''' </summary>
    Public Sub NuevoDetPc()
        LimpiarDetPc()
        TextBox4.Focus()
        estado = 0
    End Sub
    ''' <summary>
    ''' Does nothing when no receipt type is shown. Otherwise it asks for confirmation with
    ''' frmMensaje and deletes by company, branch, type and CODRANGO, also passing the shown limits,
    ''' dates and user. The dialog is disposed whichever answer is given.
    ''' </summary>
    Public Sub EliminarDetPc()
        Dim condicion As Boolean
        Dim msg As frmMensaje
        If TextBox5.Text = "" Then
        Else
            msg = New frmMensaje
            msg.lblMensaje.Text = "Desea eliminar el rango de Comprobante " + _
            Label13.Text + " ?"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                If TextBox5.Text = "" Then
                    Mensaje("No ha elegido una comprobante a eliminar")
                    Exit Sub
                End If
                condicion = SentRangoComprobanteDetalle.EliminarRANGOSACTIVOS(EmpCodigo, TextBox4.Tag, TextBox5.Tag, CODRANGO, Label13.Text, UsuCodigo, TextBox6.Text.Trim, _
                                                                          TextBox7.Text.Trim, Fecha1.Text.Trim, Fecha2.Text.Trim)
                If condicion = True Then
                    Mensaje("El comprobante se ha eliminado")
                    CargarGrilla()
                    LimpiarDetPc()
                    estado = 0
                Else
                    Mensaje("Ha ocurrido un problema al eliminar el comprobante")
                End If
            End If
            msg.Dispose()
        End If
    End Sub

    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Grilla()
    End Sub


    ''' <summary>
    ''' Clears the fields for a new range and enables saving.
    ''' </summary>
    Private Sub cmdNuevoCoti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevoCoti.Click
        NuevoDetPc()
        DeshabilitarBotones()

    End Sub

    ''' <summary>
    ''' The range check comes first. When it fails, validacion_numerorecibo produces the reason text
    ''' and clears the last-number box.
    ''' </summary>
    Private Sub cmdGrabarCoti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabarCoti.Click

        If validacion_numero_recibo() Then
            GrabarDetPc()
        Else
            Mensaje(validacion_numerorecibo(TextBox6, TextBox7, TextBox9))
        End If
    End Sub

    ''' <summary>
    ''' The buttons return to the idle state whether the delete succeeded, failed or was declined.
    ''' </summary>
    Private Sub cmdEliminarCoti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminarCoti.Click
        EliminarDetPc()
        HabilitarBotones()
    End Sub
    ''' <summary>
    ''' Converts with CDec under the current culture, then writes the number with invariant
    ''' formatting. "00150", for example, becomes "150". The text must be numeric, which GrabarDetPc
    ''' checks before calling this.
    ''' </summary>
    Private Function LiteralNumerico(ByVal valor As String) As String
        Return CDec(valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Requires from ≤ last &lt; to. With from 1 and to 100, a last number of 50 passes, but 0, 100
    ''' or 150 fail. When any box is empty, the function falls through to its default result False.
    ''' When all are filled but one is not numeric, it returns True and GrabarDetPc reports the bad
    ''' value.
    ''' </summary>
    Private Function validacion_numero_recibo() As Boolean

        If Not (TextBox6.Text.Trim.Length = 0) And Not (TextBox7.Text.Trim.Length = 0) And Not (TextBox9.Text.Trim.Trim.Length = 0) Then

            If IsNumeric(TextBox6.Text) = True And _
            IsNumeric(TextBox7.Text) = True And IsNumeric(TextBox9.Text) = True Then
                If VB.Val(TextBox9.Text.Trim) < VB.Val(TextBox6.Text.Trim) Then
                    Return False

                ElseIf VB.Val(TextBox7.Text.Trim) = VB.Val(TextBox9.Text.Trim) Then
                    condicion_guardar = False
                    Return False

                ElseIf VB.Val(TextBox7.Text.Trim) < VB.Val(TextBox9.Text.Trim) Then
                    condicion_guardar = False
                    Return False

                End If
            End If
            Return True
        Else

        End If
    End Function
    ''' <summary>
    ''' Gives the reason for a failed range check, using the same order of tests as
    ''' validacion_numero_recibo. It clears and focuses the last-number box. It returns "0" when no
    ''' rule is broken, including when a box is empty or not numeric, and that "0" is what the
    ''' caller then shows.
    ''' </summary>
    Function validacion_numerorecibo(ByRef textbox_desde As Control, ByRef textbox_hasta As Control, ByRef textbox_ultimonumero As Control) As String
        Dim Mensaje As String = "0"
        If Not (textbox_desde.Text.Trim.Length = 0) And Not (textbox_hasta.Text.Trim.Length = 0) _
        And Not (textbox_ultimonumero.Text.Trim.Length = 0) Then

            If IsNumeric(textbox_desde.Text) = True And _
            IsNumeric(textbox_hasta.Text) = True And _
            IsNumeric(textbox_ultimonumero.Text) = True Then
                If VB.Val(textbox_ultimonumero.Text.Trim) _
                < VB.Val(textbox_desde.Text.Trim) Then
                    Mensaje = "El ultimo número no puede ser menor que el [DESDE]. Favor Verifique...."

                    textbox_ultimonumero.Text = ""
                    textbox_ultimonumero.Focus()

                ElseIf VB.Val(textbox_hasta.Text.Trim) = VB.Val(textbox_ultimonumero.Text.Trim) Then
                    Mensaje = "El Ultimo número no puede ser igual a [HASTA]. Favor Verifique...."
                    textbox_ultimonumero.Text = ""
                    textbox_ultimonumero.Focus()
                ElseIf VB.Val(textbox_hasta.Text.Trim) < VB.Val(textbox_ultimonumero.Text.Trim) Then
                    Mensaje = "El Último número no puede ser mayor que el [HASTA]"
                    textbox_ultimonumero.Text = ""
                    textbox_ultimonumero.Focus()


                End If

            End If

        End If
        Return Mensaje
    End Function
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                ComboBox1.Focus()

        End Select
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 13 Then

            If validacion_numero_recibo() = True Then
                GrabarDetPc()
                TextBox5.Focus()

            Else
                Mensaje(validacion_numerorecibo(TextBox6, TextBox7, TextBox9))


            End If

        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ComboBox1.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves from the issue point to the printer combo.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            ComboBox1.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves from the stamp number to Fecha2.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            Fecha2.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmdCancelar_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    ''' <summary>
    ''' Limpiar clears the fields but keeps TextBox4.Tag, so CargarGrilla reloads the grid for the
    ''' last branch before the buttons return to idle.
    ''' </summary>
    Public Sub Cancelar()
        Limpiar()
        CargarGrilla()
        HabilitarBotones()
        TextBox4.Focus()

    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down

                TextBox4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Fecha1 is the end of the Enter chain TextBox4, TextBox5, TextBox6, TextBox7, TextBox9,
    ''' TextBox11, ComboBox1, TextBox12, Fecha2, Fecha1. Enter here validates the range and saves,
    ''' the same way the save button does.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            If validacion_numero_recibo() = True Then
                GrabarDetPc()
                TextBox4.Focus()

            Else
                Mensaje(validacion_numerorecibo(TextBox6, TextBox7, TextBox9))


            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Keys not in StringCadena are swallowed. Enter moves to Fecha1 only if StringCadena contains
    ''' character 13.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Fecha1.Focus()


            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub


    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub
End Class
