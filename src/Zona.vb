' Shows zone records one at a time and lets the user create, modify, delete, search and report on
' them, with all database work done through the SentZona object. dtCodigo holds the list of keys
' and its BindingContext position is the current record. AsignarDataBinds fetches that key's full
' row into dtDescripcion and copies it into the controls. The caption of cmdGrabar doubles as the
' edit-mode flag that Grabar and Cancelar read. CargarDatos tells VerificarDatos when to reload
' the key list. Window state and gradient colours are read from ElriVo.xml on load and written
' back on closing.
Imports System.ComponentModel
Public Class Zona

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Every read and write of zone and city data goes through this object; the form itself issues
    ''' no SQL except the search text passed to MdBuscador.
    ''' </summary>
    Private SentZona As New SentZona.Zona 'Capa Sentencia 
    ''' <summary>
    ''' Reload flag for the key list. It starts True so the first VerificarDatos loads it, and
    ''' Grabar, Cancelar and Eliminar set it again so the next navigation sees their changes.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' dtCodigo is the navigable key list, dtDescripcion holds the single record being shown, and
    ''' dtCargarCiudad feeds the city combo. Texto creates all three empty, so the Clear calls made
    ''' before the first reload have an object to work on.
    ''' </summary>
    Private dtCodigo, dtDescripcion, dtCargarCiudad As DataTable
    ''' <summary>
    ''' Report order passed to informe.infZona: it is 0 by default and becomes 1 only when the user
    ''' types 2 in cmdReporte_MouseDown, and it keeps that value for later reports.
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' Zona_Closing writes these names into the XML exactly as they stand.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    ''' <summary>
    ''' The colour names are kept so that Zona_Closing can write them back. Refresh repaints the
    ''' gradient with the new colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the standard background with a diagonal gradient from TopLeftColor at the upper
    ''' left to BottomRightColor at the lower right. The Finally block disposes the brush whether or
    ''' not the fill succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush

        Try
            b = New Drawing2D.LinearGradientBrush( _
            Me.ClientRectangle, _
            Me.TopLeftColor.Color, _
            Me.BottomRightColor.Color, _
            Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch : Finally
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so after a resize the whole form must be
    ''' repainted or the stretched areas would keep the old gradient.
    ''' </summary>
    Private Sub Zona_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executable. Under configuration/Usuario, the "add"
    ''' entry whose key is the form name ("Zona") has the value "1" for maximized and anything else
    ''' for normal. The entries "ZonaColor1" and "ZonaColor2" hold colour names such as "Moccasin",
    ''' which ColorGuardado turns back into colours.
    ''' </summary>
    Private Sub Configuraciones()
        ' Location is the full path of the assembly file, and GetDirectoryName below strips the
        ' file name, so the XML is looked up next to the executable.
        Dim directory As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim fInfo As System.IO.FileInfo
        Dim xmlnod As Xml.XmlNode

        directory = System.IO.Path.GetDirectoryName(directory)
        fInfo = New System.IO.FileInfo(directory & "\" & "ElriVo.xml")

        Dim xmlDoc As New Xml.XmlDocument()

        xmlDoc.Load(fInfo.FullName)

        ' Each "add" child must carry both "key" and "value" attributes, because
        ' GetNamedItem(...).Value is read without a check. Nodes with other names, such as
        ' comments, are skipped.
        For Each xmlnod In xmlDoc("configuration")("Usuario")
            If xmlnod.Name = "add" Then
                If (xmlnod.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    If (xmlnod.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                If (xmlnod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    Me.TopLeftColor.Color = ColorGuardado(xmlnod.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If (xmlnod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    Me.BottomRightColor.Color = ColorGuardado(xmlnod.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Reloads the file from disk, changes only the entries whose keys already exist, and saves.
    ''' Missing entries are never created. For example, closing while maximized writes "1" to the
    ''' "Zona" entry, and any other state writes "0".
    ''' </summary>
    Private Sub Zona_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim directory As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim fInfo As System.IO.FileInfo
        Dim xmlnod As Xml.XmlNode

        directory = System.IO.Path.GetDirectoryName(directory)
        fInfo = New System.IO.FileInfo(directory & "\" & "ElriVo.xml")

        Dim xmlDoc As New Xml.XmlDocument()

        xmlDoc.Load(fInfo.FullName)

        For Each xmlnod In xmlDoc("configuration")("Usuario")
            If xmlnod.Name = "add" Then
                If (xmlnod.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    If (Me.WindowState = FormWindowState.Maximized) Then
                        xmlnod.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlnod.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If (xmlnod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    xmlnod.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (xmlnod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    xmlnod.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next
        xmlDoc.Save(fInfo.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Character code 27 is Escape, and every other key
    ''' is ignored here.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Browse mode: navigation and record actions are on, while Grabar and Cancelar are off because
    ''' there is no pending edit.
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
    ''' Edit mode is the exact opposite of HabilitarBotones: navigation is locked so the current
    ''' position cannot move while an edit is pending.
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
    ''' Reloads the key list only when flagged. The old position is read first because
    ''' BindingContext is keyed by the table object, so the new table gets a fresh manager at
    ''' position 0. The CurrencyManager clamps the restored index to the new row count, so index 5
    ''' becomes 3 if only 4 rows come back.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Dim pos As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = SentZona.DsRecorrerCodigo(EmpCodigo)
            BindingContext(dtCodigo).Position = pos
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Tag 0 means no record is loaded, and Eliminar relies on that. Cities are reloaded on every
    ''' clear. Any exception from loading them or selecting index 0, such as an empty list, is
    ''' swallowed so the form still opens.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        Try
            CargarCiudad()
            FlatComboBox1.SelectedIndex = 0

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The tables are created here rather than at declaration, so Texto must run before Limpiar,
    ''' CargarCiudad and VerificarDatos touch them.
    ''' </summary>
    Private Sub Texto()       'está función se utiliza para los textos del formulario
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtCargarCiudad = New DataTable("CIUDAD")
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Ciudad"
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

        Tool1.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(Me.cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(Me.cmdBuscar, "Busca registros")

        ' Salir is attached with AddHandler rather than Handles, so it is wired only after Texto
        ' has run.
        AddHandler KeyPress, AddressOf Salir     'hace que el formulario se cierre cuando pulsamos ESC
    End Sub

    ''' <summary>
    ''' Texto comes first because Limpiar uses the tables it creates. VerificarDatos comes last;
    ''' with CargarDatos still True it loads the keys and shows the record at position 0.
    ''' </summary>
    Private Sub Zona_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub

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

    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infZona()
    End Sub

    ''' <summary>
    ''' cmdGrabar keeps the caption "&amp;Grabar" here, which is what makes Grabar insert instead of
    ''' update.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The code box is locked and the caption changed to "&amp;Grabar Mod.", and that exact caption
    ''' is how Grabar and Cancelar know an update is pending.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Both text boxes must be non-blank after trimming. Insert or update is chosen by the caption.
    ''' On a failed save it returns while still in edit mode, so the user can retry or cancel. An
    ''' update uses TextBox1.Tag as the key, and Val turns a blank or non-numeric Tag into 0.
    ''' </summary>
    Private Sub Grabar()
        Dim reg As Boolean
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then
            reg = SentZona.Insertar(TextBox1.Text, TextBox2.Text, FlatComboBox1.SelectedValue, usucodigo, empcodigo)

            If reg = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            reg = SentZona.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, FlatComboBox1.SelectedValue, usucodigo, empcodigo)

            If reg = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If

        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' reg is reused to record whether this was a modification. In that case the form stays on
        ' the same record and only the caption is reset. After an insert it clears the fields,
        ' reloads the keys and jumps to the last entry of the reloaded list.
        reg = cmdGrabar.Text = "&Grabar Mod."
        If reg = True Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            BindingContext(dtCodigo).Position = (BindingContext(dtCodigo).Count - 1)
            AsignarDataBinds()
        End If

    End Sub

    ''' <summary>
    ''' Cancelling a modification re-reads the record by its key to throw away the typed changes.
    ''' Cancelling a new record clears the fields and lets VerificarDatos reload and show the record
    ''' at the restored position.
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

    ''' <summary>
    ''' Acts only when a record is loaded (Tag not 0). The confirmation form is disposed whichever
    ''' button was pressed, and the key list is reloaded only after a successful delete.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msg.ShowDialog()
            If msg.DialogResult = DialogResult.Yes Then
                If SentZona.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, usucodigo, empcodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            msg.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Every navigation step first runs VerificarDatos so a pending reload happens before the move.
    ''' Position changes are clamped by the CurrencyManager, so Anterior at 0 stays at 0 and
    ''' Siguiente on the last row stays there.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = (BindingContext(dtCodigo).Count - 1)
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Campo_clave_tablas is read after the search returns: 0 leaves the form as it was, and any
    ''' other value is treated as a zone key and shown without moving dtCodigo's position.
    ''' </summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla("ZONA Z INNER JOIN CIUDAD C ON Z.CODCIUDAD = C.CODCIUDAD", "Z.DESZONA", "Z.CODZONA", "Z.NUMZONA", "Buscar Zona", "Z.CODEMPRESA = ", "", "", "C.NUMCIUDAD", "Ciudad", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>
    ''' Removing every binding leaves the values already copied into the controls, but detaches the
    ''' controls from the tables so later table changes do not overwrite them.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        FlatComboBox1.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' Works in two steps. Binding Tag to CODZONA copies the current key from dtCodigo into
    ''' TextBox1.Tag, and that key then selects the full row. For example, key 5 gives Tag 5 and
    ''' then DsRecorrerDescripcion(5). The second set of bindings copies NUMZONA, DESZONA and
    ''' CODCIUDAD from that row.
    ''' </summary>
    Private Sub AsignarDataBinds()


        Dim bind As New Binding("Tag", dtCodigo, "CODZONA")
        Dim bind2 As Binding
        ' Clears the bindings from the previous record before the key binding is added, so the
        ' controls never carry two bindings for the same property.
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(bind)

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentZona.DsRecorrerDescripcion(Val(TextBox1.Tag))

        bind = New Binding("Text", dtDescripcion, "NUMZONA")
        TextBox1.DataBindings.Add(bind)
        bind = New Binding("Text", dtDescripcion, "DESZONA")
        TextBox2.DataBindings.Add(bind)

        bind2 = New Binding("Tag", dtDescripcion, "CODCIUDAD")
        FlatComboBox1.DataBindings.Add(bind2)
        ' A null or missing CODCIUDAD leaves Tag empty and Val gives 0, so the combo shows no
        ' selection. Otherwise SelectedValue is matched against the combo's CODIGO column.
        If (Val(FlatComboBox1.Tag) = 0) Then
            'NO EXISTE EN EL COMBO ENTONCES LIMPIO EL COMBO
            FlatComboBox1.SelectedIndex = -1
        Else
            FlatComboBox1.SelectedValue = Val(FlatComboBox1.Tag)
        End If
        ' Detached once the values are read. TextBox1.Tag keeps the key for Grabar, Eliminar and
        ' Cancelar.
        LimpiarDatabinds()

    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, except the key is passed in instead of taken from dtCodigo, so the
    ''' list position is left alone. The caller must already have put the key in TextBox1.Tag, as
    ''' Buscar and Cancelar do.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        Dim bind As Binding
        Dim bind2 As Binding
        LimpiarDatabinds()

        dtDescripcion.Clear()
        dtDescripcion = SentZona.DsRecorrerDescripcion(parametro)

        bind = New Binding("Text", dtDescripcion, "NUMZONA")
        TextBox1.DataBindings.Add(bind)
        bind = New Binding("Text", dtDescripcion, "DESZONA")
        TextBox2.DataBindings.Add(bind)


        bind2 = New Binding("Tag", dtDescripcion, "CODCIUDAD")
        FlatComboBox1.DataBindings.Add(bind2)

        If (Val(FlatComboBox1.Tag) = 0) Then
            'NO EXISTE EN EL COMBO ENTONCES LIMPIO EL COMBO
            FlatComboBox1.SelectedIndex = -1
        Else
            FlatComboBox1.SelectedValue = Val(FlatComboBox1.Tag)
        End If
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are swallowed by setting Handled. Enter (13) moves
    ''' focus on only if StringCadena itself contains it.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox2.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                cmdGrabar.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached with AddHandler. Enter here wraps focus
    ''' back to TextBox1.
    ''' </summary>
    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                'Aquí avanza al siguiente Control
                TextBox1.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub



    ''' <summary>
    ''' The arrow keys cycle focus through the three fields: TextBox1, then TextBox2, then the
    ''' combo, then back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                FlatComboBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                FlatComboBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Also has no Handles clause. It closes the arrow-key cycle from the combo back to the text
    ''' boxes.
    ''' </summary>
    Private Sub FlatComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs each time the code box loses focus after validation. The helper gets the buttons,
    ''' boxes, table and column names plus the company, and whatever text it returns is shown
    ''' through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim _Mensaje As String
        _Mensaje = funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODZONA", "ZONA", "NUMZONA", empcodigo)
        Mensaje(_Mensaje)
    End Sub


    ''' <summary>
    ''' A new viewer and report are built on every call and shown without waiting, so several report
    ''' windows can be open at once. The data comes from informe.infZona with the order chosen in
    ''' tipo.
    ''' </summary>
    Private Sub infZona()

        Ver = New VerInformes
        reporte = New Reportes.infZona
        reporte.SetDataSource(informe.infZona(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' A right click only sets the order. Only the exact answer "2" selects tipo 1, and anything
    ''' else, including an empty answer from cancelling, selects 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        Dim x As String
        If e.Button = Windows.Forms.MouseButtons.Right Then
            x = InputBox("Ingrese el orden del reporte" + vbCrLf + "1 Orden Alfabético" + vbCrLf + "2 Orden Numerico")
            If x = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the city table and rebinds the combo. ValueMember CODIGO is the column that
    ''' AsignarDataBinds compares against the record's CODCIUDAD.
    ''' </summary>
    Private Sub CargarCiudad()

        If dtCargarCiudad.Rows.Count > 0 Then dtCargarCiudad.Rows.Clear()
        dtCargarCiudad = SentZona.Ciudad(EmpCodigo)
        FlatComboBox1.DataSource = dtCargarCiudad
        FlatComboBox1.ValueMember = "CODIGO"
        FlatComboBox1.DisplayMember = "DESCRIPCION"

    End Sub


    Private Sub FlatComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
