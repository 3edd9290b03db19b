' Maintains a table of attribute-1 codes and descriptions for the current company, with browse,
' add, edit, delete and search commands. Records are reached through dtCodigo, a list of keys
' whose BindingContext position acts as the browsing cursor. For the current key, a second query
' fills dtDescripcion, and its fields are copied into the two text boxes. The form switches
' between a browse mode and an edit mode by toggling two button sets, and the caption of cmdGrabar
' tells Grabar whether to insert or update. Window state and gradient colors are read from
' ElriVo.xml on load and written back on close.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports Microsoft.Win32
Imports LaMarvin.Windows.Forms

Public Class TipoAtributo1
    ''' <summary>
    ''' Data-access object that every load, insert, update and delete in this form goes through.
    ''' </summary>
    Dim sentAtributo1 As New SentTipoAtributo1.ATRIBUTO1PRO
    ''' <summary>
    ''' Set to True after any change or cancel so that the next VerificarDatos reloads dtCodigo from
    ''' the database; it starts True so the first call in Load fills the table.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' One row per record key (CODATRIBUTO1PRO); its BindingContext position is the current record
    ''' for Primero, Anterior, Siguiente and Ultimo.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Holds the row for the current key only, refilled on every move or search.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report order chosen by right-clicking cmdReporte: 1 for numeric, 0 otherwise.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Color names waiting to be saved; they are set only in ColorChanged.
    ''' </summary>
    Private Color1, Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints so OnPaintBackground draws the gradient with the new color.
        Refresh()
        ' These names are what TipoAtributo1_Closing saves, and Configuraciones reads them back with
        ' ColorGuardado.
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' LinearGradientBrush raises an exception for a rectangle with zero width or height, such as a
    ''' minimized window; the empty Catch swallows it, so nothing is painted in that case.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        Try
            br = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so it must be repainted after every resize or it
    ''' would keep the old proportions.
    ''' </summary>
    Private Sub TipoAtributo1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly and applies the entries whose key
    ''' is this form's name: "1" maximizes the window and any other value restores it, while the
    ''' keys name+"Color1" and name+"Color2" set the gradient colors. A missing file, or a missing
    ''' configuration/Usuario element, raises an exception that Load does not catch.
    ''' </summary>
    Private Sub Configuraciones()

        Dim archivo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()


        Dim Fnombre As String

        Fnombre = archivo.Location
        Dim fi As System.IO.FileInfo
        Dim RutaNombre As String = Fnombre
        RutaNombre = System.IO.Path.GetDirectoryName(Fnombre)
        fi = New IO.FileInfo(RutaNombre & "\ElriVo.xml")

        Dim xml As New XmlDocument
        ' With no resolver, the document loads without fetching external DTDs or entities.
        xml.XmlResolver = Nothing
        xml.Load(fi.FullName)
        Dim Nodo As XmlNode
        For Each Nodo In xml("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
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
    ''' Writes the window state ("1" when maximized, "0" otherwise) and the two color names back
    ''' into ElriVo.xml and saves it. Only existing add entries whose key matches are updated; no
    ''' new entries are created when a key is absent.
    ''' </summary>
    Private Sub TipoAtributo1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim archivo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim Fnombre As String

        Fnombre = archivo.Location
        Dim fi As System.IO.FileInfo
        Dim RutaNombre As String = Fnombre
        RutaNombre = System.IO.Path.GetDirectoryName(Fnombre)
        fi = New IO.FileInfo(RutaNombre & "\ElriVo.xml")

        Dim xml As New XmlDocument
        xml.XmlResolver = Nothing
        xml.Load(fi.FullName)
        Dim Nodo As XmlNode
        For Each Nodo In xml("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If


                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        xml.Save(fi.FullName)

    End Sub


    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; Esc (ASCII 27) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse mode: navigation, new, edit, delete, search and report are enabled, and save and
    ''' cancel are disabled; DeshabilitarBotones is the exact inverse for edit mode.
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
    ''' Reloads dtCodigo only when CargarDatos is set, then displays the row at the earlier
    ''' position. The position is read from the old table's manager and applied to the new one;
    ''' CurrencyManager keeps it within the rows, so after a delete at the last of 5 rows, position
    ''' 4 becomes 3.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            ' dtCodigo must already exist, so Texto must run before the first call. TipoAtributo1_Load keeps
            ' that order.
            Dim posicion As Integer = Me.BindingContext.Item(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentAtributo1.DsRecorrerCodigo(Principal.EmpCodigo)
            Me.BindingContext.Item(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' A Tag of 0 means no record is selected; Eliminar checks this and does nothing.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub
    ''' <summary>
    ''' Creates the two tables, sets the captions and tooltips, and attaches the Esc handler; it
    ''' must run once, before VerificarDatos.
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
    ''' Order matters: the tables must exist before VerificarDatos, and the saved settings are
    ''' applied before the first record is shown.
    ''' </summary>
    Private Sub TipoAtributo1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '*** Abertursa del Formulario ***'
        Limpiar()
        Principal.AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()

    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        '*** Evento Click del Boton Nuevo ***'
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        '*** Evento Click del Boton Modificar ***'
        Modificar()

    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        '*** Evento Click del Boton Grabar ***'
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        '*** Evento Click del Boton Cancelar ***
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        '*** Evento Click del Boton Eliminar ***'
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        '*** Evento Click del Boton Primero ***'
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        '*** Evento Click del Boton Anterior ***'
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        '*** Evento Click del Boton Siguiente
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        '*** Evento Click del Boton Ultimo ***'
        Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        '*** Evento Click del Boton Buscar ***'
        Buscar()
    End Sub
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click

    End Sub
    ''' <summary>
    ''' Edit mode with empty fields; Grabar inserts because cmdGrabar still reads "&amp;Grabar".
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' The code box is locked so that the visible code stays with its key in Tag; the new caption
    ''' makes Grabar call Modificar instead of Insertar.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        Me.DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Both fields must be non-blank, otherwise it stops with focus on the empty box. Insert or
    ''' update is chosen by the cmdGrabar caption, and a failed call leaves the form in edit mode so
    ''' the user can retry or cancel.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Principal.Mensaje("Ingrese un código", Nothing)
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Principal.Mensaje("Ingrese una Descripción", Nothing)
            TextBox2.Focus()
            Exit Sub
        End If
        Dim Resultado As Boolean
        If cmdGrabar.Text = "&Grabar" Then
            Resultado = sentAtributo1.Insertar(TextBox1.Text, TextBox2.Text, Principal.UsuCodigo, Principal.EmpCodigo, "", "", "")
            If Resultado Then
                Principal.Mensaje("Registro guardado correctamente", Nothing)
            Else
                Principal.Mensaje("El registro no se ha guardado", Nothing)
                Exit Sub
            End If
        Else
            ' Val turns the key stored in Tag into a number; this is the key that identifies the
            ' row being updated.
            Resultado = sentAtributo1.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, Principal.UsuCodigo, Principal.EmpCodigo)
            If Resultado Then
                Principal.Mensaje("Registro Modificado", Nothing)
            Else
                Principal.Mensaje("Registro No se Modifico", Nothing)
                Exit Sub
            End If

        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' After an update, the edited values are already on screen, so no reload happens here;
        ' CargarDatos makes the next move reload.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            Exit Sub
        End If
        Limpiar()
        VerificarDatos()
        ' Shows the last row of the reloaded list; for example, 3 rows become 4 after the insert,
        ' and the position becomes 3.
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Leaves edit mode. After an edit, the record is re-read by its key to discard the typed
    ''' changes; after a new record, the fields are cleared and VerificarDatos shows the record that
    ''' was current before.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
            Exit Sub
        End If
        Limpiar()
        VerificarDatos()
    End Sub
    Private Sub Eliminar()
        ' Val of a Tag of 0 converts to False, so nothing is deleted when no record is loaded; any
        ' nonzero key asks for confirmation first.
        If Val(TextBox1.Tag) Then
            Dim Mensaje As New frmMensaje
            Mensaje.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            Mensaje.ShowDialog()
            ' Only a Yes answer deletes; on success the list is reloaded so that the deleted key
            ' is no longer browsable.
            If Mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim Resultado As Boolean
                Resultado = sentAtributo1.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, Principal.UsuCodigo, Principal.EmpCodigo)
                If Resultado Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Principal.Mensaje("Registro Eliminado", Nothing)
                Else
                    Principal.Mensaje("Registro no fue Eliminado", Nothing)
                End If
            End If
            Mensaje.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        ' Going below 0 or past the end is absorbed by CurrencyManager, which holds Position
        ' within the rows, so the ends simply stay on the first or last record.
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Opens the shared search dialog on ATRIBUTO1PRO; a nonzero Campo_clave_tablas is the key the
    ''' user picked, and 0 means nothing was chosen. Only the fields are loaded, and the dtCodigo
    ''' position is not moved to that record.
    ''' </summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla("ATRIBUTO1PRO", "DESATRIBUTO1PRO", "CODATRIBUTO1PRO", "NUMATRIBUTO1PRO", "Buscar Tipo de Atributo 1", "", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Tag = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
        End If
    End Sub
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Takes the key of the current dtCodigo row into TextBox1.Tag, fetches that record with
    ''' DsRecorrerDescripcion and puts its number and description into the text boxes. The bindings
    ''' are removed right after being added, so the boxes keep the copied values but stay detached
    ''' from the tables, and edits never write back.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODATRIBUTO1PRO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentAtributo1.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMATRIBUTO1PRO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESATRIBUTO1PRO"))
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds, but for a key given directly, independent of the dtCodigo
    ''' position; Tag is left to the caller.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentAtributo1.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMATRIBUTO1PRO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESATRIBUTO1PRO"))
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Any character not found in Principal.StringCadena is discarded. The check runs before the
    ''' Enter test, so Enter moves focus to TextBox2 only when a carriage return is in that string.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' With only two boxes, both Up and Down move to the other one, and the key is marked handled.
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
    ''' Strips a trailing "bin" folder from the application path, for example "C:\App\bin" becomes
    ''' "C:\App", and then appends DsBalance.xsd. It then opens Principal.reporte maximized in a
    ''' report viewer.
    ''' </summary>
    Private Sub infTipoCliente()

        Dim Fnombre As New Funcion.Sistema
        Dim DsBalance As New SentInformes.Informes
        Dim verrep As New VerInformes
        Dim rutaPrincipal As String
        rutaPrincipal = Fnombre.AppPath(False)
        Try
            'Saca el nivel anterior si encuentra la palabra "bin"
            Dim x As String = rutaPrincipal.Substring(rutaPrincipal.Length - 3, 3)
            If x = "bin" Then
                rutaPrincipal = rutaPrincipal.Substring(0, rutaPrincipal.Length - 4)
            End If
        Finally

        End Try
        rutaPrincipal = rutaPrincipal & "\DsBalance.xsd"

        Dim rep As New VerInformes
        rep.MyCrystalReportViewer1.ReportSource = Principal.reporte
        rep.WindowState = FormWindowState.Maximized
        rep.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Any answer other than "2", including an empty or cancelled input, selects
            ' alphabetical order.
            Dim dato As String = InputBox("Ingrese el orden del reporte" & vbNewLine & "1 Orden Alfabético" & vbNewLine & "2 Orden Numerico")
            If dato = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hands the entered code, both boxes and the save button to the shared crear_validated_codigo
    ''' helper for this table and company, and shows whatever message string it returns.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        Principal.Mensaje(Principal.funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODATRIBUTO1PRO", "ATRIBUTO1PRO", _
                                                "NUMATRIBUTO1PRO", Principal.EmpCodigo), Nothing)
    End Sub

End Class
