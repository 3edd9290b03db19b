' Maintains product categories on a form that has a browse mode, where rows are moved through and
' buttons navigate, and an edit mode, where new or changed values are entered and saved or
' cancelled. The list of category keys is held in dtCodigo. Each move reads one row's key from the
' list, fetches that record into dtDescripcion and copies its number and description into the two
' text boxes. Saves and deletes set CargarDatos so that the next navigation reloads the list
' first. Window state and background gradient colours are read from the XML settings file on load
' and written back on close.
Imports System.Xml
Imports System.Drawing.Imaging
Imports System.IO
Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' Maintenance form for product categories. It switches between a browse mode and an edit mode, and
''' keeps its window state and gradient colours in ElriVo.xml, keyed by the form's Name.
''' </summary>
Public Class Categoria
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data-access object; every read, insert, update and delete of category rows goes through it.
    ''' </summary>
    Private datosCategoria As New SentCategoria.Categoria
    ''' <summary>
    ''' Reload flag: while True, the next VerificarDatos call refetches dtCodigo. It starts True so
    ''' the first call at load fills the list.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' List of categories that the form navigates. Only its CODCATEGORIA column is bound, into
    ''' TextBox1.Tag.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' The single record fetched for the current key. Its NUMCATEGORIA and DESCATEGORIA columns
    ''' fill the text boxes.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to the report query: 0 by default, 1 after choosing "2" from the
    ''' right-click prompt on cmdReporte.
    ''' </summary>
    Private tipo As Integer
#Region " Códgo generado por el Diseñador de Windows Forms "
    ''' <summary>
    ''' Colour names recorded by ColorChanged for Categoria_Closing to save. Both stay unset until a
    ''' picker colour changes.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Force complete repaint of form when the ColorPicker colors change
        Me.Refresh()
        ' The colour names are kept so Categoria_Closing can write them to the settings file.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim myBrush As Brush
        Try
            ' Building the brush over an empty client rectangle, as when the form is minimised to
            ' zero size, throws. The empty Catch swallows this so painting simply does nothing.
            myBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally so it is released whether or not FillRectangle
            ' succeeded.
            If Not myBrush Is Nothing Then
                myBrush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is stretched across ClientRectangle, so any size change needs a full repaint or
    ''' stale bands would remain.
    ''' </summary>
    Private Sub Categoria_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Reads configuration/Usuario/add entries from ElriVo.xml beside the executable. For a form
    ''' named "Categoria", key "Categoria" with value "1" maximises it, and
    ''' "CategoriaColor1"/"CategoriaColor2" hold the colour names. Keys that are not present leave
    ''' the designer defaults. A missing file or section throws.
    ''' </summary>
    Private Sub Configuraciones()
        Dim s As Assembly = Assembly.GetExecutingAssembly
        Dim configFile As IO.FileInfo
        Dim strFullAppPath As String = s.Location
        Dim appPath As String = strFullAppPath
        appPath = IO.Path.GetDirectoryName(strFullAppPath)
        configFile = New IO.FileInfo(appPath & "\ElriVo.xml")
        Dim appXml As XmlDocument = New XmlDocument
        appXml.Load(configFile.FullName)
        Dim item As XmlNode
        ' The indexers take the first "configuration" element and its first "Usuario" child. Child
        ' nodes that are not "add" elements, such as XML comments, are skipped by the Name test.
        For Each item In appXml("configuration")("Usuario")
            If item.Name = "add" Then
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If item.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(item.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(item.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones in the opposite direction. It only overwrites the values of "add"
    ''' entries that already exist for this form's keys, so a key missing from the file is never
    ''' created.
    ''' </summary>
    Private Sub Categoria_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim s As Assembly = Assembly.GetExecutingAssembly
        Dim configFile As IO.FileInfo
        Dim strFullAppPath As String = s.Location
        Dim appPath As String = strFullAppPath
        appPath = IO.Path.GetDirectoryName(strFullAppPath)
        configFile = New IO.FileInfo(appPath & "\ElriVo.xml")
        Dim appXml As XmlDocument = New XmlDocument
        appXml.Load(configFile.FullName)
        Dim item As XmlNode
        For Each item In appXml("configuration")("Usuario")
            If item.Name = "add" Then
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Maximized is stored as "1" and every other state, including Minimized, as
                    ' "0", which Configuraciones reads back as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        item.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        item.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    item.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    item.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        ' The file is rewritten on every close, even when no matching key was found.
        appXml.Save(configFile.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Character code 27 is Escape, which closes the form
    ''' and so triggers Categoria_Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim c As Short
        c = Asc(e.KeyChar)
        If c = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, new, modify, delete, search and report are enabled, and save and
    ''' cancel are disabled. DeshabilitarBotones sets the exact opposite for edit mode.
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
    ''' Refetches the list only when CargarDatos is set. It then restores the previous row index and
    ''' redisplays that row.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            ' The index is read from the old table's binding manager before the table is replaced.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = datosCategoria.DsRecorrerCodigo(EmpCodigo)
            ' The new table gets its own binding manager, and its Position setter clamps
            ' out-of-range values. For example, index 4 saved before a delete that leaves 4 rows
            ' ends up at index 3, the last row.
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' A Tag of 0 marks "no record loaded"; Eliminar checks this before deleting.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub Texto()
        ' The DataTables are created here, so Texto must run before the first VerificarDatos at
        ' load, which clears dtCodigo's rows.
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
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: Texto creates the tables that VerificarDatos uses, and the settings are
    ''' applied before the first record is displayed.
    ''' </summary>
    Private Sub Categoria_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Texto()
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

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        MostrarInforme()
    End Sub

    ''' <summary>
    ''' Enters edit mode with empty boxes. Because cmdGrabar's caption stays "&amp;Grabar", Grabar
    ''' will insert.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        ' The button caption is the only record of which edit is in progress. Grabar and Cancelar
        ' compare it with "&Grabar Mod." to choose between update and insert.
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Empty or whitespace-only code or description stops the save with a message and focus on the
    ''' offending box. On a failed insert or update the method exits while still in edit mode so the
    ''' user can retry or cancel.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
        Else
            If cmdGrabar.Text = "&Grabar" Then
                If datosCategoria.Insertar(TextBox1.Text, TextBox2.Text, "Categoria de Productos", UsuCodigo, EmpCodigo) Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    Exit Sub
                End If
            Else
                If datosCategoria.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, "Categoria de Productos", UsuCodigo, EmpCodigo) Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If
            ' After a successful save the form returns to browse mode. Setting CargarDatos makes
            ' the next navigation reload the list so it includes the change.
            TextBox1.ReadOnly = False
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            ' After an update the boxes already show the edited values, so only the caption is
            ' reset. After an insert the list is reloaded at once and the last row of the reloaded
            ' list is displayed.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                AsignarDataBinds()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. A cancelled modification re-reads the record whose key is
    ''' still in TextBox1.Tag, discarding the typed changes. A cancelled insert clears the boxes and
    ''' reloads the list.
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
        ' Does nothing but refocus when no record is loaded, which is the Tag 0 set by Limpiar.
        If Val(TextBox1.Tag) <> 0 Then
            Dim frmMensaje As New frmMensaje
            frmMensaje.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frmMensaje.ShowDialog()
            ' Only an explicit Yes from the confirmation dialog deletes. After a successful delete
            ' the list is reloaded at the same index, which clamps to the new last row if needed.
            If frmMensaje.DialogResult = DialogResult.Yes Then
                If datosCategoria.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, "Categoria de Productos", UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            frmMensaje.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' Moving before the first row or past the last is absorbed by the Position setter's
        ' clamping: at index 0, Position - 1 stays at 0.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' After the search call, a nonzero Campo_clave_tablas is taken as the chosen category key and
    ''' that record is displayed. A value of 0 leaves the current record unchanged.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoria de Productos", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' The Tag binding copies the current list row's CODCATEGORIA into TextBox1.Tag. That key
    ''' fetches the full record, whose columns are copied into the boxes.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCATEGORIA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = datosCategoria.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCATEGORIA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCATEGORIA"))
        ' Clearing the bindings right after adding them leaves the copied values in the controls
        ' as plain text. Typing in the boxes is therefore not written back into either table.
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same display step as AsignarDataBinds, but for a key given directly. The list position and
    ''' TextBox1.Tag are left untouched.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = datosCategoria.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCATEGORIA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCATEGORIA"))
        LimpiarDatabinds()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim c As Short
        c = Asc(e.KeyChar)
        ' Any character not found in StringCadena is swallowed by setting Handled. Enter (13)
        ' moves focus on only if it is itself in StringCadena; otherwise Enter is discarded like
        ' any other rejected key.
        If InStr(StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox2.Focus()
            End If
        End If
        If c = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filter as TextBox1. An accepted Enter moves focus to the save button so a second Enter
    ''' saves.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim c As Short
        c = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                cmdGrabar.Focus()
            End If
        End If
        If c = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down both jump to the other box. With only two fields, direction does not matter, and
    ''' Handled stops the default caret movement.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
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
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the code box. The result of the code check on
    ''' CODCATEGORIA/NUMCATEGORIA for this company is passed to Mensaje for display.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODCATEGORIA", " CATEGORIAPRODUCTO", "NUMCATEGORIA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Opens the category listing in a maximised, non-modal viewer with the group tree hidden. The
    ''' current tipo chooses the row order.
    ''' </summary>
    Private Sub MostrarInforme()
        Ver = New VerInformes
        reporte = New Reportes.InfCategoria
        reporte.SetDataSource(informe.infCategoria(tipo, "Listado de Categorias de Productos"))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' A right click only sets the order for the next report and does not open it. "2" gives tipo
    ''' 1. Any other answer, including the empty string InputBox returns on Cancel, gives 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim orden As String
            orden = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If orden = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
