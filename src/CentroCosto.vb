''' <summary>
''' A Windows Forms screen for browsing, creating, editing and deleting cost-centre records, each
''' with a code, a description and a branch (sucursal), which it saves through SentCentroCosto.
''' dtCodigo holds the company's list of record keys and drives navigation through its
''' BindingContext position, while dtDescripcion holds the detail row for the current key and fills
''' the text boxes. On load the form clears its fields, builds its empty tables and captions,
''' applies window state and gradient colours read from ElriVo.xml, and loads the list. The
''' CargarDatos flag lets insert, cancel and delete force a reload before the next move, and
''' cmdGrabar's caption tells Grabar whether it is inserting or modifying. On closing, the window
''' state and colours are written back to the same file.
''' </summary>
Public Class CentroCosto
    ''' <summary>
    ''' Data-access object that every insert, modify, delete and lookup on this form goes through.
    ''' </summary>
    Private SentCentroCosto As New SentCentroCosto.CentroCosto
    ''' <summary>
    ''' Starts True so the first VerificarDatos call, made from Load, fills dtCodigo.
    ''' </summary>
    Private CargarDatos As Boolean = True
    Private dtCodigo, dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infCentroCosto: 0 unless the user last chose "2" from the
    ''' right-click prompt on cmdReporte, which sets 1.
    ''' </summary>
    Private tipo As Integer

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicializacíon después de la llamada a InitializeComponent()
    End Sub

    Dim Color1, Color2 As String
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the form, so OnPaintBackground redraws the gradient with the new colour
        ' at once.
        Me.Refresh()
        ' CentroCosto_Closing writes the current colour names to the settings file. Configuraciones
        ' reads them back by name, or as ARGB hex for colours without a name.
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' The empty Catch absorbs the exception LinearGradientBrush throws for a zero-width or
    ''' zero-height rectangle, as when the form is minimised, and Finally disposes the brush only if
    ''' it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not (b Is Nothing) Then
                b.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to the client rectangle, so a resize must repaint the whole form or
    ''' stretched areas would keep stale colours.
    ''' </summary>
    Private Sub CentroCosto_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads per-form settings from ElriVo.xml in the assembly's folder. Entries match on keys
    ''' built from the form's Name: the bare name holds "1" for maximised and anything else for
    ''' normal, and Name &amp; "Color1" and Name &amp; "Color2" hold the two gradient colours. Keys
    ''' that are absent from the file leave the designer defaults in place.
    ''' </summary>
    Private Sub Configuraciones()
        Dim dg As System.Reflection.Assembly
        Dim fiArchivos As System.IO.FileInfo
        Dim xmldoc As System.Xml.XmlDocument
        Dim xmlnode As System.Xml.XmlNode
        Dim archiv As String
        dg = System.Reflection.Assembly.GetExecutingAssembly()
        archiv = dg.Location
        'pasar esta ruta al GETDIRECTORY
        'Nos quedamos con el directorio.
        archiv = System.IO.Path.GetDirectoryName(archiv)
        'Cargamos el fichero XML
        fiArchivos = New System.IO.FileInfo(archiv & "\ElriVo.xml")
        xmldoc = New System.Xml.XmlDocument
        ' With no resolver, Load does not fetch external DTDs or entities that the file may
        ' reference.
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(fiArchivos.FullName)
        ' Only "add" elements under configuration/Usuario are examined, so comments and other
        ' child nodes are skipped.
        For Each xmlnode In xmldoc.Item("configuration").Item("Usuario")
            If xmlnode.Name = "add" Then
                If xmlnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xmlnode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If xmlnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(xmlnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(xmlnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it walks the same entries and overwrites their values with the
    ''' current window state ("1" when maximised, "0" otherwise) and colour names. Only entries
    ''' already in the file are updated; none are added.
    ''' </summary>
    Private Sub CentroCosto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim dg As System.Reflection.Assembly
        Dim fiArchivos As System.IO.FileInfo
        Dim xmldoc As System.Xml.XmlDocument
        Dim xmlnode As System.Xml.XmlNode
        Dim archiv As String
        dg = System.Reflection.Assembly.GetExecutingAssembly()
        archiv = dg.Location
        'pasar esta ruta al GETDIRECTORY
        'Nos quedamos con el directorio.
        archiv = System.IO.Path.GetDirectoryName(archiv)
        'Cargamos el fichero XML
        fiArchivos = New System.IO.FileInfo(archiv & "\ElriVo.xml")
        xmldoc = New System.Xml.XmlDocument
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(fiArchivos.FullName)
        For Each xmlnode In xmldoc.Item("configuration").Item("Usuario")
            If xmlnode.Name = "add" Then
                If xmlnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlnode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xmlnode.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xmlnode.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
        ' Saving rewrites the whole file, including the other forms' entries, which were loaded
        ' unchanged.
        xmldoc.Save(fiArchivos.FullName)
    End Sub

    ''' <summary>
    ''' Hooked to KeyPress by Texto. Asc of the Escape character is 27, the same value as
    ''' ConsoleKey.Escape, so Esc closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim i As Short

        i = Asc(e.KeyChar)
        If i = ConsoleKey.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browsing state: navigation, new, modify, delete, search and report are on, while save and
    ''' cancel stay off until an edit starts. DeshabilitarBotones sets exactly the opposite, so only
    ''' one state is ever active.
    ''' </summary>
    Private Sub HabilitarBotones()
        'Procedimiento para habilitar botones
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
    Private Sub DeshabilitarBotones()
        'Procedimiento para deshabilitar botones 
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
    Private Sub VerificarDatos()
        ' dtCodigo is reloaded only when CargarDatos is True. Grabar, Cancelar and Eliminar set
        ' it, so the next navigation picks up their changes. The reload builds a new table, so
        ' BindingContext gives it a new position at the first row; the earlier one is carried over.
        If CargarDatos = True Then
            Dim posicion As Integer = Me.BindingContext.Item(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = Me.SentCentroCosto.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext.Item(dtCodigo).Position = posicion
            ' Rebinds the fields to the row at the restored position, so the controls show data
            ' from the reloaded table.
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' A Tag of 0 marks that no record is loaded (Eliminar checks TextBox1.Tag) or no branch is
    ''' chosen (TextBox3.Tag goes to Insertar and Modificar through Val).
    ''' </summary>
    Private Sub Limpiar()
        'Limpia y pone lo valores por defecto 
        Me.TextBox1.Tag = 0
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Tag = 0
        Me.TextBox3.Text = ""
        Me.Label4.Text = ""
    End Sub
    ''' <summary>
    ''' Creates the two empty tables that VerificarDatos and AsignarDataBinds clear and replace, so
    ''' it must run before the first VerificarDatos.
    ''' </summary>
    Private Sub Texto()
        Me.dtCodigo = New DataTable("CODIGO")
        Me.dtDescripcion = New DataTable("DESCRIPCION")

        'Asigna literales a los controles multi_idioma
        Me.Label1.Text = "Código"
        Me.Label2.Text = "Descripción"
        Me.Label3.Text = "Sucursal"
        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdBuscar.Text = "&Buscar"
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Text = "&Ultimo"

        'Agrega tooltips
        Me.Tool1.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Me.Tool1.SetToolTip(Me.cmdModificar, "Modifica un registro")
        Me.Tool1.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Me.Tool1.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Me.Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Me.Tool1.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Me.Tool1.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Me.Tool1.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Me.Tool1.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Me.Tool1.SetToolTip(Me.cmdBuscar, "Busca registros")

        'Define el interceptor de tecla para identificar el Esc
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' The order matters: Texto creates the tables that VerificarDatos uses, and HabilitarBotones
    ''' puts the form in browsing state before the first record is shown.
    ''' </summary>
    Private Sub CentroCosto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub
#Region "Botones"   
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
        infCentro()
    End Sub

#End Region
#Region "Procedimientos Botones"
    ''' <summary>
    ''' Puts the form in edit state with empty fields. cmdGrabar keeps its "&amp;Grabar" caption, so
    ''' Grabar treats the save as an insert.
    ''' </summary>
    Private Sub Nuevo()
        Me.DeshabilitarBotones()
        Me.Limpiar()
        Me.TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Locks the code box, because Modificar in SentCentroCosto receives the key from TextBox1.Tag.
    ''' The changed caption is the flag that Grabar and Cancelar test to tell a modification from an
    ''' insert.
    ''' </summary>
    Private Sub Modificar()
        Me.TextBox1.ReadOnly = True
        Me.DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar Mod."
        Me.TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Requires a code and a description, ignoring surrounding spaces. If the insert or modify
    ''' fails, Exit Sub leaves the form in edit state so the user can retry. After an insert, it
    ''' clears the fields, reloads the list and moves to its last row. After a modify, it only
    ''' restores the caption, and the edited values stay on screen.
    ''' </summary>
    Private Sub Grabar()
        If Me.TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            Me.TextBox1.Focus()
        ElseIf Me.TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            Me.TextBox2.Focus()
        Else
            ' The caption is the only mode flag. "&Grabar" inserts, and anything else (set to
            ' "&Grabar Mod." by Modificar) modifies the record keyed by TextBox1.Tag.
            If Me.cmdGrabar.Text = "&Grabar" Then
                If Me.SentCentroCosto.Insertar(TextBox1.Text, TextBox2.Text, Val(TextBox3.Tag), UsuCodigo, EmpCodigo) = True Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    Exit Sub
                End If
            Else
                If Me.SentCentroCosto.Modificar(Val(Me.TextBox1.Tag), Me.TextBox1.Text, Me.TextBox2.Text, Val(TextBox3.Tag), UsuCodigo, EmpCodigo) = True Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If
            Me.TextBox1.ReadOnly = False
            Me.HabilitarBotones()
            Me.cmdNuevo.Focus()
            ' Forces the next VerificarDatos or navigation to reload dtCodigo so it includes the
            ' change.
            Me.CargarDatos = True
            If Me.cmdGrabar.Text = "&Grabar Mod." Then
                Me.cmdGrabar.Text = "&Grabar"
            Else
                Me.Limpiar()
                Me.VerificarDatos()
                ' After the reload, Count - 1 selects the last key in dtCodigo, and
                ' AsignarDataBinds then shows its detail.
                Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
                Me.AsignarDataBinds()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit state and discards changes. In modify mode the record is re-read by its key from
    ''' TextBox1.Tag. Otherwise the fields are cleared and the list is reloaded at the saved
    ''' position, which refills them.
    ''' </summary>
    Private Sub Cancelar()
        Me.TextBox1.ReadOnly = False
        Me.HabilitarBotones()
        Me.cmdNuevo.Focus()
        Me.CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
            Me.AsignarDataBindsBuscar(CLng(Val(Me.TextBox1.Tag)))
        Else
            Me.Limpiar()
            Me.VerificarDatos()
        End If
    End Sub
    ''' <summary>
    ''' Runs only when a record is loaded (TextBox1.Tag not 0) and the frmMensaje dialog returns
    ''' Yes. On success the list is reloaded and the record at the saved position is shown. The
    ''' dialog is disposed whether or not the user confirmed.
    ''' </summary>
    Private Sub Eliminar()
        If Val(Me.TextBox1.Tag) <> 0 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msg.ShowDialog()
            If msg.DialogResult = DialogResult.Yes Then
                If Me.SentCentroCosto.Eliminar(Val(Me.TextBox1.Tag), Me.TextBox1.Text, Me.TextBox2.Text, Val(TextBox3.Tag), UsuCodigo, EmpCodigo) = True Then
                    Me.Limpiar()
                    Me.CargarDatos = True
                    Me.VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            msg.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each move calls VerificarDatos first, so a pending reload happens before the position
    ''' changes. AsignarDataBinds afterwards copies the new row into the controls.
    ''' </summary>
    Private Sub Primero()
        Me.VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = 0
        Me.AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        Me.VerificarDatos()
        ' Anterior and Siguiente step the BindingContext position by one from the current row, and
        ' AsignarDataBinds shows the row found there.
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Position - 1
        Me.AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        Me.VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Position + 1
        Me.AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        Me.VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
        Me.AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' The search leaves its chosen key in Campo_clave_tablas, where 0 means nothing was picked.
    ''' The key is stored in TextBox1.Tag so that later modify, delete and cancel calls act on the
    ''' found record.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
    ''' <summary>
    ''' Removes every binding, including any on the form itself, so bindings never pile up on the
    ''' controls across calls.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Label4.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Binds TextBox1.Tag to CODCENTRO first, because Val of that Tag is the key used to fetch the
    ''' detail row. The detail columns are then bound, which pushes the values into the controls.
    ''' Clearing all bindings at the end leaves those values as plain text and tags, so later edits
    ''' do not flow back into either table.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Me.LimpiarDatabinds()
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtCodigo, "CODCENTRO"))
        ' The old detail table is emptied before the reference is replaced by the freshly fetched
        ' one.
        dtDescripcion.Rows.Clear()
        dtDescripcion = Me.SentCentroCosto.DsRecorrerDescripcion(Val(Me.TextBox1.Tag))
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCENTRO"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCENTRO"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Me.Label4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
        Me.LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds, but the detail row is fetched by an explicit key rather than by
    ''' dtCodigo's position. This is used after a search and when cancelling a modification, when
    ''' the key is already known.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        Me.LimpiarDatabinds()
        Me.dtDescripcion.Clear()
        Me.dtDescripcion = Me.SentCentroCosto.DsRecorrerDescripcion(parametro)
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCENTRO"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCENTRO"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Me.Label4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
        Me.LimpiarDatabinds()
    End Sub
#End Region
#Region "Procedimientos Text"
    'Evento KeyPress
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)

        ' Each keystroke must appear in StringCadena or it is swallowed. Because this check comes
        ' first, Enter only moves focus to the next box if StringCadena contains the Enter
        ' character.
        If InStr(StringCadena, Chr(i)) = 0 Then    'validar datos
            i = 0
        ElseIf i = ConsoleKey.Enter Then 'Si presiono enter
            Me.TextBox2.Focus()
        End If
        If i = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(i)) = 0 Then    'validar datos
            i = 0
        ElseIf i = ConsoleKey.Enter Then 'Si presiono enter
            Me.TextBox3.Focus()
        End If
        If i = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(i)) = 0 Then    'validar datos
            i = 0
        ElseIf i = ConsoleKey.Enter Then
            Me.cmdGrabar.Focus()
        ElseIf i = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            i = 0
        End If

        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    'Evento KeyDown 
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down move focus through the three boxes in a ring (1, 2, 3, then back to 1), and
        ' marking the key handled stops the box from also acting on it.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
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
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    'Evento Validated solo cuando pierde el foco 
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The check runs after the code box loses focus. It receives cmdGrabar, both text boxes
        ' and the company code, and whatever string it returns is handed to Mensaje.
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODCENTRO", "CENTROCOSTO", "NUMCENTRO", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label4, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub
#End Region

    ''' <summary>
    ''' Opens the report viewer maximised and without the group tree. The report data comes from
    ''' informe.infCentroCosto using the order currently held in tipo.
    ''' </summary>
    Private Sub infCentro()
        Ver = New VerInformes
        reporte = New Reportes.infCentroCosto
        reporte.SetDataSource(informe.infCentroCosto(tipo, "Centro de Costo"))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Only a right-click prompts for the order. An answer of "2" chooses numeric order (tipo 1),
    ''' and any other answer, including an empty one from Cancel, chooses alphabetical (tipo 0). A
    ''' left-click still runs the report through cmdReporte_Click.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim orden As String
            orden = InputBox("Ingrese el orden del reporte" + Chr(13) + Chr(10) + "1 Orden Alfabético" + Chr(13) + Chr(10) + "2 Orden Numerico")
            If orden = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
