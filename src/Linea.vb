' A Windows Forms maintenance screen for LINEA records, each with a key CODLINEA, a code NUMLINEA
' and a description DESLINEA. It also paints a gradient background and keeps its window state and
' gradient colours in ElriVo.xml. dtCodigo is the list of keys, and its BindingContext position
' marks the current record. AsignarDataBinds looks up that key's row into dtDescripcion and copies
' it into the text boxes through bindings that it then removes. The caption of cmdGrabar tells
' insert mode ("&Grabar") from modify mode ("&Grabar Mod."), and CargarDatos flags that dtCodigo
' must be reloaded before the next move.
Partial Public Class Linea
    ''' <summary>
    ''' Data access object; this form calls its DsRecorrerCodigo, DsRecorrerDescripcion, Insertar,
    ''' Modificar and Eliminar.
    ''' </summary>
    Private sentLinea As New SentLinea.sentLinea
    ''' <summary>
    ''' True means dtCodigo is out of date; VerificarDatos reloads it once and clears the flag. It
    ''' starts True so the first VerificarDatos in Load fills the list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' One row per record; only the CODLINEA column is read here, as the key of the row at the
    ''' current position.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Holds the lookup result for a single key and is replaced on every move or search.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infLinea; 0 unless a right click on cmdReporte chose 2.
    ''' </summary>
    Dim tipo As Integer

    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Color1 and Color2 hold the colour names that Linea_Closing writes back to the settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints at once so OnPaintBackground uses the new colours.
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' A zero-size client area, as when minimized, makes the LinearGradientBrush constructor throw,
    ''' and the empty Catch then lets painting skip.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim B As Drawing.Brush
        Try
            B = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(B, ClientRectangle)
        Catch
        Finally
            ' B is still Nothing when the constructor threw, so it is disposed only when it was
            ' created.
            If Not B Is Nothing Then B.Dispose()
        End Try
    End Sub

    Private Sub Linea_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is computed from ClientRectangle, so the whole form must repaint at its new
        ' size.
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. Under configuration/Usuario, the "add"
    ''' entry whose key is the form name holds "1" for maximized, and the keys with "Color1" and
    ''' "Color2" appended hold colour names read with ColorGuardado. A missing file makes Load
    ''' throw.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ca As Reflection.Assembly
        Ca = Reflection.Assembly.GetExecutingAssembly()
        ' The settings file is found beside the assembly, not in the current working directory.
        Dim Cs As String = Ca.Location
        Dim o As String = Cs
        o = System.IO.Path.GetDirectoryName(Cs)

        Dim Cf As New IO.FileInfo(o + "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument()
        xmlDoc.Load(Cf.FullName)
        ' Only "add" children of Usuario are read. A window-state value other than "1" gives
        ' Normal. For a form named Linea, the keys Linea, LineaColor1 and LineaColor2 are matched.
        For Each Config As Xml.XmlNode In xmlDoc("configuration")("Usuario")
            If Config.Name = "add" Then
                If Config.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Config.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If

                If Config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(Config.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If Config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(Config.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it reloads the file and overwrites the values of this form's
    ''' existing keys. A key that is not already in the file is not added. The window state is
    ''' written as "1" or "0".
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ca As Reflection.Assembly
        Ca = Reflection.Assembly.GetExecutingAssembly()
        Dim Cs As String = Ca.Location
        Dim o As String = Cs
        o = System.IO.Path.GetDirectoryName(Cs)

        Dim Cf As New IO.FileInfo(o + "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument()
        xmlDoc.Load(Cf.FullName)
        For Each Config As Xml.XmlNode In xmlDoc("configuration")("Usuario")
            If Config.Name = "add" Then
                If Config.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If WindowState = FormWindowState.Maximized Then
                        Config.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Config.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If Config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Config.Attributes.GetNamedItem("value").Value = Color1
                End If

                If Config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Config.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' Saving rewrites the whole file, other forms' entries included.
        xmlDoc.Save(Cf.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; Esc, ASCII 27, closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: every button is on except Grabar and Cancelar. DeshabilitarBotones sets each
    ''' button to the opposite state for editing.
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
    ''' BindingContext is keyed by the table object, so the table returned by DsRecorrerCodigo gets
    ''' a new manager starting at 0. The old position is read first and set again after the reload.
    ''' For example, position 3 is kept at 3, and CurrencyManager clamps it to Count-1 if the new
    ''' list is shorter.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentLinea.DsRecorrerCodigo(EmpCodigo)
            BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' A Tag of 0 marks that no record is loaded; Eliminar checks it before deleting.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    ''' <summary>
    ''' Besides the captions, it creates the empty DataTables, which must exist before the first
    ''' VerificarDatos reads BindingContext(dtCodigo) and clears its rows.
    ''' </summary>
    Private Sub Texto()
        Me.Text = PRODUCTO2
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
        AddHandler Me.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)
    End Sub

    Private Sub Linea_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Limpiar()
        AsignarEventos(Me)
        Texto()
        ' Runs after Texto, so the stored window state and colours apply before the first record
        ' is shown.
        Configuraciones()
        HabilitarBotones()
        ' CargarDatos starts True, so this loads the key list and shows the record at position 0.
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
        infLinea()
    End Sub

    ''' <summary>
    ''' cmdGrabar keeps the "&amp;Grabar" caption, so Grabar inserts; Limpiar resets Tag to 0.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The code is locked so only the description can change. The caption change is the flag that
    ''' Grabar and Cancelar test, and the key stays in TextBox1.Tag.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Both fields are required. On a failed insert or update, Exit Sub leaves the screen in edit
    ''' mode with the typed values, so the user can retry or cancel.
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
                Dim bAlta As Boolean
                bAlta = sentLinea.Insertar(TextBox1.Text, TextBox2.Text, PRODUCTO2, UsuCodigo, EmpCodigo)
                If bAlta = True Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    Exit Sub
                End If
            ElseIf cmdGrabar.Text <> "&Grabar" Then
                Dim bAlta As Boolean
                ' Val turns the Tag set by AsignarDataBinds or Buscar into the numeric key; an
                ' empty Tag gives 0.
                bAlta = sentLinea.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, PRODUCTO2, UsuCodigo, EmpCodigo)
                If bAlta = True Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If
            TextBox1.ReadOnly = False
            HabilitarBotones()
            cmdNuevo.Focus()
            ' Any save changes the key list, so the next VerificarDatos reloads it.
            CargarDatos = True
            ' After a modify, the boxes already show the saved values and only the caption is
            ' restored. After an insert, the list is reloaded and the last row is shown,
            ' overriding the position that VerificarDatos kept.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
                AsignarDataBinds()
            End If
        End If
    End Sub

    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Set before the branch so that the VerificarDatos call below, or the next move, reloads
        ' the list.
        CargarDatos = True
        ' Cancelling an edit shows the saved record again. Cancelling a new entry clears
        ' the fields and reloads.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            ' Tag still holds the key set before Modificar, so the stored row is read again and
            ' the typed edits are discarded.
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Nothing happens when Tag is 0, as after Limpiar or Nuevo. A delete happens only when the
    ''' confirmation dialog returns Yes. Afterwards the reload keeps the old position, so deleting
    ''' the record at position 2 of 5 shows whatever row is now at position 2.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim Msg As New frmMensaje
            Msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            Msg.ShowDialog()
            If Msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentLinea.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, PRODUCTO2, UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here
            ' after its result has been read.
            Msg.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each move first applies any pending reload, then sets the CurrencyManager position and shows
    ''' that row. Position is clamped, so Anterior on the first row or Siguiente on the last one
    ''' shows the same record again.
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
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Buscar_Tabla returns the chosen key through the shared Campo_clave_tablas, where 0 means
    ''' nothing was chosen. The dtCodigo position is not moved, so the next navigation continues
    ''' from the previous position.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " + PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
        ' Setting Tag makes Modificar and Eliminar act on the found record.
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
    ''' Binding Tag to dtCodigo pushes the current row's CODLINEA into Tag, and that key fetches
    ''' dtDescripcion. The two text bindings then fill the boxes from its row. The final clear
    ''' detaches everything, so the boxes keep the values but typing no longer writes into the
    ''' tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODLINEA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentLinea.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLINEA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLINEA"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds but with a known key; it leaves Tag alone, so callers set it
    ''' themselves.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentLinea.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLINEA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLINEA"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Only characters found in StringCadena get through; any other key is swallowed through
    ''' Handled. Enter moves to the description only if character 13 is in StringCadena, and the
    ''' same applies to Backspace.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' With only two fields, both Up and Down jump to the other box, and Handled suppresses the
    ''' default key handling.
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
    ''' The text returned by funcion.crear_validated_codigo for this code in LINEA is passed to
    ''' Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje((funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODLINEA", "LINEA", "NUMLINEA", EmpCodigo)))
    End Sub

    ''' <summary>
    ''' Each call replaces the shared Ver and reporte with a new report window. It is filled by
    ''' informe.infLinea with the current tipo and shown non-modally and maximized.
    ''' </summary>
    Private Sub infLinea()
        Dim titulo As String = "Listado de " + PRODUCTO2
        Ver = New VerInformes
        reporte = New Reportes.infLinea
        reporte.SetDataSource(informe.infLinea(tipo, titulo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' A right click does not raise Click, so it only sets the order that the next left click uses.
    ''' An input of "2" gives tipo 1; anything else, including a cancelled box, gives 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim a As String
            a = InputBox("Ingrese el orden del reporte" + vbNewLine + "1 Orden Alfabético" + vbNewLine + "2 Orden Numerico")
            If a = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

End Class
