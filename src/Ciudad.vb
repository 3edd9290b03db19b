' A Windows form for keeping city records for the current company, where each city has a code, a
' description and a department picked from a combo. The form holds two tables: dtCodigo lists the
' company's city keys and its BindingContext position marks the current record, while
' dtDescripcion holds the single record fetched for the key being shown. Navigation moves that
' position, and AsignarDataBinds then copies the row's values into the controls. CargarDatos flags
' that dtCodigo must be reloaded; saving, cancelling and deleting set it, and VerificarDatos acts
' on it. Window state and gradient colours are read from ElriVo.xml at load and written back at
' close.
Imports System.Data.SqlClient
Public Class Ciudad

    ''' <summary>
    ''' Record reads, inserts, edits and deletes in this form go through this instance and are
    ''' scoped by EmpCodigo; the search, the code check and the report use other helpers.
    ''' </summary>
    Dim SentCiudad As New SentCiudad.Ciudad
    ''' <summary>
    ''' Starts True so that the VerificarDatos call at the end of Load fills dtCodigo the first
    ''' time.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' City keys (column CODCIUDAD) used only for navigation; its currency position is the current
    ''' record.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' One-record table for the key on screen, refetched on every display, with columns NUMCIUDAD,
    ''' DESCIUDAD and DEPARTAMENTO.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Source of the department combo, with columns CODIGO and DESCRIPCION.
    ''' </summary>
    Private dtDepartamento As DataTable
    ''' <summary>
    ''' Report order passed to informe.infCiudad: 1 after the user types "2" in the right-click
    ''' prompt, otherwise 0, which is also the starting value.
    ''' </summary>
    Private tipo As Integer
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Métodos de pintado y colores"

    ''' <summary>
    ''' Stores the current colour names in Color1 and Color2.
    ''' Refresh repaints the gradient with the new colour at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' The whole client area is filled with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor, and the base background is not painted. Any exception from building the
    ''' brush or filling is swallowed, so that paint just leaves the background undrawn.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradientBrush As Drawing.Drawing2D.LinearGradientBrush
        Try
            'Crear un gradiente en el rectángulo del formulario.
            gradientBrush = New Drawing.Drawing2D.LinearGradientBrush( _
                ClientRectangle, _
                TopLeftColor.Color, _
                BottomRightColor.Color, _
                Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
        Catch
        Finally
            ' Paints happen often, so the GDI+ brush is released on every pass.
            If Not gradientBrush Is Nothing Then gradientBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so a resize must repaint the whole form and
    ''' not only the newly exposed strip.
    ''' </summary>
    Private Sub Ciudad_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml beside the executable, under configuration/Usuario. Key Me.Name set to "1"
    ''' maximizes the form; keys Me.Name &amp; "Color1"/"Color2" hold colour names. Missing keys
    ''' keep the designer colours and state. A missing file or section throws here.
    ''' </summary>
    Private Sub Configuraciones()
        ' The file is located from the assembly's own folder, not from the working directory.
        Dim Asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim AsmPath As String = Asm.Location
        Dim AsmDir As String = AsmPath
        AsmDir = System.IO.Path.GetDirectoryName(AsmPath)
        Dim Archivo As New System.IO.FileInfo(AsmDir & "\ElriVo.xml")
        Dim Documento As New Xml.XmlDocument
        ' With no resolver, loading does not fetch external resources such as DTDs that the file
        ' refers to.
        Documento.XmlResolver = Nothing
        Documento.Load(Archivo.FullName)
        ' Only "add" elements are read. Each one needs both key and value attributes, because
        ' GetNamedItem returns Nothing for a missing attribute and reading .Value from it throws.
        For Each Nodo As Xml.XmlNode In Documento("configuration")("Usuario")
            If Nodo.Name = "add" Then
                ' Keys are prefixed with the form's Name, so one file can hold settings for
                ' several forms. Any value other than "1" restores the Normal state.
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Colours round-trip through Color.Name and ColorGuardado.
                    Me.TopLeftColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones but writes instead of reads. It only updates add entries that
    ''' already exist, so a key missing from the file is never created and that setting is never
    ''' saved.
    ''' </summary>
    Private Sub Ciudad_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim AsmPath As String = Asm.Location
        Dim AsmDir As String = AsmPath
        AsmDir = System.IO.Path.GetDirectoryName(AsmPath)
        Dim Archivo As New System.IO.FileInfo(AsmDir & "\ElriVo.xml")
        Dim Documento As New Xml.XmlDocument
        Documento.XmlResolver = Nothing
        Documento.Load(Archivo.FullName)
        For Each Nodo As Xml.XmlNode In Documento("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimised form is saved as "0", the same as Normal, so it reopens in the
                    ' Normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color.Name gives a known name such as "Red", or the ARGB value in hex for an
                    ' unnamed colour; for example, FromArgb(255, 51, 102, 153) gives "ff336699".
                    Nodo.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
        ' The whole document is written back, so entries for other forms are kept unchanged.
        Documento.Save(Archivo.FullName)
    End Sub

#End Region

#Region "HabilitarBotones,Limpiar"

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. A form's own KeyPress fires only when KeyPreview
    ''' is set or no child control takes the key; Esc (27) then closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()

    End Sub
    ''' <summary>
    ''' Browse mode: every button except Grabar and Cancelar is enabled. DeshabilitarBotones sets
    ''' the exact opposite for edit mode, so only one of the two groups can be used at a time.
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
    ''' A replaced DataTable gets a new currency manager that starts at 0, so the old index is saved
    ''' and applied again. The manager clamps an index past the end to the last row. If rows before
    ''' that index were removed, the same index now shows a different record.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = Me.BindingContext(Me.dtCodigo).Position
            Me.dtCodigo.Rows.Clear()
            Me.dtCodigo = Me.SentCiudad.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(Me.dtCodigo).Position = posicion
            Me.AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' A Tag of 0 means no record is loaded; Eliminar checks for it. The department list is
    ''' reloaded each time. Setting index 0 throws when the combo is empty, and that case is
    ''' ignored.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox1.Tag = 0
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Try

            Me.CargarCombo()
        Catch ex As Exception
            Mensaje(ex.Message)
        End Try
        Try
            Me.FlatComboBox1.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Creates empty tables before anything reads them: CargarCombo counts dtDepartamento's rows
    ''' and VerificarDatos asks for dtCodigo's position. This is why it must run first in Load.
    ''' </summary>
    Private Sub Texto()
        Me.dtCodigo = New DataTable("CODIGO")
        Me.dtDescripcion = New DataTable("DESCRIPCION")
        Me.dtDepartamento = New DataTable("DEPARTAMENTO")

        Me.Label1.Text = "Código"
        Me.Label2.Text = "Descripción"
        Me.Label3.Text = "Departamento"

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
        AddHandler Me.KeyPress, New KeyPressEventHandler(AddressOf Salir)
    End Sub

#End Region

#Region "Eventos de Controles"

    ''' <summary>
    ''' Order matters: Texto creates the tables, Limpiar fills the combo, Configuraciones restores
    ''' the saved state, and VerificarDatos loads the keys and shows the first record. If
    ''' Configuraciones throws, the later calls in this handler do not run.
    ''' </summary>
    Private Sub Ciudad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Texto()
        Limpiar()
        AsignarEventos(Me)
        Me.Configuraciones()
        Me.HabilitarBotones()
        Me.VerificarDatos()

    End Sub

    ''' <summary>
    ''' The button handlers only delegate; the logic is in the Movimientos region.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Me.Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Me.Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Me.Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Me.Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Me.Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Me.Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Me.Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Me.Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Me.Buscar()
    End Sub
    ''' <summary>
    ''' Uses the order set earlier in tipo by right-clicking this button.
    ''' </summary>
    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdReporte.Click
        Me.infCiudad()
    End Sub
#End Region

#Region "Movimientos"
    ''' <summary>
    ''' The Grabar caption stays "&amp;Grabar", which Grabar reads as insert mode. Entry starts at
    ''' the department combo.
    ''' </summary>
    Private Sub Nuevo()
        Me.DeshabilitarBotones()
        Me.Limpiar()
        Me.FlatComboBox1.Focus()

    End Sub
    ''' <summary>
    ''' The code is locked while editing. The caption "&amp;Grabar Mod." is what Grabar and Cancelar
    ''' test to tell an edit from a new record, and the key stays in TextBox1.Tag from the last
    ''' display.
    ''' </summary>
    Private Sub Modificar()
        Me.TextBox1.ReadOnly = True
        Me.DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar Mod."
        Me.TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Checks both texts, then inserts or updates according to the Grabar caption. On failure it
    ''' exits still in edit mode so the user can try again. On success it returns to browse mode and
    ''' marks the list for reload.
    ''' </summary>
    Private Sub Grabar()
        If Me.TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            Me.TextBox1.Focus()
            Exit Sub
        ElseIf Me.TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            Me.TextBox2.Focus()
            Exit Sub
        ElseIf Me.cmdGrabar.Text = "&Grabar" Then
            ' SelectedValue is the CODIGO of the chosen department row. An insert passes no key;
            ' Tag is used only by the update branch.
            Dim var As Boolean = Me.SentCiudad.Insertar(Me.TextBox1.Text, Me.TextBox2.Text, Me.FlatComboBox1.SelectedValue, UsuCodigo, EmpCodigo)
            If var = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            ' Tag holds the key from the last display or search, or 0 after Limpiar.
            Dim var As Boolean = Me.SentCiudad.Modificar(Val(Me.TextBox1.Tag), Me.TextBox1.Text, Me.TextBox2.Text, Me.FlatComboBox1.SelectedValue, UsuCodigo, EmpCodigo)
            If var = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        Me.TextBox1.ReadOnly = False
        Me.HabilitarBotones()
        Me.cmdNuevo.Focus()
        Me.CargarDatos = True
        ' After an edit the typed values stay on screen and the list reload waits for the next
        ' move. After an insert the fields are cleared, the list is reloaded and the last row is
        ' shown; for example, 5 keys become 6 and the position becomes 5.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Me.Limpiar()
            Me.VerificarDatos()
            Me.BindingContext(Me.dtCodigo).Position = Me.BindingContext(Me.dtCodigo).Count - 1
            Me.AsignarDataBinds()
        End If
    End Sub
    ''' <summary>
    ''' Returns to browse mode without writing anything and marks the list for reload.
    ''' </summary>
    Private Sub Cancelar()
        Me.TextBox1.ReadOnly = False
        Me.HabilitarBotones()
        Me.cmdNuevo.Focus()
        Me.CargarDatos = True
        ' Cancelling an edit shows the saved record again.
        ' Cancelling a new record clears the fields.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
            ' Fetches the saved record by its key again, which throws away the typed changes.
            Me.AsignarDataBindsBuscar(CLng(Val(Me.TextBox1.Tag)))
        Else
            Me.Limpiar()
            Me.VerificarDatos()
        End If

    End Sub
    ''' <summary>
    ''' Does nothing but refocus when no record is loaded. Only a Yes in the dialog deletes. After a
    ''' delete, VerificarDatos reloads at the same index and redisplays, so with keys 10, 20, 30,
    ''' deleting 20 at position 1 shows 30.
    ''' </summary>
    Private Sub Eliminar()
        If Val(Me.TextBox1.Tag) = 0 Then
        Else
            Dim Confirmacion As New frmMensaje()
            Confirmacion.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            Confirmacion.ShowDialog()
            If Confirmacion.DialogResult = DialogResult.Yes Then
                If Me.SentCiudad.Eliminar(Val(Me.TextBox1.Tag), Me.TextBox1.Text, Me.TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Me.Limpiar()
                    Me.CargarDatos = True
                    Me.VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            Else

            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            Confirmacion.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each move first lets VerificarDatos apply a pending reload, then sets the position and
    ''' redisplays.
    ''' </summary>
    Private Sub Primero()
        Me.VerificarDatos()
        Me.BindingContext(Me.dtCodigo).Position = 0
        Me.AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        Me.VerificarDatos()
        ' At position 0 the manager clamps -1 back to 0, so the first record is shown again.
        Me.BindingContext(Me.dtCodigo).Position -= 1
        Me.AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        Me.VerificarDatos()
        ' At the last row the manager clamps the increment, so the last record stays.
        Me.BindingContext(Me.dtCodigo).Position += 1
        Me.AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        Me.VerificarDatos()
        Me.BindingContext(Me.dtCodigo).Position = Me.BindingContext(Me.dtCodigo).Count - 1
        Me.AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' A key of 0 from the search is taken as no choice. A found key goes into Tag so that
    ''' Modificar and Eliminar act on it. The dtCodigo position does not move, so the next
    ''' navigation continues from where it was.
    ''' </summary>
    Private Sub Buscar()

        Buscar_Tabla("CIUDAD C INNER JOIN DEPARTAMENTO D ON C.CODDEPARTAMENTO = D.CODDEPARTAMENTO", "C.DESCIUDAD", "C.CODCIUDAD", "C.NUMCIUDAD", "Buscar Ciudad", "C.CODEMPRESA = ", "", "", "D.DESDEPARTAMENTO", "Departamento", "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            Me.TextBox1.Tag = Campo_clave_tablas
            Me.AsignarDataBindsBuscar(Campo_clave_tablas)

        End If

    End Sub
#End Region

#Region "Databinds"

    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.FlatComboBox1.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Binding Tag to dtCodigo pulls the current row's CODCIUDAD into Tag. For example, position 2
    ''' holding key 17 gives Tag 17, then DsRecorrerDescripcion(17). The three controls are filled
    ''' the same way, and all bindings are then removed, so the values stay as plain control values
    ''' and edits never flow back into the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Me.LimpiarDatabinds()
        Me.TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCIUDAD"))
        Me.dtDescripcion.Rows.Clear()

        Me.dtDescripcion = Me.SentCiudad.DsRecorrerDescripcion(Val(Me.TextBox1.Tag))
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCIUDAD"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCIUDAD"))
        Me.FlatComboBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "DEPARTAMENTO"))
        ' A DEPARTAMENTO of 0 or a non-numeric value leaves the combo selection unchanged.
        If Val(Me.FlatComboBox1.Tag) = 0 Then
        Else
            Me.FlatComboBox1.SelectedValue = Val(Me.FlatComboBox1.Tag)
        End If
        Me.LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds but with the key given directly. It neither reads dtCodigo nor sets
    ''' Tag, so callers must already hold the key there.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        Me.LimpiarDatabinds()
        Me.dtDescripcion.Clear()
        Me.dtDescripcion = Me.SentCiudad.DsRecorrerDescripcion(parametro)
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCIUDAD"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCIUDAD"))
        Me.FlatComboBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "DEPARTAMENTO"))
        If Val(Me.FlatComboBox1.Tag) = 0 Then
        Else
            Me.FlatComboBox1.SelectedValue = Val(Me.FlatComboBox1.Tag)
        End If
        Me.LimpiarDatabinds()
    End Sub

#End Region

#Region "Eventos de los textos"

    ''' <summary>
    ''' Any character not found in StringCadena is swallowed; an empty StringCadena blocks every
    ''' key. Enter moves on only if StringCadena contains Chr(13), and even then it is not marked
    ''' handled.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox2.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter as TextBox1; an accepted Enter moves to Grabar.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.cmdGrabar.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys cycle focus through the combo, TextBox1, TextBox2 and Nuevo; Up goes back.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.FlatComboBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                cmdNuevo.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Runs once TextBox1 has lost focus and passed validation. It shows whatever text
    ''' Funcion.crear_validated_codigo returns for this table, key column, code column and company.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(Funcion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "CODCIUDAD", "CIUDAD", "NUMCIUDAD", EmpCodigo))
    End Sub
#End Region

#Region "Informe"
    ''' <summary>
    ''' A new viewer and report are built on each call and shown modeless and maximised, with data
    ''' chosen by tipo.
    ''' </summary>
    Private Sub infCiudad()
        Ver = New VerInformes
        reporte = New Reportes.infCiudad
        reporte.SetDataSource(informe.infCiudad(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
#End Region

#Region "Reporte"
    ''' <summary>
    ''' Only the exact reply "2" selects tipo 1. Cancel makes InputBox return an empty string, and
    ''' that, like " 2", gives 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim tipo_informe As String
            tipo_informe = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If tipo_informe = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
#End Region
    ''' <summary>
    ''' ValueMember CODIGO is what SelectedValue returns to Grabar. Setting DataSource to a table
    ''' with rows selects its first item.
    ''' </summary>
    Private Sub CargarCombo()
        If Me.dtDepartamento.Rows.Count > 0 Then Me.dtDepartamento.Rows.Clear()
        Me.dtDepartamento = Me.SentCiudad.CargarCombo(EmpCodigo)
        Me.FlatComboBox1.DataSource = dtDepartamento
        Me.FlatComboBox1.ValueMember = "CODIGO"
        Me.FlatComboBox1.DisplayMember = "DESCRIPCION"
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub FlatComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Same filter as the text boxes; an accepted Enter moves to TextBox1.
    ''' </summary>
    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox1.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FlatComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlatComboBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
