' Windows Forms maintenance screen for cobrador records: it browses, creates, edits and deletes
' them through a SentCobrador.SentCobrador instance and opens a list report. Navigation works on
' dtCodigo, a table of record keys that is refetched only when CargarDatos is set. Each move binds
' TextBox1.Tag to the current key, fetches that record into dtDescripcion and copies its fields
' into the controls. The cmdGrabar caption doubles as the mode flag: "&Grabar" inserts and
' "&Grabar Mod." updates, while HabilitarBotones and DeshabilitarBotones switch between the browse
' and edit button sets. Window state and the two gradient colours are read from ElriVo.xml on load
' and written back on closing.
Imports SentCobrador
Imports System.Drawing.Drawing2D
Imports Stock.Reportes

Partial Public Class Cobrador

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Data access object used for every load, insert, update and delete on this form.
    ''' </summary>
    Dim sentCobrador As New SentCobrador.SentCobrador
    ''' <summary>
    ''' True whenever dtCodigo must be refetched. It starts True so the first VerificarDatos on load
    ''' fills the list, and saving, cancelling and deleting set it again.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Key list that the navigation buttons move through; its CurrencyManager position marks the
    ''' current record.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Holds the single record fetched for the current key and is replaced on every bind.
    ''' </summary>
    Dim dtDescripcion As DataTable

    ''' <summary>
    ''' Repaints the gradient and keeps the colour names. Cobrador_Closing writes the current colour names to the file.
    ''' Configuraciones reads them back with ColorGuardado. Color1 and Color2 stay Nothing until a
    ''' colour is changed.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Topleftcolor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' Any exception while building or filling is swallowed, such as the brush constructor
    ''' rejecting a zero-size client rectangle, so painting never fails. The Finally disposes the
    ''' brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush

        Try
            brush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)


            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Refresh forces a repaint so the gradient is recomputed for the new client size.
    ''' </summary>
    Private Sub Cobrador_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

#Region "Configuraciones del Form"
    ''' <summary>
    ''' Report order passed to informe.infCobrador: 0 by default, and 1 after the user enters "2" in
    ''' the right-click prompt on cmdReporte.
    ''' </summary>
    Dim tipo As Integer
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly folder. Entries under configuration/Usuario are keyed by
    ''' the form Name, Name+"Color1" and Name+"Color2". A value of "1" means maximised. Missing keys
    ''' leave the designer defaults.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Assembly1 As System.Reflection.Assembly
        Assembly1 = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Fil As IO.FileInfo
        Dim sRuta As String
        With Assembly1
            sRuta = Assembly1.Location
            Dim sPath As String
            sPath = sRuta
            sPath = IO.Path.GetDirectoryName(sRuta)
            Fil = New IO.FileInfo(sPath + "\ElriVo.xml")
        End With
        Dim LReporteXml As New Xml.XmlDocument
        Dim node As Xml.XmlNode
        ' XmlDocument.Load throws when the file is missing or malformed, and the exception
        ' propagates out to Cobrador_Load.
        LReporteXml.Load(Fil.FullName)
        ' Only "add" children are considered and unknown keys are skipped. If a key appears twice,
        ' it is applied in document order, so the last one wins.
        For Each node In LReporteXml.Item("configuration")("Usuario")
            If node.Name = "add" Then
                Select Case node.Attributes.GetNamedItem("key").Value
                    Case Me.Name.ToString
                        If node.Attributes.GetNamedItem("value").Value = "1" Then
                            Me.WindowState = FormWindowState.Maximized
                        Else
                            Me.WindowState = FormWindowState.Normal
                        End If
                    Case Me.Name.ToString + "Color1"
                        TopLeftColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                    Case Me.Name.ToString + "Color2"
                        BottomRightColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rewrites only keys that already exist in ElriVo.xml and never adds new ones. WindowState 2
    ''' is Maximized.
    ''' </summary>
    Private Sub Cobrador_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Assembly1 As System.Reflection.Assembly
        Assembly1 = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Fil As IO.FileInfo
        Dim sRuta As String
        With Assembly1
            sRuta = Assembly1.Location
            Dim sPath As String
            sPath = sRuta
            sPath = IO.Path.GetDirectoryName(sRuta)
            Fil = New IO.FileInfo(sPath + "\ElriVo.xml")
        End With
        Dim LReporteXml As New Xml.XmlDocument
        Dim node As Xml.XmlNode
        LReporteXml.Load(Fil.FullName)
        For Each node In LReporteXml.Item("configuration")("Usuario")
            If node.Name = "add" Then
                Select Case node.Attributes.GetNamedItem("key").Value
                    Case Me.Name.ToString
                        If Me.WindowState = 2 Then
                            node.Attributes.GetNamedItem("value").Value = "1"
                        Else
                            node.Attributes.GetNamedItem("value").Value = "0"
                        End If
                    Case Me.Name.ToString + "Color1"
                        ' Color.Name gives a known-colour name or, for other colours, a hex ARGB
                        ' string; Configuraciones later hands this text to ColorGuardado.
                        node.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                    Case Me.Name.ToString + "Color2"
                        node.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End Select
            End If
        Next
        ' The whole document is saved back to the same path even when no key matched, so entries
        ' for other forms are kept as they were loaded.
        LReporteXml.Save(Fil.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Escape (character 27) closes the form, which
    ''' raises Closing and so saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case CShort(Asc(e.KeyChar))
            Case 27
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Browse-mode button set: everything except Grabar and Cancelar is enabled. TextBox3_Validated
    ''' relies on cmdGrabar.Enabled to tell the two modes apart.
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
    ''' Edit-mode button set, the exact inverse of HabilitarBotones, so only Grabar and Cancelar can
    ''' be pressed until the edit ends.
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
    ''' The position is read from the old table's manager before dtCodigo is replaced, because the
    ''' new table gets its own manager. Restoring that position keeps the same row index; for
    ''' example, a user on row 3 sees row 3 of the fresh list.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentCobrador.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Tag 0 on TextBox1 means no record is loaded, which Eliminar checks, and Tag 0 on TextBox3
    ''' means no user is chosen. Both type boxes start checked, so Grabar's at-least-one check
    ''' passes by default.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox3.Tag = 0
        CheckBox1.Checked = True
        CheckBox2.Checked = True
    End Sub

    ''' <summary>
    ''' Besides setting captions and tooltips, this creates the two empty tables. It must run before
    ''' VerificarDatos, which passes dtCodigo to BindingContext.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Usuario del Sistema"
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
        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Order matters here. Texto creates the tables before VerificarDatos reads them, and
    ''' Configuraciones applies the saved window state and colours before the first record is shown
    ''' in browse mode.
    ''' </summary>
    Private Sub Cobrador_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Principal.AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()

    End Sub
#End Region

#Region "Botones del Toolbar"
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
        infCobrador()
    End Sub


    ''' <summary>
    ''' Enters edit mode with an empty record. TextBox1.Tag becomes 0 and the caption stays
    ''' "&amp;Grabar", so the next Grabar inserts.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Keeps the loaded record and locks the code box for the duration of the edit. The caption
    ''' change makes Grabar call Modificar, using TextBox1.Tag as the record key.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Checks the code, the description and at least one type box, then inserts or updates
    ''' depending on the cmdGrabar caption. A failed save leaves the form in edit mode with the
    ''' entered data intact.
    ''' </summary>
    Private Sub Grabar()
        Dim Estado As Boolean

        If TextBox1.Text.Trim = "" Then
            Principal.Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        End If

        If TextBox2.Text.Trim = "" Then
            Principal.Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
            Exit Sub
        End If

        ' For example, both boxes unchecked is rejected, while telephony only, mass only, or both
        ' are accepted.
        If CheckBox1.Checked = False And CheckBox2.Checked = False Then
            Principal.Mensaje("Defina si el cobrador pertenece a Telefonía, Masivos o Ambos")
            TextBox2.Focus()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then
            ' TextBox3.Tag carries the user code chosen through the '*' lookup or
            ' TextBox3_Validated, and Val turns an empty or zero tag into 0.
            Estado = sentCobrador.Insertar(TextBox1.Text, TextBox2.Text, Val(TextBox3.Tag), Principal.UsuCodigo, Principal.EmpCodigo, CheckBox1.Checked, CheckBox2.Checked)
            If Estado = True Then
                Principal.Mensaje("Registro guardado correctamente")
            Else
                Principal.Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            Estado = sentCobrador.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, Val(TextBox3.Tag), Principal.UsuCodigo, Principal.EmpCodigo, CheckBox1.Checked, CheckBox2.Checked)
            If Estado = True Then
                Principal.Mensaje("Registro Modificado")
            Else
                Principal.Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' The saved change is not yet in dtCodigo; setting CargarDatos makes the next
        ' VerificarDatos refetch the list.
        CargarDatos = True

        ' After an update, the caption is restored and the edited values stay on screen. After an
        ' insert, the list is reloaded at once and the last row is shown.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub

    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' In edit mode the saved record is shown again. CargarDatos makes the
        ' next navigation reload them.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    ''' <summary>
    ''' Acts only when a record is loaded (TextBox1.Tag not 0). The confirmation dialog is disposed
    ''' whatever the answer.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim Msg As New frmMensaje
            Msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            Msg.ShowDialog()
            If Msg.DialogResult = DialogResult.Yes Then
                If sentCobrador.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, Principal.UsuCodigo, Principal.EmpCodigo) Then
                    ' After a successful delete, VerificarDatos reloads the list at the old index,
                    ' so the form then shows whatever record now sits there, overriding the
                    ' cleared fields.
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Principal.Mensaje("Registro Eliminado")
                Else
                    Principal.Mensaje("Registro no fue Eliminado")
                End If
            End If
            Msg.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Each move first refetches the list if it is flagged, then moves the CurrencyManager and
    ''' rebinds. The manager keeps Position between 0 and Count-1, so Anterior on the first row and
    ''' Siguiente on the last keep showing the same record.
    ''' </summary>
    Private Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the shared lookup on COBRADOR with an extra user-name column. Campo_clave_tablas is
    ''' read afterwards, and a nonzero value is taken as the chosen CODCOBRADOR and stored in
    ''' TextBox1.Tag. The list position is not moved, so the next navigation continues from the old
    ''' row.
    ''' </summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla("COBRADOR C", "C.DESCOBRADOR", "C.CODCOBRADOR", "C.NUMCOBRADOR", "Buscar Cobrador", "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = C.USUARIO), ''))", "Usuario")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

#End Region

#Region "Informes"

    ''' <summary>
    ''' Builds a new viewer and report on each click and fills the report from informe.infCobrador
    ''' using the current tipo.
    ''' </summary>
    Private Sub infCobrador()
        Ver = New VerInformes
        reporte = New infCobrador
        reporte.SetDataSource(informe.infCobrador(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' A right-click only sets the order; the report itself opens through cmdReporte_Click. Any
    ''' answer other than "2", including the empty answer from cancelling the prompt, selects tipo
    ''' 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim A As String = InputBox("Ingrese el orden del reporte" & vbCrLf & _
            "1 Orden Alfabético" & vbCrLf & _
            "2 Orden Numerico")
            If A = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
#End Region

#Region "LimpiarDataBinds"

    ''' <summary>
    ''' Removes every binding so that no control keeps tracking a table; the form's own bindings are
    ''' cleared too.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        CheckBox2.DataBindings.Clear()
    End Sub

#End Region

#Region "AsignarDataBinds"

    ''' <summary>
    ''' TextBox1.Tag is bound to dtCodigo first, so it holds the current row's CODCOBRADOR before
    ''' that record is fetched into dtDescripcion. Adding each Binding pushes the row's value into
    ''' the control. The final LimpiarDatabinds then detaches them, leaving plain control contents,
    ''' so later typing does not write back into the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        'DataBindings
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCOBRADOR"))
        ' Empties the previous detail table before the variable is pointed at the newly returned
        ' one.
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentCobrador.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOBRADOR"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOBRADOR"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "USUARIO"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        CheckBox1.DataBindings.Add(New Binding("checked", dtDescripcion, "TIPO_TELEFONIA"))
        CheckBox2.DataBindings.Add(New Binding("checked", dtDescripcion, "TIPO_MASIVO"))
        'cierre de Databinding
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Works like AsignarDataBinds but for a key supplied by the caller, and leaves TextBox1.Tag
    ''' and dtCodigo's position untouched. It is used after a search and when an edit is cancelled.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        'DataBindings'
        dtDescripcion.Clear()
        dtDescripcion = sentCobrador.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOBRADOR"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOBRADOR"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "USUARIO"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        CheckBox1.DataBindings.Add(New Binding("checked", dtDescripcion, "TIPO_TELEFONIA"))
        CheckBox2.DataBindings.Add(New Binding("checked", dtDescripcion, "TIPO_MASIVO"))
        LimpiarDatabinds() 'de databindings
    End Sub

#End Region

#Region "KeyPress"

    ''' <summary>
    ''' Characters not found in StringCadena are swallowed. Enter moves to the next box only when
    ''' StringCadena contains character 13, because that branch is reached only after the InStr
    ''' check finds the character.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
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
    ''' Uses the same filter as TextBox1, with Enter moving on to the user box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Besides the filter, '*' opens the user lookup, stores the chosen code in Tag and its
    ''' DESUSUARIO in Text, and is never typed itself. Enter moves focus to cmdGrabar.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdGrabar.Focus()
            End If
            If KeyAscii = 42 Then 'Asterisco
                MdBuscador.Buscar_Tabla("USUARIO", "DESUSUARIO", "CODUSUARIO", "CODUSUARIO", "Buscar Usuario")
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

#Region "KeyDown_Teclado"

    ''' <summary>
    ''' Up and Down cycle focus through the three boxes and wrap around: Up from TextBox1 goes to
    ''' TextBox3, and Down from TextBox3 returns to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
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
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

#End Region

#Region "TextBox Validated"

    ''' <summary>
    ''' Runs on every validation of the code box; whatever text crear_validated_codigo returns is
    ''' shown through Principal.Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Principal.Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Acts only in edit mode, detected by cmdGrabar being enabled. Empty text means no user (Tag
    ''' 0). Otherwise the typed name must match a USUARIO row, and its CODUSUARIO goes into Tag; if
    ''' there is no match, the box is cleared and focus returns to it.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim lngCodigo As Long
        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox3.Text = "" Then
            TextBox3.Tag = 0
            Exit Sub
        Else
            lngCodigo = funcion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", TextBox3.Text, EmpCodigo)
            If lngCodigo <> 0 Then
                TextBox3.Tag = funcion.Descripcion_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", TextBox3.Text, EmpCodigo)
            Else
                Principal.Mensaje("Código no existe")
                TextBox3.Text = ""
                TextBox3.Tag = 0
                TextBox3.Focus()
                Exit Sub
            End If
        End If
    End Sub

#End Region
End Class
