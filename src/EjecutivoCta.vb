''' <summary>
''' Windows form for browsing and editing the rows of the EJECUTIVOCTA table, each shown as a number
''' and a description, with buttons to add, modify, delete, search, step through rows and open a
''' report. The list of keys lives in dtCodigo, and the BindingContext position on it is the current
''' row; each move re-reads that row's fields into dtDescripcion and copies them into the two text
''' boxes. CargarDatos marks the key list as stale so that the next VerificarDatos reloads it. The
''' caption of cmdGrabar tells Grabar and Cancelar whether an insert or a modification is under way.
''' Window state and the two background gradient colours are read from ElriVo.xml on load and
''' written back on closing.
''' </summary>
Public Class EjecutivoCta


    Private SentEjecutivo As New SentEjecutivoCta.EjecutivoCta
    ''' <summary>
    ''' True means dtCodigo must be re-read before use; Grabar, Cancelar and Eliminar set it after
    ''' the data may have changed, and VerificarDatos clears it after reloading.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Its CODEJECUTIVOCTA column supplies the key of each row, and the BindingContext position on
    ''' this table is the record on display.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Report order chosen by right-clicking cmdReporte: 1 after the user enters 2, otherwise 0,
    ''' which is also the value until the first choice.
    ''' </summary>
    Private tipo As Integer
    '------------------------------------------------------------------------------------
    '   Variables usadas para el manejo de Colores
    '-------------------------------------------------------------------------------------
    Dim Color1, Color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        '----------------------------------------------------------------
        '   Este procedimiento se dispara cuando cambian los 
        '   colores, tanto para el BottomRight y el TopLeftColor
        '----------------------------------------------------------------

        ' Cuando ocurre el evento ColorChanged, llama al método Refresh para hacer pintar
        ' de nuevo el formulario, por tanto se esta llamando
        ' a WM_PAINT que a la vez llama al método OnPaintBackground.
        Me.Refresh()

        ' The names are kept so EjecutivoCta_Closing can store them. Configuraciones turns them back into
        ' colours with ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Paints the whole client area from TopLeftColor at the top-left corner to BottomRightColor at
    ''' the bottom-right, in place of the plain back colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        '----------------------------------------------------------------
        '   llena el background usando el gradiante brush
        '   usando los colores escogidos en tiempo de ejecución
        '----------------------------------------------------------------

        ' Crear pincel de gradiante

        Dim gradientBrush As Brush

        Try
            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' Pintar todo el rectángulo ClientRectangle con el pincel de gradiante

            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
        Catch
        Finally
            ' A brush is created on every repaint, so the Finally block disposes it whether or not
            ' painting succeeded.
            If Not (gradientBrush Is Nothing) Then
                gradientBrush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so after a resize the whole form is repainted to
    ''' stretch it over the new size.
    ''' </summary>
    Private Sub EjecutivoCta_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Applies the saved window state and colours during load, so the form opens with them.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Nodo As Xml.XmlNode
        Dim ensamblado As System.Reflection.Assembly
        Dim actualizador As System.IO.FileInfo
        Dim RutaAcceso As String

        ensamblado = System.Reflection.Assembly.GetExecutingAssembly()
        RutaAcceso = ensamblado.Location
        RutaAcceso = System.IO.Path.GetDirectoryName(RutaAcceso)
        actualizador = New System.IO.FileInfo(RutaAcceso + "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument()
        doc.Load(actualizador.FullName)

        ' Settings live in ElriVo.xml beside the assembly, under configuration/Usuario. The key
        ' is the form name for window state ("1" means maximized), and the form name plus Color1
        ' or Color2 for the gradient colours.
        For Each Nodo In doc.Item("configuration").Item("Usuario")
            ' Only add elements are read, so any other child node under Usuario is skipped.
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than 1, including 0, opens the form in normal state.
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Saves the settings by rewriting the value of matching add entries in the same file
    ''' Configuraciones reads; a key not already present in the file is not added.
    ''' </summary>
    Private Sub EjecutivoCta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Nodo As Xml.XmlNode
        Dim ensamblado As System.Reflection.Assembly
        Dim actualizador As System.IO.FileInfo
        Dim RutaAcceso As String

        ensamblado = System.Reflection.Assembly.GetExecutingAssembly()
        RutaAcceso = ensamblado.Location
        RutaAcceso = System.IO.Path.GetDirectoryName(RutaAcceso)
        actualizador = New System.IO.FileInfo(RutaAcceso + "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument()
        doc.Load(actualizador.FullName)

        For Each Nodo In doc.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only a maximized window is stored as 1; a normal or minimized one is stored
                    ' as 0, which Configuraciones reopens as normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 hold the names recorded by ColorChanged, so they reflect
                    ' the last colour change made while the form was open.
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' The whole document is written back over the file, so entries for other forms are kept as
        ' they were loaded.
        doc.Save(actualizador.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character 27 is Escape, which closes the form and
    ''' so leads to the settings save in EjecutivoCta_Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 27 Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Browse mode: everything except Grabar and Cancelar is enabled, and DeshabilitarBotones sets
    ''' the exact opposite for edit mode.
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
    ''' Edit mode leaves only Grabar and Cancelar usable, so the user must save or cancel before
    ''' navigating, searching, deleting or reporting.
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
    ''' Reloads the key list only when CargarDatos is True, keeping the current index and then
    ''' showing that row.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            ' dtCodigo must already exist, which is why Texto runs before VerificarDatos in EjecutivoCta_Load.
            ' CargarDatos starts True, so the first call always loads.
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = SentEjecutivo.DsRecorrerCodigo(EmpCodigo)
            ' Restoring the old index keeps the user near the same record: at index 3 before the
            ' reload, the form shows index 3 of the new list, and if the new list is shorter the
            ' binding manager clamps it to the last row.
            BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Tag 0 means no record is loaded; Eliminar checks it before offering to delete.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    ''' <summary>
    ''' Creates the two empty tables used before the first load, sets captions and tooltips, and
    ''' attaches Salir to the form's KeyPress.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("Codigo")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Código"
        Label2.Text = "Descripción"

        ' The & marks the Alt access key; the exact caption &Grabar is also what Grabar and
        ' Cancelar compare against to detect insert mode, so it must stay in step with those
        ' checks.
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

    ''' <summary>
    ''' Limpiar puts 0 in Tag first, and VerificarDatos runs last so the first row of the freshly
    ''' loaded list appears with the browse-mode buttons already enabled.
    ''' </summary>
    Private Sub EjecutivoCta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Texto()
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
        infEjecutivo()
    End Sub

    ''' <summary>
    ''' Starts insert mode; cmdGrabar keeps its &amp;Grabar caption, so Grabar will insert.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Starts modify mode: the code box is locked, the key stays in TextBox1.Tag, and the changed
    ''' caption routes Grabar to an update and Cancelar to a reload of this record.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Saves in the mode chosen by the cmdGrabar caption after both boxes are checked for non-blank
    ''' text; on a failed insert or update it returns while still in edit mode, so the user can
    ''' retry or cancel.
    ''' </summary>
    Private Sub Grabar()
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
            If SentEjecutivo.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            ' Val turns the key held in Tag since the last display into a number for the update.
            If SentEjecutivo.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()

        cmdNuevo.Focus()
        ' The data changed, so the key list is marked stale for the next VerificarDatos.
        CargarDatos = True

        ' After an update the edited values stay on screen and only the caption is reset; after an
        ' insert the list is reloaded and the last row is shown, for example position 7 with 8
        ' rows.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If

    End Sub

    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()

        cmdNuevo.Focus()
        CargarDatos = True

        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            ' In modify mode the record is re-read by the key still in Tag, discarding what the
            ' user typed.
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            ' In insert mode the boxes are cleared, the list reloads, and the row at the kept
            ' index is shown again.
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    Private Sub Eliminar()
        Dim frm As frmMensaje
        ' Tag 0 means nothing is displayed, so there is nothing to delete and only the focus
        ' moves.
        If Val(TextBox1.Tag) <> 0 Then
            frm = New frmMensaje
            frm.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.Yes Then
                ' On success the list is reloaded and the row now at the same index is shown,
                ' clamped to the end of the list.
                If SentEjecutivo.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            frm.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation first reloads the list if it is stale, then moves the position and
    ''' redisplays that row.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' At index 0, subtracting 1 does not go before the first row because the binding manager
        ' clamps the position; Siguiente is held at the last row the same way.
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

    Private Sub Buscar()
        Buscar_Tabla("EJECUTIVOCTA", "DESEJECUTIVO", "CODEJECUTIVOCTA", "NUMEJECUTIVO", "Buscar Ejecutivo de Cuenta ", "", "", "", "", "", "", "", "", "", "", "", "")
        ' A nonzero Campo_clave_tablas after the search is taken as the key to show; 0 leaves the
        ' display as it was.
        If Campo_clave_tablas <> 0 Then

            ' The key goes into Tag directly because AsignarDataBindsBuscar fills only the text
            ' boxes, while Modificar, Eliminar and Cancelar read the key from Tag.
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas) 'funcion creada solo para buscar
        End If
    End Sub

    ''' <summary>
    ''' Removes every binding from the form and both boxes; the values already copied into the
    ''' controls stay.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Binding Tag to dtCodigo copies the current row's key into TextBox1.Tag, which is then used
    ''' to fetch that record's number and description; the final clear detaches the boxes so typing
    ''' does not write into either table, and Tag keeps the key.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODEJECUTIVOCTA"))

        dtDescripcion.Rows.Clear()
        ' The key is read from Tag only after the binding above has filled it, so these steps
        ' cannot swap places.
        dtDescripcion = SentEjecutivo.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMEJECUTIVO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESEJECUTIVO"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Shows a known key the same way as AsignarDataBinds but leaves Tag and the list position
    ''' alone; callers set Tag themselves when needed.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()

        dtDescripcion.Clear()
        dtDescripcion = SentEjecutivo.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMEJECUTIVO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESEJECUTIVO"))
        LimpiarDatabinds()

    End Sub

    ''' <summary>
    ''' Only characters found in StringCadena get through; any other is swallowed by marking the
    ''' event handled, and Enter moves to TextBox2 only when Enter is itself in StringCadena.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as TextBox1, except that an allowed Enter moves focus to cmdGrabar so the record
    ''' can be saved from the keyboard.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            cmdGrabar.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Both arrows move to the other box, so Up and Down simply toggle between the two fields.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Mirror of TextBox1_KeyDown, completing the two-box cycle.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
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
    ''' Runs when focus leaves the code box; whatever text funcion.crear_validated_codigo returns
    ''' for this table, its key and number columns and the company is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODEJECUTIVOCTA", "EJECUTIVOCTA", "NUMEJECUTIVO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Builds the report from informe.infEjecutivoCta using the order in tipo and shows it in a
    ''' maximized viewer without its group tree; Show is not modal, so this form stays usable.
    ''' </summary>
    Private Sub infEjecutivo()
        Ver = New VerInformes
        reporte = New Reportes.infEjecutivoCta
        reporte.SetDataSource(informe.infEjecutivoCta(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False

        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        ' A right click only sets the order for the next report: an answer of 2 selects tipo 1,
        ' and any other answer, including a cancelled prompt, selects tipo 0; the report itself
        ' opens on Click.
        If e.Button = MouseButtons.Right Then
            Dim vOrden As String = InputBox("Ingrese el orden del reporte" & vbNewLine & "1 Orden Alfabético" & vbNewLine & "2 Orden Numerico")
            If vOrden = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
