' A Windows Forms screen for maintaining sub-zone records: the user steps through them in order,
' searches, creates, edits and deletes them, and all reads and writes go through
' SentSubzonaCliente with EmpCodigo or a record key. Load must run Texto before VerificarDatos,
' because Texto creates the two DataTables that VerificarDatos and the binding helpers use.
' dtCodigo holds the ordered key list that navigation moves through, and AsignarDataBinds turns
' the current key into the detail shown in the two text boxes. CargarDatos marks that list as
' stale after a save, cancel or delete, so the next navigation reloads it. The caption of
' cmdGrabar tells insert mode from modify mode. Window state and gradient colours are read from
' ElriVo.xml at Load and written back at Closing.
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Public Class SubzonaCliente
    ''' <summary>
    ''' Data-access object shared by every load, insert, modify and delete on this screen.
    ''' </summary>
    Dim SentSubzonaCliente As New SentSubzonaClientes.SubzonaClientes()
    ''' <summary>
    ''' True means dtCodigo must be fetched again on the next VerificarDatos call. It starts True so
    ''' that the call from Load fills the list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' dtCodigo is the navigation list whose CODSUBZONA column supplies record keys, and
    ''' dtDescripcion holds one record's NUMSUBZONA and DESSUBZONA. Both are Nothing until Texto
    ''' creates them.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As DataTable
    ''' <summary>
    ''' Set by the right-click prompt on the report button: 1 for numeric order, 0 otherwise.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Colour names filled only by ColorChanged; Closing writes them under the Color1 and Color2
    ''' keys.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Refresh repaints the gradient with the new colours. Color.Name gives a known colour's name,
    ''' or a hex ARGB string for other colours, and ColorGuardado later turns that text back into a
    ''' colour.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString()
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from the top-left colour to the bottom-right
    ''' colour instead of the default background. LinearGradientBrush throws on a zero-width or
    ''' zero-height rectangle, for example when minimised, and the empty Catch lets painting skip
    ''' quietly. Finally disposes the brush on both paths.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim pincel As Brush = Nothing
        Try
            pincel = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(pincel, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            If pincel IsNot Nothing Then
                pincel.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is computed from the whole client rectangle, so the full form is repainted on
    ''' each size change rather than only the newly exposed strip.
    ''' </summary>
    Private Sub SubzonaCliente_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. Every "add" node under configuration/Usuario
    ''' must carry both key and value attributes. Key = form name: "1" maximises the window, any
    ''' other value gives Normal. Keys name+"Color1" and name+"Color2" hold colour names for
    ''' ColorGuardado. A missing file or element throws.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ensamblado As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim ruta As FileInfo
        Dim PathAppConfig As [String] = Ensamblado.Location
        Dim Directorio As String = PathAppConfig
        Directorio = Path.GetDirectoryName(PathAppConfig)
        ruta = New FileInfo(Directorio + "\ElriVo.xml")
        Dim nodo As XmlNode
        Dim configuracion As New XmlDocument
        ' With no resolver, external DTDs and entities named in the file are not fetched while
        ' loading.
        configuracion.XmlResolver = Nothing
        configuracion.Load(ruta.FullName)
        For Each nodo In configuracion.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it edits the value attribute of each matching key in place and
    ''' saves the file. Keys absent from the file are not added, and a missing file or element
    ''' throws out of the closing handler.
    ''' </summary>
    Private Sub SubzonaCliente_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Ensamblado As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim ruta As FileInfo
        Dim PathAppConfig As [String] = Ensamblado.Location
        Dim Directorio As String = PathAppConfig
        Directorio = Path.GetDirectoryName(PathAppConfig)
        ruta = New FileInfo(Directorio + "\ElriVo.xml")
        Dim nodo As XmlNode
        Dim configuracion As New XmlDocument
        configuracion.XmlResolver = Nothing
        configuracion.Load(ruta.FullName)
        For Each nodo In configuracion.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimised window is saved as "0", so the next Load opens it Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        configuracion.Save(ruta.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character code 27 is Escape, which closes the
    ''' form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse state: everything is enabled except Grabar and Cancelar. DeshabilitarBotones is its
    ''' exact inverse, so either the editing pair or the browsing buttons are active, never both.
    ''' </summary>
    Private Sub HabilitarBotones()
        cmdNuevo.Enabled = True : cmdModificar.Enabled = True : cmdGrabar.Enabled = False : cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True : cmdBuscar.Enabled = True : cmdPrimero.Enabled = True : cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True : cmdUltimo.Enabled = True : cmdReporte.Enabled = True
    End Sub

    Private Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False : cmdModificar.Enabled = False : cmdGrabar.Enabled = True : cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False : cmdBuscar.Enabled = False : cmdPrimero.Enabled = False : cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False : cmdUltimo.Enabled = False : cmdReporte.Enabled = False
    End Sub

    ''' <summary>
    ''' Reloads the key list only when it is marked stale and keeps the row index, not the record.
    ''' For example, if row 4 was shown before a deletion, row 4 of the new list is shown
    ''' afterwards. CurrencyManager clamps an index past the end to the last row.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = SentSubzonaCliente.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' A Tag of 0 means no record is loaded; Eliminar checks this value before deleting.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    ''' <summary>
    ''' Creates the DataTables as well as setting captions and tooltips, so Load must call it before
    ''' VerificarDatos.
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
        AddHandler Me.KeyPress, New KeyPressEventHandler(AddressOf Salir)

    End Sub

    ''' <summary>
    ''' Configuraciones runs after Texto and can throw if ElriVo.xml is missing, so the first data
    ''' load in VerificarDatos would not happen in that case.
    ''' </summary>
    Private Sub SubzonaCliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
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
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
    End Sub

    ''' <summary>
    ''' Insert mode is recognised later because cmdGrabar keeps the caption "&amp;Grabar".
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The code box is locked so the key cannot change. The "&amp;Grabar Mod." caption is the flag
    ''' that Grabar and Cancelar test, and TextBox1.Tag still holds the key of the record being
    ''' edited.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Both fields must be non-blank after trimming. The insert or modify branch is chosen by
    ''' comparing the button caption, so captions set elsewhere must match these literals exactly. A
    ''' failed write exits while still in edit state, so the user can correct the fields and try
    ''' again.
    ''' </summary>
    Private Sub Grabar()
        Dim Mensaje As WinPopup.WinPopup
        If TextBox1.Text.Trim = "" Then
            Mensaje = Nothing
            Principal.Mensaje("Ingrese un código", Mensaje)
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim() = "" Then
            Mensaje = Nothing
            Principal.Mensaje("Ingrese una Descripción", Mensaje)
            TextBox2.Focus()
            Exit Sub
        End If
        If cmdGrabar.Text = "&Grabar" Then
            If SentSubzonaCliente.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                Mensaje = Nothing
                Principal.Mensaje("Registro guardado correctamente", Mensaje)
            Else
                Mensaje = Nothing
                Principal.Mensaje("El registro no se ha guardado", Mensaje)
                Exit Sub
            End If
        Else
            ' Val reads the key stored in Tag; for example, Tag 17 is sent as 17L.
            If SentSubzonaCliente.Modificar(CLng(Val(TextBox1.Tag)), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                Mensaje = Nothing
                Principal.Mensaje("Registro Modificado", Mensaje)
            Else
                Mensaje = Nothing
                Principal.Mensaje("Registro No se Modifico", Mensaje)
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Marks the list stale so the next navigation or VerificarDatos fetches the changes.
        CargarDatos = True
        ' After a modification the edited values stay on screen and only the caption is reset.
        ' After an insert the list is reloaded and the last row is shown.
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
        ' In modify mode, shows the saved record again. Otherwise, clears the fields and
        ' reloads.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless a record is loaded (Tag not 0). It asks for confirmation in a modal
    ''' frmMensaje, and the dialog is disposed whether or not the user confirmed.
    ''' </summary>
    Private Sub Eliminar()
        Dim Mensaje As WinPopup.WinPopup
        If Val(TextBox1.Tag) <> 0 Then
            Dim fms As New frmMensaje
            fms.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            fms.ShowDialog()
            If fms.DialogResult = DialogResult.Yes Then
                If SentSubzonaCliente.Eliminar(CLng(Val(TextBox1.Tag)), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    ' The deletion shifts rows, so the list is reloaded and VerificarDatos keeps
                    ' the same index, which now shows the next record.
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje = Nothing
                    Principal.Mensaje("Registro Eliminado", Mensaje)
                Else
                    Mensaje = Nothing
                    Principal.Mensaje("Registro no fue Eliminado", Mensaje)
                End If
            End If
            fms.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation step first reloads a stale list, then moves the CurrencyManager position and
    ''' rebinds the detail. Moving before the first row or past the last row is clamped, so Anterior
    ''' at row 0 stays on row 0.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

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
    ''' A key of 0 from the search dialog means nothing was chosen, and the current display is kept.
    ''' </summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla("SUBZONACLIENTE", "DESSUBZONA", "CODSUBZONA", "NUMSUBZONA", "Buscar Sub-Zona", "", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Tag = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>
    ''' Removes all bindings so the text boxes keep their values as plain text, and edits do not
    ''' flow back into the DataTables.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Adding the Tag binding pushes the current row's CODSUBZONA into TextBox1.Tag. That key then
    ''' drives the detail lookup, and the Text bindings push NUMSUBZONA and DESSUBZONA into the
    ''' boxes. Clearing the bindings at the end leaves the values displayed and the key in Tag.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODSUBZONA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentSubzonaCliente.DsRecorrerDescripcion(CLng(Val(TextBox1.Tag)))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUBZONA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUBZONA"))
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds, but the key comes from the caller and Tag is not touched; Buscar
    ''' sets Tag itself, and Cancelar reuses the Tag already there.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentSubzonaCliente.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUBZONA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUBZONA"))
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' A character not found in StringCadena is swallowed. Enter moves to the description box only
    ''' if StringCadena includes character 13, and Backspace works only if StringCadena includes it
    ''' too.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Both the Up and Down arrows toggle focus between the two text boxes, and marking the key
    ''' handled stops the caret moving inside the box.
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
    ''' Runs when the code box loses focus after validation, and passes the result of the shared
    ''' code check to Mensaje with no popup object.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODSUBZONA", "SUBZONACLIENTE", "NUMSUBZONA", EmpCodigo), Nothing)
    End Sub
    Private Sub infTipoCliente()
        Dim s As String
        Dim sys As New Funcion.Sistema
        Dim inf As New SentInformes.Informes
        Dim informe As New VerInformes
        s = sys.AppPath(False)
        Try
            ' If the application path ends in "bin", the last four characters are dropped, for
            ' example "C:\App\bin" becomes "C:\App". A path shorter than three characters makes
            ' Substring throw, and the empty Finally does not catch that.
            Dim a As String = s.Substring(s.Length - 3, 3)
            If a = "bin" Then
                s = s.Substring(0, s.Length - 4)
            End If
        Finally

        End Try
        s = s + "\DsBalance.xsd"
        Dim k As New VerInformes
        k.MyCrystalReportViewer1.ReportSource = reporte
        k.WindowState = FormWindowState.Maximized
        k.Show()
    End Sub
    ''' <summary>
    ''' Only the right mouse button opens the order prompt. An answer of "2" selects numeric order
    ''' (tipo 1), and any other answer, including cancelling the prompt, selects alphabetical order
    ''' (tipo 0).
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim Orden As String
            Orden = InputBox("Ingrese el orden del reporte" + vbCrLf + "1 Orden Alfabético" + vbCrLf + "2 Orden Numerico")
            If Orden = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
