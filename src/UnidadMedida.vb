' Runs a Windows form for keeping measurement-unit records, each with a code and a description.
' Records are read, inserted, changed and deleted through a SentUnidadMedida.UnidadMedida object,
' and the form also offers first/previous/next/last browsing, a search dialog and a printable
' report. The list of keys sits in dtCodigo, and each move copies the current row's fields into
' the two text boxes through short-lived bindings rather than keeping the boxes bound. The caption
' of cmdGrabar doubles as the flag for insert versus modify, and CargarDatos marks when the key
' list must be reloaded. Window state and the two gradient colours are read from ElriVo.xml on
' load and written back when the form closes.
Imports System.ComponentModel
Imports System.Reflection
Public Class UnidadMedida

    ''' <summary>
    ''' Data-access object used for every load, insert, update and delete in this form.
    ''' </summary>
    Dim sentenciaUnidadMedida As New SentUnidadMedida.UnidadMedida
    ''' <summary>
    ''' True when dtCodigo is stale, and VerificarDatos reloads only then; it starts True so the
    ''' first call on load fills the list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Key list the navigation buttons move through; its BindingContext position is the current
    ''' record.
    ''' </summary>
    Dim dtCodigo As System.Data.DataTable
    ''' <summary>
    ''' Holds the one record fetched for the current key, only long enough to copy it into the text
    ''' boxes.
    ''' </summary>
    Dim dtDescripcion As System.Data.DataTable
    ''' <summary>
    ''' Report order picked with a right click on cmdReporte: 1 for the numeric choice, 0 otherwise.
    ''' </summary>
    Dim tipo As Integer
    Dim Color1 As String, Color2 As String

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints so the gradient in OnPaintBackground picks up the new colour.
        Me.Refresh()
        ' Closing saves these names, not the pickers' current colours. ColorGuardado reads
        ' them back.
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bBrush As Brush = Nothing
        ' The empty Catch swallows drawing failures, such as LinearGradientBrush rejecting a
        ' zero-width or zero-height rectangle when the form is shrunk to nothing. The Finally
        ' still disposes any brush that was made.
        Try
            bBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not bBrush Is Nothing Then bBrush.Dispose()
        End Try
    End Sub

    'redibujar
    Private Sub UnidadMedida_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is sized to ClientRectangle, so the whole form is repainted to stretch it
        ' to the new size.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Applies this form's saved window state and gradient colours from ElriVo.xml beside the
    ''' executable. Entries are add nodes under configuration/Usuario keyed by the form's Name, Name
    ''' &amp; "Color1" or Name &amp; "Color2"; for example, a form named UnidadMedida reads the keys
    ''' UnidadMedida, UnidadMedidaColor1 and UnidadMedidaColor2.
    ''' </summary>
    Private Sub Configuraciones()

        Dim ensamblado As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim appPath As String = ensamblado.Location
        Dim infoArchivo As New IO.FileInfo(IO.Path.GetDirectoryName(appPath) & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument()
        ' With no resolver, the loader fetches no external DTDs or entities the file refers to.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(infoArchivo.FullName)
        Dim nodo As Xml.XmlNode

        For Each nodo In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only "1" maximizes; any other value gives a normal window.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the window state and Color1/Color2 back into the same entries Configuraciones reads.
    ''' Only existing add nodes are updated, so a key missing from the file is not created and that
    ''' setting is not kept.
    ''' </summary>
    Private Sub UnidadMedida_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim ensamblado As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim appPath As String = ensamblado.Location
        Dim infoArchivo As New IO.FileInfo(IO.Path.GetDirectoryName(appPath) & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument()
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(infoArchivo.FullName)
        Dim nodo As Xml.XmlNode

        For Each nodo In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stored as "1" for maximized and "0" otherwise, the values Configuraciones
                    ' checks.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is saved back to the path it was loaded from.
        xmlDoc.Save(infoArchivo.FullName)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Escape (character 27) closes the form, which runs
    ''' the Closing handler above.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Browse mode turns on record actions and navigation and turns off Grabar and Cancelar.
    ''' DeshabilitarBotones sets each button to the opposite state.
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
    ''' Edit mode, entered by Nuevo and Modificar; only Grabar and Cancelar stay usable until one of
    ''' them ends the edit.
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
    ''' Reloads the key list for EmpCodigo when CargarDatos is set and refreshes the boxes;
    ''' otherwise it does nothing. Navigation therefore reuses the cached list until a save, cancel
    ''' or delete marks it stale.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            ' dtCodigo must already exist, so Texto has to run before the first call. Each reload
            ' replaces the table object, and BindingContext starts the new table at its first row,
            ' so the earlier position is carried over to it.
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentenciaUnidadMedida.DsRecorrerCodigo(EmpCodigo)
            BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If

    End Sub

    ''' <summary>
    ''' A Tag of 0 means no stored record is shown, and Eliminar refuses to act on it.
    ''' </summary>
    Private Sub Limpiar()

        Me.TextBox1.Tag = 0
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
    End Sub

    ''' <summary>
    ''' Besides setting captions and tool tips, creates the empty dtCodigo and dtDescripcion that
    ''' the binding code later clears and replaces.
    ''' </summary>
    Private Sub Texto()

        Me.dtCodigo = New System.Data.DataTable("CODIGO")
        Me.dtDescripcion = New System.Data.DataTable("DESCRIPCION")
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
        Me.Tool1.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Me.Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Me.Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Me.Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Me.Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Me.Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Me.Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Me.Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Me.Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Me.Tool1.SetToolTip(cmdBuscar, "Busca registros")
        ' Wires Escape-to-close; calling Texto a second time would attach Salir twice.
        AddHandler KeyPress, AddressOf Me.Salir

    End Sub

    ''' <summary>
    ''' Order matters here: Texto creates the tables, Configuraciones restores window and colours,
    ''' and VerificarDatos then loads the list and shows its first row.
    ''' </summary>
    Private Sub UnidadMedida_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Limpiar()
        AsignarEventos(Me)
        Me.Texto()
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
        infUnidadMedida()
    End Sub

    ''' <summary>
    ''' Clears the boxes for a new entry. cmdGrabar keeps its "&amp;Grabar" caption, which makes
    ''' Grabar insert.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The code box is locked so only the description changes. The altered cmdGrabar caption
    ''' switches Grabar and Cancelar to modify behaviour, and TextBox1.Tag keeps the key of the row
    ''' being edited.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Checks that both boxes are non-blank, then inserts or updates depending on cmdGrabar's
    ''' caption. The captions are compared exactly, so renaming either one changes which branch
    ''' runs.
    ''' </summary>
    Private Sub Grabar()
        Dim Txt As String
        If Me.TextBox1.Text.Trim = "" Then
            Txt = "Ingrese un código"
            Mensaje(Txt, Nothing)
            Me.TextBox1.Focus()
            Exit Sub
        End If
        If Me.TextBox2.Text.Trim = "" Then
            Txt = "Ingrese una Descripción"
            Mensaje(Txt, Nothing)
            Me.TextBox2.Focus()
            Exit Sub
        End If
        Dim Res As Boolean

        If Me.cmdGrabar.Text = "&Grabar" Then
            Res = sentenciaUnidadMedida.Insertar(Me.TextBox1.Text, Me.TextBox2.Text, UsuCodigo, EmpCodigo)
            If Res Then
                Txt = "Registro guardado correctamente"
                Mensaje(Txt, Nothing)
            Else
                Txt = "El registro no se ha guardado"
                Mensaje(Txt, Nothing)
                ' On failure the form stays in edit mode with the typed values, so the user can
                ' correct them and retry.
                Exit Sub
            End If
        Else
            ' Val turns the Tag into the numeric key; an empty or non-numeric Tag gives 0.
            Res = sentenciaUnidadMedida.Modificar(CLng(Val(Me.TextBox1.Tag)), Me.TextBox1.Text, Me.TextBox2.Text, UsuCodigo, EmpCodigo)
            If Res Then
                Txt = "Registro Modificado"
                Mensaje(Txt, Nothing)
            Else
                Txt = "Registro No se Modifico"
                Mensaje(Txt, Nothing)
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Marks the list stale. After a modify, the reload waits until the next navigation or
        ' VerificarDatos call.
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            ' VerificarDatos has already shown the carried-over row; this moves to the last row
            ' and redisplays it. For example, with 5 rows, Count - 1 = 4.
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub

    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' In modify mode the boxes show the saved row again.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            ' Cancelling a new entry clears the boxes, but VerificarDatos then reloads the list
            ' and shows its current row. The boxes end up on the record that was visible before
            ' Nuevo.
            Limpiar()
            VerificarDatos()

        End If
    End Sub

    ''' <summary>
    ''' The local Mensaje hides the shared Mensaje routine, which is why the messages below go
    ''' through Principal.Mensaje.
    ''' </summary>
    Private Sub Eliminar()
        Dim Mensaje As frmMensaje
        Dim Txt As String

        ' Acts only when a stored record is shown (Tag not 0) and the confirm dialog answers Yes.
        If Not Val(Me.TextBox1.Tag) = 0 Then
            Mensaje = New frmMensaje
            Mensaje.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            Mensaje.ShowDialog()
            If Mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentenciaUnidadMedida.Eliminar(CLng(Val(Me.TextBox1.Tag)), Me.TextBox1.Text, Me.TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    ' Reloads at the old position, which now holds the row after the deleted one.
                    ' If the last row was deleted, e.g. index 4 of 5, position 4 is held to the
                    ' new last index, 3.
                    VerificarDatos()
                    Txt = "Registro Eliminado"
                    Principal.Mensaje(Txt, Nothing)
                Else
                    Txt = "Registro no fue Eliminado"
                    Principal.Mensaje(Txt, Nothing)
                End If
            End If
            ' Disposed here because ShowDialog leaves the form alive after it closes.
            Mensaje.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each move first calls VerificarDatos so a stale list is reloaded, then sets the position and
    ''' copies the new row into the boxes.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' The CurrencyManager keeps Position within 0..Count-1, so Anterior on the first row or
        ' Siguiente on the last just re-shows that row.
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

    Private Sub Buscar()
        ' Opens the shared search over UNIDADMEDIDA, and only a non-zero Campo_clave_tablas is
        ' loaded. The dtCodigo position is not moved, so the next navigation continues from the
        ' previous row.
        Buscar_Tabla("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar UnidadMedida", "", "", "", "", "", "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            ' Tag is set here because AsignarDataBindsBuscar fills only the Text properties.
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>
    ''' Removes bindings from the form and both boxes so each refresh starts with none.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Copies the current dtCodigo row into the boxes: a Tag binding picks up CODMEDIDA, that key
    ''' fetches the full record, and Text bindings copy NUMMEDIDA and DESMEDIDA. The bindings are
    ''' removed at the end, leaving the copied values in place while typing no longer reaches the
    ''' tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtCodigo, "CODMEDIDA"))
        dtDescripcion.Rows.Clear()
        ' The Tag binding must already be in place, because its value is the key for this lookup.
        dtDescripcion = sentenciaUnidadMedida.DsRecorrerDescripcion(CLng(Val(TextBox1.Tag)))
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMEDIDA"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESMEDIDA"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds but for a key given directly, as from the search or a cancelled
    ''' modify; TextBox1.Tag is left to the caller.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentenciaUnidadMedida.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMEDIDA"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESMEDIDA"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Characters not in StringCadena are swallowed. Enter moves focus to TextBox2 only when
    ''' StringCadena itself contains it, since the blocking test runs first.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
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
    ''' Same filter as TextBox1; an allowed Enter moves focus to cmdGrabar so it can be pressed
    ''' next.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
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
    ''' Up and Down both jump to the other box, since there are only two fields.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'a flecha hacia arriba
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down ' flecha hacia abajo
                TextBox2.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Same as the TextBox1 handler, moving focus back to TextBox1.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'a flecha hacia arriba
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down ' flecha hacia abajo
                TextBox1.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Runs when focus leaves the code box; the text returned by funcion.crear_validated_codigo for
    ''' CODMEDIDA/NUMMEDIDA in UNIDADMEDIDA is shown through Stock.Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim Mensaje As String
        Mensaje = funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", EmpCodigo)
        Stock.Mensaje(Mensaje)
    End Sub

    ''' <summary>
    ''' Builds the infUnidadMedida report from informe.infUnidadMedida, using the order in tipo, and
    ''' shows it in a maximized, non-modal viewer.
    ''' </summary>
    Private Sub infUnidadMedida()
        Ver = New VerInformes
        reporte = New Reportes.infUnidadMedida
        reporte.SetDataSource(informe.infUnidadMedida(CByte(tipo)))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Right-clicking the report button picks the order for the next report. Typing 2 sets tipo to
    ''' 1; any other answer, including a cancelled or empty box, sets it to 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim ent As String = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If ent = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
