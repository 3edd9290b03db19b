' Maintains product brand records, each a code and a description, in one form. Records are
' inserted, updated, deleted and looked up through a SentMarca.Marca object, and the user browses
' them one at a time. dtCodigo holds the company's list of record keys, and its binding position
' is the cursor the navigation buttons move. Each move fetches the chosen record into
' dtDescripcion and copies its fields into the two text boxes. The CargarDatos flag marks the key
' list as stale after a save, cancel or delete, so the next VerificarDatos call reloads it. Window
' state and the two gradient colours are read from ElriVo.xml beside the executable on load and
' written back on close.
Imports System.IO

Public Class Marca

    ''' <summary>
    ''' Data access object for brand records; every insert, update, delete and lookup in this form
    ''' goes through it.
    ''' </summary>
    Dim sentmarca As New SentMarca.Marca
    ''' <summary>
    ''' Starts True so the first VerificarDatos call from Load fills the key list; it is set back to
    ''' True after each successful save, each cancel and each delete.
    ''' </summary>
    Dim CargarDatos As Boolean = True '///para verificar carga de datos que alimenta los textbox
    ''' <summary>
    ''' List of keys (CODMARCA) used only as a navigation cursor through BindingContext; it is
    ''' replaced by a new table on each reload.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Holds the single record fetched by key; its NUMMARCA and DESMARCA values are copied into the
    ''' text boxes.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infMarca: 1 when the user answered 2 in the right-click
    ''' prompt, otherwise 0.
    ''' </summary>
    Dim tipo As Integer

    Dim Color1 As String
    Dim Color2 As String
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles TopLeftColor.ColorChanged, _
     BottomRightColor.ColorChanged
        ' Colours are kept by name so they can be written to the settings file and restored with
        ' ColorGuardado. Color1 and Color2 are set only here.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat back colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim oBrush As Brush = Nothing
        ' An error while creating or drawing the brush, such as for an empty client rectangle when
        ' the form is minimised, is swallowed so painting does not throw, and Finally still
        ' disposes the brush.
        Try
            oBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(oBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not oBrush Is Nothing Then oBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Forces a full repaint because the gradient is stretched over the whole client rectangle;
    ''' otherwise only newly exposed areas would be drawn, with a gradient of the new size, leaving
    ''' visible bands.
    ''' </summary>
    Private Sub Marca_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads per-form settings from the add elements under configuration/Usuario. For a form named
    ''' Marca, key "Marca" with value "1" maximises the form and any other value leaves it normal,
    ''' while "MarcaColor1" and "MarcaColor2" restore the gradient colours. A missing file or
    ''' missing configuration/Usuario elements make this throw.
    ''' </summary>
    Private Sub Configuraciones()
        Dim archivo As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim direccion_archivo As String = archivo.Location
        Dim info As New FileInfo(Path.GetDirectoryName(direccion_archivo) + "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(info.FullName)
        For Each aux As Xml.XmlNode In doc.Item("configuration").Item("Usuario")
            If aux.Name = "add" Then
                If aux.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If aux.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If aux.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then TopLeftColor.Color = ColorGuardado(aux.Attributes.GetNamedItem("value").Value.ToString)
                If aux.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then BottomRightColor.Color = ColorGuardado(aux.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next

    End Sub


    ''' <summary>
    ''' Writes the same three settings back before the form closes: "1" or "0" for the maximised
    ''' state, and the colour names held in Color1 and Color2. Only add entries already in the file
    ''' are updated; keys that are absent are not added.
    ''' </summary>
    Private Sub Marca_Closing(ByVal sender As Object, _
           ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim archivo As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim direccion_archivo As String = archivo.Location
        Dim info As New FileInfo(Path.GetDirectoryName(direccion_archivo) + "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(info.FullName)
        For Each aux As Xml.XmlNode In doc.Item("configuration").Item("Usuario")
            If aux.Name = "add" Then
                If aux.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        aux.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        aux.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If aux.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then aux.Attributes.GetNamedItem("value").Value = Color1
                If aux.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then aux.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        ' Save rewrites the whole file, so the entries of other forms loaded with it are kept
        ' unchanged.
        doc.Save(info.FullName)

    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character 27 is Escape, which closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Browsing state: navigation, new, modify, delete, search and report are enabled, and save and
    ''' cancel stay disabled until an edit starts.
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
    ''' Editing state, the exact opposite of HabilitarBotones, so the user must save or cancel
    ''' before moving to another record.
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
    ''' Reloads the key list only when CargarDatos is True and keeps the current index. For example,
    ''' at position 4 of 10 before a delete, the new 9-key list is put back at position 4. An index
    ''' past the end is clamped by the currency manager to the last row. The record there is then
    ''' shown and the flag cleared.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            ' Runs after the position has been read, since clearing the rows resets that table's
            ' position.
            dtCodigo.Rows.Clear()
            dtCodigo = sentmarca.DsRecorrerCodigo(EmpCodigo)
            BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Tag 0 marks that no stored record is loaded; Eliminar checks this before deleting.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    ''' <summary>
    ''' Also creates the two empty DataTables, so Texto must run before VerificarDatos or any
    ''' navigation, which reach dtCodigo through BindingContext.
    ''' </summary>
    Private Sub Texto()
        Me.Text = "Marca"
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


    ''' <summary>
    ''' Order matters: Texto must create the tables before VerificarDatos loads the first key list,
    ''' and HabilitarBotones leaves the form in browsing state.
    ''' </summary>
    Private Sub Marca_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
        infMarca()
    End Sub
    ''' <summary>
    ''' Starts an insert; the button text stays "&amp;Grabar", which Grabar reads as insert mode.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Starts an update of the shown record. The code box becomes read-only so only the description
    ''' changes, and the text "&amp;Grabar Mod." is the flag that Grabar and Cancelar read to choose
    ''' update mode.
    ''' </summary>
    Private Sub Modificar()
        Me.TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Checks that both boxes are non-blank, then inserts or updates depending on cmdGrabar's text.
    ''' On failure it shows a message and stays in editing state. On success it returns to browsing
    ''' and marks the key list stale. After an update the edited values stay on screen; after an
    ''' insert it reloads the list and moves to the last row.
    ''' </summary>
    Private Sub Grabar()

        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código", Nothing)
            TextBox1.Focus()

        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción", Nothing)
            TextBox2.Focus()

        Else
            Dim resultado As Boolean
            If cmdGrabar.Text = "&Grabar" Then

                resultado = sentmarca.Insertar(TextBox1.Text, TextBox2.Text, "Marca de Productos", UsuCodigo, EmpCodigo)
                If resultado = True Then
                    Mensaje("Registro guardado correctamente", Nothing)
                Else
                    Mensaje("El registro no se ha guardado", Nothing)
                    Exit Sub
                End If
            Else
                ' The record is identified by the key in Tag, set when the record was shown or
                ' found, not by the visible code.
                resultado = sentmarca.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, "Marca de Productos", UsuCodigo, EmpCodigo)
                If resultado = True Then
                    Mensaje("Registro Modificado", Nothing)
                Else
                    Mensaje("Registro No se Modifico", Nothing)
                    Exit Sub
                End If
            End If
            Me.TextBox1.ReadOnly = False
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            ' The button text is still the one read above, so this branch matches the save path
            ' just taken.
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

    ''' <summary>
    ''' Leaves editing without saving. In update mode the record is fetched again by its Tag key,
    ''' which discards unsaved edits. In insert mode the boxes are cleared and VerificarDatos
    ''' reloads the list and shows the record at the kept position.
    ''' </summary>
    Private Sub Cancelar()
        Me.TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscar(CLng(Val(Me.TextBox1.Tag)))
        Else
            Limpiar()
            VerificarDatos()
        End If

    End Sub

    ''' <summary>
    ''' Deletes only when a stored record is shown (Tag not 0) and the user answers Yes in
    ''' frmMensaje. On success the list is reloaded at the same index, so the following record
    ''' appears, or the last one if the deleted record was last.
    ''' </summary>
    Private Sub Eliminar()

        If Val(TextBox1.Tag) <> 0 Then
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.Yes Then
                If sentmarca.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, "Marca de Productos", UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado", Nothing)
                Else
                    Mensaje("Registro no fue Eliminado", Nothing)
                End If
            End If
            ' The dialog is disposed only after its DialogResult has been read.
            frm.Dispose()
        End If
        cmdNuevo.Focus()

    End Sub

    ''' <summary>
    ''' Each navigation method first reloads a stale list, then moves the cursor and shows the
    ''' record there.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' At position 0 the currency manager keeps the position at 0, so Anterior on the first
        ' record shows it again; Siguiente on the last record behaves the same way.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the shared search over table MARCA and its columns. The chosen key comes back in
    ''' Campo_clave_tablas, and 0 means nothing was chosen. The found key is stored in Tag so a
    ''' later update or delete acts on that record, though the list cursor does not move.
    ''' </summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca", "", "", "", "", "", "", "", "", "", "", "", "")
        If CStr(Campo_clave_tablas) <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(CStr(Campo_clave_tablas))
        End If
    End Sub

    ''' <summary>
    ''' Removes every binding so the text boxes keep plain copies of the values.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Binding Tag to the current key row copies CODMARCA into Tag at once. That key is then used
    ''' to fetch the record, whose values are bound into the boxes the same way. Clearing the
    ''' bindings at the end keeps the copied values but detaches the boxes, so typing never writes
    ''' back into the tables and the tables can be replaced freely.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODMARCA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentmarca.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMARCA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMARCA"))
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds, but for a key supplied directly, leaving Tag and the list cursor
    ''' unchanged.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentmarca.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMARCA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMARCA"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Only characters contained in StringCadena are accepted; any other key is swallowed by
    ''' setting Handled. Enter, if allowed, moves focus to the description box.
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
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Same character filter; here Enter moves focus to the save button.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' With only two boxes, both arrows move focus to the other box, and Handled stops the caret
    ''' from moving.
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
    ''' Runs when the user leaves the code box; it passes the save button, both boxes, the MARCA
    ''' table's column names and the company to a shared routine and shows the message it returns.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODMARCA", "MARCA", "NUMMARCA", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Opens the brand list report in a maximised viewer, ordered by tipo; Show is modeless, so
    ''' this form stays usable.
    ''' </summary>
    Private Sub infMarca()
        Ver = New VerInformes
        reporte = New Reportes.InfMarca
        reporte.SetDataSource(informe.infMarca(tipo, "Listado de Marcas de Productos"))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' A right-click chooses the report order without running the report: typing 2 sets tipo to 1,
    ''' and any other answer, including an empty or cancelled prompt, sets it to 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim msg As String = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If msg = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
