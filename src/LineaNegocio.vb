' Runs a form for browsing, adding, editing, deleting, searching and printing records that pair a
' code with a description, with all data access going through sentLinea. The key list in dtCodigo
' drives navigation: each move copies the current row's key into TextBox1.Tag, fetches that record
' into dtDescripcion, and copies its fields into the two text boxes. The cmdGrabar caption doubles
' as the insert-or-modify mode flag, and CargarDatos marks when the key list must be reloaded
' before the next move. Window state and the two gradient colours are read from ElriVo.xml on load
' and written back on close.
Imports System.Xml
Imports System.Reflection
Imports System.IO
Imports System.ComponentModel

Public Class LineaNegocio
    Private sentLinea As New SentLineaNegocio.LineaNegocio
    ''' <summary>
    ''' Starts True so the first VerificarDatos call at load fills dtCodigo; save, cancel and delete
    ''' set it again to force a reload.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds the key list that navigation moves through; it must be created (in Texto) before
    ''' VerificarDatos runs, because that method clears its rows.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Holds only the record fetched for the current key; it is replaced on every navigation step
    ''' or search.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Report order chosen by right-clicking the report button: 1 when the user enters 2, otherwise
    ''' 0; the choice is kept for later reports.
    ''' </summary>
    Private tipo As Integer
    Dim Color1 As String
    Dim Color2 As String

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once so the background gradient shows the newly chosen colour.
        Me.Refresh()
        ' Colours are stored by name (a hex ARGB value for custom colours) so Configuraciones can rebuild them.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As System.Drawing.Brush = Nothing
        Try
            ' Paints the whole client area from TopLeftColor to BottomRightColor along the
            ' diagonal. The brush constructor throws for an empty rectangle, such as a 0×0 client
            ' area. The empty Catch lets painting continue without a background in that case.
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub

    Private Sub LineaNegocio_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Invalidates the whole form instead of only the newly exposed strip, so the gradient is
        ' recomputed across the new size rather than leaving old bands.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml next to the executing assembly. The file must contain
    ''' configuration/Usuario, and every add node there needs key and value attributes. A value of
    ''' "1" for the form's name maximizes the window; any other value gives Normal.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ensamblado As [Assembly]
        ensamblado = [Assembly].GetExecutingAssembly()
        Dim nombre As String
        nombre = ensamblado.Location
        Dim Ruta As String
        Ruta = nombre
        Ruta = Path.GetDirectoryName(nombre)
        Dim infFichero As New FileInfo(Ruta & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        ' With no resolver, no external entities or DTDs are fetched while the file loads.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(infFichero.FullName)

        ' Three keys are recognised per form: its name for the window state, and its name plus
        ' "Color1" or "Color2" for the gradient ends; other add nodes are ignored.
        For Each nodo As XmlNode In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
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
    ''' Writes the window state and both colours back to ElriVo.xml on every close. Only add nodes
    ''' that already exist are updated; missing keys are never created.
    ''' </summary>
    Private Sub LineaNegocio_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim ensamblado As [Assembly]
        ensamblado = [Assembly].GetExecutingAssembly()
        Dim nombre As String
        nombre = ensamblado.Location
        Dim Ruta As String
        Ruta = nombre
        Ruta = Path.GetDirectoryName(nombre)
        Dim infFichero As New FileInfo(Ruta & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.XmlResolver = Nothing
        ' The file is reloaded here rather than kept from load time, so only the three keys for
        ' this form are changed and every other entry is written back as it is now on disk.
        xmlDoc.Load(infFichero.FullName)

        For Each nodo As XmlNode In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color.Name gives a known colour's name or, for a custom colour, its hex ARGB
                    ' value, which is the form Configuraciones reads back through ColorGuardado.
                    nodo.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
        ' Saving rewrites the whole file; if it is read-only or locked, the exception escapes the
        ' Closing handler.
        xmlDoc.Save(infFichero.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = Asc(e.KeyChar)
        ' Character 27 is Escape; this handler is attached to the form's KeyPress in Texto.
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse state: record and navigation commands on, save and cancel off; DeshabilitarBotones is
    ''' its exact inverse for edit state.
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

    Private Sub VerificarDatos()
        If CargarDatos Then
            ' The position is read before the table is replaced, so after a reload the same row
            ' index is selected again in the new key list.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            Me.dtCodigo.Rows.Clear()
            Me.dtCodigo = sentLinea.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            ' Clearing the flag makes later navigation reuse the loaded list until an edit sets it
            ' again.
            CargarDatos = False
        End If
    End Sub

    Private Sub Limpiar()
        ' A Tag of 0 means "no record loaded", which Eliminar checks before offering to delete.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub Texto()
        Me.Text = PRODUCTO2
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
        ' Hooks Escape-to-close here, since Salir has no Handles clause.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub LineaNegocio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: Texto must create the DataTables before VerificarDatos uses dtCodigo, and
        ' CargarDatos is still True, so that call loads the list and shows the first record.
        Limpiar()
        AsignarEventos(Me)
        Me.Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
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
        infLinea()
    End Sub

    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    Private Sub Modificar()
        ' The code is locked while editing because the record is identified by TextBox1.Tag, not
        ' by the text, and only the description is meant to change.
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        ' This caption is the mode flag that Grabar and Cancelar test to choose between update and
        ' insert.
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
        Else
            ' Insert or update is chosen by the button caption set in Modificar. If the call
            ' fails, Return leaves the form in edit mode with the entered values kept, so the user
            ' can retry or cancel.
            If cmdGrabar.Text = "&Grabar" Then
                If sentLinea.Insertar(TextBox1.Text, TextBox2.Text, "Linea de Negocio", UsuCodigo, EmpCodigo) Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    Return
                End If
            Else
                If sentLinea.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, "Linea de Negocio", UsuCodigo, EmpCodigo) Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Return
                End If
            End If

            TextBox1.ReadOnly = False
            HabilitarBotones()
            cmdNuevo.Focus()
            ' Marks the key list stale so the next navigation or VerificarDatos call re-reads it
            ' with the saved change.
            CargarDatos = True

            ' After an update, the edited values stay on screen. After an insert, the list is
            ' reloaded and the last row is shown, so a list of 10 rows moves to position 9.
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

    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            ' Re-reads the record by its key to drop the unsaved edits from the text boxes.
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            ' With CargarDatos just set, this reloads the list and shows the row at the remembered
            ' position instead of the blank new-record fields.
            VerificarDatos()
        End If
    End Sub

    Private Sub Eliminar()
        ' Only a loaded record can be deleted; after Limpiar or a new entry the Tag is 0 and
        ' nothing happens.
        If Not Val(TextBox1.Tag) = 0 Then
            Dim p As New frmMensaje
            p.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            p.ShowDialog()
            If p.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' This call passes PRODUCTO2, where Grabar passes the literal "Linea de Negocio",
                ' as the third argument.
                If sentLinea.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, PRODUCTO2, UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            ' The dialog is disposed whatever the answer, but only inside this branch, since it is
            ' created here.
            p.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    Private Sub Primero()
        ' Each move first applies any pending reload, so positions refer to the current key list.
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Private Sub Buscar()
        Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar " & PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            ' The key found by the search is stored in Tag so that Modificar, Eliminar and
            ' Cancelar act on it. The navigation position in dtCodigo is not moved, so Anterior or
            ' Siguiente afterwards step from the previously browsed row, not from the found
            ' record.
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    Private Sub LimpiarDatabinds()
        ' Removes every binding so that the controls keep whatever values were last pushed into
        ' them and are no longer tied to a table.
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub

    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        ' Adding the binding pushes the current row's key into Tag immediately. It must come
        ' before the next lines, which read Tag to fetch the record.
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODLINEA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentLinea.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLINEA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLINEA"))
        ' The bindings existed only to copy values in; clearing them leaves a snapshot, so typing
        ' in the boxes never writes back to either table.
        LimpiarDatabinds()
    End Sub

    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentLinea.DsRecorrerDescripcion(parametro)
        ' Unlike AsignarDataBinds, Tag is not touched here, so callers must set it themselves when
        ' they need it, as Buscar does.
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLINEA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLINEA"))
        LimpiarDatabinds()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        ' Any character not found in StringCadena is discarded, including Enter. Enter (13) moves
        ' focus to TextBox2 only if it appears in that string.
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                ' Enter in the description jumps to the save button, completing the code,
                ' description, save sequence.
                cmdGrabar.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            ' With only two fields, both Up and Down switch to the other box, and Handled stops
            ' the default caret handling.
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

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

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The string returned by the check on the entered code is passed straight to Mensaje after
        ' the code box loses focus.
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODLINEANEGOCIO", "LINEANEGOCIO", "NUMLINEANEGOCIO", EmpCodigo))
    End Sub

    Private Sub infLinea()
        Dim err As String = "Listado de Linea de Negocio"
        ver = New VerInformes
        reporte = New Reportes.infLinea
        ' The current tipo, 0 by default, is passed when the report data is built; the viewer
        ' opens maximized and non-modal, without its group tree.
        reporte.SetDataSource(informe.infLineaNegocio(tipo, err))
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Val of the typed answer picks the order: "2" gives tipo 1, while "1", any other text
            ' or a cancelled box (an empty string, Val 0) gives tipo 0.
            Select Case Val(InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico", ""))
                Case 2
                    tipo = 1
                Case Else
                    tipo = 0
            End Select
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
