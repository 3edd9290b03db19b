' A Windows Forms screen that maintains code-and-description records of the GASTOCOMPRA table
' through a SentGastoCompra.GastoCompra data object: browsing, adding, editing, deleting,
' searching and reporting. Navigation runs over dtCodigo, a list of record keys that is reloaded
' only when CargarDatos is set. AsignarDataBinds looks up the current key's details into
' dtDescripcion and copies them into the two text boxes. HabilitarBotones and DeshabilitarBotones
' switch the form between a browsing state and an editing state, and the Grabar button's caption
' records whether the pending save is an insert or a modification. Window state and the two
' gradient colours are read from an XML file on load and written back when the form closes.
#Region "Imports"
Imports SentGastoCompra.GastoCompra
Imports System.ComponentModel
Imports system.Drawing
Imports system.Drawing.Drawing2D
Imports System.Xml
Imports System.io
Imports System.Reflection
#End Region
Public Class GastoCompra
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "
    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#End Region

    ''' <summary>
    ''' Data-access object used for every list, lookup, insert, update and delete on this form.
    ''' </summary>
    Dim datosGastoCompra As New SentGastoCompra.GastoCompra
    ''' <summary>
    ''' Dirty flag: VerificarDatos reloads dtCodigo only while it is True, so every change that
    ''' alters the record set must set it before navigating again.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Key list that the navigation buttons move through. Its BindingContext position is the
    ''' current record.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Holds the details of the single record currently shown, refetched by key on each move.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infGastoCompra. It is 0 by default and 1 after a right-click
    ''' choice of "2".
    ''' </summary>
    Dim tipo As Integer
    Dim Color1, Color2 As String

    ''' <summary>
    ''' Repainting is needed because OnPaintBackground draws its gradient from these two colour
    ''' controls.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        ' The colour names kept here are what GastoCompra_Closing saves and what ColorGuardado reads back in
        ' Configuraciones.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor instead
    ''' of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As Brush = Nothing
        Try
            lgBrush = New System.Drawing.Drawing2D.LinearGradientBrush( _
            Me.ClientRectangle, _
            TopLeftColor.Color, _
            BottomRightColor.Color, _
            LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally so it is released even when construction or filling
            ' fails.
            If Not (lgBrush Is Nothing) Then lgBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so it must be redrawn whenever the size changes.
    ''' </summary>
    Private Sub GastoCompra_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Applies saved settings whose keys are built from the form's Name. For a form named
    ''' GastoCompra, the keys are "GastoCompra" (value "1" means maximized, anything else means
    ''' normal), "GastoCompraColor1" and "GastoCompraColor2".
    ''' </summary>
    Private Sub Configuraciones()
        Dim miAsm As [Assembly] = [Assembly].GetExecutingAssembly
        ' Configuraciones and GastoCompra_Closing use the same file next to the running assembly. It must
        ' exist and hold configuration/Usuario; otherwise Load or the For Each over a missing node
        ' throws.
        Dim info As New FileInfo(Path.GetDirectoryName(miAsm.Location) & "\ElriVo.xml")
        Dim configXmlDocument As New XmlDocument()
        ' With no resolver, Load does not fetch external resources such as DTDs referenced by the
        ' file.
        configXmlDocument.XmlResolver = Nothing
        Dim xmlnode As XmlNode
        configXmlDocument.Load(info.FullName)
        ' Only "add" elements are examined, and one element can match at most one of the three key
        ' forms.
        For Each xmlnode In configXmlDocument("configuration")("Usuario")
            If xmlnode.Name = "add" Then
                If xmlnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If xmlnode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(xmlnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(xmlnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes values back only into "add" entries that already exist for this form. Missing keys
    ''' are not created, so the file must already contain them.
    ''' </summary>
    Private Sub GastoCompra_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim miAsm As [Assembly] = [Assembly].GetExecutingAssembly
        Dim info As New FileInfo(Path.GetDirectoryName(miAsm.Location) & "\ElriVo.xml")
        Dim configXmlDocument As New XmlDocument()
        configXmlDocument.XmlResolver = Nothing
        configXmlDocument.Load(info.FullName)
        For Each xmlnode As XmlNode In configXmlDocument("configuration")("Usuario")
            If xmlnode.Name = "add" Then
                If xmlnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlnode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    xmlnode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    xmlnode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The document is saved even when no key matched, rewriting the file unchanged.
        configXmlDocument.Save(info.FullName)
    End Sub
    ''' <summary>
    ''' Attached in Texto with AddHandler rather than Handles. Pressing Esc (code 27) closes the
    ''' form, which also triggers the settings save in GastoCompra_Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browsing state: every action is available except Grabar and Cancelar. DeshabilitarBotones
    ''' sets the exact opposite.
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
    ''' Reloads the key list only when CargarDatos is set and keeps the previous index. Reassigning
    ''' dtCodigo creates a new binding manager, so the old position has to be re-applied to it. For
    ''' example, if the user was at index 3 before an edit, the reload returns to index 3, or to the
    ''' last row if the list is now shorter, because the currency manager clamps positions.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = datosGastoCompra.DsRecorrerCodigo(EmpCodigo)
            BindingContext(dtCodigo).Position = posicion
            Call AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    Private Sub Limpiar()
        ' A Tag of 0 marks that no stored record is loaded. Eliminar relies on it to do nothing.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub
    ''' <summary>
    ''' Besides captions and tooltips, this creates both DataTables, so it must run before
    ''' VerificarDatos or AsignarDataBinds touches them.
    ''' </summary>
    Private Sub Texto()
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
    ''' Order matters here: Texto creates the tables and the Esc handler, Configuraciones restores
    ''' layout, and only then does VerificarDatos load the keys and show the first record.
    ''' </summary>
    Private Sub GastoCompra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Limpiar()
        Call AsignarEventos(Me)
        Call Texto()
        Call Configuraciones()
        Call HabilitarBotones()
        Call VerificarDatos()
    End Sub
    Private Sub cmdNuevo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub
    Private Sub cmdReporte_Click(ByVal eventsender As System.Object, ByVal eventargs As System.EventArgs) Handles cmdReporte.Click
        Call infConcepto()
    End Sub
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' The code box is locked so the key stays fixed. The caption change is what makes Grabar call
    ''' Modificar instead of Insertar.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Both fields must be non-blank. On a data-layer failure it exits while the form stays in
    ''' editing state, so the user can correct the entry or cancel.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código", Nothing)
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción", Nothing)
            TextBox2.Focus()
            Exit Sub
        End If
        ' The button caption is the only record of which mode is active: "&Grabar" comes from
        ' Nuevo or Texto, and "&Grabar Mod." from Modificar.
        If cmdGrabar.Text = "&Grabar" Then
            If datosGastoCompra.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente", Nothing)
            Else
                Mensaje("El registro no se ha guardado", Nothing)
                Exit Sub
            End If
        Else
            ' The stored key comes from TextBox1.Tag, which was filled when the record was
            ' displayed. The visible code is sent only as data.
            If datosGastoCompra.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado", Nothing)
            Else
                Mensaje("Registro No se Modifico", Nothing)
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Set before the branches below so the following VerificarDatos reloads the list that now
        ' includes the change.
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            ' After an insert, the list is reloaded and the last position is shown, on the
            ' assumption that the new record sorts to the end of DsRecorrerCodigo's result.
            Limpiar()
            VerificarDatos()
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If

    End Sub
    ''' <summary>
    ''' Leaves editing state. In modification mode it restores the unsaved fields from the stored
    ''' record identified by the Tag. In insert mode it clears the fields and returns to the
    ''' remembered list position.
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
        ' Val of the Tag is used as a Boolean, so any nonzero key counts as a loaded record, and 0
        ' skips the whole deletion.
        If Val(TextBox1.Tag) Then
            Dim frmMsg As New frmMensaje
            frmMsg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            Dim resultado As DialogResult = frmMsg.ShowDialog()
            ' The dialog is disposed right after its result is read. Only Yes goes ahead.
            frmMsg.Dispose()
            If resultado = DialogResult.Yes Then
                If datosGastoCompra.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado", Nothing)
                Else
                    Mensaje("Registro no fue Eliminado", Nothing)
                End If
            End If
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' VerificarDatos first makes sure the list is current. Position changes are clamped by the
    ''' currency manager, so Anterior at the first row and Siguiente at the last row leave the
    ''' position unchanged.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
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
        ' Opens the shared search with this table's description, key and code columns.
        ' Campo_clave_tablas then holds the chosen key, and 0 is treated as no selection.
        Call Buscar_Tabla("GASTOCOMPRA", "DESGASTO", "CODGASTO", "NUMGASTO", "Buscar Gasto de Compra", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
    Private Sub LimpiarDatabinds()
        ' The form's own bindings are cleared too, so no binding from an earlier pass survives.
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Binding Tag to CODGASTO copies the current row's key, for example 15, which is then used to
    ''' fetch that record's details. The two Text bindings copy NUMGASTO and DESGASTO into the
    ''' boxes. Clearing all bindings at the end keeps the copied values but detaches the controls,
    ''' so typing never writes back into the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Call LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODGASTO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = datosGastoCompra.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMGASTO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESGASTO"))
        Call LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same one-shot copy as AsignarDataBinds, but by an explicit key. It does not move the list
    ''' position and does not touch TextBox1.Tag, so callers set the Tag themselves when needed.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        Call LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = datosGastoCompra.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMGASTO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESGASTO"))
        Call LimpiarDatabinds()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal eventsender As System.Object, ByVal eventargs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(eventargs.KeyChar)
        ' Any character not found in StringCadena is discarded by marking the key press handled.
        ' Enter moves focus on to the description box.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            eventargs.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal eventsender As System.Object, ByVal eventargs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(eventargs.KeyChar)
        ' Same character filter as TextBox1. Enter moves focus to Grabar, so the entry can be
        ' saved from the keyboard.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then
            eventargs.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' With only two fields, both Up and Down just switch to the other box.
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
                eventArgs.Handled = True
            Case System.Windows.Forms.Keys.Up
                TextBox2.Focus()
                eventArgs.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Down
                TextBox1.Focus()
                eventArgs.Handled = True
            Case System.Windows.Forms.Keys.Up
                TextBox1.Focus()
                eventArgs.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox1.Validated
        Dim valor As String
        ' Hands the buttons, both boxes and the table and column names to a shared routine and
        ' shows whatever text it returns.
        valor = funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODGASTO", "GASTOCOMPRA", "NUMGASTO", EmpCodigo)
        Mensaje(valor, Nothing)
    End Sub
    ''' <summary>
    ''' Opens a maximized report viewer filled from informe.infGastoCompra, using the order
    ''' currently stored in tipo.
    ''' </summary>
    Private Sub infConcepto()
        ver = New VerInformes
        reporte = New Reportes.infGastoCompra
        reporte.SetDataSource(informe.infGastoCompra(tipo))
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim b As String
            ' Entering "2" selects tipo 1. Any other input, including "1", an empty entry or
            ' Cancel, resets tipo to 0.
            b = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If b = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

End Class
