' Windows form for browsing and maintaining SEGMENTO records, with all reads and writes going
' through sentSEGMENTO. The navigation buttons move the binding position over dtCodigo. After each
' move, the current CODSEGMENTO fetches that record into dtDescripcion and its fields are copied
' into the two text boxes. Nuevo and Modificar put the form in edit state, Grabar or Cancelar
' leave it, and the Grabar button's caption records whether an insert or an update is pending.
' CargarDatos marks the list stale after a save, cancel or delete so the next VerificarDatos
' reloads it, while window state and gradient colours round-trip through OndaNet.xml beside the
' executing assembly.
Imports SentSegmento.Segmento
Imports System.IO
Imports System.Xml
Public Class Segmento
    ''' <summary>
    ''' Every load, insert, update and delete in this form goes through this one instance.
    ''' </summary>
    Dim sentSEGMENTO As New SentSegmento.Segmento
    ''' <summary>
    ''' True marks dtCodigo as stale; VerificarDatos reloads only while it is True and then clears
    ''' it, so starting True makes the first call on load fill the list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Whole list for EmpCodigo; its binding position is the current record that navigation moves.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Holds the lookup for a single key, refetched on every move, search or cancelled edit.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Report order: 0 for alphabetical, 1 for numeric, chosen with a right click on cmdReporte.
    ''' </summary>
    Dim tipo As Int32
    ''' <summary>
    ''' Colour names captured on each change and written back to OndaNet.xml on close.
    ''' </summary>
    Private Color1, Color2 As String

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours. The colour names are kept for Segmento_Closing
    ''' to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' in place of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush = Nothing

        Try
            ' Create a brush for our gradient
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
            Return
        Finally
            If brush IsNot Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    Private Sub Segmento_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Repaints at once so the gradient is stretched across the new client size.
        Refresh()

    End Sub
    ''' <summary>
    ''' Reads OndaNet.xml from the folder of the executing assembly and applies the entries under
    ''' configuration/Usuario whose key is this form's Name, or Name followed by Color1 or Color2:
    ''' the bare name sets the window state ("1" maximized, anything else normal), and the colour
    ''' keys pass their value through ColorGuardado.
    ''' </summary>
    Private Sub Configuraciones()
        Dim reflexion As System.Reflection.Assembly
        reflexion = System.Reflection.Assembly.GetExecutingAssembly()
        Dim dir As String = reflexion.Location
        Dim Data As String = dir
        Data = System.IO.Path.GetDirectoryName(dir)
        Dim fcConfig As New System.IO.FileInfo(Data & "\OndaNet.xml")

        Dim doc As New XmlDocument
        doc.Load(fcConfig.FullName)

        For Each nodo As XmlNode In doc.Item("configuration").Item("Usuario")
            ' Only "add" elements are examined; any other child node in the section is passed over
            ' by this test.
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
    ''' Writes back the same three entries that Configuraciones reads: "1" or "0" for maximized, and
    ''' the colour names last captured by ColorChanged. Only entries already in the file are
    ''' changed, no missing key is added, and the file is saved even when nothing matched.
    ''' </summary>
    Private Sub Segmento_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim reflexion As System.Reflection.Assembly
        reflexion = System.Reflection.Assembly.GetExecutingAssembly()
        Dim dir As String = reflexion.Location
        Dim Data As String = dir
        Data = System.IO.Path.GetDirectoryName(dir)
        Dim fcConfig As New System.IO.FileInfo(Data & "\OndaNet.xml")

        Dim doc As New XmlDocument
        doc.Load(fcConfig.FullName)

        For Each nodo As XmlNode In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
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
        doc.Save(fcConfig.FullName)

    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character 27, Escape, closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse state: editing actions off, navigation and record actions on. DeshabilitarBotones
    ''' sets the same eleven buttons to the opposite values.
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
    ''' Edit state used by Nuevo and Modificar: only Grabar and Cancelar stay usable until one of
    ''' them restores browse state.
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
    ''' Reloads dtCodigo for EmpCodigo only while CargarDatos is set, then shows the record at the
    ''' kept position. The position is read before Rows.Clear, while the old table still holds its
    ''' rows; for example, on row 3 after an edit, the reloaded table is put back at row 3.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            ' Assigning a new table object gives it a fresh binding position of 0, so the earlier
            ' position is carried over to it.
            dtCodigo = sentSEGMENTO.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    Private Sub Limpiar()
        ' Tag 0 is the "no record" key, and Eliminar refuses to act on it.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub
    ''' <summary>
    ''' Creates the two empty tables that VerificarDatos and AsignarDataBinds clear before
    ''' replacing, so it must run before either; it also sets captions, where &amp; makes the first
    ''' letter the access key, and tooltips.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")


        Label1.Text = "Código"
        Label2.Text = "Descripción"
        cmdNuevo.Text = "&" & "Nuevo"
        cmdModificar.Text = "&" & "Modificar"
        cmdGrabar.Text = "&" & "Grabar"
        cmdCancelar.Text = "&" & "Cancelar"
        cmdEliminar.Text = "&" & "Eliminar"
        cmdBuscar.Text = "&" & "Buscar"
        cmdPrimero.Text = "&" & "Primero"
        cmdAnterior.Text = "&" & "Anterior"
        cmdSiguiente.Text = "&" & "Siguiente"
        cmdUltimo.Text = "&" & "Ultimo"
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
    ''' Order matters: Texto must create the tables before VerificarDatos, which, with CargarDatos
    ''' still True, loads the list and shows the record at its binding position.
    ''' </summary>
    Private Sub Segmento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
    End Sub
    ''' <summary>
    ''' The Grabar caption is left as it is; Grabar inserts only while it reads "&amp;Grabar".
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Locks the code box so the key being updated cannot change, and sets the caption that Grabar
    ''' and Cancelar test to tell an edit from a new record.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&" & "Grabar Mod."
        TextBox2.Focus()
    End Sub
    Private Sub Grabar()
        Dim rt As Boolean
        ' Both fields must hold text after trimming, so a value made only of spaces is rejected.
        If TextBox1.Text.Trim = "" Then

            Call Mensaje("Ingrese un código")
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then

            Call Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
        Else
            ' The caption chooses the action: "&Grabar" inserts a row with the typed code and
            ' description, and "&Grabar Mod." updates the row whose key is in TextBox1.Tag.
            If cmdGrabar.Text = "&" & "Grabar" Then
                rt = sentSEGMENTO.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo, "", "", "")
                If rt Then
                    Call Mensaje("Registro guardado correctamente")
                Else
                    Call Mensaje("El registro no se ha guardado")
                    ' On failure the form stays in edit state with the typed values, so the user
                    ' can correct them and save again.
                    Exit Sub
                End If
            Else
                rt = sentSEGMENTO.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo)
                If rt Then
                    Call Mensaje("Registro Modificado")
                Else
                    Call Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If
            TextBox1.ReadOnly = False
            HabilitarBotones()
            cmdNuevo.Focus()
            ' Marks the list stale so the next VerificarDatos picks up the saved row.
            CargarDatos = True

            ' rt is reused here to record whether the save was an update.
            rt = cmdGrabar.Text = "&" & "Grabar Mod."
            If rt = True Then
                ' After an update the fields already show the saved values, so only the caption is
                ' reset.
                cmdGrabar.Text = "&" & "Grabar"
            Else
                Limpiar()
                VerificarDatos()
                ' After an insert the reloaded list is moved to its last row and shown; with 8
                ' rows that is position 7.
                Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                AsignarDataBinds()
            End If
        End If
    End Sub
    Private Sub Cancelar()

        ' Cancelling an edit restores the caption and the saved record. Cancelling a new record also clears the
        ' fields and reloads the list.
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Marked stale in both cases so the next navigation reloads the list.
        CargarDatos = True
        If cmdGrabar.Text = "&" & "Grabar Mod." Then
            cmdGrabar.Text = "&" & "Grabar"
            ' The stored values are refetched by the key still held in TextBox1.Tag, discarding
            ' the typed changes.
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            VerificarDatos()

        End If
    End Sub
    Private Sub Eliminar()
        Dim rt As Boolean
        ' Does nothing for key 0, the value Limpiar sets, so a cleared or new form cannot delete.
        If Val(TextBox1.Tag) <> 0 Then


            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frm.ShowDialog()
            ' Only an explicit Yes in frmMensaje deletes; any other way of closing it leaves the
            ' record.
            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

                rt = sentSEGMENTO.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo)
                If rt Then
                    Limpiar()
                    CargarDatos = True
                    ' After deletion the list is reloaded at the old position.
                    VerificarDatos()
                    Call Mensaje("Registro Eliminado")
                Else
                    Call Mensaje("Registro no fue Eliminado")
                End If
            End If
            ' Disposed whether or not the user confirmed, since a form shown with ShowDialog is
            ' not disposed on closing.
            frm.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Every navigation step first reloads the list if it is stale, then moves the position and
    ''' copies the new current record into the text boxes.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        ' The currency manager clamps positions below 0 or past the last row, so Anterior on the
        ' first row and Siguiente on the last leave the position unchanged.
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

        ' Table and column names are passed to the shared search; the chosen key comes back in
        ' Campo_clave_tablas, and only a nonzero key is loaded.
        MdBuscador.Buscar_Tabla("SEGMENTO", "DESSEGMENTO", "CODSEGMENTO", "NUMSEGMENTO", _
                              "Buscar Segmento", "", "", "", "", "", "", "", "", "", "", "", "")
        If CDbl(Campo_clave_tablas) <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            ' The record is loaded by key without moving dtCodigo's position, so navigation
            ' afterwards continues from the row shown before the search.
            AsignarDataBindsBuscar(Campo_clave_tablas)

        End If
    End Sub
    ''' <summary>
    ''' Removes every binding so each fill starts fresh and the controls are not left tied to a
    ''' table about to be replaced.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Adding the Tag binding copies CODSEGMENTO of dtCodigo's current row into TextBox1.Tag, and
    ''' that key is read back at once to fetch the full record. The text bindings copy NUMSEGMENTO
    ''' and DESSEGMENTO from the fetched table, and the final clear removes the bindings while the
    ''' copied values stay, so later typing writes back into neither table.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODSEGMENTO"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentSEGMENTO.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSEGMENTO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSEGMENTO"))
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same fill as AsignarDataBinds but for a given key, without touching dtCodigo; Tag is not set
    ''' here, so callers keep it in step themselves.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentSEGMENTO.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSEGMENTO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSEGMENTO"))
        LimpiarDatabinds()

    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Only characters found in StringCadena are accepted; KeyAscii set to 0 marks the key as
        ' rejected so it is swallowed below. Enter moves on to TextBox2 only if Chr(13) is in
        ' StringCadena, since otherwise it is dropped before that test.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub  'Cargado y Aprovado....
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Same filter as TextBox1; an accepted Enter moves focus to cmdGrabar.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then cmdGrabar.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub  'Cargado y Aprovado....
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        ' Up and Down both jump to the other field, so the arrows simply toggle between the two
        ' boxes; Handled keeps the key from reaching the text box.
        Select Case e.KeyCode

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
        Dim msg As String

        ' Passes the buttons, both boxes and the SEGMENTO table and column names to the shared
        ' check, and shows whatever message it returns.
        msg = funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, _
                                             "CODSEGMENTO", "SEGMENTO", "NUMSEGMENTO", EmpCodigo)
        Mensaje(msg)
    End Sub

    Private Sub infTipoCliente()

        Dim frm As VerInformes
        Dim dir_sistema As New Funcion.Sistema
        Dim Segmento As New SentInformes.Informes()
        Dim reporte As New VerInformes

        Dim directorio_fuente As String = dir_sistema.AppPath(False)

        ' When the application path ends in "bin", its last four characters, the separator and
        ' "bin", are cut to reach the folder above; "...\App\bin" becomes "...\App".
        Dim direcc As String = directorio_fuente.Substring(directorio_fuente.Length - 3, 3)
        If direcc = "bin" Then
            directorio_fuente = directorio_fuente.Substring(0, directorio_fuente.Length - 4)
        End If

        directorio_fuente = directorio_fuente & "\DsBalance.xsd"

        frm = New VerInformes
        frm.MyCrystalReportViewer1.ReportSource = Principal.reporte
        frm.WindowState = FormWindowState.Maximized
        frm.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        ' Only a right click sets the report order: an answer of "2" gives tipo 1, and any other
        ' answer, including the empty one that Cancel returns, gives 0.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim aux As String
            aux = InputBox("Ingrese el orden del reporte" & vbNewLine & _
                           "1 Orden Alfabético" & vbNewLine & "2 Orden Numerico")

            If aux = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
