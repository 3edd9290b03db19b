' A Windows Forms screen for browsing and maintaining the TALLE records, each a code (NUMTALLE)
' and a description (DESTALLE), through the data object held in sentTalle. The form starts in
' browse mode: the list of codes is loaded into dtCodigo and moved through with the navigation
' buttons. Each move looks up the description of the current code in dtDescripcion. Nuevo and
' Modificar switch to edit mode, and Grabar or Cancelar return to browse mode. The caption of
' cmdGrabar records whether a save inserts or modifies. Window state and the two gradient colours
' are read from and written to ElriVo.xml, beside the executing assembly.
Imports WinPopup

Partial Public Class Talle
    ''' <summary>
    ''' Performs every insert, modify, delete and lookup for this form; no other data path is used
    ''' here.
    ''' </summary>
    Private sentTalle As New SentTalle.Talle
    ''' <summary>
    ''' Set when dtCodigo is out of date, after a save, cancel or delete; VerificarDatos reloads
    ''' only while it is True and then clears it, so navigation reloads lazily.
    ''' </summary>
    Private CargarDatos As Boolean = True
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infTalle: 0 by default, 1 after a right-click answer of "2".
    ''' </summary>
    Private tipo As Integer
    Dim Color1, Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#Region "Propiedades"
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints through OnPaintBackground so the gradient uses the new colour at once.
        Call Refresh()
        ' Only these fields are written back on closing. Color.Name returns a hex ARGB string for
        ' colours that are not named, and ColorGuardado reads that back.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor instead
    ''' of a plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim oBrush As Brush
        ' A LinearGradientBrush cannot be built over an empty rectangle, such as a minimized
        ' client area, so any failure leaves the background unpainted and oBrush stays Nothing for
        ' the Finally check.
        Try
            oBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(oBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not oBrush Is Nothing Then oBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Without this repaint, resizing would stretch or leave parts of the gradient stale.
    ''' </summary>
    Private Sub Talle_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Call Refresh()
    End Sub
    ''' <summary>
    ''' Applies the saved settings for this form. Only "add" nodes under configuration/Usuario are
    ''' read, and each key is matched against the form's Name. A value of "1" means maximized, and
    ''' any other value means normal.
    ''' </summary>
    Private Sub Configuraciones()
        Dim MiConf As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim m_File As New IO.FileInfo(IO.Path.GetDirectoryName(MiConf.Location) + "\" + "ElriVo.xml")
        Dim m_Document As New Xml.XmlDocument
        Dim Node As Xml.XmlNode
        ' With no resolver, loading never fetches external DTDs or entities.
        m_Document.XmlResolver = Nothing
        m_Document.Load(m_File.FullName)
        For Each Node In m_Document.Item("configuration").Item("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' The colour keys are the form name with "Color1" or "Color2" appended;
                ' ColorGuardado turns the stored string back into a Color.
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(Node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(Node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. Only keys already present in the file are updated and no new nodes
    ''' are added, so a form without entries saves nothing.
    ''' </summary>
    Private Sub Talle_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim MiConf As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim m_File As New IO.FileInfo(IO.Path.GetDirectoryName(MiConf.Location) + "\" + "ElriVo.xml")
        Dim m_Document As New Xml.XmlDocument
        Dim Node As Xml.XmlNode
        m_Document.XmlResolver = Nothing
        m_Document.Load(m_File.FullName)
        For Each Node In m_Document.Item("configuration").Item("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is written back, so other forms' entries in the same file are kept.
        m_Document.Save(m_File.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form on Esc (character code 27). It is attached in Texto rather than by Handles.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "Procedimientos Propios"
    ''' <summary>
    ''' Browse mode: everything on except Grabar and Cancelar. DeshabilitarBotones is its exact
    ''' complement, so exactly one of the two groups is usable at a time.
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
    ''' Edit mode: only Grabar and Cancelar stay on, so no navigation or search can move the record
    ''' while it is being typed.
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
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            ' This expects dtCodigo to be non-null, so Texto must run before the first
            ' VerificarDatos in Talle_Load. Each reload replaces the table instance, which gets a new
            ' binding manager starting at row 0, so the earlier position is carried over to it.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentTalle.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            ' Shows the row at the restored position, so after a reload the screen matches the
            ' current code rather than stale text.
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Empties both boxes before a new entry or after a delete. The Tag reset to 0 is made only
    ''' here.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips, and creates the two empty tables that VerificarDatos and
    ''' AsignarDataBinds expect to exist.
    ''' </summary>
    Private Sub Texto()
        Me.Text = PRODUCTO5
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
        ' Called once from Talle_Load; calling Texto again would attach Salir a second time.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
#End Region

#Region "Eventos"
    ''' <summary>
    ''' Order matters here: Texto must create dtCodigo before VerificarDatos reads its binding
    ''' position. CargarDatos starts True, so the first VerificarDatos loads the list and shows a
    ''' row.
    ''' </summary>
    Private Sub Talle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Limpiar()
        AsignarEventos(Me)
        Call Texto()
        Call Configuraciones()
        Call HabilitarBotones()
        Call VerificarDatos()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infTalle()
    End Sub
#End Region

#Region "Nuevo"
    ''' <summary>
    ''' Starts an insert: cmdGrabar keeps its "&amp;Grabar" caption, which Grabar treats as an
    ''' insert.
    ''' </summary>
    Private Sub Nuevo()
        Call DeshabilitarBotones()
        Call Limpiar()
        TextBox1.Focus()
    End Sub
#End Region

#Region "Modificar"
    ''' <summary>
    ''' The code box becomes read-only because it identifies the record being modified. The changed
    ''' caption is the flag that Grabar and Cancelar test.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        Call DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
#End Region

#Region "Grabar"
    ''' <summary>
    ''' Both fields must be non-blank after trimming. The cmdGrabar caption picks Insertar or
    ''' Modificar. On a failed save Exit Sub keeps edit mode, so the user can correct the data and
    ''' retry.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
        Else
            If TextBox2.Text.Trim = "" Then
                Mensaje("Ingrese una Descripción")
                TextBox2.Focus()
            Else
                If cmdGrabar.Text = "&Grabar" Then
                    If sentTalle.Insertar(TextBox1.Text, TextBox2.Text, PRODUCTO5, UsuCodigo, EmpCodigo) = True Then
                        Mensaje("Registro guardado correctamente")
                    Else
                        Mensaje("El registro no se ha guardado")
                        Exit Sub
                    End If
                Else
                    If sentTalle.Modificar(TextBox1.Text, TextBox2.Text, PRODUCTO5, UsuCodigo, EmpCodigo) = True Then
                        Mensaje("Registro Modificado")
                    Else
                        Mensaje("Registro No se Modifico")
                        Exit Sub
                    End If
                End If
                TextBox1.ReadOnly = False
                HabilitarBotones()
                cmdNuevo.Focus()
                ' Marks the list stale. After a modification the reload waits until the next
                ' navigation, and the edited values stay on screen meanwhile.
                CargarDatos = True
                If cmdGrabar.Text = "&Grabar Mod." Then
                    cmdGrabar.Text = "&Grabar"
                Else
                    Call Limpiar()
                    Call VerificarDatos()
                    ' After an insert, the reloaded list is shown at its last row. For example,
                    ' with 5 rows the position becomes 4.
                    Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                    Call AsignarDataBinds()
                End If
            End If
        End If
    End Sub
#End Region

#Region "Cancelar"
    ''' <summary>
    ''' Leaves edit mode without saving. After a cancelled modification the caption is restored;
    ''' after a cancelled insert the blanks are replaced by the reloaded current row.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        Call HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            Call VerificarDatos()
        End If
    End Sub
#End Region

#Region "Eliminar"
    ''' <summary>
    ''' Nothing happens while the code box is empty. The confirm dialog must return Yes, and the
    ''' form is disposed whichever answer is given.
    ''' </summary>
    Private Sub Eliminar()
        If TextBox1.Text <> "" Then
            Dim frmConsulta As New frmMensaje
            frmConsulta.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frmConsulta.ShowDialog()
            If frmConsulta.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentTalle.Eliminar(TextBox1.Text, TextBox2.Text, PRODUCTO5, UsuCodigo, EmpCodigo) = True Then
                    Call Limpiar()
                    CargarDatos = True
                    ' The list is reloaded at once, at the same position index, so the screen
                    ' moves to the row now at that place.
                    Call VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            frmConsulta.Dispose()
        End If
        cmdNuevo.Focus()

    End Sub
#End Region

#Region "Primero"
    ''' <summary>
    ''' Each navigation reloads first if needed. The binding manager clamps Position to 0..Count-1,
    ''' so moves past either end stay on the end row. For example, Siguiente at position 4 of 5
    ''' stays at 4.
    ''' </summary>
    Private Sub Primero()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        Call AsignarDataBinds()
    End Sub
#End Region

#Region "Anterior"
    Private Sub Anterior()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        Call AsignarDataBinds()
    End Sub
#End Region

#Region "Siguiente"
    Private Sub Siguiente()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        Call AsignarDataBinds()
    End Sub
#End Region

#Region "Ultimo"
    Private Sub Ultimo()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        Call AsignarDataBinds()
    End Sub
#End Region

#Region "Buscar"
    ''' <summary>
    ''' Buscar_Tabla fills the shared Campo_numero_tablas, where "0" means no record was chosen. A
    ''' found code is shown with its description, but the dtCodigo position does not move. The next
    ''' navigation therefore continues from the earlier row.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("TALLE", "DESTALLE", "NUMTALLE", "NUMTALLE", "Buscar " & PRODUCTO5, "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_numero_tablas <> "0" Then
            TextBox1.Text = Campo_numero_tablas
            AsignarDataBindsBuscar(Campo_numero_tablas)
        End If
    End Sub
#End Region

#Region "Databindings"
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' The bindings act only as a one-time copy: adding them pushes the current values into the
    ''' boxes, and clearing them at the end leaves the text in place. Edits therefore never flow
    ''' back into the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        ' TextBox1 is filled first because its text is the code used to look up the description.
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtCodigo, "NUMTALLE"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentTalle.DsRecorrerDescripcion(TextBox1.Text, EmpCodigo)
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESTALLE"))
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same one-time copy as AsignarDataBinds, but the code comes from the search result instead of
    ''' from dtCodigo.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As String)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentTalle.DsRecorrerDescripcion(parametro, EmpCodigo)
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESTALLE"))
        LimpiarDatabinds()
    End Sub
#End Region

#Region "KeyPress"
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Integer
        tecla = Asc(e.KeyChar)
        ' Only characters found in StringCadena are accepted, and all others are swallowed. Enter
        ' and Backspace are affected too, so they work only if StringCadena contains them.
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            ' Enter moves on to the description box, provided code 13 passed the StringCadena
            ' check.
            If tecla = 13 Then
                TextBox2.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Integer
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            ' Enter on the description moves focus to Grabar, so typing code, Enter, description,
            ' Enter, Enter saves.
            If tecla = 13 Then
                cmdGrabar.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

#Region "KeyDown"
    ''' <summary>
    ''' Up and Down both toggle focus between the two boxes, since there are only two fields.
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
#End Region

#Region "Validated"
    ''' <summary>
    ''' The code is checked through funcion.crear_validated_codigo, which is also given cmdGrabar
    ''' and both boxes. Its returned message is passed to Mensaje each time the box loses focus
    ''' after validation.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim msg As String = funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "NUMTALLE", "TALLE", "NUMTALLE", EmpCodigo)
        Mensaje(msg)
    End Sub
#End Region

#Region "ReporteDirecto"
    ''' <summary>
    ''' The report data comes from informe.infTalle, using the current tipo. The viewer opens
    ''' non-modally and maximized, so the form stays usable.
    ''' </summary>
    Private Sub infTalle()
        Ver = New VerInformes
        reporte = New Reportes.infTalle
        reporte.SetDataSource(informe.infTalle(tipo, PRODUCTO5))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' A right-click only sets the order for later reports and does not print. The answer "2"
    ''' selects tipo 1. Any other answer, including an empty one from Cancel, selects 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim Talle As String = InputBox("Ingrese el orden del reporte" & Chr(13) & Chr(10) & "1 Orden Alfabético" & Chr(13) & Chr(10) & "2 Orden Numerico")
            If Talle = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
#End Region

End Class
