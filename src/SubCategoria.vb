' A Windows Forms screen for browsing, adding, editing, deleting, searching and printing product
' subcategories, with all data access going through a SenSubCategoria.Subcategoria object. Two
' tables drive the display: dtCodigo holds the list of codes that the navigation buttons step
' through by binding position, and dtDescripcion is fetched again for each selected code to fill
' the two text boxes. The CargarDatos flag marks when dtCodigo must be reloaded, and the caption
' of cmdGrabar doubles as the switch between inserting and modifying. Window state and gradient
' colors are read from OndaNet.xml beside the assembly on load and written back on close.
Imports Funcion
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports SenSubCategoria.Subcategoria

Public Class SubCategoria
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Single data-access object shared by every load, insert, modify and delete call on this form.
    ''' </summary>
    Dim sentsubcategoria As New SenSubCategoria.Subcategoria
    ''' <summary>
    ''' Starts True so the first VerificarDatos call during Load fills dtCodigo; set back to True
    ''' after each save, cancel or delete so the next navigation reloads the list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' dtCodigo is the navigable list of keys; dtDescripcion holds the code and description rows
    ''' for the key currently in TextBox1.Tag.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As DataTable
    ''' <summary>
    ''' Report ordering passed to informe.infSubCategoria; stays 0 until a right click on cmdReporte
    ''' sets it.
    ''' </summary>
    Dim tipo As Integer

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ' Cargar Color en Form

    Dim Color1 As String
    ''' <summary>
    ''' Together with Color1 above, keeps the name of the last color picked; SubCategoria_Closing
    ''' writes both into OndaNet.xml.
    ''' </summary>
    Dim Color2 As String

    ''' <summary>
    ''' Repaints first so the new gradient shows at once, then records the color names; Color.Name
    ''' gives a known color's name or a hex ARGB string for other colors.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        'on any event repaint form to show current background color settings
        Refresh()
        'always repaints background
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left picker's color to the
    ''' bottom-right picker's color instead of the default solid background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As System.Drawing.Brush = Nothing
        ' A minimized form has an empty client rectangle, for which LinearGradientBrush throws;
        ' the empty Catch then skips painting, and Finally still disposes the brush whenever one
        ' was created.
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the client rectangle, so a resize must repaint it at the new
    ''' size.
    ''' </summary>
    Private Sub SubCategoria_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads the per-form settings from the Usuario section of OndaNet.xml, matching keys against
    ''' the form's Name: the bare name sets the window state, and the suffixes Color1 and Color2 set
    ''' the two gradient pickers.
    ''' </summary>
    Private Sub Configuraciones()
        'configuracion de Color de fonfo y Tamaño por defecto
        Dim Asm As System.Reflection.Assembly
        Dim XMLFileName As FileInfo
        Dim Location As String
        Dim ConfigNode As XmlNode
        Asm = System.Reflection.Assembly.GetExecutingAssembly
        Location = Asm.Location
        Location = Path.GetDirectoryName(Location)
        ' The file must sit in the same folder as the running assembly; Load throws if it is
        ' missing.
        XMLFileName = New FileInfo(Location & "\OndaNet.xml")
        Dim m_xmld As XmlDocument
        m_xmld = New XmlDocument()
        ' With no resolver, external DTDs or entities referenced by the file are not fetched.
        m_xmld.XmlResolver = Nothing
        m_xmld.Load(XMLFileName.FullName)
        For Each ConfigNode In m_xmld.Item("configuration").Item("Usuario")
            ' Every add element must carry both key and value attributes, because GetNamedItem
            ' returns Nothing for a missing one and reading .Value would then fail.
            If ConfigNode.Name = "add" Then
                'maximizar
                If ConfigNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' The value 1 means maximized; any other value, including 0, restores the
                    ' normal state.
                    If ConfigNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If ConfigNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(ConfigNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If ConfigNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(ConfigNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones in reverse: only add entries whose key already exists are updated,
    ''' so a form with no entries in the file saves nothing.
    ''' </summary>
    Private Sub SubCategoria_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'grabar el ultimo estado y tamaño de la ventana
        Dim Asm As System.Reflection.Assembly
        Dim XMLFileName As FileInfo
        Dim Location As String
        Dim ConfigNode As XmlNode
        Asm = System.Reflection.Assembly.GetExecutingAssembly
        Location = Asm.Location
        Location = Path.GetDirectoryName(Location)
        XMLFileName = New FileInfo(Location & "\OndaNet.xml")
        Dim m_xmld As XmlDocument
        m_xmld = New XmlDocument()
        m_xmld.XmlResolver = Nothing
        m_xmld.Load(XMLFileName.FullName)
        For Each ConfigNode In m_xmld.Item("configuration").Item("Usuario")
            If ConfigNode.Name = "add" Then
                If ConfigNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ConfigNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        ConfigNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If ConfigNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ConfigNode.Attributes.GetNamedItem("value").Value = Color1
                End If

                If ConfigNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    ConfigNode.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' The whole document is written back over the same file, keeping every other entry
        ' unchanged.
        m_xmld.Save(XMLFileName.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character code 27 is Escape, which closes the
    ''' form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 27 Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, search, report and the record actions are on, and only Grabar and
    ''' Cancelar are off.
    ''' </summary>
    Private Sub HabilitarBotones()

        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
        Me.cmdReporte.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit mode, the exact inverse of HabilitarBotones, so the user must finish with Grabar or
    ''' Cancelar before navigating.
    ''' </summary>
    Private Sub DeshabilitarBotones()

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
        Me.cmdReporte.Enabled = False
    End Sub

    ''' <summary>
    ''' Reloads dtCodigo only when CargarDatos is set, carrying over the old binding position. The
    ''' position setter clamps to the new range, so with the old position at 5 and 3 rows after a
    ''' delete, the list lands on row 2.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            ' The position must be read before dtCodigo is replaced, because BindingContext keeps
            ' a separate position for each table object.
            Dim posicion As Integer = Me.BindingContext.Item(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentsubcategoria.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext.Item(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Tag holds the record key, and 0 means no record is loaded; Eliminar checks this before
    ''' deleting.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub
    ''' <summary>
    ''' Also creates both DataTables, so it must run before VerificarDatos, which reads the binding
    ''' position of dtCodigo.
    ''' </summary>
    Private Sub Texto()
        Me.Text = "SubCategoria"
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        Tool1.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")
        ' Handler for the Escape key, attached here rather than with Handles.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: Texto builds the tables and captions, Configuraciones restores size and
    ''' colors, and VerificarDatos then loads the list while CargarDatos is still True.
    ''' </summary>
    Private Sub SubCategoria_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Limpiar()
        Call AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        Call infSubCategoria()
    End Sub

    ''' <summary>
    ''' Clearing sets Tag to 0 and leaves cmdGrabar showing &amp;Grabar, which Grabar reads as an
    ''' insert.
    ''' </summary>
    Private Sub Nuevo()
        Call DeshabilitarBotones()
        Call Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The code stays read-only during an edit, and the changed button caption is the flag that
    ''' tells Grabar and Cancelar an edit is under way.
    ''' </summary>
    Private Sub Modificar()

        TextBox1.ReadOnly = True
        Call DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Both fields must be non-blank. The cmdGrabar caption picks the operation: &amp;Grabar
    ''' inserts a new record, while &amp;Grabar Mod. updates the record whose key is in
    ''' TextBox1.Tag. On a failed save it returns still in edit mode so the user can retry or
    ''' cancel.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Call Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Call Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
            Exit Sub
        End If
        If cmdGrabar.Text = "&Grabar" Then
            If sentsubcategoria.Insertar((TextBox1.Text), (TextBox2.Text), "Sub Categoria de Productos", UsuCodigo, EmpCodigo) Then
                Call Mensaje("Registro guardado correctamente")
            Else
                Call Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            If sentsubcategoria.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, "Sub Categoria de Productos", UsuCodigo, EmpCodigo) Then
                Call Mensaje("Registro Modificado")
            Else
                Call Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        ' Back to browse mode; CargarDatos is set so the next navigation reloads the list with the
        ' new or changed row.
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' This must be read before the caption is reset. After an edit, the fields keep the typed
        ' values. After an insert, the list is reloaded and the last row is shown.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            Call VerificarDatos()
            Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
            Call AsignarDataBinds()
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit mode without saving. The caption check must come before the caption is reset,
    ''' since it is the only record of whether an edit or an insert was cancelled.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        Me.CargarDatos = True
        ' When cancelling an edit, the saved record is shown again. When cancelling a new
        ' record, the form is cleared and the list is reloaded.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            Call AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Call Limpiar()
            Call VerificarDatos()
        End If

    End Sub
    ''' <summary>
    ''' Runs only when a record is loaded (Tag not 0) and asks for confirmation in frmMensaje; only
    ''' a Yes result calls Eliminar on the data object.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then

            Dim f As New frmMensaje
            f.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            f.ShowDialog()
            If f.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentsubcategoria.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, "Sub Categoria de Productos", UsuCodigo, EmpCodigo) Then
                    ' After a delete the list is reloaded at once; the position clamp in
                    ' VerificarDatos keeps it within the shorter list.
                    Call Limpiar()
                    CargarDatos = True
                    Call VerificarDatos()
                    Call Mensaje("Registro Eliminado")
                Else
                    Call Mensaje("Registro no fue Eliminado")
                End If
            End If
            f.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each navigation method reloads the list if needed, moves the dtCodigo position and then
    ''' refreshes the text boxes from the row now current.
    ''' </summary>
    Private Sub Primero()
        Call VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = 0
        Call AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        Call VerificarDatos()
        ' At the first row this asks for position -1, which the binding clamps to 0, so the record
        ' stays the same.
        Me.BindingContext.Item(dtCodigo).Position -= 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        Call VerificarDatos()
        ' At the last row the request past the end is clamped back to Count - 1.
        Me.BindingContext.Item(dtCodigo).Position += 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        Call VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
        Call AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Buscar_Tabla shows the search window for the subcategory table and leaves the chosen key in
    ''' Campo_clave_tablas; 0 means nothing was chosen and the current record is kept.
    ''' </summary>
    Private Sub Buscar()
        Call Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub Categorias", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            ' AsignarDataBindsBuscar does not bind Tag, so the key is stored here for later edits
            ' and deletes.
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>
    ''' Clears bindings on the form and both text boxes so that no binding from an earlier call is
    ''' left attached.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Binding Tag to dtCodigo copies the current row's key into TextBox1.Tag; that key then
    ''' fetches dtDescripcion, whose first row fills both text boxes. The final clear detaches every
    ''' binding, so the boxes keep the values as plain text that later edits do not write back to
    ''' the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        'Elimina todos los enlaces de datos
        Call LimpiarDatabinds()
        'Llena nuevamente los enlaces de datos 
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODSUBCATEGORIA"))
        dtDescripcion.Rows.Clear()
        ' Val turns the bound Tag into a number, and it must be read after the Tag binding above
        ' has been added.
        dtDescripcion = sentsubcategoria.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUBCATEGORIA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUBCATEGORIA"))
        Call LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds, but the key comes from the caller instead of the current dtCodigo
    ''' row, so the list position is left unchanged.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        'Elimina todos los enlaces de datos
        Call LimpiarDatabinds()

        dtDescripcion.Clear()
        dtDescripcion = sentsubcategoria.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUBCATEGORIA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUBCATEGORIA"))
        Call LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Drops any character not found in StringCadena by marking the key press as handled; Enter
    ''' (code 13), when allowed, moves on to the description box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as for the code box; an allowed Enter moves focus to the save button.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then
                cmdGrabar.Focus()
            End If
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' With only two fields, both Up and Down move focus to the other box, and the arrow key is
    ''' marked handled.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' After the code box loses focus, crear_validated_codigo checks the code against the
    ''' subcategory table for the current company, and its returned text is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Builds the subcategory report from informe.infSubCategoria with the current ordering in
    ''' tipo, and shows it maximized in a new viewer window without the group tree.
    ''' </summary>
    Private Sub infSubCategoria()
        Ver = New VerInformes
        reporte = New Reportes.InfSubcategoria
        reporte.SetDataSource(informe.infSubCategoria(tipo, "Listado de Sub Categorias de Productos"))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' A right click asks for the report order: the reply 2 sets tipo to 1, and any other reply,
    ''' including an empty one from Cancel, sets it to 0. A left click still runs the report through
    ''' cmdReporte_Click.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim pantalla As String = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If pantalla = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
