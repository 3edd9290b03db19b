''' <summary>
''' Maintains currency records: it loads the list of record keys into dtCodigo through sentmoneda,
''' and for the current position it reads that record's details into dtDescripcion and copies them
''' into the text boxes, radio buttons and check box. The navigation buttons move the BindingContext
''' position of dtCodigo. CargarDatos marks the list as stale, so VerificarDatos reloads it before
''' the next move. Nuevo and Modificar put the buttons into edit mode, and the caption of cmdGrabar
''' tells Grabar and Cancelar whether an insert or a modify is under way. Window state and gradient
''' colours are read from ElriVo.xml on load and written back on closing, and the report button
''' prints in an order chosen by right-clicking it.
''' </summary>
Public Class Monedas
    ''' <summary>
    ''' Data object used to list, read, insert, modify and delete the currency records.
    ''' </summary>
    Dim sentmoneda As New sentMonedas.Monedas
    ''' <summary>
    ''' True means dtCodigo must be reloaded before the next navigation. It starts True so the first
    ''' VerificarDatos in Monedas_Load fills the list, and Grabar, Cancelar and Eliminar set it
    ''' again after they change or abandon data.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' The list of record keys (column CODMONEDA); its binding position decides which record is
    ''' shown.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Detail row of the record on screen, replaced on every display.
    ''' </summary>
    Private dtDescripcion As DataTable
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Report order passed to informe.infMoneda: 0 by default, 1 after choosing "2" on a
    ''' right-click of cmdReporte.
    ''' </summary>
    Private tipo As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The colours are kept by name so they can be written to the settings file on close and
    ''' rebuilt with ColorGuardado on load.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints the form so OnPaintBackground draws the gradient with the new colours.
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor instead
    ''' of the plain back colour. An exception while creating or using the brush is caught and the
    ''' paint simply ends; the brush is disposed in Finally.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim BrushFromPalette As Brush

        Try
            ' The brush is sized to the current ClientRectangle, so a resized form needs a full
            ' repaint to stretch the gradient again.
            BrushFromPalette = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(BrushFromPalette, ClientRectangle)
        Catch
        Finally

            If Not BrushFromPalette Is Nothing Then
                BrushFromPalette.Dispose()

            End If

        End Try

    End Sub

    Private Sub Monedas_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Without a full refresh only the newly exposed area would be repainted, and the gradient
        ' would no longer match the new size.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the assembly. It must exist and contain configuration/Usuario. Each
    ''' "add" element's key is the form Name ("Monedas") for the window state, where "1" means
    ''' maximized and anything else normal, or the Name followed by Color1 or Color2 for the
    ''' gradient colours.
    ''' </summary>
    Private Sub Configuraciones()

        ' The settings file is looked up in the folder of the executing assembly, so it travels
        ' with the program; Monedas_Closing builds the same path.
        Dim Conf As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Path As String = Conf.Location
        Dim Aux As String = Path
        Aux = System.IO.Path.GetDirectoryName(Path)
        Dim fi As New System.IO.FileInfo((Aux & "\ElriVo.xml"))
        Dim _xmlDoc As New System.Xml.XmlDocument
        ' With no resolver, external entities and DTDs named in the file are not fetched while
        ' loading.
        _xmlDoc.XmlResolver = Nothing
        _xmlDoc.Load(fi.FullName)
        Dim _xmlNodes As Xml.XmlNode

        ' Nodes other than "add", such as comments, are skipped. Every "add" element needs both
        ' key and value attributes, because GetNamedItem returns Nothing for a missing one and
        ' reading Value would then throw.
        For Each _xmlNodes In _xmlDoc("configuration")("Usuario")
            If _xmlNodes.Name = "add" Then

                If _xmlNodes.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If _xmlNodes.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized

                    Else

                        Me.WindowState = FormWindowState.Normal

                    End If
                End If

                ' The three tests are separate Ifs, but the keys are distinct, so each node
                ' matches at most one of them.
                If _xmlNodes.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(_xmlNodes.Attributes.GetNamedItem("value").Value.ToString)

                End If
                If _xmlNodes.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(_xmlNodes.Attributes.GetNamedItem("value").Value.ToString)

                End If

            End If
        Next

    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it reloads the file, overwrites the value of each matching "add"
    ''' element and saves the whole document. Keys that are not already in the file are not added,
    ''' so those settings are not kept.
    ''' </summary>
    Private Sub Monedas_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim Conf As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Path As String = Conf.Location
        Dim Aux As String = Path
        Aux = System.IO.Path.GetDirectoryName(Path)
        Dim fi As New System.IO.FileInfo((Aux & "\ElriVo.xml"))
        Dim _xmlDoc As New System.Xml.XmlDocument
        _xmlDoc.XmlResolver = Nothing
        _xmlDoc.Load(fi.FullName)
        Dim _xmlNodes As Xml.XmlNode

        For Each _xmlNodes In _xmlDoc("configuration")("Usuario")
            If _xmlNodes.Name = "add" Then

                If _xmlNodes.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized is stored as "1"; Minimized and Normal both store "0", so a
                    ' minimized form reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        _xmlNodes.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        _xmlNodes.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If _xmlNodes.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 hold the colour names captured in ColorChanged.
                    _xmlNodes.Attributes.GetNamedItem("value").Value = Color1

                End If
                If _xmlNodes.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    _xmlNodes.Attributes.GetNamedItem("value").Value = Color2

                End If

            End If
        Next

        ' The document is saved over the same file it was read from.
        _xmlDoc.Save(fi.FullName)

    End Sub


#Region "Configuracion del formulario"
    '#######################################################
    '-Cerrar el formulario cuando presiones la tecla ESC---|
    '#######################################################

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Hooked to the form's KeyPress in Texto. Esc (27) closes the form, which runs
        ' Monedas_Closing and saves the settings.
        Select Case Asc(e.KeyChar)
            Case 27
                Me.Close()
        End Select
    End Sub

    '#######################################################
    '--------------------HABILITAR BOTONES------------------|
    '#######################################################

    Private Sub HabilitarBotones()
        ' Browse state: every button is enabled except Grabar and Cancelar.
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

    '#######################################################
    '-------------------DESHABILITAR BOTONES----------------|
    '#######################################################

    Private Sub DeshabilitarBotones()
        ' Edit state, the exact inverse of HabilitarBotones, so only Grabar or Cancelar can end an
        ' edit.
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
    ''' Reloads only when CargarDatos is set. It keeps the position index, not the record, so after
    ''' a delete the same index shows whichever record now occupies it. For example, deleting the
    ''' record at position 3 shows the record that follows it, which now sits at position 3.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            ' dtCodigo must already exist here, so Texto has to run before the first
            ' VerificarDatos, as it does in Monedas_Load.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            ' Empties the old table before it is replaced by the fresh one returned by
            ' DsRecorrerCodigo.
            dtCodigo.Rows.Clear()
            dtCodigo = sentmoneda.DsRecorrerCodigo(EmpCodigo)
            ' The new table gets a new binding manager that starts at 0, so the earlier index is
            ' copied onto it.
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            ' Cleared so the following moves reuse the list without querying again.
            CargarDatos = False
        End If
    End Sub

    '#################################
    '------------LIMPIAR--------------|
    '#################################

    Private Sub Limpiar()
        ' TextBox1.Tag holds the key of the record on screen; 0 means no record, which Eliminar
        ' checks before deleting.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        ' Blank form defaults: priority "No" and decimals unchecked.
        RadioButton2.Checked = True
        Me.FlatCheckBox1.Checked = False

    End Sub

    Private Sub Texto()

        ' Empty tables exist from here on, so VerificarDatos and AsignarDataBinds can read their
        ' binding position and clear them before the first load.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Código"
        Label2.Text = "Descripcion"
        Label3.Text = "Simbolo"
        GroupBox1.Text = "Prioridad"
        RadioButton1.Text = "Si"
        RadioButton2.Text = "No"
        FlatCheckBox1.Text = "Decimales"

        ' The & marks the Alt accelerator letter. Grabar and Cancelar compare the cmdGrabar
        ' caption with "&Grabar" and "&Grabar Mod.", so a change to that caption here changes how
        ' the save mode is detected.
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

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

#End Region
    ''' <summary>
    ''' Order matters: Texto creates the tables before VerificarDatos uses them, Configuraciones
    ''' applies the saved state and colours, and VerificarDatos does the first load because
    ''' CargarDatos starts True.
    ''' </summary>
    Private Sub Monedas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()

        VerificarDatos()
    End Sub

#Region "Eventos Click"

    '#################################
    '-------------EVENTOS-------------|
    '#################################

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub


    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        ' Opens the report in the order currently held in tipo.
        infMoneda()

    End Sub

#End Region

#Region "Botones Barra de Navegacion"

    '#######################################################
    '-----------------------NUEVO REGISTRO------------------|
    '#######################################################

    Private Sub Nuevo()
        ' Enters edit mode on a blank form; Tag is 0 and the caption stays "&Grabar", so Grabar
        ' will insert.
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    '#######################################################
    '-----------------------MODIFICAR----------------------|
    '#######################################################

    Private Sub Modificar()
        ' The code is locked while modifying, and the caption change is what Grabar and Cancelar
        ' test to recognise modify mode.
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    '#######################################################
    '--------------------GRABAR/GRABAR MOD.----------------|
    '#######################################################

    Private Sub Grabar()

        Dim i As Integer
        ' An empty or blank code is refused before any data call, and the buttons stay in edit
        ' mode.
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        End If

        ' Priority is stored as 1 for "Si" and 0 for "No", the same mapping AsignarDataBinds reads
        ' back.
        If RadioButton1.Checked Then
            i = 1
        Else
            i = 0
        End If

        If cmdGrabar.Text = "&Grabar" Then
            ' On failure Exit Sub leaves the form in edit mode, so the user can correct the data
            ' or cancel.
            If sentmoneda.Insertar(TextBox1.Text, TextBox2.Text, TextBox3.Text, i, Me.FlatCheckBox1.Checked, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else

                Mensaje("El registro no se ha guardado")

                Exit Sub
            End If

        Else
            ' The key comes from TextBox1.Tag, which AsignarDataBinds or Buscar last set.
            If sentmoneda.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, TextBox3.Text, i, Me.FlatCheckBox1.Checked, UsuCodigo, EmpCodigo) Then

                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")

                Exit Sub
            End If
        End If

        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' The list now differs from the data source, so it is marked for reload.
        CargarDatos = True


        ' After a modify, the edited values stay on screen and the list is reloaded on the next
        ' move. After an insert, the list is reloaded at once and the last row of the reloaded
        ' list is shown.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()

            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1

            AsignarDataBinds()
        End If


    End Sub

    '#######################################################
    '------------------------CANCELAR-----------------------|
    '#######################################################

    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        ' In modify mode the saved record is shown again. The next navigation reloads from the
        ' data source because CargarDatos is set.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            ' Val then CLng turns the Object Tag into the Long key that AsignarDataBindsBuscar
            ' expects.
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            ' A cancelled new record clears the fields and reloads the list, which shows the
            ' record at the earlier position again.
            Limpiar()
            VerificarDatos()
        End If
    End Sub

#End Region

#Region "Botones Funcionalidades"

#Region "Eliminar"

    '#######################################################
    '------------------------ELIMINAR-----------------------|
    '#######################################################

    Private Sub Eliminar()
        ' Deleting needs a record on screen (non-zero Tag), and it runs only if the user answers
        ' Yes in the dialog.
        If Val(TextBox1.Tag) <> 0 Then
            Dim x As New frmMensaje
            x.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            x.ShowDialog()

            If x.DialogResult() = Windows.Forms.DialogResult.Yes Then
                If sentmoneda.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    ' CargarDatos is forced so the list reloads now and shows the record that has
                    ' taken the deleted one's position.
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If

            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            x.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

#End Region

#Region "Botones de Navegacion"


    '#######################################################
    '-------------------------PRIMERO-----------------------|
    '#######################################################

    Private Sub Primero()
        VerificarDatos()
        ' BindingContext keys its manager on the table object, and each reload returns a new dtCodigo
        ' that VerificarDatos puts back at the earlier position; Primero moves to the first row.
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    '#######################################################
    '------------------------ANTERIOR-----------------------|
    '#######################################################

    Private Sub Anterior()
        VerificarDatos()
        ' The binding manager keeps Position between 0 and Count - 1, so Anterior on the first
        ' record and Siguiente on the last record leave it unchanged.
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    '#######################################################
    '------------------------SIGUIENTE----------------------|
    '#######################################################

    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    '#######################################################
    '------------------------ULTIMO-------------------------|
    '#######################################################

    Private Sub Ultimo()
        VerificarDatos()

        ' Count - 1 is the index of the last row of the list.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()

    End Sub

#End Region

    '#######################################################
    '-------------------------BUSCAR------------------------|
    '#######################################################
    Private Sub Buscar()
        ' A non-zero Campo_clave_tablas after the search is taken as the chosen record key. The
        ' list position is not changed, so the next navigation moves relative to the earlier
        ' position, not the found record.
        Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "SIMBOLO", "Simbolo", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
#End Region

#Region "Funcionalidades Data-Bind"

    '########################################################
    '-------------------LIMPIAR DATABINDS--------------------|
    '########################################################

    Private Sub LimpiarDatabinds()
        ' Removes every binding these routines add, so the next display starts with none.
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        GroupBox1.DataBindings.Clear()
        FlatCheckBox1.DataBindings.Clear()
    End Sub

    '########################################################
    '-------------------ASIGNAR DATABINDS--------------------|
    '########################################################

    Private Sub AsignarDataBinds()
        ' The bindings serve only as a one-time copy: each value is pushed into its control when
        ' the binding is added, and all bindings are removed at the end so later typing never
        ' writes into the tables.
        LimpiarDatabinds()
        ' Tag receives CODMONEDA from the current row of dtCodigo; this is the key that Modificar,
        ' Cancelar and Eliminar use.
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODMONEDA"))
        dtDescripcion.Rows.Clear()
        ' The detail is fetched with the key just bound, so this line has to follow the Tag
        ' binding.
        dtDescripcion = sentmoneda.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "SIMBOLO"))
        GroupBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "PRIORIDAD"))
        FlatCheckBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "DECIMALES"))
        ' DECIMALES 0 leaves the box unchecked, and any other value checks it.
        If FlatCheckBox1.Tag = 0 Then
            Me.FlatCheckBox1.Checked = False
        Else
            Me.FlatCheckBox1.Checked = True
        End If
        ' PRIORIDAD 0 selects "No", and any other value selects "Si".
        If GroupBox1.Tag = 0 Then
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
        End If
        ' Bindings are removed, but the values copied into the controls stay.
        LimpiarDatabinds()
    End Sub

    '#######################################################
    '-------------ASIGNAR DATABINDS (BUSCAR)--------------|
    '#######################################################

    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)


        ' Same display as AsignarDataBinds, but the key is given directly and Tag is not rebound,
        ' so the caller must keep TextBox1.Tag in step: Buscar sets it, and Cancelar reuses it.
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentmoneda.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "SIMBOLO"))
        GroupBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "PRIORIDAD"))
        FlatCheckBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "DECIMALES"))
        If FlatCheckBox1.Tag = 0 Then
            Me.FlatCheckBox1.Checked = False
        Else
            Me.FlatCheckBox1.Checked = True
        End If
        If GroupBox1.Tag = 0 Then
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
        End If
        LimpiarDatabinds()

    End Sub

#End Region

#Region "TextBoxes"


    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Characters not found in StringCadena are rejected. Enter reaches the ElseIf only if
        ' Chr(13) is itself in StringCadena; otherwise it is swallowed without moving focus.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        ' KeyAscii 0 marks a rejected key, and setting Handled stops it reaching the box.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            ' Enter in the last box moves focus to the save button.
            cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        ' Up and Down cycle through the three boxes and wrap around: Up from TextBox1 goes to
        ' TextBox3, and Down from TextBox3 goes to TextBox1.
        If e.KeyCode = Keys.Up Then
            TextBox3.Focus()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Down Then
            TextBox2.Focus()
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        If e.KeyCode = Keys.Down Then
            TextBox3.Focus()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Up Then
            TextBox1.Focus()
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        If e.KeyCode = Keys.Up Then
            TextBox2.Focus()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Down Then
            TextBox1.Focus()
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        ' The string returned by funcion.crear_validated_codigo, given the table, key and code
        ' column names, is shown through Mensaje.
        Dim Mensj As String = funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODMONEDA", "MONEDA", "NUMMONEDA", EmpCodigo)
        Mensaje(Mensj)

    End Sub

#End Region

#Region "Reporte de Moneda"
    Private Sub infMoneda()
        ' Each click builds a new viewer and a new report, filled from informe.infMoneda in the
        ' order held in tipo.
        Ver = New VerInformes
        reporte = New Reportes.infMoneda

        reporte.SetDataSource(informe.infMoneda(tipo))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState() = FormWindowState.Maximized
        ' Show is not modal, so this form stays usable while the report is open.
        Ver.Show()


    End Sub

#End Region

#Region "Reporte de Monedas"
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        ' A right-click only sets the order and does not open the report. The answer "2" gives
        ' tipo 1, and any other answer, including a cancelled box that returns an empty string,
        ' gives 0.
        If e.Button = MouseButtons.Right Then
            Dim Aux As String
            Aux = InputBox("Ingrese el orden del reporte" + vbCrLf + "1 Orden Alfabético" + vbCrLf + "2 Orden Numerico")
            If Aux = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub


#End Region

End Class
