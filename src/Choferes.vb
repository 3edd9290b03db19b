' A record-maintenance form for Chofer rows (code, name and cédula number). It loads a list of
' keys through SentChofer, shows one record at a time, and inserts, modifies or deletes rows
' through the same object. Navigation moves a CurrencyManager over dtCodigo, and AsignarDataBinds
' then copies that row's detail into the text boxes. The CargarDatos flag tells VerificarDatos
' when the key list must be re-read, and the caption of cmdGrabar tells Grabar and Cancelar
' whether an insert or a modify is in progress. Window state and the two gradient colours are read
' from ElriVo.xml on load and written back on close.
Imports System.Xml

Public Class Choferes
    ''' <summary>
    ''' Every database read and write on this form goes through this object: the key list, the
    ''' detail of one record, and insert, modify and delete.
    ''' </summary>
    Private SentChofer As New SentChoferes.Chofer
    ''' <summary>
    ''' True means dtCodigo may be out of date. VerificarDatos reloads only while this is True and
    ''' then clears it. It starts True so the first VerificarDatos call from Load fetches the list.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' dtCodigo holds the list of CODCHOFER keys that the navigation buttons move through.
    ''' dtDescripcion holds the detail row for the current key.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infChofer. It is 0 unless a right-click on cmdReporte chose
    ''' option 2, which sets it to 1.
    ''' </summary>
    Dim tipo As Integer
    Private Color1 As String
    Private Color2 As String

#Region "Para Colores"
    ''' <summary>
    ''' Refresh repaints the whole form, so OnPaintBackground redraws the gradient with the new
    ''' colour pair.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        ' Names are stored so ColorGuardado in Configuraciones can rebuild the colours on the
        ' next load.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor instead
    ''' of a flat colour. A minimized form has an empty client rectangle, and LinearGradientBrush
    ''' throws for an empty rectangle. The empty Catch then leaves the background unpainted, and
    ''' Finally disposes the brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim linGrBrush As Brush
        Try
            linGrBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linGrBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not linGrBrush Is Nothing Then linGrBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the whole client area, so any resize needs a full repaint
    ''' rather than only the newly exposed strip.
    ''' </summary>
    Private Sub Choferes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Settings come from ElriVo.xml next to the assembly, under configuration/Usuario. Entries
    ''' are keyed by the form name, so renaming the form changes the keys it looks for. A value of
    ''' "1" maximizes the window; any other value leaves it normal.
    ''' </summary>
    Private Sub Configuraciones()
        Dim miAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = miAssembly.Location
        Dim RutaCarpeta As String = Ruta
        RutaCarpeta = System.IO.Path.GetDirectoryName(Ruta)
        Dim infoArchivo1 As New System.IO.FileInfo(RutaCarpeta + "\ElriVo.xml")
        Dim elementRaiz As XmlDocument = New XmlDocument
        elementRaiz.Load(infoArchivo1.FullName)
        ' If ElriVo.xml is missing, or it lacks configuration or Usuario, the Load or this loop
        ' throws. Nothing here catches that, so the exception leaves the Load handler.
        For Each nodo As XmlNode In elementRaiz.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                ' Each add entry is checked against three keys built from the form's Name. If Name
                ' is "Choferes", the keys are "Choferes", "ChoferesColor1" and "ChoferesColor2".
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal

                    End If

                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It only overwrites value attributes of add entries whose key
    ''' already exists and never creates missing ones. Color.Name gives a known colour's name such
    ''' as "Red", or a hex ARGB string for a custom colour, and that is the text ColorGuardado reads
    ''' back on the next load.
    ''' </summary>
    Private Sub Choferes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim miAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = miAssembly.Location
        Dim RutaCarpeta As String = Ruta
        RutaCarpeta = System.IO.Path.GetDirectoryName(Ruta)
        Dim infoArchivo1 As New System.IO.FileInfo(RutaCarpeta + "\ElriVo.xml")
        Dim elementRaiz As XmlDocument = New XmlDocument
        elementRaiz.Load(infoArchivo1.FullName)
        For Each nodo As XmlNode In elementRaiz.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"

                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
        ' The document is saved even when no key matched, so the file is rewritten on every close.
        elementRaiz.Save(infoArchivo1.FullName)

    End Sub
#End Region

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Character 27 (Esc) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode. Everything except Grabar and Cancelar is usable.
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
    ''' Edit mode. Only Grabar and Cancelar are usable, so navigation, search or delete cannot move
    ''' the form off a record while it is being edited.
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
    ''' The position is read from the old table's CurrencyManager. After dtCodigo is replaced,
    ''' BindingContext returns a new manager for the new table, and the same index is applied to it.
    ''' For example, being on row 3 before a reload shows row 3 of the fresh list, and the manager
    ''' keeps the index inside the new row range. Texto must already have created dtCodigo before
    ''' the first call.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = SentChofer.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' A Tag of 0 marks "no record selected". Eliminar refuses to delete while Tag is 0.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
    End Sub


    ''' <summary>
    ''' Creates the two tables used by VerificarDatos and AsignarDataBinds. Load runs this before
    ''' them for that reason.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Código"
        Label2.Text = "Nombre del Chofer"
        Label3.Text = "Cédula Nro"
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

        ' Texto runs once from Load, so Salir is attached only once.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' The order matters: the tables from Texto must exist before VerificarDatos loads the key list
    ''' and shows the record at position 0.
    ''' </summary>
    Private Sub Choferes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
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
        InfChofer()
    End Sub

    ''' <summary>
    ''' The Grabar caption stays "&amp;Grabar", so the next Grabar inserts.
    ''' </summary>
    Private Sub Nuevo()
        Call DeshabilitarBotones()
        Call Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The code is made read-only because it identifies the row being updated. The changed caption
    ''' is the only signal Grabar and Cancelar use to tell a modify from an insert.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        Call DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' The three fields are checked in order, and the first blank one gets a message and the focus.
    ''' If the insert or modify fails, Exit Sub keeps the form in edit mode with the typed values so
    ''' the user can retry or cancel.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un Código")
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese un Nombre")
            TextBox2.Focus()
        ElseIf TextBox3.Text.Trim = "" Then
            Mensaje("Ingrese un Numero de Cédula")
            TextBox3.Focus()
        Else
            Dim Sw As Boolean

            If cmdGrabar.Text = "&Grabar" Then
                Sw = SentChofer.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo, TextBox3.Text)
                If Sw = True Then

                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    Exit Sub
                End If

            Else
                Sw = SentChofer.Modificar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo, TextBox3.Text)
                If Sw = True Then
                    Mensaje("Registro Modificado")

                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If

            TextBox1.ReadOnly = False
            Call HabilitarBotones()
            cmdNuevo.Focus()
            ' The list is marked stale so the next VerificarDatos or navigation re-reads it and
            ' picks up the saved change.
            CargarDatos = True
            ' After a modify, the edited values stay on screen. After an insert, the fields are
            ' cleared, the list is reloaded and the form jumps to the last row of the reloaded
            ' list.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Call Limpiar()
                Call VerificarDatos()
                Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                Call AsignarDataBinds()
            End If

        End If

    End Sub

    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        Call HabilitarBotones()
        cmdNuevo.Focus()
        ' Cancelling a modify restores the caption and the saved record. CargarDatos makes the next navigation
        ' reload from the database.
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            ' Tag still holds the key of the record being modified, set by AsignarDataBinds or
            ' Buscar. Reloading its detail discards the unsaved edits in the text boxes.
            Call AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Call Limpiar()
            Call VerificarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Deletion needs a selected record (Tag not 0) and a Yes answer in frmMensaje. After the
    ''' delete, the list is reloaded at the same index, so the following row is shown, or the last
    ''' row when the deleted one was last.
    ''' </summary>
    Private Sub Eliminar()
        Dim frm As frmMensaje
        If Val(TextBox1.Tag) <> 0 Then
            frm = New frmMensaje

            frm.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.Yes Then

                If SentChofer.Eliminar(Val(TextBox1.Tag)) = True Then
                    Call Limpiar()
                    CargarDatos = True
                    Call VerificarDatos()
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
    ''' Each navigation step first calls VerificarDatos so a stale list is reloaded before the
    ''' position changes.
    ''' </summary>
    Private Sub Primero()
        Call VerificarDatos()

        Me.BindingContext(dtCodigo).Position = 0
        Call AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        Call VerificarDatos()
        ' On the first row, moving back leaves the position at 0 because the CurrencyManager keeps
        ' it in range. Siguiente likewise stays on the last row.
        Me.BindingContext(dtCodigo).Position -= 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        Call VerificarDatos()

        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        Call AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' The code treats a Campo_clave_tablas of 0 as "nothing chosen" and leaves the current record
    ''' untouched. Otherwise the chosen key is kept in Tag so Eliminar and Cancelar act on it.
    ''' </summary>
    Private Sub Buscar()
        Call MdBuscador.Buscar_Tabla("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", _
        "Buscar Chofer", "", "", "", "", "", "", "", "", "", "", "", "")

        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox1.Tag = MdBuscador.Campo_clave_tablas
            Call AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)

        End If
    End Sub

    ''' <summary>
    ''' Clearing these bindings leaves the copied values in the controls while cutting them off from
    ''' the tables, so typing never writes back into dtCodigo or dtDescripcion.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' The temporary Tag binding pushes CODCHOFER of the current dtCodigo row into TextBox1.Tag,
    ''' and that key is used to fetch the detail row. TextBox1 then shows NUMCHOFER while Tag keeps
    ''' CODCHOFER, so the displayed code and the key used for deletes and searches are separate
    ''' values. All bindings are removed again at the end, leaving plain values behind.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Call LimpiarDatabinds()

        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCHOFER"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentChofer.DsRecorrerDescripcion(Val(TextBox1.Tag), EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCHOFER"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCHOFER"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCEDULA"))
        Call LimpiarDatabinds()

    End Sub

    ''' <summary>
    ''' Loads the detail for an explicit key without moving dtCodigo's position, so Siguiente or
    ''' Anterior afterwards continue from the list position held before the search. Tag is not set
    ''' here; callers set it first.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        Call LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentChofer.DsRecorrerDescripcion(parametro, EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCHOFER"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCHOFER"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCEDULA"))
        Call LimpiarDatabinds()

    End Sub

#Region "KeyPress"
    ''' <summary>
    ''' Any character not found in StringCadena is swallowed. Because Enter is tested only after
    ''' that check, Enter moves focus to TextBox2 only when Chr(13) is in StringCadena. The same
    ''' holds for Backspace working at all.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        ElseIf keyascii = 13 Then
            TextBox2.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        ElseIf keyascii = 13 Then
            TextBox3.Focus()

        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows cycle focus through the three fields: TextBox1, TextBox2, TextBox3
    ''' and back to TextBox1.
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

#End Region

    ''' <summary>
    ''' When focus leaves the code box, funcion.crear_validated_codigo checks it against NUMCHOFER
    ''' in CHOFERES for this company, and its returned text is shown to the user.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim resp As String = funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODCHOFER", "CHOFERES", "NUMCHOFER", EmpCodigo)
        Call Mensaje(resp)
    End Sub

    ''' <summary>
    ''' The report's data comes from informe.infChofer using the order chosen in tipo. The viewer
    ''' opens maximized with its group tree hidden.
    ''' </summary>
    Private Sub InfChofer()
        Ver = New VerInformes
        reporte = New Reportes.InfChoferes

        reporte.SetDataSource(informe.infChofer(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' A right-click only chooses the order, because Click fires only for the left button. An
    ''' answer of "2" sets tipo to 1, and "1", other text or a cancelled box all set it to 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim i As String = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If Val(i) = 2 Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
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

    ''' <summary>
    ''' Only the digits and Enter pass. Backspace is not in the list, so it is blocked too. Enter
    ''' moves focus to cmdGrabar.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim cadena As String
        Dim keyascii As Short = Asc(e.KeyChar)
        cadena = "0123456789" & Chr(13)
        If InStr(cadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        ElseIf keyascii = 13 Then
            cmdGrabar.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim cadena As String
        Dim keyascii As Short = Asc(e.KeyChar)
        cadena = "0123456789" & Chr(13)
        If InStr(cadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        ElseIf keyascii = 13 Then
            cmdGrabar.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
