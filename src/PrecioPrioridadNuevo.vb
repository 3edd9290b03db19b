' Windows form for maintaining price-priority records: browsing, creating, modifying, deleting,
' searching and reporting, with all data access going through sentPrecioPrioridad. The record list
' dtCodigo is used only for its binding position. AsignarDataBinds looks up the current code's
' detail into dtDescripcion, binds it to the controls and then removes the bindings, so the
' controls keep plain copies of the values. Browse mode and edit mode are switched by
' HabilitarBotones and DeshabilitarBotones, and the text of cmdGrabar tells Grabar, Cancelar and
' TextBox3_Validated whether an insert or an update is in progress. CargarDatos makes
' VerificarDatos reload the list only after a save, cancel or delete. Window state and gradient
' colours are read from ElriVo.xml on load and written back on closing.
Imports Funcion.Funcion
Imports WinPopup.WinPopup
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Public Class PrecioPrioridadNuevo
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data-access object behind every query, insert, update and delete on this form.
    ''' </summary>
    Dim sentPrecioPrioridad As New sentPrecioPrioridad.sentPrecioPrioridad
    ''' <summary>
    ''' True means the next VerificarDatos call must query the list again. It starts True so the
    ''' first load fills dtCodigo, and Grabar, Cancelar and Eliminar set it back to True.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Code list. Only its binding-manager position and its CODPRIORIDAD column are read, to decide
    ''' which record AsignarDataBinds shows.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Detail rows for the current code, replaced on every AsignarDataBinds or
    ''' AsignarDataBindsBuscar call.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infPrecioPrioridad. It becomes 1 when the right-click prompt
    ''' gets "2", otherwise 0, and it stays 0 until that prompt is used.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Highest Orden accepted by TextBox3_Validated. If NuevoRegistroNuevo returns 7, a new record
    ''' proposes and allows up to 8, and a modified record allows up to 7.
    ''' </summary>
    Dim prioridad As Integer = 0
    ''' <summary>
    ''' Colour names that PrecioPrioridadNuevo_Closing writes back to ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Color1 and Color2 are set only here, so they hold values for PrecioPrioridadNuevo_Closing only after a colour
    ''' has been changed.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once so the gradient uses the new colour.
        Me.Refresh()
        ' Color.Name gives the known-colour name, or the ARGB hex text for a custom colour; that
        ' text is what Configuraciones later passes to ColorGuardado.
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString()
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor over the whole client area; the base method is not called.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim background As Brush
        Try
            ' LinearGradientBrush throws for an empty rectangle, for example when the form is
            ' minimized; the Catch below then leaves the background unpainted instead of failing
            ' the paint.
            background = New LinearGradientBrush(ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(background, ClientRectangle)
        Catch
            'Eat it
        Finally

            ' Es importante liberar los recursos:
            If Not background Is Nothing Then
                ' The brush is released even when filling failed, because Finally runs in both
                ' cases.
                background.Dispose()
            End If

        End Try

    End Sub
    ''' <summary>
    ''' The gradient depends on the size of ClientRectangle. Without a full refresh, only newly
    ''' exposed areas would be repainted and the old gradient would stay elsewhere.
    ''' </summary>
    Private Sub PrecioPrioridadNuevo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Restores window state and gradient colours from ElriVo.xml beside the executing assembly.
    ''' Entries are "add" nodes under configuration/Usuario, keyed by the form's Name, e.g.
    ''' "PrecioPrioridad", "PrecioPrioridadColor1" and "PrecioPrioridadColor2". A value of "1" for
    ''' the plain key means maximized.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is looked up next to the running assembly, not in the working
        ' directory.
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim path As String = asm.Location
        Dim fileCinfiActual As System.IO.FileInfo = New System.IO.FileInfo(IO.Path.GetDirectoryName(path) & "\ElriVo.xml")

        Dim mDocument As Xml.XmlDocument
        mDocument = New Xml.XmlDocument
        ' With no resolver, external entities or DTDs referenced by the file are not fetched.
        mDocument.XmlResolver = Nothing
        'load the file.
        mDocument.Load(fileCinfiActual.FullName)
        Dim mNode As Xml.XmlNode

        ' The indexers return the first child element with that name. A missing file or element
        ' makes this method throw, and the Load handler does not catch that.
        For Each mNode In mDocument("configuration")("Usuario")
            If mNode.Name = "add" Then
                If mNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Any value other than "1", including "0", gives a normal window.
                    If mNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If mNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(mNode.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If mNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(mNode.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it rewrites the same three keys on every close. Only "add" nodes
    ''' that already exist are updated; absent keys are not created.
    ''' </summary>
    Private Sub PrecioPrioridadNuevo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim path As String = asm.Location
        Dim fileCinfiActual As System.IO.FileInfo = New System.IO.FileInfo(IO.Path.GetDirectoryName(path) & "\ElriVo.xml")
        Dim mDocument As Xml.XmlDocument
        mDocument = New Xml.XmlDocument
        mDocument.XmlResolver = Nothing
        mDocument.Load(fileCinfiActual.FullName)
        Dim mNode As Xml.XmlNode
        For Each mNode In mDocument("configuration")("Usuario")
            If mNode.Name = "add" Then
                If mNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Minimized is stored as "0", so the form reopens in a normal window.
                    If WindowState = FormWindowState.Maximized Then
                        mNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        mNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If mNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    mNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If mNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    mNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites ElriVo.xml in place with the updated document.
        mDocument.Save(fileCinfiActual.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Character 27 is Escape, which closes the form and
    ''' so triggers the Closing save.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse mode: everything except Grabar and Cancelar is usable. TextBox3_Validated treats a
    ''' disabled cmdGrabar as "not editing".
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
    ''' Edit mode: only Grabar and Cancelar are usable until the edit ends, so navigation cannot
    ''' move away from an unsaved record.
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
        If CargarDatos Then
            ' dtCodigo must already exist here. Texto creates it, which is why PrecioPrioridadNuevo_Load calls Texto
            ' before VerificarDatos.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            ' The query returns a new table, so the old rows are dropped and the saved position is
            ' applied to the new table's binding manager. After a delete the position can exceed
            ' the row count; the binding manager then keeps it within the rows, for example 5
            ' becomes 4 when 5 rows remain.
            dtCodigo.Rows.Clear()
            dtCodigo = sentPrecioPrioridad.DsRecorrerCodigoNuevo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            ' Later navigation reuses the loaded list without querying again until a save, cancel
            ' or delete sets the flag.
            CargarDatos = False
        End If
    End Sub
    Private Sub Limpiar()
        ' A Tag of 0 means no record is loaded, which stops Eliminar from acting.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        CheckBox1.Checked = False
    End Sub
    Private Sub Texto()
        ' Both tables must exist before VerificarDatos and AsignarDataBinds run, because those
        ' methods read dtCodigo's binding position and clear dtDescripcion before replacing them.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Orden"
        CheckBox1.Text = "Habilitado"
        Label4.Text = "Fecha Desde"
        Label5.Text = "Fecha Hasta"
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
        ' Only Load calls Texto, so Salir is attached once.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    Private Sub PrecioPrioridadNuevo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: Texto creates the tables, Configuraciones restores layout and colours,
        ' HabilitarBotones sets browse mode, and VerificarDatos then loads the list and shows its
        ' first row.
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
        Call infPrecioPrioridad()
    End Sub
    ''' <summary>
    ''' Starts an insert. Bindings are cleared so typing cannot write into the tables, and Orden is
    ''' proposed as the next number.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        Try
            TextBox1.DataBindings.Clear()
            TextBox2.DataBindings.Clear()
            TextBox3.DataBindings.Clear()
            Limpiar()
            DeshabilitarBotones()
            ' With NuevoRegistroNuevo returning 7, Orden shows 8. TextBox3.Tag keeps that proposal
            ' so it is sent alongside whatever the user finally types.
            TextBox3.Text = sentPrecioPrioridad.NuevoRegistroNuevo(EmpCodigo) + 1
            TextBox3.Tag = TextBox3.Text
            prioridad = CInt(TextBox3.Tag)
            TextBox1.Focus()
        Catch ex As Exception
            Mensaje(ex.Message)
            HabilitarBotones()
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Starts an update on the record already shown. The code field is locked, and the "&amp;Grabar
    ''' Mod." caption is what later steps test to tell an update from an insert.
    ''' </summary>
    Private Sub Modificar()
        Try
            TextBox1.ReadOnly = True
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            TextBox2.Focus()
            prioridad = sentPrecioPrioridad.NuevoRegistroNuevo(EmpCodigo)
            ' Brings CheckBox1.Tag and the date fields' enabled state in line with the current
            ' check state before editing.
            CheckBox1_CheckStateChanged(Nothing, Nothing)
        Catch ex As Exception
            Mensaje(ex.Message)
            TextBox1.ReadOnly = False
            HabilitarBotones()
            cmdGrabar.Text = "&Grabar"
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Checks run in order: code, description, Orden above zero, then dates. The first failure
    ''' shows a message, focuses the field and stays in edit mode.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una descripción")
            TextBox2.Focus()
        ElseIf Val(TextBox3.Text) = 0 Then
            Mensaje("Ingrese un orden mayor a cero")
            TextBox3.Focus()
        Else
            ' The start date is required only when the record is enabled (checked). The range
            ' check below applies only when an end date was given.
            If CheckBox1.Checked = True Then
                If Fecha1.FechaCadena = "" Then
                    Mensaje("Ingrese una fecha")
                    Fecha1.Focus()
                    Exit Sub
                End If
            End If
            If Not Fecha2.FechaCadena = "" Then
                If Fecha1.FechaDate > Fecha2.FechaDate Then
                    Mensaje("el Desde no puede ser mayor que el hasta")
                    Fecha1.Focus()
                    Exit Sub
                End If
            End If

            ' The caption set by Modificar chooses update; the default caption means insert. On
            ' either failure, Exit Sub keeps edit mode so the user can retry.
            If cmdGrabar.Text = "&Grabar" Then
                ' CheckBox1.Tag carries the state: 0 when checked, 1 when not, as set in
                ' CheckBox1_CheckStateChanged.
                If sentPrecioPrioridad.InsertarNuevo(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox3.Tag, UsuCodigo, EmpCodigo, CheckBox1.Tag, Fecha1.Text, Fecha2.Text) Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    Exit Sub
                End If
            Else
                If sentPrecioPrioridad.ModificarNuevo(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox3.Tag, CheckBox1.Tag, Fecha1.FechaCadena, Fecha2.FechaCadena, UsuCodigo, EmpCodigo) Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If
            TextBox1.ReadOnly = False
            HabilitarBotones()
            cmdNuevo.Focus()
            ' Forces the list to be queried again on the next navigation so it includes the saved
            ' change.
            CargarDatos = True
            ' After an update, the controls already show the saved values. After an insert, the
            ' list is reloaded at once and the last row is shown.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                AsignarDataBinds()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit mode without saving. An update restores the stored values of the current
    ''' position, while a cancelled insert clears the fields and reloads the list at the previous
    ''' position.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBinds()
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    Private Sub Eliminar()
        ' Acts only while a record is loaded; Limpiar and a failed lookup leave the Tag at 0.
        If Val(TextBox1.Tag) <> 0 Then
            Dim frmMsg As New frmMensaje
            frmMsg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frmMsg.ShowDialog()
            Dim respuesta As DialogResult = frmMsg.DialogResult
            frmMsg.Dispose()
            ' Only an explicit Yes in the confirmation dialog deletes; any other result does
            ' nothing.
            If respuesta = DialogResult.Yes Then
                If sentPrecioPrioridad.EliminarNuevo(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox3.Tag, UsuCodigo, EmpCodigo) Then

                    Limpiar()
                    ' The list is reloaded at the old position, so the record that followed the
                    ' deleted one, or the new last row, is shown.
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            frmMsg.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub
    Private Sub Primero()
        ' Each navigation step first performs any pending reload, so it moves through current
        ' data.
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        ' At the first row the binding manager keeps the position at 0 instead of going negative;
        ' Siguiente likewise stays on the last row.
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
    Private Sub Buscar()
        ' Opens the shared search over PRECIOPRIORIDAD by description, key and number columns. The
        ' choice is read from Campo_clave_tablas, with 0 meaning nothing was chosen.
        Buscar_Tabla("PRECIOPRIORIDAD", "DESPRIORIDAD", "CODPRIORIDAD", "NUMPRIORIDAD", "Buscar Prioridad de Precio", "", "", "", "", "", "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Tag = Campo_clave_tablas
            ' The found record is shown by key, but dtCodigo's position is not moved, so the next
            ' navigation continues from the earlier position.
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
    ''' <summary>
    ''' Also clears the form's own bindings, so every control is left unbound after each lookup.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Binding Tag to dtCodigo copies the current row's CODPRIORIDAD into TextBox1.Tag, which then
    ''' selects the detail query.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPRIORIDAD"))
        dtDescripcion.Rows.Clear()
        ' The new detail table has its own binding manager at its first row, so the bindings below
        ' copy that row into the controls.
        dtDescripcion = sentPrecioPrioridad.DsRecorrerDescripcionNuevo(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPRIORIDAD"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRIORIDAD"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "ORDEN"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "ORDEN"))
        CheckBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "ESTADO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHADESDE"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAHASTA"))
        With CheckBox1
            ' ESTADO 0 means enabled and shows as checked, the reverse of what a plain boolean
            ' would suggest. Setting Checked fires CheckStateChanged, which updates the Tag and
            ' the date fields again.
            If .Tag = 0 Then
                .Checked = True
            Else
                .Checked = False
            End If
        End With
        ' Removing the bindings leaves the copied values in the controls, so later typing never
        ' changes the tables until Grabar sends it through sentPrecioPrioridad.
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same lookup as AsignarDataBinds, but by a key given directly. TextBox1.Tag is set by Buscar,
    ''' and TextBox3.Tag is not refreshed here.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentPrecioPrioridad.DsRecorrerDescripcionNuevo(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPRIORIDAD"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRIORIDAD"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "ORDEN"))
        CheckBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "ESTADO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHADESDE"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAHASTA"))
        With CheckBox1
            If .Tag = 0 Then
                .Checked = True
            Else
                .Checked = False
            End If
        End With
        LimpiarDatabinds()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' StringCadena is the set of accepted characters; any other key is swallowed. Enter moves
        ' to the next field only when character 13 is itself in that set, because this check comes
        ' first.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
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
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            ' When the record is disabled the date fields cannot take focus, so Enter goes
            ' straight to Grabar.
            If Fecha1.Enabled Then
                Fecha1.Focus()
            Else
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            ' Up and Down cycle through the fields, wrapping from the code field to Orden and from
            ' the last date back to the code field.
            Case Keys.Up : TextBox3.Focus() : e.Handled = True
            Case Keys.Down : TextBox2.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus() : e.Handled = True
            Case Keys.Down : TextBox3.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus() : e.Handled = True
            Case Keys.Down
                ' Skips the date fields when they are disabled.
                If Fecha1.Enabled Then
                    Fecha1.Focus()
                Else
                    TextBox1.Focus()
                End If
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The code and description fields and cmdGrabar are handed to crear_validated_codigo
        ' together with the table and column names; the text it returns is passed to Mensaje.
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", EmpCodigo))
    End Sub
    Private Sub infPrecioPrioridad()
        Ver = New VerInformes
        reporte = New Reportes.infPrecioPrioridad()
        ' The report data uses the order chosen by right-clicking cmdReporte; without that choice
        ' it is 0.
        reporte.SetDataSource(informe.infPrecioPrioridad(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        ' The viewer opens without a modal wait, so this form stays usable while the report is
        ' open.
        Ver.Show()
    End Sub

    ''' <summary>
    ''' A right click only chooses the order; the report itself is opened by the Click handler.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim Msg, MyString As String
            Msg = "Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico"
            MyString = InputBox(Msg)
            ' Only "2" gives numeric order. "1", any other text or a cancelled prompt (empty)
            ' gives alphabetical.
            If MyString = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' Checks only while editing; in browse mode, leaving the field does nothing.
        If cmdGrabar.Enabled = True Then
            If Val(TextBox3.Text) = 0 Then
                Mensaje("Debe ingresar un orden mayor a 0 ")
                TextBox3.Focus()
            Else
                ' On insert, a value above the limit is reset to the limit. For example, with
                ' prioridad 8, typing 12 puts 8 back. On update the message is shown and the typed
                ' value is left in place.
                If cmdGrabar.Text = "&Grabar" Then
                    If CDbl(TextBox3.Text) > Val(prioridad) Then
                        Mensaje("Orden fuera de rango!")
                        TextBox3.Text = prioridad
                        TextBox3.Text = prioridad
                        TextBox3.Focus()
                    End If
                Else
                    If CDbl(TextBox3.Text) > prioridad Then
                        Mensaje("Orden fuera de rango!")
                        TextBox3.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus() : e.Handled = True
            Case Keys.Down : Fecha2.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            Me.Fecha2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Fecha1.Focus() : e.Handled = True
            Case Keys.Down : TextBox1.Focus() : e.Handled = True

        End Select
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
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

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub

    ''' <summary>
    ''' CheckBox1.Tag is what Grabar sends as the state: 0 (checked) enables the date fields and 1
    ''' (unchecked) disables them.
    ''' </summary>
    Private Sub CheckBox1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckStateChanged
        With CheckBox1
            If .Checked Then
                .Tag = 0
                habilitarFecha()
            Else
                .Tag = 1
                deshabilitarFecha()
            End If
        End With
    End Sub
    ''' <summary>
    ''' The labels are enabled together with the date fields so the layout shows which fields apply.
    ''' </summary>
    Private Sub habilitarFecha()
        Label4.Enabled = True
        Label5.Enabled = True
        Fecha1.Enabled = True
        Fecha2.Enabled = True
    End Sub
    Private Sub deshabilitarFecha()
        Label4.Enabled = False
        Label5.Enabled = False
        Fecha1.Enabled = False
        Fecha2.Enabled = False
    End Sub
End Class
