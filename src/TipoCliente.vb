' Maintains a catalog of client types, each a code with a description, in a Windows form. The
' codes come into dtCodigo, and the form's BindingContext position over that table is the current
' record. Each move fetches that code's description row and copies its values into the two text
' boxes. Nuevo and Modificar enter edit mode, and Grabar saves as an insert or a modify depending
' on the save button's caption. The CargarDatos flag marks the code list stale so that
' VerificarDatos reloads it before the next move. Window state and gradient colours are loaded
' from an XML file on load and written back on close.
Option Strict Off
Option Explicit On 
Imports System.ComponentModel
Imports System.Xml
Imports System.IO
Imports System.Reflection


Public Class TipoCliente
    ''' <summary>
    ''' Data-access object used for every query, insert, modify and delete on this form.
    ''' </summary>
    Dim sentTipoCliente As New sentTipoCliente.TipoCliente
    ''' <summary>
    ''' Starts True so the first VerificarDatos call loads the code list. Saving, cancelling and
    ''' deleting set it True again.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' dtCodigo is the list that navigation moves through. dtDescripcion holds the rows for the
    ''' current code only and is replaced on every move.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to the report query. It is 0 unless the right-click prompt on the report
    ''' button is answered with 2, which sets it to 1.
    ''' </summary>
    Dim tipo As Integer
#Region "COLORES"
    'Propiedades de los colores
    Dim Color1, Color2 As String
    'Evento que se produce al cambiar los colores
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints so that OnPaintBackground redraws the gradient with the new colour.
        Refresh()
        ' These names are written on close and read back with ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    'Pinto los colores de Fondo
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim backBrush As System.Drawing.Brush = Nothing
        Try
            ' The gradient runs from the top-left colour to the bottom-right colour across the
            ' whole client area. The empty Catch swallows any exception, such as one for a
            ' zero-sized client area, so painting never fails the form.
            backBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(backBrush, ClientRectangle)
        Catch
        Finally
            ' The Finally block disposes the brush even when the fill throws. The null check
            ' covers a constructor that failed before assignment.
            If Not backBrush Is Nothing Then backBrush.Dispose()
        End Try
    End Sub
    'Cuando se redimenciona la ventana se refresca
    Private Sub TipoCliente_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is computed from ClientRectangle, so a size change needs a full repaint.
        Refresh()
    End Sub
    'Cargar Preferencias del Usuario
    Private Sub Configuraciones()
        ' The settings file is looked up in the folder of the executing assembly, not in the
        ' current working directory.
        Dim PathApp As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim PathCompleto As String = PathApp.Location
        Dim PathNom As String = PathCompleto
        PathNom = System.IO.Path.GetDirectoryName(PathCompleto)
        Dim FileName As System.IO.FileInfo = New System.IO.FileInfo(PathNom + "\ElriVo.xml")
        Dim XmlDoc As New XmlDocument
        ' With no resolver, external DTDs and entities referenced by the file are not fetched.
        XmlDoc.XmlResolver = Nothing
        XmlDoc.Load(FileName.FullName)
        Dim node As XmlNode

        ' Entries are matched by keys built from the form's Name: Name alone holds the window
        ' state, and Name with "Color1" or "Color2" appended holds the colours. If the
        ' configuration or Usuario element is absent, the indexer returns Nothing and the loop
        ' throws.
        For Each node In XmlDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' "1" means maximized, and any other value restores the normal state.
                    If (node.Attributes.GetNamedItem("value").Value) = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    'Guardar Preferencias del Usuario
    Private Sub TipoCliente_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Mirrors Configuraciones. It only overwrites values of add entries that already exist, so
        ' a key missing from the file is never created and that preference is not kept.
        Dim PathApp As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim PathCompleto As String = PathApp.Location
        Dim PathNom As String = PathCompleto
        PathNom = System.IO.Path.GetDirectoryName(PathCompleto)
        Dim FileName As System.IO.FileInfo = New System.IO.FileInfo(PathNom + "\ElriVo.xml")
        Dim XmlDoc As New XmlDocument
        XmlDoc.XmlResolver = Nothing
        XmlDoc.Load(FileName.FullName)
        Dim node As XmlNode
        For Each node In XmlDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Written as "1" or "0" so that the load code reads it back with the same
                    ' test.
                    If WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    ' Color1 and Color2 hold the last colour names recorded by ColorChanged during
                    ' this session.
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves over the same file it loaded.
        XmlDoc.Save(FileName.FullName)
    End Sub
#End Region
    'Salir del Formulario
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Character 27 is Escape. This handler is attached to the form's KeyPress in Texto.
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    'Habilitar Botones
    Private Sub HabilitarBotones()
        ' Browse mode: everything except save and cancel is available.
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

    'Deshabilitar Botones
    Private Sub DeshabilitarBotones()
        ' Edit mode, the exact inverse of HabilitarBotones, so no navigation, search or delete can
        ' run while an edit is pending.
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
    'Verificar Datos
    Private Sub VerificarDatos()
        ' Reloads only when flagged, so plain navigation does not query again.
        If CargarDatos = True Then
            ' The index is captured before the table is replaced and set again afterwards, because
            ' the new table gets its own currency manager starting at 0. If the list has shrunk,
            ' the currency manager clamps an out-of-range index to the last row.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentTipoCliente.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            ' Copies the row at the restored position into the boxes.
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    'Limpiar Campos
    Private Sub Limpiar()
        ' A Tag of 0 means no stored record is shown. Eliminar refuses to act on it, and Grabar
        ' passes Tag as the record id when modifying.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub
    
    'Cargar Textos
    Private Sub Texto()
        ' Creates empty tables so that the first VerificarDatos and AsignarDataBinds have objects
        ' to clear. Texto must therefore run before VerificarDatos in the Load handler.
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

        AddHandler KeyPress, AddressOf Salir
        
    End Sub

    'Cargar Formulario
    Private Sub TipoCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters: the tables are created in Texto before VerificarDatos uses them, and
        ' the buttons are set to browse mode before the first record is shown.
        Limpiar()
        AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub
    'Crear Nuevo registro
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    'Modificar registro
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    'Grabar datos
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    'Cancela la acción
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    'Eliminar registro
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    'Ir al primero
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    'Ir al anterior
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    'Ir al siguiente
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    'Ir al ultimo
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    'Buscar registro
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    'Emitir informe
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infTipoCliente()
    End Sub
    'Nuevo
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    'Modificar
    Private Sub Modificar()
        ' The code cannot be changed while modifying. The altered caption is the only mode marker
        ' that Grabar and Cancelar read.
        TextBox1.ReadOnly = True
        DeshabilitarBotones()

        Me.cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Validates both fields, then inserts or modifies. On success it returns to browse mode and
    ''' flags the list for reload. On failure it exits still in edit mode, so the user can correct
    ''' the entry and retry.
    ''' </summary>
    Private Sub Grabar()
        Dim result As Boolean
        Dim msg As String
        If TextBox1.Text.Trim = "" Then
            msg = "Ingrese un código"
            Mensaje(msg)
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            msg = "Ingrese una Descripción"
            Mensaje(msg)
            TextBox2.Focus()
            Exit Sub
        End If
        ' The caption "&Grabar" means a new record, and any other caption means a modify keyed by
        ' TextBox1.Tag.
        Select Case cmdGrabar.Text
            Case "&Grabar"
                Dim res As Boolean
                res = sentTipoCliente.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo, "", "", "")
                If res = True Then
                    msg = "Registro guardado correctamente"
                    Mensaje(msg)
                Else
                    msg = "El registro no se ha guardado"
                    Mensaje(msg)
                    Exit Sub
                End If
            Case Else
                result = sentTipoCliente.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo)
                If result = True Then
                    msg = "Registro Modificado"
                    Mensaje(msg)
                Else
                    msg = "Registro No se Modifico"
                    Mensaje(msg)
                    Exit Sub
                End If
        End Select
        TextBox1.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        ' Any successful write makes the loaded code list stale.
        CargarDatos = True


        ' After a modify only the caption is reset, and the boxes keep the edited values. After an
        ' insert the list is reloaded, and the form moves to its last row and shows it.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub
    'Cancelar
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
            ' Cancelling a modify reloads the stored values for the record in Tag, discarding the
            ' edits.
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            ' Cancelling a new record clears the boxes. VerificarDatos then reloads and shows the
            ' row at the previous position again.
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    'Eliminar registro
    Private Sub Eliminar()
        Dim result As Boolean
        Dim formMsg As frmMensaje

        ' Only runs when a stored record is shown, and only deletes after a Yes in the
        ' confirmation dialog.
        If Val(TextBox1.Tag) <> 0 Then
            formMsg = New frmMensaje
            formMsg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            formMsg.ShowDialog()
            If formMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
                result = sentTipoCliente.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo)
                If result = True Then
                    Limpiar()
                    CargarDatos = True
                    ' Reloads the list, keeping the same index. After deleting the last row, the
                    ' index clamps to the new last row.
                    VerificarDatos()
                    Dim msg As String = "Registro Eliminado"
                    Mensaje(msg)
                Else
                    Dim msg As String = "Registro no fue Eliminado"
                    Mensaje(msg)
                End If
            End If
            ' The dialog is disposed whether or not the user confirmed.
            formMsg.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub
    'Primero
    Private Sub Primero()
        VerificarDatos()
        ' The currency manager clamps positions to the valid range. That range is what stops
        ' Anterior and Siguiente at the ends: with 5 rows at index 4, Siguiente asks for 5 and
        ' stays at 4.
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    'Anterior
    Private Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub
    'Siguiente
    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub
    'Ultimo
    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    'Buscar un registro
    Private Sub Buscar()
        ' The selected key is read back from Campo_clave_tablas. A value of zero leaves the form
        ' unchanged.
        Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            ' Tag is set here because AsignarDataBindsBuscar does not set it, and Modificar,
            ' Grabar and Eliminar rely on it.
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
    'Limpiar DataBindins
    Private Sub LimpiarDatabinds()
        ' Bindings are used only to copy values, so they are cleared before and after each load.
        ' Later typing is never written back into the tables.
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    'Asignar DataBindins
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        ' Adding the binding pushes the code of the current row into Tag. That value is then used
        ' as the key for the description query. Example: at position 2, whose code is 17, Tag
        ' becomes 17 and the boxes show the description rows for 17.
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtCodigo, "CODTIPOCLIENTE"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentTipoCliente.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESTIPOCLIENTE"))
        ' Removing the bindings leaves the copied values in the boxes but detaches them from the
        ' tables.
        LimpiarDatabinds()
    End Sub

    'Asignar DataBind al buscar
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        ' Same copy as AsignarDataBinds, but keyed by the given value instead of the current list
        ' position. The list position does not change.
        dtDescripcion.Clear()
        dtDescripcion = sentTipoCliente.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESTIPOCLIENTE"))
        LimpiarDatabinds()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Keys not found in StringCadena are discarded. Enter moves focus to TextBox2 only when
        ' character 13 is part of that set.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Same filter as TextBox1. Here an accepted Enter moves focus to the save button.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then Me.cmdGrabar.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            ' Key codes 38 and 40 are Up and Down. Either one jumps to the other box, so the
            ' arrows toggle between the two fields.
            Case 38 : TextBox2.Focus() : e.Handled = True
            Case 40 : TextBox2.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 38 : TextBox1.Focus() : e.Handled = True
            Case 40 : TextBox1.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Runs after TextBox1 passes validation and loses focus. The shared routine gets the save
        ' button, both boxes, the table, column names and company, and whatever text it returns is
        ' passed to Mensaje.
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", EmpCodigo))
    End Sub


    Private Sub infTipoCliente()


        ' The viewer is shown without blocking, so the form stays usable. The data is fetched with
        ' the current tipo, so the order set by an earlier right-click applies.
        Ver = New VerInformes
        reporte = New Reportes.infTipoCliente
        reporte.SetDataSource(informe.infTipoCliente(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Answering 2 sets tipo to 1. Any other answer, including an empty one from cancelling
            ' the prompt, sets it to 0.
            Dim r As String = InputBox("Ingrese el orden del reporte" & ControlChars.CrLf & "1 Orden Alfabético" & ControlChars.CrLf & "2 Orden Numerico")
            If r = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

End Class
