' Maintains supervisor records on a Windows Forms screen: browse, search, add, edit, delete and a
' printed listing, and it saves its window state and gradient colours to an XML file. Navigation
' moves a position over dtCodigo, a table of record keys. Each move loads that key's detail into
' dtDescripcion and copies the values into the controls through bindings that are removed right
' away. The screen's mode is held in the button states and in cmdGrabar's caption: "&Grabar"
' inserts, and "&Grabar Mod." (set by Modificar) updates. TextBox1.Tag carries the current
' record's key, and 0 means no record.
Imports VB = Microsoft.VisualBasic
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

Public Class Supervisor
    ''' <summary>
    ''' Data access for supervisors. It supplies the key list, the per-record detail and the zone
    ''' list, and it performs the insert, update and delete calls.
    ''' </summary>
    Dim sentSupervisor As New sentSupervisor.sentSupervisor
    ''' <summary>
    ''' When True, the next VerificarDatos reloads dtCodigo from the database. It starts True so the
    ''' first load happens. Grabar, Cancelar and Eliminar set it again so the next navigation sees
    ''' their changes.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' The ordered list of record keys (CODSUPERVISOR) that the navigation buttons walk with the
    ''' form's BindingContext position.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Detail row of the record currently shown. AsignarDataBinds and AsignarDataBindsBuscar
    ''' replace it on every move.
    ''' </summary>
    Dim dtDescripcion As DataTable
    Dim dtZona As DataTable
    ''' <summary>
    ''' Report order passed to informe.infSupervisor. cmdReporte_MouseDown sets it to 1 when the
    ''' user enters "2" and to 0 otherwise. It keeps that value for later reports.
    ''' </summary>
    Dim tipo As Integer

#Region "Estilos"
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Repaints the gradient and stores each colour by Name for Supervisor_Closing to save. Color1 and Color2
    ''' are assigned only here, so whatever they hold at close is what gets written.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient over the whole client area, from the top-left colour to the
    ''' bottom-right colour, in place of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            brush = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch : Finally
            If Not (brush Is Nothing) Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so a resize must repaint the whole form, not
    ''' only the newly exposed strip.
    ''' </summary>
    Private Sub Supervisor_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The path comes from the executing assembly's Location, so the file is looked up beside the
    ''' program rather than in the current working directory.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim NombreAssembly As String = asm.Location
        Dim direccionAssembly As String = Path.GetDirectoryName(NombreAssembly)
        Dim archivito As New FileInfo(direccionAssembly + "\ElriVo.xml")
        Dim xmlDoc As XmlDocument
        xmlDoc = New XmlDocument
        ' With no resolver, external DTDs or entities referenced by the file are not fetched while
        ' loading.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load((archivito.FullName))
        ' Reads ElriVo.xml next to the executing assembly. Under configuration/Usuario, "add"
        ' entries keyed by the form Name hold "1" for maximized, and Name+"Color1"/"Color2" hold
        ' the gradient colours. Load throws if the file or section is missing, and this is not
        ' caught in Supervisor_Load.
        For Each nodo As XmlNode In xmlDoc("configuration")("Usuario")
            ' The three key tests run independently for every "add" node. If a key appears more
            ' than once, the last matching node in document order wins.
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' ColorGuardado reads back the saved Name. Named colours round-trip; a custom
                    ' colour's Name is a hex ARGB string, which resolves back to that colour.
                    Me.TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reloads the file from disk and updates only the "add" nodes whose keys already exist. Keys
    ''' missing from the file are not created, so their state is not saved. The window state is
    ''' written as "1" or "0", the same values Configuraciones reads. Save rewrites the whole file.
    ''' An exception here is not caught and surfaces while the form is closing.
    ''' </summary>
    Private Sub Supervisor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim NombreAssembly As String = asm.Location
        Dim direccionAssembly As String = Path.GetDirectoryName(NombreAssembly)
        Dim archivito As New FileInfo(direccionAssembly + "\ElriVo.xml")
        Dim xmlDoc As XmlDocument
        xmlDoc = New XmlDocument
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load((archivito.FullName))
        For Each nodo As XmlNode In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmlDoc.Save((archivito.FullName))
    End Sub
#End Region

    ''' <summary>
    ''' Closes the form on Escape (ASCII 27). Texto attaches it to the form's KeyPress rather than
    ''' through a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode. Navigation, search, new, modify, delete and report are enabled, and save and
    ''' cancel are disabled. DeshabilitarBotones sets the exact opposite, so the two modes never
    ''' overlap.
    ''' </summary>
    Private Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdReporte.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit mode, used by both Nuevo and Modificar. Only save and cancel are available until Grabar
    ''' succeeds or Cancelar runs.
    ''' </summary>
    Private Sub DeshabilitarBotones()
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
        cmdReporte.Enabled = False
    End Sub

    ''' <summary>
    ''' Reloads the key list only when CargarDatos is set, then shows the record at the same
    ''' position as before. If a delete shortened the list, the CurrencyManager clamps an
    ''' out-of-range position. For example, position 5 in a list now 5 long becomes 4, the last row.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = Me.BindingContext.Item(dtCodigo).Position
            ' The position is read from the old table before it is replaced. The new table gets
            ' its own CurrencyManager, which starts at 0, so the saved value must be applied to
            ' it.
            dtCodigo.Rows.Clear()
            dtCodigo = sentSupervisor.DsRecorrerCodigo(Principal.EmpCodigo)
            Me.BindingContext.Item(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Empties the entry fields and resets both keys to 0. TextBox1.Tag = 0 is what Eliminar checks
    ''' to know no record is loaded.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = "" : TextBox4.Text = "" : TextBox5.Text = "" : TextBox7.Text = "" : TextBox7.Tag = 0 : Label10.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        ' Selects the first zone as the default for a new record. If the zone list is empty, no
        ' selection is made.
        If FlatComboBox1.Items.Count > 0 Then FlatComboBox1.SelectedIndex = 0
    End Sub

    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtZona = New DataTable("ZONA")

        ' A zone load failure is reported and the form still opens, but the combo is then empty.
        Try
            CargarZona()
        Catch ex As Exception
            Mensaje(ex.Message, Nothing)
        End Try

        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Zona"
        Label4.Text = "Teléfono"
        Label5.Text = "Celular"
        Label6.Text = "Máximo"
        Label7.Text = "Sucursal"
        Label8.Text = "Mínimo"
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
        ' Both amount boxes use the shared importe decimal count, so the maximum and minimum are
        ' shown and entered with the same precision.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters. Texto creates the tables and the zone list before Limpiar selects zone index
    ''' 0, a selection it skips if the zone list is empty. Configuraciones restores colours and
    ''' window state before the first record is loaded.
    ''' </summary>
    Private Sub Supervisor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub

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

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infSupervisor()
    End Sub

    ''' <summary>
    ''' The caption stays "&amp;Grabar", so a later Grabar takes the insert path. Limpiar empties
    ''' the fields so the new record starts blank.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The code field is locked during an edit so the record keeps its number. The caption change
    ''' to "&amp;Grabar Mod." is how Grabar and Cancelar tell edit from insert.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Requires a code, a description and a branch, in that order. The first missing one gets a
    ''' message and focus, and nothing is saved. The mode is chosen by cmdGrabar's caption. Amounts
    ''' are sent as TxtMonedaBase values, and the branch and record keys go through Val, so an empty
    ''' Tag becomes 0.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código", Nothing)
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción", Nothing)
            TextBox2.Focus()
        ElseIf TextBox7.Text.Trim = "" Then
            Mensaje("Ingrese una Sucursal", Nothing)
            TextBox7.Focus()
        Else
            If cmdGrabar.Text = "&Grabar" Then
                Dim inserta As Boolean = sentSupervisor.Insertar(TextBox1.Text, TextBox2.Text, FlatComboBox1.SelectedValue, TextBox4.Text, TextBox5.Text, Val(TextBox7.Tag), UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase)
                If inserta Then
                    Mensaje("Registro guardado correctamente", Nothing)
                Else
                    Mensaje("El registro no se ha guardado", Nothing)
                    ' On a failed save, the form stays in edit mode with the user's input intact
                    ' so the save can be retried.
                    Exit Sub
                End If
            Else
                Dim actualiza As Boolean = sentSupervisor.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, FlatComboBox1.SelectedValue, TextBox4.Text, TextBox5.Text, Val(TextBox7.Tag), UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase)
                If actualiza Then
                    Mensaje("Registro Modificado", Nothing)
                Else
                    Mensaje("Registro No se Modifico", Nothing)
                    Exit Sub
                End If
            End If
            TextBox1.ReadOnly = False
            HabilitarBotones()
            cmdNuevo.Focus()
            ' Marks the key list stale so the next navigation or VerificarDatos picks up the saved
            ' change.
            CargarDatos = True
            ' After an update, the edited values are already on screen, so only the caption is
            ' restored. After an insert, the list is reloaded and the last position is shown, on
            ' the basis that the new key sorts last in DsRecorrerCodigo's order.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
                AsignarDataBinds()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns to browse mode. In edit mode, the record is re-read by its key in TextBox1.Tag,
    ''' which discards the on-screen edits. In insert mode, the fields are cleared and the list is
    ''' reloaded at its previous position, showing the record that was there before Nuevo.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    Private Sub Eliminar()
        ' Acts only when a record is loaded (key not 0). The confirmation form must answer Yes
        ' before sentSupervisor.Eliminar is called.
        If Val(TextBox1.Tag) <> 0 Then
            Dim FrmMsg As New frmMensaje
            FrmMsg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            FrmMsg.ShowDialog()
            If FrmMsg.DialogResult = DialogResult.Yes Then
                If sentSupervisor.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    ' After a delete, the fields are cleared and the list is reloaded.
                    ' VerificarDatos then shows whichever record now occupies the old position, or
                    ' the last one if the list shrank.
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado", Nothing)
                Else
                    Mensaje("Registro no fue Eliminado", Nothing)
                End If
            End If
            FrmMsg.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Every navigation step first calls VerificarDatos, so a pending reload happens before the
    ''' position moves.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' At the first record this asks for position -1. The CurrencyManager clamps it to 0, so
        ' the first record is simply shown again.
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        ' Past the last record the position is clamped to Count - 1, so the last record is shown
        ' again.
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Buscar_Tabla leaves the chosen key in campo_clave_tablas, and 0 means nothing was picked.
    ''' The position in dtCodigo is not moved, so later navigation continues from where it was
    ''' before the search.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("SUPERVISORVENTA", "DESCRIPCION", "CODSUPERVISOR", "NUMSUPERVISOR", "Buscar Supervisor de Venta", "", "", "", "", "", "", "", "", "", "", "", "")
        If campo_clave_tablas <> 0 Then
            ' AsignarDataBindsBuscar does not bind TextBox1.Tag, so the key is stored here for
            ' Modificar, Cancelar and Eliminar.
            TextBox1.Tag = campo_clave_tablas
            AsignarDataBindsBuscar(campo_clave_tablas)
        End If
    End Sub

    ''' <summary>
    ''' Removes every binding so that the values just pushed into the controls stay as plain text.
    ''' Edits then never write back into dtCodigo or dtDescripcion.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        Label10.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        FlatComboBox1.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' The first binding puts the key at the current dtCodigo position into TextBox1.Tag. That key
    ''' is then used to fetch the detail row, which is bound to the fields. Since binding pushes
    ''' values immediately, the final LimpiarDatabinds leaves the values in place and drops the
    ''' links.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODSUPERVISOR"))
        dtDescripcion.Rows.Clear()
        ' Uses the Tag value just written by the first binding. If dtCodigo is empty, no value is
        ' pushed, and Val of an empty or zero Tag yields 0.
        dtDescripcion = sentSupervisor.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUPERVISOR"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUPERVISOR"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "TELEFONO"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "CELULAR"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "MAXIMO"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "MINIMO"))
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        ' SelectedValue selects the zone whose CODIGO equals the record's CODZONA.
        FlatComboBox1.DataBindings.Add(New Binding("SelectedValue", dtDescripcion, "CODZONA"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Loads a record by an explicit key instead of the navigation position. The caller is
    ''' responsible for TextBox1.Tag.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentSupervisor.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUPERVISOR"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUPERVISOR"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "TELEFONO"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "CELULAR"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "MAXIMO"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "MINIMO"))
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        ' The zone is read into Tag first. A key of 0 or an empty value clears the selection (-1)
        ' rather than leaving the previous zone selected.
        FlatComboBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODZONA"))
        If Val(FlatComboBox1.Tag) <> 0 Then
            FlatComboBox1.SelectedValue = Val(FlatComboBox1.Tag)
        Else
            FlatComboBox1.SelectedIndex = -1
        End If
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Every KeyPress filter follows the same pattern. A character absent from StringCadena is
    ''' cancelled through e.Handled. An allowed Enter (13) moves focus to the next field. Enter only
    ''' advances when StringCadena contains a carriage return, because the lookup comes first. Enter
    ''' order: code, description, phone, mobile, zone, branch, maximum, minimum, save.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then FlatComboBox1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda1.Focus()
            ' '*' (42) opens the branch search instead of typing. A chosen branch fills the key,
            ' the number and the description label.
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "RTRIM(NUMSUCURSAL)", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If campo_clave_tablas <> 0 Then
                    TextBox7.Tag = campo_clave_tablas
                    TextBox7.Text = campo_numero_tablas
                    Label10.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                End If
                ' Clears the character so the '*' itself is not entered into the branch field.
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox7.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Txtmoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move through the fields in a ring. Down from the minimum returns to
    ''' the code field, and Up from the code goes to the minimum. Unlike Enter, the arrow ring skips
    ''' the zone combo: mobile goes straight to branch.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Whatever text the helper returns is shown through Mensaje. The helper receives cmdGrabar and
    ''' both fields so it can inspect the mode and the entered code.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODSUPERVISOR", "SUPERVISORVENTA", "NUMSUPERVISOR", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' The helper checks the typed branch number against SUCURSAL and receives Label10 for the
    ''' branch description.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label10, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Builds the supervisor listing with the order chosen in tipo and shows it maximized in a
    ''' viewer, without the group tree.
    ''' </summary>
    Private Sub infSupervisor()
        Dim Titulo As String
        Titulo = "Listado de Supervisores"
        Ver = New VerInformes
        reporte = New Reportes.infSupervisor
        reporte.SetDataSource(informe.infSupervisor(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' A right-click on the report button only chooses the order and does not print. An entry of
    ''' "2" selects tipo 1. Anything else, including "1", an empty entry or Cancel (which returns an
    ''' empty string), selects 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim Res As String = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If Res = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the zone table and binds the combo to it. CODIGO is the stored value and
    ''' DESCRIPCION is the text shown.
    ''' </summary>
    Private Sub CargarZona()
        ' Texto creates dtZona empty just before the first call, so the clear only matters on
        ' reloads.
        If (dtZona.Rows.Count > 0) Then dtZona.Rows.Clear()
        dtZona = sentSupervisor.Zona(EmpCodigo)
        FlatComboBox1.DataSource = dtZona
        FlatComboBox1.ValueMember = "CODIGO"
        FlatComboBox1.DisplayMember = "DESCRIPCION"
    End Sub
End Class
