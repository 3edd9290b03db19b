Imports System.IO
Imports SentRangoComprobante
Imports SentRangoComprobanteDetalle


''' <summary>
''' Form for maintaining PROVEEDORTIMBRADO rows (provider, timbrado number, Desde/Hasta range, punto
''' de expedición, validity date, active flag), with a grid of the rows for the provider in
''' TextBox4.Tag.
''' </summary>
Public Class ProveedorTimbrado
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data-access object that supplies the provider list bound into dtCodigo and the per-provider
    ''' rows loaded into dtDescripcion during navigation and search.
    ''' </summary>
    Dim SentRangoComprobante As New SentRangoComprobante.RangoComprobante()
    ''' <summary>
    ''' Detail data-access object that fills the grid and inserts, modifies and deletes
    ''' PROVEEDORTIMBRADO rows.
    ''' </summary>
    Dim SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle

    ''' <summary>
    ''' One-shot flag for VerificarDatos. While True the provider list is loaded; after that first
    ''' load it is False, so Anterior, Siguiente and Ultimo reuse the same table and keep its
    ''' BindingContext position instead of reloading.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Only ColorChanged sets these gradient color names, and closing the form writes whatever they
    ''' hold into the XML settings file.
    ''' </summary>
    Dim color1, color2 As String

    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim condicion_guardar As Boolean
    ''' <summary>
    ''' The initial table is named "Resultado", the MappingName that DGStyle gives its table style.
    ''' CargarGrilla and CargarGrilla_BUSCAR replace it with the table the detail queries return.
    ''' </summary>
    Dim dt As New DataTable("Resultado")
    ''' <summary>
    ''' Edit mode shared by Limpiar, Buscar, the grid click and GrabarDetPc. 0 makes the next save
    ''' insert a new row, and 2 makes it modify the selected row. Any other value makes GrabarDetPc
    ''' run its common checks and save nothing.
    ''' </summary>
    Dim estado As Long = 0
    ''' <summary>
    ''' activo holds 1 or 0 taken from CheckBox1 and is passed to the insert and modify calls.
    ''' CODRANGO is read from the clicked grid row.
    ''' </summary>
    Dim activo, CODRANGO As Long
    ''' <summary>
    ''' Values read back from the stored PROVEEDORTIMBRADO row in GrabarDetPc, so the stored row can
    ''' be compared with the form before saving.
    ''' </summary>
    Dim DESDENUMERO, HASTANUMERO, NUMTIMBRADO As String
    ''' <summary>
    ''' Snapshot of the range and timbrado fields, taken whenever a row is picked through Buscar or
    ''' the grid.
    ''' </summary>
    Dim DESDENUMERO_TEMP, HASTANUMERO_TEMP, NUMTIMBRADO_TEMP As String
    Dim ESTADO_CHEK As Boolean
    ''' <summary>
    ''' ACTIVO_RANGO holds the stored ESTADOTIMBRADO, which the modify path compares with activo.
    ''' </summary>
    Dim ACTIVO_RANGO, PUNTOEXPEDICION As Long
    Dim CODPROVEEDOR As String
    ''' <summary>
    ''' Key of the row picked by a grid click: the provider code from TextBox4.Tag and the timbrado
    ''' text. The modify path looks the stored row up by these, not by the edited fields, so it
    ''' still finds the original row after the user has typed changes.
    ''' </summary>
    Dim ProveedorSeleccionado, TimbradoSeleccionado As String
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Refresh makes OnPaintBackground redraw the gradient from the controls' new colors. The color
    ''' names are kept so the Closing handler can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub


    ''' <summary>
    ''' Paints the client area with a diagonal gradient from TopLeftColor to BottomRightColor in
    ''' place of a solid background. Any error while painting is swallowed, and Finally disposes the
    ''' brush either way.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        'Fill the background with the gradient colors.
        Dim b As Brush
        Try
            b = New  _
                Drawing2D.LinearGradientBrush(Me.ClientRectangle,  _
                    TopLeftColor.Color, BottomRightColor.Color,  _
                    Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' The Nothing check covers a failure before the brush was assigned.
            If Not (b Is Nothing) Then
                b.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the grid table style on resize and ignores any error it raises. It then repaints,
    ''' because the gradient is sized to the client rectangle.
    ''' </summary>
    Private Sub ProveedorTimbrado_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            DGStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads settings for this form from ElriVo.xml in the executable's folder, looking at each add
    ''' element under configuration/Usuario. A key equal to the form's Name sets the window state:
    ''' "1" maximizes it and any other value restores it to normal. Keys with "Color1" or "Color2"
    ''' appended to the Name restore the two gradient colors through ColorGuardado. For a form named
    ''' ProveedorTimbrado those keys are ProveedorTimbrado, ProveedorTimbradoColor1 and
    ''' ProveedorTimbradoColor2. XmlDocument.Load throws if the file is missing, which stops Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim flInfo As FileInfo
        Dim asmbly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim dirName As String = Path.GetDirectoryName(asmbly.Location)
        flInfo = New FileInfo(dirName & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(flInfo.FullName)
        Dim xmlNod As Xml.XmlNode
        For Each xmlNod In xmlDoc("configuration")("Usuario")
            If xmlNod.Name = "add" Then
                If xmlNod.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xmlNod.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xmlNod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(xmlNod.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlNod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(xmlNod.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones. It writes "1" or "0" for the maximized state and color1/color2
    ''' into the matching keys, then saves the file. Only add elements that already exist are
    ''' updated; none are created, so a form with no entries keeps no settings.
    ''' </summary>
    Private Sub ProveedorTimbrado_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim flInfo As FileInfo
        Dim asmbly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim dirName As String = Path.GetDirectoryName(asmbly.Location)
        flInfo = New FileInfo(dirName & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(flInfo.FullName)
        Dim xmlNod As Xml.XmlNode
        For Each xmlNod In xmlDoc("configuration")("Usuario")
            If xmlNod.Name = "add" Then
                If xmlNod.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlNod.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlNod.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmlNod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xmlNod.Attributes.GetNamedItem("value").Value = color1
                End If
                If xmlNod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xmlNod.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        xmlDoc.Save(flInfo.FullName)
    End Sub

    'Mi sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Escape (ASCII 27) closes the form. This handler is attached to the form's KeyPress by
        ' the AddHandler call in texto.
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Idle state: nothing is selected, so only Nuevo and Buscar stay enabled.
    ''' </summary>
    Sub HabilitarBotones()
            cmdNuevoCoti.Enabled = True
            cmdGrabarCoti.Enabled = False
            cmdCancelar.Enabled = False
            cmdEliminarCoti.Enabled = False
            cmdBuscar.Enabled = True
    End Sub

    ''' <summary>
    ''' Editing state, used after Nuevo, a search or a grid click: save, cancel and delete become
    ''' available.
    ''' </summary>
    Sub DeshabilitarBotones()
            cmdNuevoCoti.Enabled = True
            cmdGrabarCoti.Enabled = True
            cmdCancelar.Enabled = True
            cmdEliminarCoti.Enabled = True
            cmdBuscar.Enabled = True
    End Sub

    ''' <summary>
    ''' Loads the provider list into dtCodigo only on the first call and binds to its current row.
    ''' Later calls do nothing, which preserves the navigation position.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentRangoComprobante.DsRecorrerCodigoPROVEEDORTIMBRADO(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Unlike VerificarDatos, this reloads dtCodigo on every call with a different query. It then
    ''' fills the inputs from the last matching row through AsignarDataBindsBOTONES.
    ''' </summary>
    Public Sub VerificarDatosRANGOS()
        dtCodigo.Rows.Clear()
        dtCodigo = SentRangoComprobante.recorrer_PROVEEDORTIMBRADO(EmpCodigo)
        AsignarDataBindsBOTONES()
    End Sub

    ''' <summary>
    ''' Resets the inputs, unbinds the grid and returns to insert mode. TextBox13 only carries the
    ''' ESTADOTIMBRADO text that decides CheckBox1, so it is hidden.
    ''' </summary>
    Public Sub Limpiar()
        TextBox4.Text = ""
        Label5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Fecha1.Text = ""
        TextBox13.Visible = False
        dGCotizacion.DataSource = Nothing
        estado = 0
    End Sub

    ''' <summary>
    ''' Creates dtCodigo and dtDescripcion. This has to run before VerificarDatos, because
    ''' AsignarDataBinds calls Rows.Clear on them and would fail on Nothing.
    ''' </summary>
    Public Sub texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label4.Text = "Proveedor*"
        Label7.Text = "Desde Nro."
        Label10.Text = "Hasta Nro."
        Label16.Text = "Punto de Expedición"
        Label17.Text = "Timbrado Nro."

        Label15.Text = "Fecha Validez"
        Label18.Text = "Activo"

        Tool.SetToolTip(cmdBuscar, "Busca estado de Comprobantes")
        dGCotizacion.CaptionText = "Proveedores"
        AddHandler Me.KeyPress, AddressOf Salir


    End Sub

    ''' <summary>
    ''' Order matters here. texto creates the working tables that VerificarDatos then uses,
    ''' Configuraciones restores window state and colors, and HabilitarBotones leaves only Nuevo and
    ''' Buscar active.
    ''' </summary>
    Private Sub ProveedorTimbrado_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        Me.cmdNuevoCoti.Focus()
        estado = 0
    End Sub

    ''' <summary>
    ''' Thin wrappers that forward to the routines of the same name.
    ''' </summary>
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

    Sub Nuevo()

    End Sub
    Sub Modificar()

    End Sub

    ''' <summary>
    ''' Only checks that a provider number was typed. Saving itself goes through GrabarDetPc from
    ''' the save button.
    ''' </summary>
    Sub Grabar()
        If TextBox4.Text.Trim = "" Then
            Mensaje("Debe cargar un codigo de Proveedor....")
            TextBox4.Focus()
            Exit Sub
        End If

    End Sub
    Sub Eliminar()
    End Sub
    ''' <summary>
    ''' Reloads the list through VerificarDatosRANGOS, moves to row 0 and fills the inputs again for
    ''' that row.
    ''' </summary>
    Sub Primero()

        VerificarDatosRANGOS()


        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBindsBOTONES()
    End Sub
    ''' <summary>
    ''' The CurrencyManager clamps Position to the range 0 to Count-1, so at the first row this
    ''' rebinds the same row.
    ''' </summary>
    Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Sub Siguiente()
        VerificarDatos()
        ' Past the last row the position is clamped, so the last row is shown again.
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens MdBuscador over PROVEEDORTIMBRADO joined with PROVEEDOR and filtered by company. It
    ''' shows the status (ESTADOTIMBRADO 1 appears as ACTIVO, anything else as INACTIVO), the
    ''' validity date and the timbrado. The switch to modify mode and the field snapshot after the
    ''' If run whether or not a row was chosen.
    ''' </summary>
    Sub Buscar()

            MdBuscador.Buscar_Tabla("PROVEEDORTIMBRADO PT INNER JOIN PROVEEDOR P ON PT.CODPROVEEDOR = P.CODPROVEEDOR", "P.APELLIDO", " PT.CODPROVEEDOR ", _
                                "RTRIM(P.NUMPROVEEDOR)", "Estado de Proveedores", "PT.CODEMPRESA =", "", "", "(CASE PT.ESTADOTIMBRADO WHEN 1 THEN 'ACTIVO' ELSE 'INACTIVO' END )", _
                                "Estado", "PT.FECHAVALIDEZ", "Fecha", "PT.NUMTIMBRADO", "Timbrado", _
                                "", "", "")


            ' A key of zero means the search closed without a selection.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                TextBox4.Tag = MdBuscador.Campo_clave_tablas


                ' AsignarDataBindsBuscar queries by TextBox4.Tag, so the Tag must be set on the
                ' line above first.
                Call AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas, _
                                                MdBuscador.Campo_numero_tablas)

            End If
            ' Search leaves the form in modify mode. ProveedorSeleccionado and
            ' TimbradoSeleccionado are set only by the grid click, and the modify lookup in
            ' GrabarDetPc uses them.
            estado = 2
            DESDENUMERO_TEMP = TextBox6.Text
            HASTANUMERO_TEMP = TextBox7.Text
            NUMTIMBRADO_TEMP = TextBox12.Text
            ESTADO_CHEK = CheckBox1.Checked
            DeshabilitarBotones()

    End Sub

    ''' <summary>
    ''' Binds TextBox4.Tag to CODPROVEEDOR of dtCodigo's current row, so each navigation step moves
    ''' the Tag. It then loads that provider's rows and refreshes the grid. LimpiarDetPc empties the
    ''' inputs but not the Tag, so the grid shows the provider while the text fields stay blank.
    ''' </summary>
    Private Sub AsignarDataBinds()
        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()
        ' Adding the binding pushes the current row's value into Tag at once, and the query on the
        ' following lines reads it.
        TextBox4.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPROVEEDOR"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentRangoComprobante.DsRecorrerDescripcionPROVEEDORTIMBRADO(TextBox4.Tag, EmpCodigo)

        Call CargarGrilla()
        Call LimpiarDetPc()
    End Sub
    ''' <summary>
    ''' Binds Tag the same way, then fills every input and the checkbox from the last row returned
    ''' by PANTALLA_RANGOS. An empty result makes Rows(Count - 1) index -1, which throws.
    ''' </summary>
    Private Sub AsignarDataBindsBOTONES()
        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()
        TextBox4.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPROVEEDOR"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentRangoComprobante.PANTALLA_RANGOS(TextBox4.Tag, EmpCodigo)
        With dtDescripcion.Rows(dtDescripcion.Rows.Count - 1)
            TextBox4.Text = .Item("NUMPROVEEDOR")
            Label5.Text = .Item("APELLIDO")
            TextBox6.Text = .Item("DESDENUMERO")
            TextBox7.Text = .Item("HASTANUMERO")
            TextBox11.Text = .Item("PUNTOEXPEDICION")
            TextBox12.Text = .Item("NUMTIMBRADO")
            Fecha1.Text = .Item("FECHAVALIDEZ")
            TextBox13.Text = .Item("ESTADOTIMBRADO")

            ' The status arrives as text. Only "SI" checks the box; any other value, including an
            ' empty one, clears it.
            If TextBox13.Text = "SI" Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If
        End With
        CargarGrilla()
    End Sub


    ''' <summary>
    ''' The query reads TextBox4.Tag, which Buscar set just before the call. CargarGrilla_BUSCAR
    ''' then loads the grid and copies the last row into the inputs.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal sucursal As Long, ByVal ip As String)
        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentRangoComprobante.DsRecorrerDescripcionPROVEEDORTIMBRADO_BUSCAR(TextBox4.Tag, EmpCodigo)
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "APELLIDO"))

        TextBox4.DataBindings.Clear()

        Call CargarGrilla_BUSCAR()

    End Sub


    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub

    ''' <summary>
    ''' Keys not found in StringCadena are zeroed and swallowed. Enter moves to TextBox12. '*' (42)
    ''' opens the provider lookup and fills the number, the Tag and the name; it only gets here if
    ''' StringCadena contains it, because rejected keys were already zeroed.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            TextBox12.Focus()
        End If

        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "CODPROVEEDOR", "NUMPROVEEDOR", "Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label5.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' Swallows the '*' so it is not typed into the field.
            e.Handled = True
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Allows only digits, Backspace (8), Enter (13) and '*'. For example, typing "A" gives InStr
    ''' 0, so the key is marked handled and never appears. Enter moves on to TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        Dim Permitidos As Object = "0123456789" & Chr(8) & Chr(13) & "*"
        If InStr(Permitidos, Chr(keyascii)) = 0 Then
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
    ''' Same filter as TextBox6. Enter moves on to TextBox11.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        Dim Permitidos As Object = "0123456789" & Chr(8) & Chr(13) & "*"
        If InStr(Permitidos, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If

        If keyascii = 13 Then
            TextBox11.Focus()
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            cmdGrabarCoti.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub
    ''' <summary>
    ''' Arrow keys follow roughly the Enter order: TextBox4, TextBox12, Fecha1, TextBox6, TextBox7,
    ''' TextBox11, then the save button. Up from TextBox4 jumps to Fecha1.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()

            Case Keys.Down
                TextBox12.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up goes to Fecha1 and Down to TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up goes back to TextBox6 and Down on to TextBox11.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                cmdGrabarCoti.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Turns the typed provider number into its code through Validar_Tabla. A result of 0 is
    ''' treated as not found: the number and name are cleared and focus returns to the field.
    ''' Otherwise Label5 shows the trimmed name and surname. An empty field resets Tag to 0.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Not TextBox4.Text.Trim = "" Then
            TextBox4.Tag = funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox4.Text, EmpCodigo)
            If TextBox4.Tag = 0 Then
                Mensaje("Codigo No Existe!!!")

                TextBox4.Text = ""
                Label5.Text = ""
                TextBox4.Focus()
            Else
                Label5.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR", TextBox4.Tag, EmpCodigo)
            End If

        Else
            Label5.Text = ""
            TextBox4.Tag = 0
        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid for the provider in TextBox4.Tag, but only while the grid is visible. When
    ''' rows come back, it applies the style, binds them and puts the current cell on the last row.
    ''' An empty result clears both styles and source, so rows from the previous provider do not
    ''' stay on screen.
    ''' </summary>
    Private Sub CargarGrilla()
        dt = SentRangoComprobanteDetalle.CargarDetPcPROVEEDORTIMBRADO(EmpCodigo, TextBox4.Tag)
        If dGCotizacion.Visible Then
            If dt.Rows.Count <> 0 Then
                Call DGStyle()
                dGCotizacion.DataSource = dt
                Dim Row As Integer = dt.Rows.Count - 1
                ' DataGridCell takes row then column, so this is the last row, first column.
                Dim cell As New DataGridCell(Row, 0)
                dGCotizacion.CurrentCell = cell
            Else
                dGCotizacion.TableStyles.Clear()
                dGCotizacion.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Variant used after a search. It handles the grid the same way and also copies the last
    ''' returned row into every input and the checkbox. If the grid is hidden, the inputs keep their
    ''' old values.
    ''' </summary>
    Private Sub CargarGrilla_BUSCAR()
        dt = SentRangoComprobanteDetalle.CargarDetPcPROVEEDORTIMBRADO_BUSCAR(EmpCodigo, TextBox4.Tag)
        If dGCotizacion.Visible Then
            If dt.Rows.Count <> 0 Then
                Call DGStyle()
                dGCotizacion.DataSource = dt
                Dim Row As Integer = dt.Rows.Count - 1
                Dim cell As New DataGridCell(Row, 0)
                dGCotizacion.CurrentCell = cell

                Dim dr As DataRow = dt.Rows(dt.Rows.Count - 1)
                TextBox4.Text = dr("NUMPROVEEDOR")
                Label5.Text = dr("APELLIDO")
                TextBox6.Text = dr("DESDENUMERO")
                TextBox7.Text = dr("HASTANUMERO")
                TextBox11.Text = dr("PUNTOEXPEDICION")
                TextBox12.Text = dr("NUMTIMBRADO")
                Fecha1.Text = dr("FECHAVALIDEZ")
                TextBox13.Text = dr("ESTADOTIMBRADO")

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

    Public Sub Grilla()
        If dGCotizacion.Visible = True Then
            dGCotizacion.Visible = False
        Else
            dGCotizacion.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Builds a style mapped to "Resultado". A DataGrid applies a table style only when its
    ''' MappingName equals the bound table's TableName. The order in which columns are added defines
    ''' the indices read in dGCotizacion_MouseUp: 1 Desde, 2 Hasta, 3 Punto, 4 Timbrado, 5 Validez,
    ''' 6 Activo, 7 Apellido, 8 NUMPROVEEDOR.
    ''' </summary>
    Private Sub DGStyle()
        Dim tstyle As New DataGridTableStyle
        tstyle.MappingName = "Resultado"
        tstyle.AlternatingBackColor = Color.LightGray

        Dim cs As DataGridTextBoxColumn

        cs = New DataGridTextBoxColumn
        cs.MappingName = "CODPROVEEDOR"
        cs.HeaderText = "CodProveedor"
        ' Width 0 hides the code column while keeping it at index 0, so the other indices start at
        ' 1.
        cs.Width = 0
        tstyle.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "DESDENUMERO"
        cs.HeaderText = "Desde Nro."
        cs.Width = 80
        tstyle.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "HASTANUMERO"
        cs.HeaderText = "Hasta Nro."
        cs.Width = 80
        tstyle.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "PUNTOEXPEDICION"
        cs.HeaderText = "Punto Exp."
        cs.Width = 60
        tstyle.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "NUMTIMBRADO"
        cs.HeaderText = "Timbrado"
        cs.Width = 70
        tstyle.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "FECHAVALIDEZ"
        cs.HeaderText = "Validez"
        cs.Width = 80
        tstyle.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "ESTADOTIMBRADO"
        cs.HeaderText = "Activo"
        cs.Width = 35
        tstyle.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "APELLIDO"
        cs.HeaderText = "Proveedor"
        cs.Width = 300
        tstyle.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "NUMPROVEEDOR"
        cs.HeaderText = "Num. Proveedor"
        cs.Width = 90
        tstyle.GridColumnStyles.Add(cs)

        tstyle.SelectionBackColor = Color.PaleGreen

        dGCotizacion.TableStyles.Clear()
        dGCotizacion.TableStyles.Add(tstyle)
        ' The grid is read-only; edits happen in the inputs and are saved through GrabarDetPc.
        dGCotizacion.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Clicking a row copies its cells into the inputs by column position and looks up the provider
    ''' code. It then switches to modify mode and locks the provider and timbrado fields. Any
    ''' exception is swallowed, for example when HitTest returns row -1 because the click landed
    ''' outside a cell.
    ''' </summary>
    Private Sub dGCotizacion_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGCotizacion.MouseUp

        Try
            Dim grilla As DataGrid
            grilla = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo
            ht = grilla.HitTest(e.X, e.Y)

            TextBox6.Text = dGCotizacion(ht.Row, 1)
            TextBox7.Text = dGCotizacion(ht.Row, 2)
            TextBox11.Text = dGCotizacion(ht.Row, 3)
            TextBox12.Text = dGCotizacion(ht.Row, 4)
            Fecha1.Text = dGCotizacion(ht.Row, 5)
            TextBox13.Text = dGCotizacion(ht.Row, 6)

            If TextBox13.Text = "SI" Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If


            Label5.Text = dGCotizacion(ht.Row, 7)
            TextBox4.Text = dGCotizacion(ht.Row, 8)

            ' The code is looked up again from the displayed provider number rather than read from
            ' hidden column 0.
            TextBox4.Tag = funcion.Validar_Tabla("CODPROVEEDOR ", "PROVEEDOR ", "NUMPROVEEDOR ", TextBox4.Text, EmpCodigo)
            dGCotizacion.Select(ht.Row)

            estado = 2
            DeshabilitarBotones()
            ' Captured before any edit so the modify path can find the original stored row.
            ProveedorSeleccionado = TextBox4.Tag
            TimbradoSeleccionado = TextBox12.Text


            ' Provider and timbrado identify the row being modified, so they are locked;
            ' GrabarDetPc also rejects any change to them.
            TextBox4.Enabled = False
            TextBox12.Enabled = False

            CODRANGO = dGCotizacion(ht.Row, 12)
            DESDENUMERO_TEMP = TextBox6.Text
            HASTANUMERO_TEMP = TextBox7.Text
            NUMTIMBRADO_TEMP = TextBox12.Text
            ESTADO_CHEK = CheckBox1.Checked
            TextBox4.Focus()


        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order: provider, timbrado, the empty date mask, then numeric Desde and Hasta.
    ''' Each failure shows a message, focuses the offending field and stops. After the checks the
    ''' save branches on estado.
    ''' </summary>
    Public Sub GrabarDetPc()

        If TextBox4.Text.Trim = "" Then
            Mensaje("No se ha cargado un Proveedor valido")
            TextBox4.Focus()
            Exit Sub

        End If

        If TextBox12.Text.Trim = "" Then
            Mensaje("No se ha cargado un Timbrado valido")
            TextBox12.Focus()
            Exit Sub
        End If

        ' This literal is the text of an empty DD/MM/AAAA masked field: each digit position is a
        ' space and the slashes are kept.
        If Fecha1.Text = "  /  /    " Then
            Mensaje("Ingrese la fecha (DD/MM/AAAA)")
            Fecha1.Focus()
            Exit Sub
        End If

        If Not IsNumeric(TextBox6.Text) Then
            Mensaje("No se ha cargado un Valor valido")
            TextBox6.Focus()
            Exit Sub
        End If

        If Not IsNumeric(TextBox7.Text) Then
            Mensaje("No se ha cargado un Valor valido")
            TextBox7.Focus()
            Exit Sub
        End If

        ' Insert path. It first requires a full 10-character date. It then reads the stored row
        ' with the same provider and timbrado, and refuses the save when Desde, Hasta, timbrado
        ' and punto all match as trimmed strings.
        If estado = 0 Then

            Dim fec As String = Fecha1.Text
            Dim fecl As Integer = fec.Length()
            If fec = "  /  /    " Or fecl < 10 Then
                Mensaje("Ingrese la fecha (DD/MM/AAAA)")
                Fecha1.Focus()
                Exit Sub
            End If

            If CheckBox1.Checked = True Then
                activo = 1
            Else
                activo = 0
            End If

            ' The lookup is narrowed by the provider code written into the column argument next to
            ' NUMTIMBRADO, with the typed timbrado as the searched value.
            DESDENUMERO = funcion.Validar_Tabla("DESDENUMERO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & TextBox4.Tag & " AND NUMTIMBRADO ", TextBox12.Text, EmpCodigo)
            HASTANUMERO = funcion.Validar_Tabla("HASTANUMERO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & TextBox4.Tag & " AND NUMTIMBRADO ", TextBox12.Text, EmpCodigo)
            NUMTIMBRADO = funcion.Validar_Tabla("NUMTIMBRADO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & TextBox4.Tag & " AND NUMTIMBRADO ", TextBox12.Text, EmpCodigo)
            PUNTOEXPEDICION = funcion.Validar_Tabla("PUNTOEXPEDICION", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & TextBox4.Tag & " AND NUMTIMBRADO ", TextBox12.Text, EmpCodigo)

            ' For example, a stored row with Desde 1, Hasta 500 and the same timbrado and punto
            ' blocks an identical entry, but Hasta 600 lets the insert go ahead. The comparison is
            ' textual, so "0001" and "1" count as different.
            If (DESDENUMERO = TextBox6.Text.Trim And HASTANUMERO = TextBox7.Text.Trim And NUMTIMBRADO = TextBox12.Text.Trim And PUNTOEXPEDICION = TextBox11.Text.Trim) Then
                Mensaje("Ya existe ese proveedor con los mismos datos. Favor verificar!!!")
                TextBox4.Focus()
                ' Keeps the action buttons enabled and the grid visible so the user can correct
                ' the values and save again.
                cmdGrabarCoti.Enabled = True
                cmdEliminarCoti.Enabled = True
                cmdCancelar.Enabled = True

                dGCotizacion.Visible = True
                Exit Sub
            End If

            'insertar 

            If SentRangoComprobanteDetalle.InsertarPROVEEDORTIMBRADO(EmpCodigo, TextBox4.Tag, TextBox12.Text, TextBox6.Text, TextBox7.Text, UsuCodigo, TextBox11.Text, Fecha1.Text, activo) Then

                ' On success the grid is refreshed and NuevoDetPc clears the inputs and keeps
                ' estado at 0, ready for another insert.
                Mensaje("Se ha guardado correctamente")
                CargarGrilla()
                Call NuevoDetPc()
            Else
                Mensaje("Ha ocurrido un error al tratar de guardar")

            End If
        End If

        ' This is a separate If rather than an Else. Because the insert path leaves estado at 0,
        ' this block runs only in modify mode.
        If estado = 2 Then

            Dim fec As String = Fecha1.Text
            Dim fecl As Integer = fec.Length()
            If fec = "  /  /    " Or fecl < 10 Then
                Mensaje("Ingrese la fecha (DD/MM/AAAA)")
                Fecha1.Focus()
                Exit Sub
            End If

            If CheckBox1.Checked = True Then
                activo = 1
            Else
                activo = 0
            End If

            ' Reads the stored row through the key captured at grid click, not through the current
            ' inputs.
            DESDENUMERO = funcion.Validar_Tabla("DESDENUMERO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & ProveedorSeleccionado & " AND NUMTIMBRADO", TimbradoSeleccionado, EmpCodigo)
            HASTANUMERO = funcion.Validar_Tabla("HASTANUMERO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & ProveedorSeleccionado & " AND NUMTIMBRADO", TimbradoSeleccionado, EmpCodigo)
            NUMTIMBRADO = funcion.Validar_Tabla("NUMTIMBRADO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & ProveedorSeleccionado & " AND NUMTIMBRADO", TimbradoSeleccionado, EmpCodigo)
            CODPROVEEDOR = funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & ProveedorSeleccionado & " AND NUMTIMBRADO", TimbradoSeleccionado, EmpCodigo)

            ACTIVO_RANGO = funcion.Validar_Tabla("ESTADOTIMBRADO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & ProveedorSeleccionado & " AND NUMTIMBRADO", TimbradoSeleccionado, EmpCodigo)
            PUNTOEXPEDICION = funcion.Validar_Tabla("PUNTOEXPEDICION", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & ProveedorSeleccionado & " AND NUMTIMBRADO", TimbradoSeleccionado, EmpCodigo)
            Dim FechaValidez As String = funcion.Validar_Tabla("FECHAVALIDEZ", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & ProveedorSeleccionado & " AND NUMTIMBRADO", TimbradoSeleccionado, EmpCodigo)


            ' If every field equals the stored one, nothing changed and the save is refused. The
            ' two dates are compared as dates only when both parse, so the same day written in a
            ' different format still counts as equal.
            If (DESDENUMERO = TextBox6.Text.Trim And HASTANUMERO = TextBox7.Text.Trim And (IsDate(FechaValidez) AndAlso IsDate(Fecha1.Text.Trim) AndAlso CDate(FechaValidez) = CDate(Fecha1.Text.Trim)) And NUMTIMBRADO = TextBox12.Text.Trim And PUNTOEXPEDICION = TextBox11.Text.Trim And ACTIVO_RANGO = activo) Then

                Mensaje("Ya existe un proveedor con esos datos. Favor verificar!!!")
                TextBox4.Focus()
                cmdGrabarCoti.Enabled = True
                cmdEliminarCoti.Enabled = True
                cmdCancelar.Enabled = True

                dGCotizacion.Visible = True
                Exit Sub
            End If


            ' Refuses the update if the provider code or the timbrado differs from the stored row,
            ' because those two values locate the row to update.
            If (CODPROVEEDOR <> TextBox4.Tag Or (Not NUMTIMBRADO = TextBox12.Text.Trim)) Then

                Mensaje("No es posible modificar el proveedor o el número de timbrado. Favor verificar!!!")
                TextBox4.Focus()
                cmdGrabarCoti.Enabled = True
                cmdEliminarCoti.Enabled = True
                cmdCancelar.Enabled = True

                dGCotizacion.Visible = True
                Exit Sub


            End If




            ' Sends the form values as the new row content.
            If SentRangoComprobanteDetalle.ModificarPROVEEDORTIMBRADO(EmpCodigo, TextBox4.Tag, TextBox12.Text, TextBox6.Text, TextBox7.Text, UsuCodigo, TextBox11.Text, Fecha1.Text, activo) Then

                Mensaje("Se ha modificado correctamente")
                CargarGrilla()
                Call NuevoDetPc()
            Else
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
            ' Whatever the outcome, the form returns to insert mode, so the next save inserts
            ' unless another row is picked.
            estado = 0
        End If
    End Sub

    ''' <summary>
    ''' Clears only the text inputs. Tag, the checkbox, the grid and estado are left alone;
    ''' NuevoDetPc resets estado.
    ''' </summary>
    Public Sub LimpiarDetPc()
        TextBox4.Text = ""
        Label5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Fecha1.Text = ""
    End Sub

    Public Sub NuevoDetPc()
        LimpiarDetPc()
        TextBox4.Focus()
        estado = 0
    End Sub

    ''' <summary>
    ''' Asks for confirmation through frmMensaje, then deletes the row identified by provider Tag,
    ''' timbrado, range, date and punto. The empty-provider check is repeated after the dialog.
    ''' </summary>
    Public Sub EliminarDetPc()

        If TextBox4.Text = "" Then
            Mensaje("No ha elegido un proveedor a eliminar")
            Exit Sub
        End If

        Dim frmM As New frmMensaje
        frmM.lblMensaje.Text = "Desea eliminar el proveedor " & Label5.Text & " ?"
        frmM.ShowDialog()

        If frmM.DialogResult = DialogResult.Yes Then
            If TextBox4.Text = "" Then
                Mensaje("No ha elegido un proveedor a eliminar")
                Exit Sub
            End If

            ' -- eliminacion de datos  
            If SentRangoComprobanteDetalle.EliminarPROVEEDORTIMBRADO(EmpCodigo, TextBox4.Tag, TextBox12.Text, UsuCodigo, TextBox6.Text.Trim, TextBox7.Text.Trim, Fecha1.Text.Trim, TextBox11.Text) Then

                Mensaje("El proveedor se ha eliminado")
                CargarGrilla()
                Call LimpiarDetPc()
                estado = 0
            Else
                Mensaje("Ha ocurrido un problema al eliminar el proveedor")
            End If
        End If

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after its result has been read.
        frmM.Dispose()

    End Sub

    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Grilla()
    End Sub
    ''' <summary>
    ''' Unlocks the key fields that a grid click disables, clears the inputs and returns to insert
    ''' mode with the action buttons enabled.
    ''' </summary>
    Private Sub cmdNuevoCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoCoti.Click
        TextBox4.Enabled = True
        TextBox12.Enabled = True
        NuevoDetPc()
        DeshabilitarBotones()
    End Sub

    Private Sub cmdGrabarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarCoti.Click

        ' validacion_numerorecibo returns "0" when the range is acceptable. Any other result is
        ' the message to show, and Hasta has already been cleared and focused.
        Dim rr As String = validacion_numerorecibo(TextBox6, TextBox7)
        If rr = "0" Then
            GrabarDetPc()
        Else
            Mensaje(rr)
        End If

    End Sub
    Private Sub cmdEliminarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarCoti.Click
        EliminarDetPc()
        ' Buttons go back to idle whether or not the user confirmed the delete.
        HabilitarBotones()

    End Sub

    ''' <summary>
    ''' Boolean range check. It returns False when Hasta is numerically below Desde, and True when
    ''' both fields are filled but either is non-numeric. If either field is empty, Exit Function
    ''' leaves the default False. For example, Desde 100 and Hasta 50 gives False.
    ''' </summary>
    Private Function validacion_numero_recibo() As Boolean
        If TextBox6.Text.Trim.Length <> 0 And TextBox7.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox6.Text) And IsNumeric(TextBox7.Text) Then
                If Val(TextBox7.Text.Trim) < Val(TextBox6.Text.Trim) Then
                    Return False
                End If
            End If
            Return True

        Else
            Exit Function
        End If


    End Function

    ''' <summary>
    ''' String range check. It returns "0" when Hasta is not below Desde, and also when either field
    ''' is empty or non-numeric, which GrabarDetPc checks later. Val compares numerically: Desde
    ''' "100" with Hasta "99" fails, even though as strings "99" sorts after "100". On failure Hasta
    ''' is cleared and focused.
    ''' </summary>
    Function validacion_numerorecibo(ByRef textbox_desde As Control, ByRef textbox_hasta As Control) As String
        Dim rr As String = "0"
        If textbox_desde.Text.Trim.Length <> 0 And textbox_hasta.Text.Trim.Length <> 0 Then
            If IsNumeric(textbox_desde.Text) And IsNumeric(textbox_hasta.Text) Then
                If Val(textbox_hasta.Text.Trim) < Val(textbox_desde.Text.Trim) Then
                    rr = "El hasta no puede ser menor que el [DESDE]. Favor Verifique...."
                    textbox_hasta.Text = ""
                    textbox_hasta.Focus()
                End If
            End If
        End If
        Return rr
    End Function

    ''' <summary>
    ''' Up goes back to TextBox7 and Down on to the save button.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                cmdGrabarCoti.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then


            If validacion_numero_recibo() Then
                GrabarDetPc()
            Else
                Mensaje(validacion_numerorecibo(TextBox6, TextBox7))
            End If


        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up goes to TextBox4 and Down to Fecha1.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down

        End Select
    End Sub
    ''' <summary>
    ''' Enter on the punto field checks the Desde/Hasta range. When the Boolean check fails, the
    ''' string variant's message is shown, and that variant clears Hasta when Hasta is below Desde.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            cmdGrabarCoti.Focus()

            If validacion_numero_recibo() Then
                cmdGrabarCoti.Focus()
            Else
                Mensaje(validacion_numerorecibo(TextBox6, TextBox7))
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from the timbrado field to the date.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            Fecha1.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmdCancelar_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub


    ''' <summary>
    ''' Clears the inputs and returns to insert mode, then reloads the grid. Limpiar leaves
    ''' TextBox4.Tag as it was, so the grid shows the last provider's rows. The buttons go back to
    ''' idle and the key fields are unlocked.
    ''' </summary>
    Public Sub Cancelar()
        Limpiar()
        CargarGrilla()

        HabilitarBotones()
        TextBox4.Focus()
        TextBox4.Enabled = True
        TextBox12.Enabled = True
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated

    End Sub

    ''' <summary>
    ''' Up goes back to TextBox12 and Down on to TextBox6.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves from the date to TextBox6.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox6.Focus()

        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The punto field needs at least 6 characters. Shorter text, including empty, shows a message
    ''' and takes focus back; longer text is accepted.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If Len(TextBox11.Text) < 6 Then
            Mensaje("Debe ingresar 6 digitos.")
            TextBox11.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The timbrado field needs at least 8 characters. Shorter text, including empty, shows a
    ''' message and takes focus back.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If Len(TextBox12.Text) < 8 Then
            Mensaje("Debe ingresar 8 digitos.")
            TextBox12.Focus()
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
End Class
