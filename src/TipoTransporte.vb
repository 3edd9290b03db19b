''' <summary>
''' Windows form for browsing and maintaining transport-type records, each a number and a
''' description keyed by CODTRANSPORTE, through sentTransporte, with a gradient background and
''' per-form settings kept in ElriVo.xml beside the executable. Navigation works on dtCodigo, the
''' list of keys that VerificarDatos reloads whenever CargarDatos is set. AsignarDataBinds then
''' fetches the current key's record into dtDescripcion and copies it into the two text boxes.
''' TextBox1.Tag carries the key of the shown record, with 0 meaning none, and cmdGrabar's caption
''' tells Grabar whether to insert or update. Configuraciones restores window state and colours on
''' load, and the closing handler writes them back.
''' </summary>
Public Class TipoTransporte
    Inherits System.Windows.Forms.Form
    'Declaracion de Variables
    Private sentTransporte As New SentTipoTransporte.TipoTranporte
    ''' <summary>
    ''' Set to True after a save, cancel or delete; VerificarDatos reloads dtCodigo only while it is
    ''' True and then clears it. It starts True so the first load happens on form load.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Key list (CODTRANSPORTE) for the company; its BindingContext position is the record cursor
    ''' used by the navigation buttons.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Single record fetched for the current key, supplying NUMTRANSPORTE and DESTRANSPORTE to the
    ''' text boxes.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infTipoTransporte: 0 by default, 1 when the user picks option
    ''' 2 in cmdReporte_MouseDown.
    ''' </summary>
    Private tipo As Integer

    'Especiales
    Private Color1 As String
    ''' <summary>
    ''' Color1 and Color2 hold the colour names written back on closing; they stay Nothing until a
    ''' ColorChanged event fires.
    ''' </summary>
    Private Color2 As String
    ''' <summary>
    ''' Whichever picker changed, both names are recorded again, so the pair always matches what is
    ''' painted.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()
        ' The colour's Name is stored because Configuraciones restores it with ColorGuardado.
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' Any exception while painting is swallowed, and the brush is disposed in Finally, where it is
    ''' checked for Nothing because creating it may have failed.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground( _
        ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim myBackBrush As System.Drawing.Brush
        Try


            Dim myLinearGradientBrush As _
                New System.Drawing.Drawing2D.LinearGradientBrush( _
                Me.ClientRectangle, Me.TopLeftColor.Color, BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            myBackBrush = myLinearGradientBrush
            e.Graphics.FillRectangle(myBackBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not IsNothing(myBackBrush) Then
                myBackBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient spans ClientRectangle, which changes with the size, so every resize repaints.
    ''' </summary>
    Private Sub TipoTransporte_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads only add elements under configuration/Usuario, matched on key. For a form named
    ''' TipoTransporte the keys are TipoTransporte (value 1 maximizes, anything else gives Normal),
    ''' TipoTransporteColor1 and TipoTransporteColor2. Missing keys leave the designer settings
    ''' unchanged.
    ''' </summary>
    Private Sub Configuraciones()


        Dim executingAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim sLocation As String
        sLocation = executingAssembly.Location
        Dim strRutaApp As String = IO.Path.GetDirectoryName(sLocation)
        Dim Archivo As New IO.FileInfo(strRutaApp & "\ElriVo.xml")

        Dim xmlDoc As New System.Xml.XmlDocument()
        ' With no resolver, no external DTDs or entities are fetched while loading.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(Archivo.FullName)

        For Each oNode As System.Xml.XmlNode In xmlDoc("configuration").Item("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If oNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(oNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(oNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub


    ''' <summary>
    ''' Writes the window state (1 maximized, 0 otherwise) and the two colour names into the same
    ''' add elements, then saves the file. Only keys that already exist are updated; no element is
    ''' added for a missing key.
    ''' </summary>
    Private Sub TipoTransporte_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim executingAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim sLocation As String
        sLocation = executingAssembly.Location
        Dim strRutaApp As String = IO.Path.GetDirectoryName(sLocation)
        Dim Archivo As New IO.FileInfo(strRutaApp & "\ElriVo.xml")

        Dim xmlDoc As New System.Xml.XmlDocument()
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(Archivo.FullName)

        For Each oNode As System.Xml.XmlNode In xmlDoc("configuration").Item("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        oNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oNode.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    oNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    oNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmlDoc.Save(Archivo.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; it closes the form when the typed character's code
    ''' equals Keys.Escape (27).
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Verificacion para Escape
        Dim Mkey As Short
        Mkey = Asc(e.KeyChar)
        If Mkey = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Browsing state: every command except Grabar and Cancelar is enabled. DeshabilitarBotones is
    ''' its exact inverse, so the user must save or cancel before navigating again.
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
    ''' Example: on position 3 after an edit, the new table is loaded and position 3 is set again,
    ''' showing whichever key now sits there.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then 'Verifica si el dataset ya fue llenado
            ' Read before the table is replaced, because the new table object gets its own cursor
            ' starting at 0.
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentTransporte.DsRecorrerCodigo(EmpCodigo)
            BindingContext(dtCodigo).Position = posicion
            Me.AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Tag 0 marks that no stored record is shown. Eliminar then does nothing, and Grabar's update
    ''' path would pass 0 as the key.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    ''' <summary>
    ''' Creates both DataTables before any loading, so VerificarDatos and AsignarDataBinds can clear
    ''' them on first use.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        'Titulo Label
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

        'Tooltips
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

        ' Evento que oculta el form si se presiona la tecla Escape
        AddHandler KeyPress, AddressOf Salir

    End Sub

#Region "Eventos Form"
    ''' <summary>
    ''' Texto must create dtCodigo and dtDescripcion before VerificarDatos clears and reloads them.
    ''' HabilitarBotones sets browsing state before the first record is shown.
    ''' </summary>
    Private Sub TipoTransporte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Principal.AsignarEventos(Me)
        Me.Texto()
        ' Setting the colours here raises ColorChanged, which fills Color1 and Color2 for TipoTransporte_Closing
        ' to write back.
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub
#End Region

#Region "Eventos Botones"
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
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        Me.infTipoTransporte()
    End Sub
#End Region

#Region "Metodos Botones"
    ''' <summary>
    ''' Insert mode: cmdGrabar keeps the caption &amp;Grabar, which Grabar reads as insert, and
    ''' Limpiar resets the key to 0.
    ''' </summary>
    Private Sub Nuevo() 'Permite crear un nuevo registro
        Me.DeshabilitarBotones()
        Me.Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Update mode is signalled only by cmdGrabar's caption. The code box is locked so only the
    ''' description is edited, while Tag keeps the key being changed.
    ''' </summary>
    Private Sub Modificar() 'Permite modificar un registro
        TextBox1.ReadOnly = True
        Me.DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Both fields must be non-blank after trimming. A failed save exits early and leaves the form
    ''' in edit mode so the user can retry or cancel. After an insert the list is reloaded and the
    ''' last row shown; for example, with 12 rows the position becomes 11.
    ''' </summary>
    Private Sub Grabar() 'Permite grabar
        If TextBox1.Text.Trim = "" Then
            Principal.Mensaje("Ingrese un código", Nothing)
            TextBox1.Focus()
        Else
            If TextBox2.Text.Trim = "" Then
                Principal.Mensaje("Ingrese una Descripción", Nothing)
                TextBox2.Focus()
            Else
                If cmdGrabar.Text = "&Grabar" Then
                    Dim guardado As Boolean
                    guardado = sentTransporte.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo)
                    If guardado Then
                        Principal.Mensaje("Registro guardado correctamente", Nothing)
                    Else
                        Principal.Mensaje("El registro no se ha guardado", Nothing)
                        Exit Sub
                    End If
                Else
                    'Modificar
                    Dim modifico As Boolean
                    ' Val turns a non-numeric or empty Tag into 0.
                    modifico = sentTransporte.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo)
                    If modifico Then
                        Principal.Mensaje("Registro Modificado", Nothing)
                    Else
                        Principal.Mensaje("Registro No se Modifico", Nothing)
                        Exit Sub
                    End If
                End If
                TextBox1.ReadOnly = False
                Me.HabilitarBotones()
                cmdNuevo.Focus()
                CargarDatos = True
                ' The caption is still the mode flag here, so it is reset only now. An update
                ' keeps the edited values on screen without reloading.
                If cmdGrabar.Text = "&Grabar Mod." Then
                    cmdGrabar.Text = "&Grabar"
                Else
                    Me.Limpiar()
                    Me.VerificarDatos()
                    BindingContext(dtCodigo).Position = (BindingContext(dtCodigo).Count - 1)
                    Me.AsignarDataBinds()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. In update mode it re-reads the record for the key in Tag,
    ''' discarding the edits. In insert mode it clears the fields, and because CargarDatos was just
    ''' set, it reloads the key list at the previous position.
    ''' </summary>
    Private Sub Cancelar() 'Permite cancelar la funcion que se este llevando a cabo
        TextBox1.ReadOnly = False
        Me.HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            Me.AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Me.Limpiar()
            Me.VerificarDatos()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation and a successful delete, the list is reloaded with the old position kept,
    ''' so whichever row now occupies that position is shown.
    ''' </summary>
    Private Sub Eliminar() 'Permite Eliminar un registro
        If Not Val(TextBox1.Tag) = 0 Then
            'cargo formulario de mensaje
            Dim frmM As New frmMensaje
            frmM.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frmM.ShowDialog()
            If frmM.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                If sentTransporte.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    Me.Limpiar()
                    CargarDatos = True
                    Me.VerificarDatos()
                    Principal.Mensaje("Registro Eliminado", Nothing)
                Else
                    Principal.Mensaje("Registro no fue Eliminado", Nothing)
                End If
            End If
            ' Disposed whether or not the user confirmed.
            frmM.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method reloads the key list first if it is stale, moves the dtCodigo cursor,
    ''' and lets AsignarDataBinds fetch and show that row.
    ''' </summary>
    Private Sub Primero() 'Muestra el primer registro
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        Me.AsignarDataBinds()
    End Sub

    Private Sub Anterior() 'Muestra el registro anterior
        VerificarDatos()
        ' The CurrencyManager keeps the position within the rows, so Anterior on the first row
        ' stays there.
        BindingContext(dtCodigo).Position -= 1
        Me.AsignarDataBinds()
    End Sub

    Private Sub Siguiente() 'Muestra el siguiente registro
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        Me.AsignarDataBinds()
    End Sub

    Private Sub Ultimo() 'Muestra el último registro
        VerificarDatos()
        ' Count - 1 is the last index; for example, 8 rows give position 7.
        BindingContext(dtCodigo).Position = (BindingContext(dtCodigo).Count - 1)
        Me.AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' A non-zero Campo_clave_tablas after the search is taken as the chosen key, stored in Tag,
    ''' and its record shown. The dtCodigo cursor is not moved, so later navigation continues from
    ''' the previous position.
    ''' </summary>
    Private Sub Buscar() 'Permite buscar
        MdBuscador.Buscar_Tabla("TIPOTRANSPORTE", "DESTRANSPORTE", "CODTRANSPORTE", "NUMTRANSPORTE", "Buscar Tipo de transporte", "", _
                                   "", "", "", "", "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            Exit Sub
        End If
    End Sub
#End Region

#Region "DataBinds"
    ''' <summary>
    ''' Removes every binding from the form and both boxes so each Assign method starts without
    ''' leftovers.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' The Tag binding first copies the current key into TextBox1.Tag, and that key then fetches
    ''' the full record whose number and description are bound into the boxes. The bindings are
    ''' removed at the end, so the boxes keep the copied values as plain text and edits do not flow
    ''' back into the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODTRANSPORTE"))
        dtDescripcion.Rows.Clear()
        ' Tag is read only after its binding was added, so it holds the current row's key; a
        ' current key of 7 loads record 7.
        dtDescripcion = sentTransporte.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSPORTE"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTRANSPORTE"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds but for a given key, without touching the dtCodigo cursor or Tag.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentTransporte.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSPORTE"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTRANSPORTE"))
        LimpiarDatabinds()
    End Sub
#End Region

#Region "Eventos TextBox"
    ''' <summary>
    ''' Characters absent from StringCadena are cancelled. Because this filter runs before the Enter
    ''' check, Enter moves focus only when StringCadena contains the carriage-return character.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(tecla)) = 0 Then tecla = 0
        If tecla = Keys.Enter Then TextBox2.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same filtering as TextBox1; Enter here moves focus to cmdGrabar.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(tecla)) = 0 Then tecla = 0
        If tecla = Keys.Enter Then cmdGrabar.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' With only two boxes, either arrow moves to the other one, and Handled keeps the key from
    ''' acting inside the box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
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

    ''' <summary>
    ''' The typed code, the two boxes, cmdGrabar, and the table and column names go to
    ''' funcion.crear_validated_codigo, and its result is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODTRANSPORTE", "TIPOTRANSPORTE", "NUMTRANSPORTE", EmpCodigo))
    End Sub
#End Region

#Region "Informe"
    ''' <summary>
    ''' Builds the report with the order held in tipo and shows it maximized in a new, non-modal
    ''' VerInformes window.
    ''' </summary>
    Private Sub infTipoTransporte()
        Ver = New VerInformes
        reporte = New Reportes.infTipoTransporte
        reporte.SetDataSource(informe.infTipoTransporte(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
#End Region

    ''' <summary>
    ''' A right-click sets the order for later reports. An answer of 2 gives tipo 1, and any other
    ''' answer, including 1 or an empty string from a cancelled box, gives tipo 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim respuesta As String = InputBox("Ingrese el orden del reporte" & vbCrLf & _
                              "1 Orden Alfabético" & vbCrLf & _
                              "2 Orden Numerico")
            If respuesta = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
