' Shows business-line records one at a time, each a code and a description, and lets the user add,
' edit, delete, search, step through and print them, over a diagonal gradient background. A list
' of codes in dtCodigo drives navigation through the form's BindingContext position. Each move
' copies the current record into the two text boxes from a per-code lookup held in dtDescripcion.
' The caption of cmdGrabar doubles as the mode flag: "&Grabar" means insert and "&Grabar Mod."
' means modify, and both Grabar and Cancelar branch on it. Window state and both gradient colors
' are read from an XML settings file at load and written back when the form closes.
Imports System.IO

Public Class LineaNegocioCliPro
    ''' <summary>
    ''' Data-access object behind every database call here: list of codes, one record's description,
    ''' insert, modify and delete.
    ''' </summary>
    Private sentLinea As New SentLineaNegocio.LineaNegocio
    ''' <summary>
    ''' Reload flag for VerificarDatos. It starts True so the first load fetches the list, and save,
    ''' cancel and delete set it True again so the next navigation sees their changes.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds one row per code (column CODLINEA). Its currency-manager position is the form's notion
    ''' of the current record.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Holds the number and description of the current code only, refetched on every move.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to the report source: 1 after the user types 2 on right-click, otherwise
    ''' 0.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Color names captured only in ColorChanged and written to the settings file on close.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Refresh forces a repaint so OnPaintBackground redraws the gradient with the new pair of
    ''' colors.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        ' Color.Name gives a known color name, or an ARGB hex string for a custom color; that
        ' string is what the closing handler stores.
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a gradient running from the top-left color to the
    ''' bottom-right color. A zero-size client area, as when minimized, makes the brush constructor
    ''' throw. The empty Catch then leaves the background unpainted for that pass, and Finally still
    ''' disposes any brush that was made.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim backBrush As Brush = Nothing
        Try
            backBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(backBrush, ClientRectangle)
        Catch
        Finally
            If Not backBrush Is Nothing Then backBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so every resize needs a full repaint to stretch
    ''' it.
    ''' </summary>
    Private Sub LineaNegocioCliPro_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Applies saved settings by matching each "add" entry's key exactly. A value of "1" under the
    ''' form's own key means maximized, and any other value means normal. Missing keys leave the
    ''' designer defaults in place.
    ''' </summary>
    Private Sub Configuraciones()
        Dim EnsamblyActual As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim NameEns As String = EnsamblyActual.Location
        Dim oPath As String = NameEns
        oPath = Path.GetDirectoryName(NameEns)
        ' Settings live in ElriVo.xml beside the executing assembly. It is read at load and
        ' rewritten at close, under the keys Name, Name + "Color1" and Name + "Color2". The
        ' designer sets Name to "LineaNegocio", not the class name.
        Dim FicheroXML As FileInfo = New FileInfo(oPath & "\ElriVo.xml")
        Dim DocXML As New Xml.XmlDocument
        ' Without a resolver, Load does not fetch external DTDs or entities referenced by the
        ' file.
        DocXML.XmlResolver = Nothing
        DocXML.Load(FicheroXML.FullName)
        ' Only "add" children of configuration/Usuario are considered; comments and other elements
        ' are skipped by the Name test.
        For Each hijo As Xml.XmlNode In DocXML("configuration")("Usuario")
            If hijo.Name = "add" Then
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If hijo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(hijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(hijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It reloads the file, overwrites the value of each matching existing
    ''' key with 1 or 0 for the window state and with the two color names, then saves the whole
    ''' document. No keys are created here, so an entry absent from the file is never stored.
    ''' </summary>
    Private Sub LineaNegocioCliPro_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim EnsamblyActual As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim NameEns As String = EnsamblyActual.Location
        Dim oPath As String = NameEns
        oPath = Path.GetDirectoryName(NameEns)
        Dim FicheroXML As FileInfo = New FileInfo(oPath & "\ElriVo.xml")
        Dim DocXML As New Xml.XmlDocument
        DocXML.XmlResolver = Nothing
        DocXML.Load(FicheroXML.FullName)
        For Each hijo As Xml.XmlNode In DocXML("configuration")("Usuario")
            If hijo.Name = "add" Then
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If WindowState = FormWindowState.Maximized Then
                        hijo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        hijo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    hijo.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    hijo.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        DocXML.Save(FicheroXML.FullName)
    End Sub
    ''' <summary>
    ''' Wired to the form's KeyPress in Texto. The Escape character code is 27, the same number as
    ''' Keys.Escape, so the comparison closes the form on Esc.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim cod_tecla As Short
        cod_tecla = Asc(e.KeyChar)
        If cod_tecla = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse mode: every command except save and cancel is enabled. DeshabilitarBotones sets the
    ''' exact opposite of each flag.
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
    ''' Edit mode: only save and cancel stay usable, so navigation cannot move the current record
    ''' away during an edit.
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
    ''' Refetches the code list only when flagged. It keeps the old position index and applies it to
    ''' the new table's currency manager. CurrencyManager clamps out-of-range positions, so after a
    ''' delete from the end, index 7 on a list now of 7 rows lands on row 6. The current record is
    ''' then redisplayed.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = BindingContext.Item(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentLinea.DsRecorrerCodigo(EmpCodigo)
            BindingContext.Item(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Tag 0 is the "no record loaded" marker that Eliminar checks before deleting.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub
    ''' <summary>
    ''' Creates the two empty tables before VerificarDatos first reads and clears them, so Load must
    ''' call this before VerificarDatos.
    ''' </summary>
    Private Sub Texto()
        Me.Text = PRODUCTO2
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Me.Label1.Text = "Código"
        Me.Label2.Text = "Descripción"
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
    ''' Order matters: the tables and settings must exist before the buttons are set and the first
    ''' reload binds a record.
    ''' </summary>
    Private Sub LineaNegocioCliPro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
        infLinea()
    End Sub
    ''' <summary>
    ''' cmdGrabar keeps the "&amp;Grabar" caption here, which is what makes Grabar insert rather
    ''' than modify.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' The code box is locked so only the description changes. The changed caption tells Grabar and
    ''' Cancelar that this is a modification of the record whose key is in Tag.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Validates both fields, then inserts or modifies according to the caption. On a failed
    ''' database call it exits while still in edit mode so the user can retry or cancel. After
    ''' success it returns to browse mode; an insert also reloads the list and jumps to its last
    ''' row.
    ''' </summary>
    Private Sub Grabar()
        Dim Reg As Boolean
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
        Else
            If cmdGrabar.Text = "&Grabar" Then
                Reg = sentLinea.Insertar(TextBox1.Text, TextBox2.Text, "Linea de Negocio", UsuCodigo, EmpCodigo)
                If Reg = True Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    Exit Sub
                End If
            Else
                ' Val(Tag) is the key set by AsignarDataBinds or Buscar for the record being
                ' edited.
                Reg = sentLinea.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, "Linea de Negocio", UsuCodigo, EmpCodigo)
                If Reg = True Then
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
            ' The caption must be tested before it is reset, since it is the only record of which
            ' path just ran.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                ' Moves to the last row of the freshly reloaded list and displays it.
                BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
                AsignarDataBinds()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit mode. A cancelled modification rereads the same record by its key, discarding
    ''' typed changes. A cancelled insert clears the boxes and reloads, which redisplays the record
    ''' at the kept list position.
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
    ''' Only runs when a record is loaded (nonzero Tag) and the confirmation dialog returns Yes.
    ''' After a successful delete, the reload shows the record now at the old, clamped position.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim dialogresult As New frmMensaje
            dialogresult.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            dialogresult.ShowDialog()
            If dialogresult.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                If sentLinea.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, PRODUCTO2, UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            dialogresult.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each navigation step first refreshes the list if flagged, then moves the position, then
    ''' copies the new current record into the boxes.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Buscar_Tabla leaves the chosen key in the shared Campo_clave_tablas, with 0 meaning nothing
    ''' was chosen. Only Tag and the boxes change; the list position is not moved, so the next step
    ''' continues from where browsing left off.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar " + PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
    Private Sub LimpiarDatabinds()
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Binding Tag to CODLINEA pushes the current row's code into Tag at once. That code then
    ''' fetches the description row, whose NUMLINEA and DESLINEA flow into the boxes. For example,
    ''' current CODLINEA 15 gives Tag 15, then DsRecorrerDescripcion(15). The final clear removes
    ''' all bindings but leaves the values, so later typing never writes back into either table.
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
    ''' Same display step for a key chosen outside the list; dtCodigo and its position are left
    ''' untouched.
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
    ''' Swallows any character not found in the shared StringCadena set by marking the event
    ''' handled. An allowed Enter moves focus to the description.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = Keys.Enter Then
                TextBox2.Focus()
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same filter; an allowed Enter moves focus to the save button.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = Keys.Enter Then
                cmdGrabar.Focus()
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' With only two fields, both Up and Down jump to the other box, and Handled stops the default
    ''' caret movement.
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
    ''' Delegates the code check to the shared helper, passing the table and column names for this
    ''' entity, and shows whatever it returns through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(CType(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODLINEANEGOCIO", "LINEANEGOCIO", "NUMLINEANEGOCIO", EmpCodigo), String))
    End Sub
    ''' <summary>
    ''' Builds the listing with the order in tipo and opens it in a maximized, non-modal viewer with
    ''' the group tree hidden.
    ''' </summary>
    Private Sub infLinea()
        Dim titulo As String = "Listado de Linea de Negocio"
        Ver = New VerInformes
        reporte = New Reportes.infLinea
        reporte.SetDataSource(informe.infLineaNegocio(tipo, titulo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' A right-click only chooses the order and does not raise Click. Entering 2 sets tipo 1, and
    ''' any other reply, including a cancelled prompt that returns an empty string, sets 0. A later
    ''' left-click prints with the last choice.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim Seleccion As String = InputBox("Ingrese el orden del reporte" & Chr(13) & Chr(10) _
                   & "1 Orden Alfabético" & Chr(13) & Chr(10) _
                   & "2 Orden Numerico")
            If Seleccion = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
