' A form for keeping product discount records, each a code in TextBox1 and a percentage in
' TxtMoneda1, with all reads and writes going through sentDescuentoProducto for the company in
' EmpCodigo. dtCodigo holds the list of keys, and its BindingContext position picks the current
' row. AsignarDataBinds turns that row's CODDESCUENTO into TextBox1.Tag and copies the matching
' detail row into the two fields. CargarDatos marks when the key list must be fetched again, and
' VerificarDatos does that lazily before the next move. The text of cmdGrabar decides between
' insert ("&Grabar") and modify ("&Grabar Mod.") in both Grabar and Cancelar. Window state and
' gradient colours are read from ElriVo.xml on load and written back on closing.
Imports System.IO
Imports System.Reflection
Imports LaMarvin.Windows.Forms

Public Class DescuentoProducto
    ''' <summary>
    ''' Data-access object behind the form; inserts, modifications, deletions and both list and
    ''' detail reads all go through it.
    ''' </summary>
    Private sentDescuentoProducto As New sentDescuentoProducto.DescuentoProducto
    ''' <summary>
    ''' Starts True so the first VerificarDatos loads the key list; it is set back to True after any
    ''' save, cancel or delete, and VerificarDatos clears it after reloading.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Key list that the navigation buttons move through; only its CODDESCUENTO column is ever
    ''' bound.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Detail rows for the current key, replaced on every bind.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infDescuentoProducto: 0 by default, and 1 after the user
    ''' answers "2" in the right-click prompt.
    ''' </summary>
    Dim tipo As Integer

#Region "Variables colores"
    ''' <summary>
    ''' Colour names that the Closing handler writes back to ElriVo.xml; they are set only in
    ''' ColorChanged.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
#End Region


#Region "Colores formularios"
    ''' <summary>
    ''' Refreshes first so the gradient is repainted with the new colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Colours are kept as names because Configuraciones restores them with ColorGuardado.
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from the top-left colour to the
    ''' bottom-right colour, in place of the default background. A zero-width or zero-height client
    ''' rectangle, as when minimised, makes the brush constructor throw; the empty Catch skips
    ''' painting, and br stays Nothing, so nothing is disposed.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        Try
            br = New System.Drawing. _
             Drawing2D.LinearGradientBrush( _
             Me.ClientRectangle, _
             Me.TopLeftColor.Color, _
             Me.BottomRightColor.Color, _
             Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch

        Finally
            If br IsNot Nothing Then br.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so any change of size needs a full repaint.
    ''' </summary>
    Private Sub DescuentoProducto_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executable. Under configuration/Usuario, the "add" key equal to
    ''' the form name holds "1" for maximised. The keys with Color1 and Color2 appended hold the
    ''' gradient colour names. A missing file, missing section or an add node without key throws
    ''' here.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim path As String = asm.Location
        Dim dirPath As String = path
        dirPath = System.IO.Path.GetDirectoryName(path)
        Dim fi As New FileInfo(dirPath & "\ElriVo.xml")
        Dim xmldoc As New Xml.XmlDocument()
        Dim node As Xml.XmlNode

        xmldoc.Load(fi.FullName)

        ' Every child of Usuario is scanned, so if several add nodes share a key, the last one
        ' wins.
        For Each node In xmldoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1" restores a normal window.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones and updates only add nodes that already exist, so keys missing from
    ''' the file are never created. The whole document is then saved back to the same path. A
    ''' missing file or section throws here as well, during closing.
    ''' </summary>
    Private Sub DescuentoProducto_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim path As String = asm.Location
        Dim dirPath As String = path
        dirPath = System.IO.Path.GetDirectoryName(path)
        Dim fi As New FileInfo(dirPath & "\ElriVo.xml")
        Dim xmldoc As New Xml.XmlDocument()
        Dim node As Xml.XmlNode
        xmldoc.Load(fi.FullName)
        For Each node In xmldoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Writes "1" or "0", the only value Configuraciones tests for maximised.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        xmldoc.Save(fi.FullName)
    End Sub
#End Region

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; Escape (ASCII 27) closes the form and so runs the
    ''' Closing handler.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse state: every button is enabled except Grabar and Cancelar. DeshabilitarBotones is its
    ''' exact inverse.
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
    ''' Reloads the key list only when CargarDatos is set, then shows the record at the restored
    ''' position.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            ' dtCodigo must already exist, so Texto has to run before the first VerificarDatos in
            ' DescuentoProducto_Load.
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            ' BindingContext is keyed by the table object. The position was read from the old
            ' table's manager and is now applied to the new table's manager, so it keeps the same
            ' index rather than the same record. The CurrencyManager clamps an index past the end
            ' to the last row.
            Me.dtCodigo = Me.sentDescuentoProducto.DsRecorrerCodigo(EmpCodigo)
            BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' A Tag of 0 means no record is loaded; Eliminar checks this.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TxtMoneda1.Text = ""
    End Sub

    ''' <summary>
    ''' Creates the two empty tables, sets captions and tooltips, and hooks Escape. Load calls it
    ''' once, so the handler is added once.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Porcentaje"
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        cmdNuevo.Text = "&Nuevo" : cmdModificar.Text = "&Modificar" : cmdGrabar.Text = "&Grabar" : cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar" : cmdBuscar.Text = "&Buscar" : cmdPrimero.Text = "&Primero" : cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente" : cmdUltimo.Text = "&Ultimo"

        Tool1.SetToolTip(cmdNuevo, "Crea un registro nuevo") : Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos") : Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro") : Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro") : Tool1.SetToolTip(cmdBuscar, "Busca registros")

        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: Texto creates dtCodigo before VerificarDatos uses it. Because Configuraciones
    ''' throws on a missing or malformed ElriVo.xml, the button state and the first data load after
    ''' it run only when it succeeds.
    ''' </summary>
    Private Sub DescuentoProducto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Me.Texto()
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


    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infDescuentoProducto()
    End Sub


    ''' <summary>
    ''' Leaves cmdGrabar.Text at "&amp;Grabar", so the next Grabar inserts; Limpiar sets Tag to 0.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Changing the caption of cmdGrabar is what switches Grabar and Cancelar into modify mode. The
    ''' code is locked, and the record to change is the one whose key is in TextBox1.Tag.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TxtMoneda1.Focus()
    End Sub

    ''' <summary>
    ''' Checks for empty fields first and stays in edit mode when one is empty. A failed insert or
    ''' modify exits early, so the user can retry without losing the input. After a success the form
    ''' returns to browse mode and flags the list for reload.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código", Nothing)
            TextBox1.Focus()
        ElseIf TxtMoneda1.Text.Trim = "" Then
            Mensaje("Ingrese el porcentaje de Descuento", Nothing)
            TxtMoneda1.Focus()
        Else
            Dim Resultado As Boolean
            If cmdGrabar.Text = "&Grabar" Then
                ' The percentage is taken from TxtMonedaBase, not from the displayed Text.
                Resultado = Me.sentDescuentoProducto.Insertar(TextBox1.Text, TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo)
                If Resultado = True Then
                    Mensaje("Registro guardado correctamente", Nothing)
                Else
                    Mensaje("El registro no se ha guardado", Nothing)
                    Exit Sub
                End If
            Else
                Resultado = Me.sentDescuentoProducto.Modificar(Val(TextBox1.Tag), TextBox1.Text, TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo)
                If Resultado = True Then
                    Mensaje("Registro Modificado", Nothing)
                Else
                    Mensaje("Registro No se Modifico", Nothing)
                    Exit Sub
                End If
            End If
            TextBox1.ReadOnly = False
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            ' This check must come after the insert/modify choice above, because resetting the
            ' caption here is what ends modify mode. After a modify, the typed values stay on
            ' screen and the list reloads on the next move.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                ' CargarDatos is True, so this reloads the list and binds at the old index; the
                ' next lines then move to the last row and bind again.
                VerificarDatos()
                BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
                AsignarDataBinds()
            End If
        End If
    End Sub

    ''' <summary>
    ''' In modify mode, the record is read again by its Tag to discard the edits. In new mode, the
    ''' list is reloaded and the record at the kept index is shown again.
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

    ''' <summary>
    ''' Runs only when a record is loaded and the confirmation dialog returns Yes. After deletion
    ''' the list reloads at the same index, so the row that followed the deleted one is shown, or
    ''' the last row if the deleted one was last.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                If Me.sentDescuentoProducto.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado", Nothing)
                Else
                    Mensaje("Registro no fue Eliminado", Nothing)
                End If
            End If
            msg.Dispose()

        End If
        cmdNuevo.Focus()
    End Sub


    ''' <summary>
    ''' Each move runs VerificarDatos first, so a pending reload happens before the position
    ''' changes; AsignarDataBinds then copies the new row into the fields.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' At position 0 the CurrencyManager clamps -1 back to 0, so Anterior stays on the first
        ' row; Siguiente is clamped the same way at the end.
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Buscar_Tabla leaves the chosen key in Campo_clave_tablas, and 0 means nothing was chosen.
    ''' The record is shown directly without moving the list position, so the next navigation
    ''' continues from the old row.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("DESCUENTOPRODUCTO", "PORCENTAJEDESCUENTO", "CODDESCUENTO", "NUMDESCUENTO", _
                "Buscar % Descuento", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    Private Sub LimpiarDatabinds()
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Binding Tag to dtCodigo pushes the current row's CODDESCUENTO into Tag, and that key fetches
    ''' the detail row. Bindings are cleared once the values have been pushed into the controls,
    ''' which keep them. The fields are therefore a one-time copy: edits never flow back into either
    ''' table.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODDESCUENTO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = Me.sentDescuentoProducto.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDESCUENTO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
        LimpiarDatabinds()
        ' Hands the bound percentage text back to the currency box for its own formatting.
        TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
    End Sub

    ''' <summary>
    ''' Same copy-then-unbind sequence, but for an explicit key. Tag is not bound here, so callers
    ''' must already hold the right key in Tag: Buscar sets it, and Cancelar keeps the current one.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = Me.sentDescuentoProducto.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDESCUENTO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
    End Sub

    ''' <summary>
    ''' Drops any character missing from StringCadena by marking the key handled. An allowed Enter
    ''' (13, equal to Keys.Enter) moves on to the percentage field.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' With only two input fields, both Up and Down jump to the other one.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Every time the code field passes validation, crear_validated_codigo is given the save
    ''' button, both fields, the company and the table and column names, and its returned text is
    ''' shown through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim resultado As String
        resultado = CStr(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TxtMoneda1, "CODDESCUENTO", _
                "DESCUENTOPRODUCTO", "NUMDESCUENTO", EmpCodigo))
        Mensaje(resultado, Nothing)
    End Sub

    ''' <summary>
    ''' Opens a new maximised viewer on each click, using the order last chosen by right-click.
    ''' </summary>
    Private Sub infDescuentoProducto()
        Ver = New VerInformes
        reporte = New Reportes.infDescuentoProducto
        reporte.SetDataSource(informe.infDescuentoProducto(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' A right-click only chooses the order: "2" gives numeric order (tipo 1), and any other
    ''' answer, including an empty one, gives alphabetical order (tipo 0).
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim resp As String = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" _
                                & vbCrLf & "2 Orden Numerico", "", "", -1, -1)
            If resp = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    ''' <summary>
    ''' Same character filter as TextBox1; Enter moves focus to the save button.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down return focus to the code field.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
End Class
