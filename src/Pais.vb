''' <summary>
''' A single-record maintenance form. It steps through a list of record keys held in dtCodigo and,
''' for the current key, fetches that record's code and description from SentPais into
''' dtDescripcion, which it copies into TextBox1 and TextBox2. The buttons switch between a browse
''' state and an edit state, and the edit kind is read back from cmdGrabar's caption to choose
''' between insert and update. Window state and the two gradient colours are read from ElriVo.xml on
''' load and written back on close. A right-click on the report button picks the sort order that
''' infPais passes to the report data.
''' </summary>
Public Class Pais

    'Entidad
    Private SentPais As New SentPais.Pais
    ''' <summary>
    ''' When True, the next VerificarDatos reloads dtCodigo from SentPais. It starts True so
    ''' Pais_Load does the first load, and saving, cancelling or deleting sets it True again so the
    ''' list picks up the change.
    ''' </summary>
    Private CargarDatos As Boolean = True
    'Dataset
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Holds the single record for the current key, reloaded from SentPais on every move. It
    ''' supplies the NUMPAIS and DESPAIS shown in the text boxes.
    ''' </summary>
    Private dtDescripcion As DataTable
    'Reportes 
    Private tipo As Integer
    Private Color1 As String
    Private Color2 As String
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' The gradient is painted from these two colours in OnPaintBackground, so a repaint is
        ' needed as soon as either one changes.
        Me.Refresh()
        ' These colour names are written to the settings file on close and read back with
        ' ColorGuardado. Color1 and Color2 are set nowhere else.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim gBrush As Brush = Nothing
        Try
            ' Built from ClientRectangle on every paint, so the diagonal gradient always spans the
            ' current client area.
            gBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gBrush, ClientRectangle)
        Catch
        Finally
            ' Any exception while painting is swallowed by the empty Catch, and the brush is still
            ' released here.
            If Not gBrush Is Nothing Then gBrush.Dispose()
        End Try
    End Sub
    Private Sub Pais_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The gradient's geometry depends on the client size, so resizing forces a full repaint
        ' instead of painting only the newly exposed strip.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Restores window state and gradient colours from ElriVo.xml beside the executing assembly.
    ''' Entries under configuration/Usuario are "add" elements keyed by the form Name. For "Pais",
    ''' key "Pais" with value "1" means maximised, and "PaisColor1" and "PaisColor2" hold colour
    ''' names. The file, that node, and key and value attributes on every add element must exist, or
    ''' the reads throw.
    ''' </summary>
    Private Sub Configuraciones()
        'Colores
        Dim p_assembly As Reflection.Assembly
        p_assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim p_filename As String = p_assembly.Location
        Dim p_dirpath As String = p_filename
        p_dirpath = IO.Path.GetDirectoryName(p_filename)
        Dim p_fileinfo As IO.FileInfo = New IO.FileInfo(p_dirpath & "\ElriVo.xml")
        Dim oPadre As System.Xml.XmlDocument
        oPadre = New System.Xml.XmlDocument
        oPadre.XmlResolver = Nothing
        oPadre.Load(p_fileinfo.FullName)
        Dim hijo As System.Xml.XmlNode
        Dim Rta As Boolean
        ' Only "add" children are examined. The three key tests below run independently for each
        ' one, so the window-state and colour entries may appear in any order.
        For Each hijo In oPadre.Item("configuration").Item("Usuario")
            If hijo.Name = "add" Then
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    Rta = (hijo.Attributes.GetNamedItem("value").Value = "1")
                    If Rta = True Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                Rta = (hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1")
                If Rta = True Then
                    TopLeftColor.Color = ColorGuardado(hijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                Rta = (hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2")
                If Rta = True Then
                    BottomRightColor.Color = ColorGuardado(hijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub Pais_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Configuraciones
        Dim p_assembly As Reflection.Assembly
        p_assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim p_filename As String = p_assembly.Location
        Dim p_dirpath As String = p_filename
        p_dirpath = IO.Path.GetDirectoryName(p_filename)
        Dim p_fileinfo As IO.FileInfo = New IO.FileInfo(p_dirpath & "\ElriVo.xml")
        Dim oPadre As System.Xml.XmlDocument
        oPadre = New System.Xml.XmlDocument
        oPadre.XmlResolver = Nothing
        oPadre.Load(p_fileinfo.FullName)
        Dim hijo As System.Xml.XmlNode
        Dim Rta As Boolean
        ' Mirrors Configuraciones but writes instead of reads. Only entries whose keys already
        ' exist are updated, and a missing key is never created.
        For Each hijo In oPadre.Item("configuration").Item("Usuario")
            If hijo.Name = "add" Then
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    Rta = (Me.WindowState = FormWindowState.Maximized)
                    If Rta = True Then
                        hijo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        hijo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                'Color
                Rta = (hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1")
                If Rta = True Then
                    ' Color1 and Color2 are filled only by ColorChanged, so this writes whatever
                    ' that handler last stored.
                    hijo.Attributes.GetNamedItem("value").Value = Color1
                End If
                Rta = (hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2")
                If Rta = True Then
                    hijo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites ElriVo.xml in place with the updated attribute values.
        oPadre.Save(p_fileinfo.FullName)
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim nascii As Short = Asc(e.KeyChar)
        ' Character 27 is Escape. This handler is attached to the form's KeyPress in Texto.
        If nascii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse state: navigation, search, report and the start-edit buttons are on, and Grabar and
    ''' Cancelar are off. DeshabilitarBotones is the exact inverse.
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
    ''' Reloads the key list only when CargarDatos is set and keeps the user at the same index. For
    ''' example, with 6 rows at position 5, deleting that row reloads 5 rows; setting position 5 is
    ''' clamped by the CurrencyManager to 4, the new last row.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            ' The current dtCodigo is emptied before being replaced, so it must already exist,
            ' which Texto ensures during load.
            dtCodigo.Rows.Clear()
            ' A new DataTable gets a new CurrencyManager from BindingContext, starting at the first
            ' row, so the earlier position is carried over to it.
            dtCodigo = SentPais.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    Private Sub Limpiar()
        ' A Tag of 0 means no record is selected. Eliminar refuses to act on it, and Cancelar and
        ' Grabar pass this Tag as the record key.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub
    Private Sub Texto()
        ' Creates both tables before anything clears their rows. Pais_Load must therefore call
        ' Texto before VerificarDatos or any navigation.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripción"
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
        Me.Tool1.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Me.Tool1.SetToolTip(Me.cmdModificar, "Modifica un registro")
        Me.Tool1.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Me.Tool1.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Me.Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Me.Tool1.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Me.Tool1.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Me.Tool1.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Me.Tool1.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Me.Tool1.SetToolTip(Me.cmdBuscar, "Busca registros")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: the tables come from Texto, the saved window state and colours from
    ''' Configuraciones, then buttons are set to browse and VerificarDatos performs the initial load
    ''' because CargarDatos starts True.
    ''' </summary>
    Private Sub Pais_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
        infPais()
    End Sub
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub
    Private Sub Modificar()
        ' The code box is locked during modification so the key shown cannot change. The caption
        ' change below is what Grabar and Cancelar test to detect modify mode.
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    Private Sub Grabar()
        Dim Rta As Boolean
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
        Else
            'Para el nuevo
            If cmdGrabar.Text = "&Grabar" Then
                Rta = SentPais.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo)
                If Rta = True Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    ' On failure the form stays in edit mode with the entered values, so the user
                    ' can correct them and try again.
                    Exit Sub
                End If
            Else ' Para modificar 
                ' Updates use the key in TextBox1.Tag, which was set when the record was
                ' displayed, together with the edited text.
                Rta = SentPais.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo)
                If Rta = True Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If
            TextBox1.ReadOnly = False
            HabilitarBotones()
            Me.cmdNuevo.Focus()
            CargarDatos = True
            ' After a modification the edited values are already on screen, so only the caption is
            ' restored. After an insert the list is reloaded and the last row is shown.
            Rta = (cmdGrabar.Text = "&Grabar Mod.")
            If Rta = True Then
                cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                ' Moves to the last row of the freshly loaded key list; AsignarDataBinds then
                ' displays that row.
                Me.BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
                AsignarDataBinds()
            End If
        End If
    End Sub
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        Dim Rta As Boolean
        Rta = (cmdGrabar.Text = "&Grabar Mod.")
        If Rta = True Then
            cmdGrabar.Text = "&Grabar"
            ' Discards the edits by re-fetching the record with the key still held in Tag.
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            ' Cancelling a new entry clears the boxes and reloads, so the record at the previous
            ' position is shown again.
            VerificarDatos()
        End If
    End Sub
    Private Sub Eliminar()
        Dim msgEliminar As frmMensaje
        Dim Rta As Boolean
        Rta = (Val(TextBox1.Tag) <> 0)
        If Rta = True Then
            msgEliminar = New frmMensaje
            msgEliminar.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msgEliminar.ShowDialog()
            ' The result is read before Dispose. Only a Yes result proceeds to the delete.
            Rta = (msgEliminar.DialogResult = DialogResult.Yes)
            msgEliminar.Dispose()
            If Rta = True Then
                Rta = SentPais.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo)
                If Rta = True Then
                    Limpiar()
                    CargarDatos = True
                    ' CargarDatos is set just before this call so the deleted row disappears from
                    ' dtCodigo. The previous position is kept and clamped if it now lies past the
                    ' end.
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
        Me.cmdNuevo.Focus()
    End Sub
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        ' At position 0 this asks for -1, and the CurrencyManager clamps it to 0, so pressing
        ' Anterior on the first row stays put. Siguiente on the last row is clamped the same way.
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
        ' Buscar_Tabla leaves its result in Campo_clave_tablas, and a value of 0 means no record
        ' was picked. The dtCodigo position is not moved, so later navigation continues from the
        ' position held before the search.
        Buscar_Tabla("PAIS", "DESPAIS", "CODPAIS", "NUMPAIS", "Buscar Pais", "", "", "", "", "", "", "", "", "", "", "", "")
        Dim Rta As Boolean
        Rta = (Campo_clave_tablas = 0)
        If Rta = False Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Adding the Tag binding copies the current dtCodigo row's CODPAIS into TextBox1.Tag, which is
    ''' then used to fetch that record. All bindings are cleared at the end, so the boxes keep plain
    ''' copies of the values and editing them does not write back to either table.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPAIS"))
        dtDescripcion.Rows.Clear()
        ' Val turns the bound key into a number. An empty or non-numeric Tag gives 0.
        dtDescripcion = SentPais.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPAIS"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPAIS"))
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds but for a key obtained elsewhere, such as a search result or the
    ''' key kept for Cancelar, rather than from dtCodigo's current row.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentPais.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPAIS"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPAIS"))
        LimpiarDatabinds()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Rta As Boolean
        Dim nascii As Short = Asc(e.KeyChar)
        ' Only characters found in StringCadena are accepted, and any other key is suppressed
        ' through e.Handled. Enter moves focus on only if character 13 is itself in StringCadena.
        Rta = (InStr(StringCadena, Chr(nascii)) = 0)
        If Rta = True Then
            nascii = 0
        Else
            Rta = (nascii = 13)
            If Rta = True Then
                TextBox2.Focus()
            End If
        End If
        Rta = (nascii = 0)
        If Rta = True Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Rta As Boolean
        Dim nascii As Short = Asc(e.KeyChar)
        ' Same filter as TextBox1_KeyPress, except that an accepted Enter moves focus to the save
        ' button.
        Rta = (InStr(StringCadena, Chr(nascii)) = 0)
        If Rta = True Then
            nascii = 0
        Else
            Rta = (nascii = 13)
            If Rta = True Then
                Me.cmdGrabar.Focus()
            End If
        End If
        Rta = (nascii = 0)
        If Rta = True Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            ' The form has just two fields, so Up or Down in either box jumps to the other.
            Case System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Runs on every validation of the code box, including in browse mode. Whatever text
        ' crear_validated_codigo returns is shown through Mensaje.
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODPAIS", "PAIS", "NUMPAIS", EmpCodigo))
    End Sub
    Private Sub infPais()
        ' The viewer is opened without a modal call, so the form remains usable while the report
        ' is shown.
        Ver = New VerInformes
        reporte = New Reportes.infPais
        reporte.SetDataSource(informe.infPais(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim valor As String
            valor = InputBox("Ingrese el orden del reporte" & vbNewLine & "1 Orden Alfabético" & vbNewLine & "2 Orden Numerico")
            ' Only the input "2" selects ordering 1. "1", an empty answer or a cancelled prompt
            ' all select 0.
            If valor = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
