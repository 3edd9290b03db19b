' A Windows Forms screen for maintaining product-state records (a code number and a description)
' through sentEstadoProducto, with insert, update, delete, record navigation, search and a report.
' On load it fills captions, restores window state and gradient colours from an XML file beside
' the assembly, sets the buttons to browse mode and loads the list of keys. Navigation moves a
' BindingContext position over dtCodigo, and AsignarDataBinds turns the key at that position into
' a fetched row whose values are copied into the text boxes. The CargarDatos flag limits list
' reloads to the first load and to after a save, cancel or delete. The caption of cmdGrabar is
' what tells Grabar whether to insert or update.
Imports System.ComponentModel
Imports System.Xml
Imports System.IO
Imports System.Data.SqlClient
Imports sentEstadoProducto.sentEstadoProducto
Imports System.Drawing.Drawing2D
Public Class EstadoProducto
    Private sentEstadoProducto As New sentEstadoProducto.sentEstadoProducto
    ''' <summary>
    ''' Starts True so the first VerificarDatos call loads the list; Grabar, Cancelar and Eliminar
    ''' set it back to True so the next navigation picks up changes.
    ''' </summary>
    Private CargarDatos As Boolean = True 'Lo utilizo para que no me cargue el datarset cada vez que ingresa a la ventana
    ''' <summary>
    ''' List of record keys (CODESTADOPRODUCTO) that the navigation buttons walk through; the object
    ''' is replaced on every reload.
    ''' </summary>
    Private dtCodigo As DataTable  ' Dataset que se usa para almacenar los datos
    ''' <summary>
    ''' Holds only the row fetched for the current key; it is replaced on every AsignarDataBinds or
    ''' AsignarDataBindsBuscar call.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infEstadoProducto: 1 when the user answered "2" to the
    ''' right-click prompt on cmdReporte, otherwise 0.
    ''' </summary>
    Private tipo As Integer
    'Para los colores
    Private Color1 As String
    ''' <summary>
    ''' Colour names are written back to the XML file when the form closes.
    ''' </summary>
    Private Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' The repaint makes OnPaintBackground draw again with the new colours straight away.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        ' Colour names are stored so Configuraciones can rebuild them on the next load, either
        ' from the colour name or from its ARGB hex form.
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient running from the top-left colour to the
    ''' bottom-right colour. LinearGradientBrush throws on a zero-width or zero-height rectangle,
    ''' for example while minimized, and the empty Catch lets painting go on. Finally disposes the
    ''' brush in every case.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As Brush = Nothing
        Try
            lgBrush = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not lgBrush Is Nothing Then lgBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized from ClientRectangle, so it must be repainted whenever the size
    ''' changes.
    ''' </summary>
    Private Sub EstadoProducto_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder and, under configuration/Usuario, applies the
    ''' add entries whose key matches this form's Name. For a form named EstadoProducto, key
    ''' "EstadoProducto" with value "1" maximizes it and any other value leaves it normal. Keys
    ''' "EstadoProductoColor1" and "EstadoProductoColor2" restore the two gradient colours through
    ''' ColorGuardado. Keys that are absent leave the designer defaults in place.
    ''' </summary>
    Private Sub Configuraciones()
        ' Obtenga la ubicación del ensamblado, que identifica plenamente la ubicación del archivo XML de configuración
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim sAssemblyPath As String = asm.Location
        ' Cortar el nombre del archivo (y la barra invertida)
        Dim Ruta As String = sAssemblyPath
        Ruta = Path.GetDirectoryName(sAssemblyPath)
        Dim fi As New System.IO.FileInfo(Ruta & "\ElriVo.xml")
        Dim dom As New System.Xml.XmlDocument
        dom.Load(fi.FullName)
        ' Only elements named add are read; any other child node, such as an XML comment, is
        ' skipped.
        For Each xmlAttribute As System.Xml.XmlNode In dom.Item("configuration").Item("Usuario")
            If xmlAttribute.Name = "add" Then
                If xmlAttribute.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xmlAttribute.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xmlAttribute.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(xmlAttribute.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlAttribute.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(xmlAttribute.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones in reverse: it stores "1" or "0" for the window state and the
    ''' current colour names. Only keys that already exist in the file are updated; no entries are
    ''' added.
    ''' </summary>
    Private Sub EstadoProducto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim sAssemblyPath As String = asm.Location
        ' Cortar el nombre del archivo (y la barra invertida)
        Dim Ruta As String = sAssemblyPath
        Ruta = Path.GetDirectoryName(sAssemblyPath)
        Dim fi As New System.IO.FileInfo(Ruta & "\ElriVo.xml")
        Dim dom As New System.Xml.XmlDocument
        dom.Load(fi.FullName)
        For Each xmlAttribute As System.Xml.XmlNode In dom.Item("configuration").Item("Usuario")
            If xmlAttribute.Name = "add" Then
                If xmlAttribute.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlAttribute.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlAttribute.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmlAttribute.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xmlAttribute.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlAttribute.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xmlAttribute.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is written back over the same file, so other forms' entries are kept
        ' as they were loaded.
        dom.Save(fi.FullName)
    End Sub

#Region " Funciones Locales "
    ''' <summary>
    ''' Registered on the form's KeyPress by Texto rather than through Handles.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Me permite salir de la ventana si presiono la tecla ESC
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: everything except Grabar and Cancelar is enabled. DeshabilitarBotones is its
    ''' exact inverse.
    ''' </summary>
    Private Sub HabilitarBotones() 'Botones habilitados al comenzar el formulario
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
    ''' Edit mode: only Grabar and Cancelar stay usable, so navigation cannot move the record away
    ''' during an edit.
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
    ''' Reloads the key list only when CargarDatos is set and tries to keep the user on the same
    ''' position. For example, if the user was on position 3, the new table is put back on position
    ''' 3. The position is read from the old table's CurrencyManager and applied to the new table's,
    ''' which is a separate manager; if the list got shorter, the manager clamps the position to the
    ''' last row.
    ''' </summary>
    Private Sub VerificarDatos() 'Verifica si se cargo o no el dataset
        If CargarDatos = True Then
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear() 'Limpio la tabla temporal
            dtCodigo = Me.sentEstadoProducto.DsRecorrerCodigo(EmpCodigo) 'Vuelco los datos en la tabla temporal
            BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Tag 0 means "no record loaded"; Eliminar checks it before doing anything.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox1.Tag = 0
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
    End Sub

    ''' <summary>
    ''' Creates the empty tables, which must happen before VerificarDatos or AsignarDataBinds call
    ''' Rows.Clear on them. It also sets the "&amp;Grabar" caption, which Grabar compares exactly to
    ''' choose between insert and update.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Me.Label1.Text = "Código"
        Me.Label2.Text = "Descripción"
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
        AddHandler KeyPress, AddressOf Salir 'Habilita la opcion salir del formulario
    End Sub
#End Region
#Region " Eventos de los Controles "
    ''' <summary>
    ''' Texto has to run before VerificarDatos because it creates dtCodigo, and Configuraciones has
    ''' to run before the first paint uses the restored colours.
    ''' </summary>
    Private Sub EstadoProducto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Call AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos() 'Siempre debe ir al final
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
#End Region

    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infEstadoProducto()
    End Sub

#Region " Script de los Botones "
    ''' <summary>
    ''' Tag is reset to 0 and the caption stays "&amp;Grabar", so the next Grabar inserts.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        Me.TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The changed caption is what sends Grabar down the update path. TextBox1.Tag keeps the key of
    ''' the record being edited.
    ''' </summary>
    Private Sub Modificar()
        Me.TextBox1.ReadOnly = True 'Para que no pueda modificar el código de la clave primaria
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar Mod."
        Me.TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Both fields must be non-blank after trimming. If the insert or update fails, the method
    ''' exits while still in edit mode, so the user can retry or cancel.
    ''' </summary>
    Private Sub Grabar()
        If Me.TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            Me.TextBox1.Focus()
            Exit Sub
        ElseIf Me.TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            Me.TextBox2.Focus()
            Exit Sub
        End If
        If Me.cmdGrabar.Text = "&Grabar" Then
            If Me.sentEstadoProducto.Insertar(Me.TextBox1.Text, Me.TextBox2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            ' The key comes from Tag (CODESTADOPRODUCTO), while TextBox1.Text holds the visible
            ' number (NUMESTADOPRODUCTO).
            If Me.sentEstadoProducto.Modificar(CLng(Val(Me.TextBox1.Tag)), Me.TextBox1.Text, Me.TextBox2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        Me.TextBox1.ReadOnly = False
        Me.HabilitarBotones()
        Me.cmdNuevo.Focus()
        ' Forces the next VerificarDatos to reload. After an update this happens on the next
        ' navigation; after an insert it happens just below.
        Me.CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Me.Limpiar()
            Me.VerificarDatos()
            ' VerificarDatos restores the old position, and this line then overrides it to the
            ' last row of the reloaded list. For example, with 10 rows the position becomes 9.
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub

    ''' <summary>
    ''' In update mode it re-reads the record by its Tag key to discard the edits. In insert mode it
    ''' clears the fields and reloads, which shows the record at the previous list position again.
    ''' </summary>
    Private Sub Cancelar()
        Me.TextBox1.ReadOnly = False
        Me.HabilitarBotones()
        Me.cmdNuevo.Focus()
        Me.CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscar(CLng(Val(Me.TextBox1.Tag)))
        Else
            Me.Limpiar()
            Me.VerificarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Nothing happens unless a record is loaded (Tag not 0), and deletion needs a Yes from the
    ''' frmMensaje dialog. After a successful delete, the list is reloaded on the same position,
    ''' which the CurrencyManager clamps if it was the last row.
    ''' </summary>
    Private Sub Eliminar()
        If Val(Me.TextBox1.Tag) <> 0 Then
            'Elimina todos los datos de la tabla temporal y del registro
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                If Me.sentEstadoProducto.Eliminar(CLng(Val(Me.TextBox1.Tag)), Me.TextBox1.Text, Me.TextBox2.Text, UsuCodigo, EmpCodigo) Then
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

    Private Sub Primero()
        ' A pending reload is done before moving, so the position is applied to current data.
        Me.VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        Me.VerificarDatos()
        ' At position 0 the CurrencyManager keeps the position at 0 rather than going negative;
        ' Siguiente clamps at the last row in the same way.
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        Me.VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        Me.VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Buscar_Tabla receives the table name and the description, key and number field names. The
    ''' chosen key comes back in Campo_clave_tablas, where 0 means nothing was chosen. The
    ''' navigation position in dtCodigo is not changed by a search.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("ESTADOPRODUCTO", "DESESTADOPRODUCTO", "CODESTADOPRODUCTO", "NUMESTADOPRODUCTO", "Buscar Estado del Producto", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            ' Setting Tag makes Modificar, Eliminar and Cancelar work on the record that was
            ' found.
            Me.TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
#End Region

    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
    End Sub

#Region " Script de AsignarDataBinds "
    ''' <summary>
    ''' Binding Tag to dtCodigo pulls the key at the current position. That key then fetches the
    ''' full row, whose number and description are bound into the text boxes. Clearing the bindings
    ''' afterwards leaves those values in the controls but stops any later typing from being written
    ''' back into the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        Me.TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODESTADOPRODUCTO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = Me.sentEstadoProducto.DsRecorrerDescripcion(CLng(Val(Me.TextBox1.Tag)))
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMESTADOPRODUCTO"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESESTADOPRODUCTO"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, but the key is given by the caller and Tag is left unchanged, so
    ''' the caller must set Tag itself.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = Me.sentEstadoProducto.DsRecorrerDescripcion(parametro)
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMESTADOPRODUCTO"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESESTADOPRODUCTO"))
        LimpiarDatabinds()
    End Sub

#End Region
#Region " Script de Teclas de Funciones "
    ''' <summary>
    ''' Any character not found in StringCadena is swallowed by setting e.Handled. Enter moves on to
    ''' the description only if StringCadena contains it, since otherwise it is discarded first.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.TextBox2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as TextBox1; Enter moves the focus to cmdGrabar so a second Enter can save.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down both jump to the other text box, because there are only two fields to cycle
    ''' through.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The text returned by funcion.crear_validated_codigo is passed straight to Mensaje.
        Mensaje(funcion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "CODESTADOPRODUCTO", "ESTADOPRODUCTO", "NUMESTADOPRODUCTO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Builds the report from the data for the current tipo order and opens it in a separate
    ''' maximized viewer that is not modal. The group tree is hidden.
    ''' </summary>
    Private Sub infEstadoProducto()
        Ver = New VerInformes
        reporte = New Reportes.infEstadoProducto
        reporte.SetDataSource(informe.infEstadoProducto(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' A right click only chooses the order, because a Button's Click fires for the left button
    ''' alone. Any answer other than "2", including an empty one, selects order 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim strOrden As String = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If strOrden = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

#End Region
End Class
