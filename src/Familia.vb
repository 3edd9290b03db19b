' Runs a record-maintenance form for the FAMILIA table, letting the user browse, search, create,
' modify, delete and report records through the sentFam data object. Browsing moves a
' BindingContext cursor over dtCodigo, a list of keys, and then fetches that key's detail into
' dtDescripcion and copies it into the controls. The CargarDatos flag makes VerificarDatos re-read
' the key list lazily, before the next navigation after a save, cancel or delete. Insert versus
' modify mode is carried by the text of cmdGrabar, which Modificar sets and Grabar or Cancelar
' reset. Window state and the two gradient colours are read from ElriVo.xml on load and written
' back on close.
Option Explicit On 
Imports System.Xml.XmlNode
Imports System.Xml
Imports System.Reflection
Imports System.IO
Public Class Familia

    ''' <summary>
    ''' Every insert, modify, delete and both table lookups go through this object.
    ''' </summary>
    Dim sentFam As New sentFamilia.Familia
    ''' <summary>
    ''' True means dtCodigo must be re-read before the next move; it starts True so the
    ''' VerificarDatos call in Load fills the list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Key list whose CODFAMILIA column supplies the current record's key; its BindingContext
    ''' position is the form's record cursor.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Detail rows for one key, replaced on every AsignarDataBinds or AsignarDataBindsBuscar call.
    ''' </summary>
    Private dtDescripcion As DataTable

    ''' <summary>
    ''' Report order chosen by right-clicking cmdReporte: 1 for numeric, 0 otherwise; stays 0 until
    ''' the user picks.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Colour names captured by ColorChanged; Familia_Closing saves them under the form's Color1
    ''' and Color2 keys.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitComponent

    End Sub

#Region "Color fondo"
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' The background gradient depends on both colours, so the whole form is repainted whenever
        ' either one changes.
        Me.Refresh()
        ' These are the values Familia_Closing writes to the settings file.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background; an exception while painting is caught and ends the paint
    ''' without propagating.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush

        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' Disposing in Finally releases the brush on every paint, including when FillRectangle
            ' throws.
            If br IsNot Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so a resize needs a full repaint to
    ''' recompute it for the new size.
    ''' </summary>
    Private Sub Familia_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
#End Region
#Region "Configuraciones"
    ''' <summary>
    ''' Looks for add elements under configuration/Usuario whose key is the form's Name,
    ''' Name+"Color1" or Name+"Color2"; for a form named Familia these are "Familia",
    ''' "FamiliaColor1" and "FamiliaColor2". A value of "1" maximizes the window and anything else
    ''' leaves it normal. A missing file, a missing configuration or Usuario element, or an add
    ''' element without key and value attributes ends in an exception.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ass As System.Reflection.Assembly
        ass = System.Reflection.Assembly.GetExecutingAssembly

        Dim s As String = ass.Location
        Dim sPath As String = s
        sPath = Path.GetDirectoryName(s)
        ' The settings file is looked up beside the executing assembly, not in the current
        ' directory.
        Dim fl As New FileInfo(sPath + "\ElriVo.xml")
        Dim xmlDoc As XmlDocument
        xmlDoc = New XmlDocument
        ' With no resolver, loading the document does not fetch external DTDs or entities.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(fl.FullName)
        Dim node As XmlNode
        For Each node In xmlDoc("configuration")("Usuario")
            ' The Name test skips comments and any other child node that is not an add element.
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' ColorGuardado reads back the names stored from Color.Name in ColorChanged.
                    Me.TopLeftColor.Color = ColorGuardado(CType(node.Attributes.GetNamedItem("value").Value.ToString, String))
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(CType(node.Attributes.GetNamedItem("value").Value.ToString, String))
                End If
            End If
        Next
    End Sub
#End Region
#Region "Guardar configuracion"
    ''' <summary>
    ''' Writes the same keys Configuraciones reads, changing values in place and saving the file.
    ''' Only add elements already in the file are updated; no element is created, so a key missing
    ''' from the file is never stored.
    ''' </summary>
    Private Sub Familia_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ass As System.Reflection.Assembly
        ass = System.Reflection.Assembly.GetExecutingAssembly

        Dim s As String = ass.Location
        Dim sPath As String = s
        sPath = Path.GetDirectoryName(s)
        Dim fl As New FileInfo(sPath + "\ElriVo.xml")
        Dim xmlDoc As XmlDocument
        xmlDoc = New XmlDocument
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(fl.FullName)
        Dim node As XmlNode
        For Each node In xmlDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only maximized is stored as "1"; minimized and normal both become "0" and
                    ' reopen as normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving rewrites the whole file with the updated values.
        xmlDoc.Save(fl.FullName)
    End Sub
#End Region
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; Esc, code 27, closes the form, which in turn runs
    ''' Familia_Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

#Region "Bototnes y Datos"

    ''' <summary>
    ''' Browse mode: Grabar and Cancelar are off, so they only work after Nuevo or Modificar.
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
    ''' Edit mode, the reverse of HabilitarBotones: navigation, search, delete and report are off
    ''' until the edit ends with Grabar or Cancelar.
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
    ''' Reloads only when the flag is set, then clears it, so repeated moves reuse the loaded list.
    ''' The cursor keeps its index, not its record: rows added or removed before it shift which
    ''' record sits there. CurrencyManager keeps Position within 0 to Count-1.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            ' Replacing dtCodigo with a new table gives it a new CurrencyManager in
            ' BindingContext that starts at the first row, so the earlier position is carried over.
            dtCodigo = sentFam.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' A Tag of 0 marks that no record is loaded; Eliminar checks it before deleting. The amount
    ''' field goes back to "0" with 2 decimals.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TxtMoneda1.Text = "0"
        TxtMoneda1.TxtMonedaDecimales = 2
        CheckBox1.Checked = False
        CheckBox2.Checked = False
    End Sub
    'Definiendo Tabla Temporal.
    Private Sub Texto()
        ' The two tables must exist before VerificarDatos first reads BindingContext(dtCodigo)
        ' during Load.
        Me.Text = PRODUCTO1
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripción"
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
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

#End Region

#Region "Botones"
    'Cargando Formulario
    Private Sub Familia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: Texto creates the tables and the Esc handler, and only then can
        ' VerificarDatos load and show the first record.
        Limpiar()
        AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub
    'Metodo cmdNuevo
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    'Metodo cmdModificar
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    'Metodo cmdGrabar
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    'Metodo cmdCancelar
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    'Metodo cmdEliminar
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    'Metodo cmdPrimero
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    'Metodo cmdAnterior
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    'Metodo cmdSiguiente
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    'Metodo cmdUltimo
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    'Metodo cmdBuscar
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infFamilia()
    End Sub

    ''' <summary>
    ''' cmdGrabar keeps the text "&amp;Grabar", which tells Grabar to insert.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        Me.TextBox1.Focus()
    End Sub
    Private Sub Modificar()
        ' The code is locked while modifying, so the key in Tag and the shown code stay matched.
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        ' This text is the mode flag that Grabar and Cancelar compare against.
        Me.cmdGrabar.Text = "&Grabar Mod."
        Me.TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Requires non-blank code and description, and turns each checkbox into 1 or 0. It then
    ''' inserts or modifies according to cmdGrabar's text. On failure Exit Sub keeps edit mode so
    ''' the user can correct and retry. On success it returns to browse mode and marks the list for
    ''' reload.
    ''' </summary>
    Private Sub Grabar()
        Dim CheckCompra As Byte
        Dim CheckVenta As Byte
        If Me.TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            Me.TextBox1.Focus()
        ElseIf Me.TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            Me.TextBox2.Focus()
        Else
            If CheckBox1.Checked = True Then
                CheckCompra = 1
            Else
                CheckCompra = 0
            End If
            If CheckBox2.Checked = True Then
                CheckVenta = 1
            Else
                CheckVenta = 0
            End If
            If Me.cmdGrabar.Text = "&Grabar" Then
                ''''''''''''''''''''' GRABAR BASE DE DATOS ''''''''''''''''''''''''
                If sentFam.Insertar(Me.TextBox1.Text, Me.TextBox2.Text, PRODUCTO1, CheckCompra, CheckVenta, UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase) Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    Exit Sub
                End If
            Else
                ' The key comes from TextBox1.Tag; Val gives 0 for an empty or non-numeric Tag.
                If sentFam.Modificar(CType(Val(Me.TextBox1.Tag), Long), Me.TextBox1.Text, Me.TextBox2.Text, PRODUCTO1, CheckCompra, CheckVenta, UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase) Then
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
            ' After a modify the edited values stay on screen and only the button text is reset.
            ' After an insert the list is reloaded and the cursor jumps to its last row.
            If Me.cmdGrabar.Text = "&Grabar Mod." Then
                Me.cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                ' The new record is shown by moving to the final position of the freshly loaded
                ' list.
                Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                AsignarDataBinds()
            End If
        End If


    End Sub
    ''' <summary>
    ''' Returns to browse mode without saving and marks the list for reload.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        ' In modify mode the saved record is shown again; the next navigation reloads because CargarDatos
        ' is set.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
            ' Re-reads the record by the key still held in Tag, replacing the unsaved edits on
            ' screen.
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    Private Sub Eliminar()
        ' With no record loaded, Tag 0, nothing is deleted and only the focus moves.
        If Val(Me.TextBox1.Tag) <> 0 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msg.ShowDialog()
            ' Only an explicit Yes deletes; any other result of the dialog leaves the record.
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentFam.Eliminar(CType(Val(Me.TextBox1.Tag), Long), Me.TextBox1.Text, Me.TextBox2.Text, PRODUCTO1, UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            ' The dialog is disposed here after either answer, because ShowDialog does not dispose
            ' it on close.
            msg.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub
    Private Sub Primero()
        ' Each move first lets VerificarDatos apply a pending reload, so the cursor moves over
        ' current data.
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        ' At position 0 this asks for -1; the CurrencyManager keeps the position at 0, so the
        ' first record stays shown.
        Me.BindingContext(dtCodigo).Position = (Me.BindingContext(dtCodigo).Position - 1)
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        ' At the last row the position cannot pass Count-1, so the last record stays shown.
        Me.BindingContext(dtCodigo).Position = (Me.BindingContext(dtCodigo).Position + 1)
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    Private Sub Buscar()
        ' The search dialog leaves its choice in Campo_clave_tablas; 0 means nothing was picked
        ' and the current display is kept.
        MdBuscador.Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " + PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            ' Tag is set here because AsignarDataBindsBuscar binds no Tag, and Grabar and Eliminar
            ' read the key from it.
            Me.TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(CType(Campo_clave_tablas, Long))
        End If
    End Sub

#End Region

#Region "Datos"
    ''' <summary>
    ''' Bindings are removed from the form and every data control so the next Add calls start from
    ''' an empty set.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TxtMoneda1.DataBindings.Clear()
        Me.CheckBox1.DataBindings.Clear()
        Me.CheckBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Two steps: the Tag binding takes CODFAMILIA from dtCodigo's current row, and that key
    ''' fetches the detail. For example, position 2 holding CODFAMILIA 15 gives Tag 15 and
    ''' DsRecorrerDescripcion(15). The detail bindings copy the fields into the controls and are
    ''' cleared straight away. This leaves plain values that later typing cannot write back into
    ''' either table, while Tag keeps the key.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtCodigo, "CODFAMILIA"))
        'Recorrer la descripcion
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentFam.DsRecorrerDescripcion(CType(Val(Me.TextBox1.Tag), Long))
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMFAMILIA"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESFAMILIA"))
        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PORCENTAJECOMISION"))
        Me.CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "COMPRA"))
        Me.CheckBox2.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "VENTA"))
        LimpiarDatabinds()
        ' The amount text loaded from PORCENTAJECOMISION is passed back through the control's
        ' TextoSQL.
        Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
    End Sub
    ''' <summary>
    ''' Same copy-then-unbind step as AsignarDataBinds, but the key is supplied by the caller and
    ''' Tag is left untouched. Buscar sets Tag beforehand, and Cancelar passes the Tag already
    ''' there.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        'Recorrer la descripcion
        dtDescripcion = sentFam.DsRecorrerDescripcion(parametro)
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMFAMILIA"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESFAMILIA"))
        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PORCENTAJECOMISION"))
        Me.CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "COMPRA"))
        Me.CheckBox2.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "VENTA"))
        LimpiarDatabinds()
        Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
    End Sub

#End Region

#Region "IMPLEMENTACION CODIGO"
    ''' <summary>
    ''' Any character not found in StringCadena is discarded through e.Handled. Enter moves focus
    ''' along TextBox1, TextBox2, TxtMoneda1, cmdGrabar, but only if carriage return is itself in
    ''' StringCadena; otherwise it is dropped before the check.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Asc(ControlChars.Cr) Then
                Me.TextBox2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Asc(ControlChars.Cr) Then
                Me.TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down both go to the other text box, so arrows toggle between code and description.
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
        Dim msj As String
        ' Passes the save button, both boxes and the table and column names to the shared routine,
        ' and shows whatever message it returns.
        msj = funcion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "CODFAMILIA", "FAMILIA", "NUMFAMILIA", EmpCodigo)
        Mensaje(msj)
    End Sub
#End Region

#Region "REPORTE"

    ''' <summary>
    ''' Each run opens a new maximized viewer with a new report instance, filled by
    ''' informe.infFamilia in the order held in tipo.
    ''' </summary>
    Private Sub infFamilia()
        ver = New VerInformes
        reporte = New Reportes.infFamilia
        reporte.SetDataSource(informe.infFamilia(CType(tipo, Byte), PRODUCTO1))
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        ' Only the right button asks for the order; a plain left click raises Click and runs the
        ' report with the current tipo.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim resp As String
            resp = InputBox("Ingrese el orden del reporte" & ChrW(13) & ChrW(10) & "1 Orden Alfabético" & ChrW(13) & ChrW(10) & "2 Orden Numerico")
            ' An answer of "2" selects numeric order; any other reply, including an empty one from
            ' Cancel, selects 0.
            If resp = "2" Then
                tipo = 1
            Else : tipo = 0
            End If
        End If
    End Sub

#End Region

#Region "IMPLEMENTACION CODIGO"
    ''' <summary>
    ''' Same filter as the text boxes; Enter here moves focus to cmdGrabar, so Enter on the last
    ''' field lands on the save button.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Asc(ControlChars.Cr) Then
                Me.cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        ' Up goes back to the description and Down wraps to the code, closing the arrow-key cycle
        ' over the three fields.
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
#End Region

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

End Class
