' Lets the user page through a company's vendors and maintain each vendor's history of vendor
' types, validity ranges and a default flag, with a two-colour gradient background whose colours
' are kept in ElriVo.xml. On load, VerificarDatos fills dtCodigo through SentHistoricoVendedor and
' the navigation buttons move BindingContext(dtCodigo). AsignarDataBinds then copies the current
' vendor into TextBox1 and Label2, and CargarSalarios rebuilds the dtSalarios grid for that
' vendor. The detail controls (Fecha1, Fecha3, TextBox2, Label7, FlatCheckBox1) act both as the
' editor and as the buffer that MakeDatasetSalarios copies each history row from. Fecha1.Tag
' carries the key of the history row being edited, and 0 there means the next save inserts instead
' of modifying. Texto must run before Limpiar because it creates the tables that Limpiar clears.
Partial Class HistoricoVendedor

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Single data-access instance through which every load, insert, modify and delete in this form
    ''' is made.
    ''' </summary>
    Private SentHistoricoVendedor As SentHistoricoVendedor.HistoricoVendedor = New SentHistoricoVendedor.HistoricoVendedor
    ''' <summary>
    ''' Gate for VerificarDatos: while True the vendor list is fetched again, and it is set to False
    ''' after a load, so navigation keeps reusing the same dtCodigo.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Vendor list the navigation buttons walk through; AsignarDataBinds needs its CODVENDEDOR,
    ''' NUMVENDEDOR and VENDEDOR columns.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' History rows shown in dgSalarios, created once by MakeTableSalarios; its table name must
    ''' equal the MappingName used in MakeStyleSalarios.
    ''' </summary>
    Private dtSalarios As DataTable

    ''' <summary>
    ''' Colour names stored by ColorChanged and written back to ElriVo.xml when the form closes.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Set to 0 after a history row is built or a delete is confirmed, and to 2 when a grid row is
    ''' clicked.
    ''' </summary>
    Private estadoDetalle As Integer
    ''' <summary>
    ''' Index in dtSalarios of the row last clicked in the grid; CargarLineaSalarios reads that row,
    ''' and EliminarSalarios acts only when the index is not negative.
    ''' </summary>
    Private linea As Integer
    Private newRow1 As DataRow
    ''' <summary>
    ''' LIN value of the row MakeDatasetSalarios appends; it equals the row count after the add, so
    ''' i - 1 is that row's index.
    ''' </summary>
    Private i As Integer
    ''' <summary>
    ''' Shared by report and save: the right-click prompt sets it as the report scope, and
    ''' AgregarSalarios overwrites it with the checkbox state before saving, so a save also changes
    ''' the scope of the next report.
    ''' </summary>
    Private tipo As Integer
    Private adicional As Integer


    Dim canDecimales As Integer ' numero de decimales

    ''' <summary>
    ''' Refresh repaints at once, so OnPaintBackground draws the gradient with the new end colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Colour names are kept rather than Color values because Configuraciones rebuilds them
        ' with ColorGuardado.
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient between the two picker colours instead
    ''' of the default background. Any exception while building or filling is swallowed, so painting
    ''' never fails the form. The brush is disposed only if its constructor succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gb As Brush
        Try
            gb = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gb, ClientRectangle)
        Catch
        Finally
            If Not gb Is Nothing Then
                gb.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A size change repaints so the gradient stretches across the new client rectangle, and the
    ''' grid table style is rebuilt.
    ''' </summary>
    Private Sub HistoricoVendedor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
        MakeStyleSalarios()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Keys are the form Name plus
    ''' "Color1" or "Color2", for example "HistoricoVendedorColor1". Only "add" nodes under
    ''' configuration/Usuario are read. A missing file or section makes this throw.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ubicacion As String = assem.Location
        Dim info As IO.FileInfo
        Dim dirPath As String = ubicacion
        dirPath = IO.Path.GetDirectoryName(ubicacion)
        info = New IO.FileInfo(dirPath & "\ElriVo.xml")
        Dim XMLDoc As New Xml.XmlDocument
        XMLDoc.XmlResolver = Nothing
        XMLDoc.Load(info.FullName)
        ' Walks the child nodes of Usuario and skips those not named "add". An "add" node without
        ' a key attribute makes GetNamedItem return Nothing, and reading its Value then throws.
        For Each configSection As Xml.XmlNode In XMLDoc.Item("configuration").Item("Usuario")
            If configSection.Name = "add" Then
                If configSection.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(configSection.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If configSection.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(configSection.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones: reloads ElriVo.xml, overwrites the value of this form's Color1
    ''' and Color2 keys with the names last stored by ColorChanged, and saves the whole file. Keys
    ''' that are missing are not created, and a missing file or section makes the close handler
    ''' throw.
    ''' </summary>
    Private Sub HistoricoVendedor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ubicacion As String = assem.Location
        Dim info As IO.FileInfo
        Dim dirPath As String = ubicacion
        dirPath = IO.Path.GetDirectoryName(ubicacion)
        info = New IO.FileInfo(dirPath & "\ElriVo.xml")
        Dim XMLDoc As New Xml.XmlDocument
        XMLDoc.XmlResolver = Nothing
        XMLDoc.Load(info.FullName)
        For Each configSection As Xml.XmlNode In XMLDoc.Item("configuration").Item("Usuario")
            If configSection.Name = "add" Then
                If configSection.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    configSection.Attributes.GetNamedItem("value").Value = Color1
                End If
                If configSection.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    configSection.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        XMLDoc.Save(info.FullName)
    End Sub
    ''' <summary>
    ''' Hooked to the form's KeyPress in Texto; a character code of 27 (Escape) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Fetches the vendor list only while CargarDatos is True. Rows.Clear runs on the previous
    ''' table before the reference is replaced, which is why Texto must create dtCodigo before the
    ''' first call. It then binds the current vendor and leaves focus on the vendor-type box. The
    ''' navigation helpers call it first, so dtCodigo is loaded before BindingContext is used.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentHistoricoVendedor.DsRecorrerCodigo(EmpCodigo)
            Me.AsignarDataBinds()
            Me.TextBox2.Focus()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Returns the form to "no vendor": a Tag of 0 is the marker that Eliminar, AgregarSalarios and
    ''' the lookups test with Val. Clearing the table styles and the DataSource empties the grid
    ''' until CargarSalarios binds it again.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Tag = 0
        TextBox2.Text = ""

        Label2.Text = ""
        Label7.Text = ""

        Fecha1.ResetText()
        Fecha3.ResetText()
        FlatCheckBox1.Checked = False
        dtSalarios.Rows.Clear()
        dgSalarios.DataSource = Nothing
        dgSalarios.TableStyles.Clear()
    End Sub
    ''' <summary>
    ''' Builds the empty tables, translates captions and tooltips through Lenguaje.Traducir, and
    ''' hooks Salir. Load calls it once, so the KeyPress handler is added once.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        MakeTableSalarios()

        Label1.Text = Lenguaje.Traducir("Vendedor")
        Label5.Text = Lenguaje.Traducir("Vigencia Hasta")
        Label23.Text = Lenguaje.Traducir("Vigencia Desde")
        Label6.Text = Lenguaje.Traducir("Tipo Vendedor")
        FlatCheckBox1.Text = Lenguaje.Traducir("Vigente")


        'Botones
        cmdEliminar.Text = Lenguaje.Traducir("&Eliminar")
        cmdBuscar.Text = Lenguaje.Traducir("&Buscar")
        cmdPrimero.Text = Lenguaje.Traducir("&Primero")
        cmdAnterior.Text = Lenguaje.Traducir("&Anterior")
        cmdSiguiente.Text = Lenguaje.Traducir("&Siguiente")
        cmdUltimo.Text = Lenguaje.Traducir("&Ultimo")

        Me.Tool1.SetToolTip(Me.cmdEliminar, Lenguaje.Traducir("Elimina un registro"))
        Me.Tool1.SetToolTip(Me.cmdPrimero, Lenguaje.Traducir("Se ubica en el primer registro"))
        Me.Tool1.SetToolTip(Me.cmdAnterior, Lenguaje.Traducir("Se ubica en el registro anterior al actual"))
        Me.Tool1.SetToolTip(Me.cmdSiguiente, Lenguaje.Traducir("Se ubica en el siguiente registro al actual"))
        Me.Tool1.SetToolTip(Me.cmdUltimo, Lenguaje.Traducir("Se ubica en el último registro"))
        Me.Tool1.SetToolTip(Me.cmdBuscar, Lenguaje.Traducir("Busca registros"))
        Me.Tool1.SetToolTip(Me.cmdReporte, Lenguaje.Traducir("Haga clik derecho para seleccionar el tipo de informe"))

        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' The order is required: Texto creates dtCodigo and dtSalarios, Limpiar clears them,
    ''' Configuraciones applies the saved colours, and VerificarDatos loads the vendors and shows
    ''' the first one.
    ''' </summary>
    Private Sub HistoricoVendedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
        Me.VerificarDatos()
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
        infHistoricoSucursal()
    End Sub
    ''' <summary>
    ''' A right click chooses the report scope: an answer of "2" sets tipo to 1 (this employee
    ''' only), and any other answer, including Cancel, which returns an empty string, sets 0 (all
    ''' employees). A left click runs the report with whatever tipo holds at that moment.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim limitecredito As String
            limitecredito = InputBox("Ingrese el tipo de reporte" & Chr(13) & Chr(10) & _
                                    "1 De todos los Empleados" & Chr(13) & Chr(10) & "2 Sólo de este Empleado", "", "", -1, -1)
            If limitecredito = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        AgregarSalarios()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarSalarios()
    End Sub
    ''' <summary>
    ''' Deletes the history row whose key is in Fecha1.Tag, using the dates currently in the
    ''' editors, after a Yes in the confirmation dialog, and reloads the grid on success. With an
    ''' empty grid nothing happens. Otherwise the detail editors are reset, even when the dialog is
    ''' declined or TextBox1.Tag is 0.
    ''' </summary>
    Private Sub Eliminar()
        ' GoTo jumps past AgregarNuevosSalarios, so with no rows the editors are left as they are.
        If dtSalarios.Rows.Count = 0 Then GoTo included
        If Val(TextBox1.Tag) <> 0 Then
            Dim Formmensaje As frmMensaje = New frmMensaje
            Formmensaje.lblMensaje.Text = "¿Está seguro de eliminar el/los registro/s ... Recuerde que son necesarios?"
            Formmensaje.ShowDialog()
            If Formmensaje.DialogResult = DialogResult.Yes Then
                If SentHistoricoVendedor.Eliminar(CType(Fecha1.Tag, Long), Val(TextBox1.Tag), Fecha1.FechaCadena, Fecha3.FechaCadena, UsuCodigo, EmpCodigo) = True Then
                    Mensaje("Registros Eliminados")
                    CargarSalarios()
                Else : Mensaje("Registro no fue Eliminado")
                End If
            End If
            Formmensaje.Dispose()
        End If
        AgregarNuevosSalarios()
included:
    End Sub
    Private Sub Primero()
        Me.VerificarDatos()
        ' Setting Position on the CurrencyManager refreshes any bound controls, but
        ' AsignarDataBinds rebinds anyway to reload the history.
        BindingContext(Me.dtCodigo).Position = 0
        Me.AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        Me.VerificarDatos()
        ' CurrencyManager clamps Position to 0..Count-1, so Anterior on the first vendor and
        ' Siguiente on the last leave the position unchanged and only reload the same vendor.
        BindingContext(Me.dtCodigo).Position = BindingContext(Me.dtCodigo).Position - 1
        Me.AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        Me.VerificarDatos()
        BindingContext(Me.dtCodigo).Position = BindingContext(Me.dtCodigo).Position + 1
        Me.AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        Me.VerificarDatos()
        BindingContext(Me.dtCodigo).Position = BindingContext(Me.dtCodigo).Count - 1
        Me.AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Buscar_Tabla leaves the chosen key in Campo_clave_tablas; a key of 0 is ignored and the
    ''' current vendor stays. A found vendor is shown without moving BindingContext(dtCodigo).
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", " NUMVENDEDOR", "Buscar  Vendedor")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            Me.AsignarDataBindsBuscar()
        End If
    End Sub
    ''' <summary>
    ''' Detaches the vendor controls from dtCodigo while keeping whatever values they already show.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Each new binding pushes the row at BindingContext(dtCodigo).Position into the control; for
    ''' example, Position 2 copies the third vendor's CODVENDEDOR into TextBox1.Tag. CargarSalarios
    ''' reads that Tag, and the bindings are removed afterwards so later edits do not follow or
    ''' write to dtCodigo.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Me.LimpiarDatabinds()
        'Codigos
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODVENDEDOR"))
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "NUMVENDEDOR"))
        Label2.DataBindings.Add(New Binding("Text", dtCodigo, "VENDEDOR"))
        'Detalle
        CargarSalarios()
        Me.LimpiarDatabinds()

    End Sub
    ''' <summary>
    ''' Search counterpart of AsignarDataBinds: fills the vendor number and trimmed name by key
    ''' lookup instead of binding, because the chosen vendor need not be at the current list
    ''' position.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()
        Me.LimpiarDatabinds()
        TextBox1.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Val(TextBox1.Tag), EmpCodigo)
        Label2.Text = funcion.Descripcion_Tabla("LTRIM(DESVENDEDOR)", "VENDEDOR", "CODVENDEDOR", Val(TextBox1.Tag), EmpCodigo)
        CargarSalarios()
        Me.LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Any character not found in StringCadena is swallowed, so Enter (13) and '*' (42) reach their
    ''' branches only if StringCadena contains them. Enter moves to TextBox2, and '*' opens the
    ''' vendor search and is swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        ElseIf keyascii = 13 Then
            TextBox2.Focus()
        ElseIf keyascii = 42 Then
            Buscar()
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Date boxes are not filtered: Enter moves on to Fecha3, and '*' shows the control's own
    ''' Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            Me.Fecha3.Focus()
        ElseIf keyascii = 42 Then
            Mensaje(Me.Fecha1.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Same filter as TextBox1; '*' opens the vendor-type lookup and, when a key is returned,
    ''' copies key, number and description from the shared Campo_* values.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        ElseIf keyascii = 13 Then
            Me.Fecha1.Focus()
        ElseIf keyascii = 42 Then
            Buscar_Tabla("TIPOVENDEDOR", "DESTIPOVENDEDOR", "CODTIPOVENDEDOR", " NUMTIPOVENDEDOR", "Buscar Tipo Vendedor")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        ElseIf keyascii = 13 Then
            FlatCheckBox1.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter on the checkbox saves the detail row, ending the Enter chain TextBox2, Fecha1, Fecha3,
    ''' FlatCheckBox1, save.
    ''' </summary>
    Private Sub FlatCheckBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatCheckBox1.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        ElseIf keyascii = 13 Then
            AgregarSalarios()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        ElseIf keyascii = 13 Then
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Arrow keys move focus between fields; a key with no target is still marked handled so the
    ''' control does nothing with it.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Up
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Me.Fecha3.Focus()
                e.Handled = True

            Case Keys.Up
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down does nothing here, and Up goes back to Fecha3; Fecha3's Down returns to TextBox2,
    ''' closing the detail loop.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                e.Handled = True
            Case Keys.Up
                Me.Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                e.Handled = True
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub


    Private Sub TxtMoneda2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                e.Handled = True
            Case Keys.Up
                e.Handled = True
        End Select
    End Sub
    Private Sub Textbox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Up
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' On leaving the box, the typed vendor number is checked against VENDEDOR through
    ''' funcion.validacion_codigo_tabla_dependiente, which is also given cmdEliminar and Label2;
    ''' whatever text it returns is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CODVENDEDOR", "VENDEDOR", "LTRIM(DESVENDEDOR)", "NUMVENDEDOR", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Same check for the vendor type against TIPOVENDEDOR, with Label7 as the description target.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox2, Label7, "CODTIPOVENDEDOR", "TIPOVENDEDOR", "DESTIPOVENDEDOR", "NUMTIPOVENDEDOR", EmpCodigo))
    End Sub
#Region "Informes"



    ''' <summary>
    ''' Opens a new maximised, non-modal viewer on each click, feeding the report the checkbox
    ''' state, canDecimales, the tipo scope and the current vendor key.
    ''' </summary>
    Private Sub infHistoricoSucursal()
        Ver = New VerInformes
        reporte = New Reportes.infHistoricoVendedor
        reporte.SetDataSource(informe.infHistoricoVendedor(Val(FlatCheckBox1.Checked), canDecimales, tipo, Val(TextBox1.Tag)))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub


#End Region
    '------------------------------------------------------------------

    Private Sub CargarSalarios()
        ' Rebuilds the grid for vendor Val(TextBox1.Tag). Each fetched row is written into the
        ' editor controls and then copied into dtSalarios by MakeDatasetSalarios, because that
        ' method reads only from the controls. For example, three fetched rows give LIN 1, 2, 3
        ' and a current cell of (2, 0).
        Dim dtDatos As New DataTable

        ' The checkbox is read here as the filter, before AgregarNuevosSalarios on the next line
        ' clears it.
        dtDatos = SentHistoricoVendedor.DsRecorrerHistoricoSucursal(Val(FlatCheckBox1.Checked), Val(TextBox1.Tag))
        AgregarNuevosSalarios()
        dtSalarios.Rows.Clear()
        Try
            For row As Integer = 0 To dtDatos.Rows.Count - 1
                Fecha1.Tag = dtDatos.Rows(row).Item("CODIGO")
                Fecha1.Text = dtDatos.Rows(row).Item("FECHAVIGENCIADESDE")
                Fecha3.Text = dtDatos.Rows(row).Item("FECHAVIGENCIAHASTA")
                TextBox2.Tag = dtDatos.Rows(row).Item("CODTIPOVENDEDOR")
                TextBox2.Text = dtDatos.Rows(row).Item("NUMTIPOVENDEDOR")
                Label7.Text = dtDatos.Rows(row).Item("DESTIPOVENDEDOR")
                FlatCheckBox1.Checked = dtDatos.Rows(row).Item("TIPO")

                Call MakeDatasetSalarios()
                AgregarNuevosSalarios()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Runs even after an error: restyles, binds a non-empty table and places the cursor on
            ' its last row, or unbinds an empty one, then resets the editors for a new entry.
            dtDatos.Dispose()
            MakeStyleSalarios()
            If dtSalarios.Rows.Count <> 0 Then
                Me.dgSalarios.DataSource = dtSalarios
                ' This local i hides the field i of the same name.
                Dim i As Integer = dtSalarios.Rows.Count - 1
                Dim d As New DataGridCell(i, 0)
                dgSalarios.CurrentCell = d
            Else
                dgSalarios.TableStyles.Clear()
                Me.dgSalarios.DataSource = Nothing
            End If
            AgregarNuevosSalarios()
        End Try
    End Sub
    ''' <summary>
    ''' LIN is a 1-based line number, and the two dates are kept as the text returned by FechaCadena
    ''' rather than as DateTime.
    ''' </summary>
    Private Sub MakeTableSalarios()
        dtSalarios = New DataTable("dtSalarios")
        dtSalarios.Clear()
        Dim cLIN As New DataColumn("LIN", GetType(Long))
        Dim cCODIGO As New DataColumn("CODIGO", GetType(Long)) ' CODIGO 
        Dim cCODTIPOVENDEDOR As New DataColumn("CODTIPOVENDEDOR", GetType(Long)) ' CODIGO DEL TIPOVENDEDOR
        Dim cNUMTIPOVENDEDOR As New DataColumn("NUMTIPOVENDEDOR", GetType(String)) ' NUMERO DEL TIPOVENDEDOR 
        Dim cDESTIPOVENDEDOR As New DataColumn("DESTIPOVENDEDOR", GetType(String)) ' DESCRIPCION DEL TIPOVENDEDOR 
        Dim cFECHAVIGENCIADESDE As New DataColumn("FECHAVIGENCIADESDE", GetType(String)) ' FECHA INICIAL DE VIGENCIA 
        Dim cFECHAVIGENCIAHASTA As New DataColumn("FECHAVIGENCIAHASTA", GetType(String)) ' FECHA FINAL DE VIGENCIA 
        Dim ctipo As New DataColumn("TIPO", GetType(Boolean))

        dtSalarios.Columns.Add(cLIN)
        dtSalarios.Columns.Add(cCODIGO)
        dtSalarios.Columns.Add(cCODTIPOVENDEDOR)
        dtSalarios.Columns.Add(cNUMTIPOVENDEDOR)
        dtSalarios.Columns.Add(cDESTIPOVENDEDOR)
        dtSalarios.Columns.Add(cFECHAVIGENCIADESDE)
        dtSalarios.Columns.Add(cFECHAVIGENCIAHASTA)
        dtSalarios.Columns.Add(ctipo)

    End Sub
    ''' <summary>
    ''' Appends one row from the current editor values. For example, with 2 existing rows i becomes
    ''' 3 and the new row is index 2.
    ''' </summary>
    Private Sub MakeDatasetSalarios()
        Me.linea = 0

        Me.estadoDetalle = 0
        Me.i = Me.dtSalarios.Rows.Count + 1
        Me.newRow1 = Me.dtSalarios.NewRow
        Me.newRow1.Item("LIN") = i
        Me.dtSalarios.Rows.Add(Me.newRow1)

        Me.dtSalarios.Rows(i - 1).Item("CODIGO") = Fecha1.Tag
        Me.dtSalarios.Rows(i - 1).Item("CODTIPOVENDEDOR") = TextBox2.Tag
        Me.dtSalarios.Rows(i - 1).Item("NUMTIPOVENDEDOR") = TextBox2.Text
        Me.dtSalarios.Rows(i - 1).Item("DESTIPOVENDEDOR") = Label7.Text
        Me.dtSalarios.Rows(i - 1).Item("FECHAVIGENCIADESDE") = Fecha1.FechaCadena
        Me.dtSalarios.Rows(i - 1).Item("FECHAVIGENCIAHASTA") = Fecha3.FechaCadena
        Me.dtSalarios.Rows(i - 1).Item("TIPO") = FlatCheckBox1.Checked

    End Sub
    ''' <summary>
    ''' Builds a read-only, unsortable style showing dates, type number, description and the default
    ''' flag; the CODTIPOVENDEDOR column style is never added to GridColumnStyles, so the key is not
    ''' displayed.
    ''' </summary>
    Private Sub MakeStyleSalarios()
        Dim tsDetalles As New DataGridTableStyle()
        tsDetalles.MappingName = "dtSalarios"
        tsDetalles.AlternatingBackColor = Color.LightGray
        tsDetalles.AllowSorting = False
        tsDetalles.ReadOnly = True

        Dim tbCODTIPOVENDEDOR As New DataGridTextBoxColumn
        Dim tbNFECHAVIGENCIADESDE As New DataGridTextBoxColumn
        Dim tbNFECHAVIGENCIAHASTA As New DataGridTextBoxColumn
        Dim tbNUMTIPOVENDEDOR As New DataGridTextBoxColumn
        Dim tbDESTIPOVENDEDOR As New DataGridTextBoxColumn

        Dim tbtipo As New DataGridBoolColumn
        tbNFECHAVIGENCIADESDE.MappingName = "FECHAVIGENCIADESDE"
        tbNFECHAVIGENCIADESDE.HeaderText = "DESDE"
        tbNFECHAVIGENCIADESDE.Width = 100
        tsDetalles.GridColumnStyles.Add(tbNFECHAVIGENCIADESDE)

        tbNFECHAVIGENCIAHASTA.MappingName = "FECHAVIGENCIAHASTA"
        tbNFECHAVIGENCIAHASTA.HeaderText = "HASTA"
        tbNFECHAVIGENCIAHASTA.Width = 100
        tsDetalles.GridColumnStyles.Add(tbNFECHAVIGENCIAHASTA)

        tbCODTIPOVENDEDOR.MappingName = "CODTIPOVENDEDOR"
        tbCODTIPOVENDEDOR.HeaderText = "CODTIPOVENDEDOR"
        tbCODTIPOVENDEDOR.Width = 0

        tbNUMTIPOVENDEDOR.MappingName = "NUMTIPOVENDEDOR"
        tbNUMTIPOVENDEDOR.HeaderText = "NUMTIPOVENDEDOR"
        tbNUMTIPOVENDEDOR.Width = 150
        tsDetalles.GridColumnStyles.Add(tbNUMTIPOVENDEDOR)

        tbDESTIPOVENDEDOR.MappingName = "DESTIPOVENDEDOR"
        tbDESTIPOVENDEDOR.HeaderText = "DESTIPOVENDEDOR"
        tbDESTIPOVENDEDOR.Width = 200
        tsDetalles.GridColumnStyles.Add(tbDESTIPOVENDEDOR)

        tbtipo.MappingName = "TIPO"
        tbtipo.HeaderText = "PREDETERMINADO"
        tbtipo.Width = 115
        tsDetalles.GridColumnStyles.Add(tbtipo)

        tsDetalles.SelectionBackColor = Color.PaleGreen
        Me.dgSalarios.ReadOnly = True
        ' Each call creates a new style with the same MappingName, and DataGrid refuses a second
        ' style with a mapping name already in the collection, so the old one is removed first.
        Me.dgSalarios.TableStyles.Clear()
        Me.dgSalarios.TableStyles.Add(tsDetalles)
    End Sub
    ''' <summary>
    ''' Checks, in order, the vendor, the start date, the end date against the start date (only when
    ''' both are filled) and the vendor type, focusing the first failing field. Fecha1.Tag of 0
    ''' inserts a new row, and any other value modifies the row with that key. On a failed save the
    ''' editors keep their values for a retry; on success they are reset and the grid is reloaded.
    ''' </summary>
    Private Sub AgregarSalarios()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un Vendedor")
            TextBox1.Focus()
            Return
        End If
        If Me.Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha de Vigencia")
            Me.Fecha1.Focus()
            Return
        End If
        ' An empty end date is accepted and saved as is.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha3.FechaCadena <> "" Then
            If Me.Fecha3.FechaDate < Me.Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Me.Fecha3.Focus()
                Return
            End If
        End If
        If TextBox2.Text = "" Then
            Mensaje("Ingrese una Tipo de Vendedor")
            TextBox2.Focus()
            Return
        End If
        Dim A As Boolean
        ' Both branches turn the checkbox into tipo 1 or 0, replacing the report scope chosen from
        ' the right-click prompt.
        If Val(Fecha1.Tag) = 0 Then
            If FlatCheckBox1.Checked Then
                tipo = 1
            Else
                tipo = 0
            End If
            A = SentHistoricoVendedor.Insertar(Val(TextBox1.Tag), Val(TextBox2.Tag), UsuCodigo, EmpCodigo, Fecha1.FechaCadena, Fecha3.FechaCadena, tipo)
            If A = True Then
                Mensaje("Registro guardado correctamente")
            Else : Mensaje("El registro no se ha guardado")
                Return
            End If
        Else
            If FlatCheckBox1.Checked Then
                tipo = 1
            Else
                tipo = 0
            End If
            A = SentHistoricoVendedor.Modificar(Val(Fecha1.Tag), Val(TextBox1.Tag), Val(TextBox2.Tag), UsuCodigo, EmpCodigo, Fecha1.FechaCadena, Fecha3.FechaCadena, tipo)
            If A = True Then
                Mensaje("Registro Modificado")
            Else : Mensaje("Registro No se Modifico")
                Return
            End If
        End If
        AgregarNuevosSalarios()
        CargarSalarios()
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Prepares the detail editors for a new row; Fecha1.Tag = 0 makes the next save an insert. The
    ''' vendor fields are left untouched.
    ''' </summary>
    Private Sub AgregarNuevosSalarios()
        Fecha1.Tag = 0
        Fecha1.ResetText()
        Fecha3.ResetText()
        TextBox2.Tag = 0
        TextBox2.Text = ""
        Label7.Text = ""
        Me.FlatCheckBox1.Checked = False
        Me.TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Loads grid row linea into the editors and puts its key in Fecha1.Tag, so the next save
    ''' modifies that row and a delete targets it. The type number is looked up again in
    ''' TIPOVENDEDOR by key instead of being read from the grid row.
    ''' </summary>
    Private Sub CargarLineaSalarios()
        Fecha1.Tag = dtSalarios.Rows(linea).Item("CODIGO")
        TextBox2.Tag = dtSalarios.Rows(linea).Item("CODTIPOVENDEDOR")
        TextBox2.Text = funcion.Descripcion_Tabla("NUMTIPOVENDEDOR", "TIPOVENDEDOR", "CODTIPOVENDEDOR", Val(TextBox2.Tag), EmpCodigo)
        Label7.Text = dtSalarios.Rows(linea).Item("DESTIPOVENDEDOR")
        Fecha1.Text = dtSalarios.Rows(linea).Item("FECHAVIGENCIADESDE")
        Fecha3.Text = dtSalarios.Rows(linea).Item("FECHAVIGENCIAHASTA")
        FlatCheckBox1.Checked = CType(dtSalarios.Rows(linea).Item("TIPO"), Boolean)
    End Sub
    ''' <summary>
    ''' With no saved row in the editors (Fecha1.Tag 0) it only clears the grid selection. Otherwise
    ''' it asks for confirmation, deletes by key and the editor dates, and resets and reloads on
    ''' success. Any exception during the delete is reported as "Seleccione una Linea!".
    ''' </summary>
    Private Sub EliminarSalarios()
        If linea >= 0 Then
            If Val(Fecha1.Tag) = 0 Then
                Try
                    dgSalarios.UnSelect(dgSalarios.CurrentRowIndex)
                Catch ex As Exception
                End Try
                Me.TextBox2.Focus()

            Else
                Dim Formmensaje As frmMensaje = New frmMensaje
                Formmensaje.lblMensaje.Text = "¿Está seguro de eliminar el registro ... Recuerde que es necesario?"
                Formmensaje.ShowDialog()
                If Formmensaje.DialogResult = DialogResult.Yes Then
                    Try
                        If SentHistoricoVendedor.Eliminar(Val(Fecha1.Tag), Val(TextBox1.Tag), Fecha1.FechaCadena, Fecha3.FechaCadena, UsuCodigo, EmpCodigo) = True Then
                            Call AgregarNuevosSalarios()
                            CargarSalarios()
                            Mensaje("Registro Eliminado")
                        Else
                            Mensaje("Registro no fue Eliminado")
                        End If

                    Catch ex As Exception
                        Mensaje("Seleccione una Linea!")
                    End Try
                    estadoDetalle = 0
                Else

                    dgSalarios.UnSelect(dgSalarios.CurrentRowIndex)

                End If
                Formmensaje.Dispose()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Hit-tests the click to a row index, selects it and loads it into the editors; for example, a
    ''' click on the third row sets linea to 2. A click outside the rows gives a negative index, the
    ''' row lookup throws, and the previous linea is restored. Focus always returns to TextBox2.
    ''' </summary>
    Private Sub dgSalarios_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSalarios.MouseUp
        Dim old As Integer
        Try
            Dim myGrid As DataGrid
            myGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
            old = Me.linea
            Me.linea = hti.Row
            dgSalarios.Select(hti.Row)
            Me.estadoDetalle = 2
            Call CargarLineaSalarios()
        Catch ex As Exception
            Me.linea = old

        Finally
            Me.TextBox2.Focus()
        End Try
    End Sub
    ''' <summary>
    ''' Volcar1 and Volcar2 swap visibility on hover; Volcar2 saves both when clicked and when it
    ''' gains focus.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Me.Volcar1.Visible = False
        Me.Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Me.Volcar1.Visible = True
        Me.Volcar2.Visible = False
    End Sub
    ''' <summary>
    ''' Same hover swap for the delete pair, where Borrar2's click deletes the selected history row.
    ''' </summary>
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Me.Borrar1.Visible = False
        Me.Borrar2.Visible = True
    End Sub
    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Me.Borrar1.Visible = True
        Me.Borrar2.Visible = False
    End Sub
    Private Sub FlatCheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Limpiar()
        Me.CargarDatos = True
        Me.VerificarDatos()

    End Sub
    Private Sub Volcar2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.GotFocus
        AgregarSalarios()
    End Sub
    ''' <summary>
    ''' Shows whatever Mensaje text the date control holds after validation.
    ''' </summary>
    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Mensaje(Fecha3.Mensaje)
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub dgSalarios_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgSalarios.Navigate
    End Sub
    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged
    End Sub

    Private Sub Fecha3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged
    End Sub
    ''' <summary>
    ''' Enter moves to the checkbox, and '*' shows the date control's Mensaje text.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            Me.FlatCheckBox1.Focus()
        ElseIf keyascii = 42 Then
            Mensaje(Me.Fecha3.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Down wraps to TextBox2 and Up goes back to Fecha1.
    ''' </summary>
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
