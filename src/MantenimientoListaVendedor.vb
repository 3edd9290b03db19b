' Windows form for assigning price lists to salespeople. Vendor rows are loaded through the
' data-access object and stepped through with the navigation buttons. The current vendor's
' assigned lists show in a grid, and a list can be chosen by code, by search or by clicking a grid
' row, then inserted or deleted for that vendor. TextBox1.Tag carries the vendor key and
' TextBox5.Tag the list key between methods, while modificar records whether the detail came from
' the grid. texto must run before VerificarDatos because it creates the tables that loading clears
' and replaces.
Imports System.IO

Public Class MantenimientoListaVendedor
    ''' <summary>
    ''' Every database read and write on this form goes through this object, with the vendor and
    ''' list keys taken from the text box Tags.
    ''' </summary>
    Dim SentMantenimientoCosto As SentMantenimintoListaVendedor.SentMantenimientoListaVendedor = New SentMantenimintoListaVendedor.SentMantenimientoListaVendedor
    ''' <summary>
    ''' True means the next VerificarDatos call reloads the vendor table; it starts true so the
    ''' first load happens, and Cancelar sets it again to force a refresh.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Color names captured in ColorChanged and written back to the XML configuration by _Closing.
    ''' </summary>
    Dim color1, color2 As String
    ''' <summary>
    ''' Text of TxtMoneda1 captured after a grid row is picked, while TEXT_ACTUAL follows every
    ''' later change to that box.
    ''' </summary>
    Dim TEXT_ANTERIOR As String
    Dim TEXT_ACTUAL As String
    Dim anterior_prioridad As String
    Dim actual_prioridad As String
    ''' <summary>
    ''' Vendor rows that the navigation buttons move through; the binding manager for this table
    ''' holds the current position.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable = New DataTable
    ''' <summary>
    ''' Rows shown in dGPrecio; the table style only applies if this table is named RESULTADO.
    ''' </summary>
    Private dt As DataTable
    Dim condicion_guardar As Boolean
    Dim estado_generacion As Integer
    Dim canDecimales As Integer
    Dim listabase As String
    Dim porcentaje As String
    Dim redondeo As String
    ''' <summary>
    ''' 0 while a vendor or list is being typed in fresh, 1 after a list row was picked in the grid;
    ''' TextBox1_Validated branches on it.
    ''' </summary>
    Dim modificar As Integer = 0

    Public Sub New()
        MyBase.New()
        'Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Runs after InitializeComponent because the controls must exist before handlers are
        ' attached, the fields cleared and the saved colors assigned.
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
    End Sub

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        'Se llama al evento ColorChanged en el control LaMarvin.Windows.Forms.ColorPicker
        'Solo se necesita asignar este metodo a los dos controles de LaMarvin.Windows.Forms
        'ColorChanged event
        Me.Refresh()
        ' Color.Name yields the known color name or a hex ARGB string, and that text is what
        ' _Closing stores for ColorGuardado to read back later.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As System.Drawing.Brush
        Try
            ' Fills the client area with a diagonal gradient from the top-left to the bottom-right
            ' picker color. LinearGradientBrush throws on an empty rectangle, such as a minimized
            ' form, and the empty Catch lets painting simply be skipped then.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush stays Nothing if its constructor threw, so it is only disposed when it was
            ' created.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        'Se recalcula las grillas.
        Try
            ' Rebuilds the grid column styles; any failure is ignored so that resizing never stops
            ' the refresh.
            DGStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    Private Sub Configuraciones()

        ' The configuration file is looked up in the folder that holds the running assembly, not
        ' in the working directory.
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim s As String = a.Location
        Dim directorio As String = s
        directorio = Path.GetDirectoryName(s)
        Dim archivoConfig = New System.IO.FileInfo(directorio & "\ElriVo.xml")
        Dim docConfig = New Xml.XmlDocument
        ' With no resolver, the XML loader does not fetch external resources referenced by the
        ' document.
        docConfig.XmlResolver = Nothing
        docConfig.Load(archivoConfig.FullName)

        ' Looks for add nodes under configuration/Usuario whose key is this form's Name followed
        ' by Color1 or Color2, and applies their values to the two pickers.
        For Each nodo As Xml.XmlNode In docConfig("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        'Asigna a la configuracion las ultimas combinaciones
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim s As String = a.Location
        Dim directorio As String = s
        directorio = Path.GetDirectoryName(s)
        Dim archivoConfig = New System.IO.FileInfo(directorio & "\ElriVo.xml")
        Dim docConfig = New Xml.XmlDocument
        docConfig.XmlResolver = Nothing
        docConfig.Load(archivoConfig.FullName)
        ' Only overwrites keys that already exist in the file; no new add node is created if the
        ' form's keys are missing.
        For Each nodo As Xml.XmlNode In docConfig("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        docConfig.Save(archivoConfig.FullName)

    End Sub
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Evento para salir del formulario presionando la tecla ESC.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 27 is the Escape character.
        If KeyAscii = 27 Then Me.Close()
    End Sub
    Public Sub HabilitarBotones()
        'Usado en la habilitacion de botones generales. (Primero, Siguiente...Buscar)
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub

    ''' <summary>
    ''' Used by Nuevo so that navigation and search are locked while the fields are cleared for a
    ''' new entry.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        'Usado en la deshabilitacion de botones (Eliminar....Buscar)
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

    Public Sub VerificarDatos()

        If CargarDatos Then
            ' The position is kept before reloading so the same row index stays current after the
            ' fresh table replaces the old one.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position()
            dtCodigo.Rows.Clear()
            ' Assigning a new table gives BindingContext a different binding manager, which is why
            ' the saved position is set again on the next line.
            dtCodigo = SentMantenimientoCosto.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position() = posicion
            ' Pulls the current vendor's details and grid rows for the restored position.
            AsignarDataBinds()
            CargarDatos = False
        End If

    End Sub
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox5.Text = ""
        TxtMoneda4.Text = ""
        TextBox3.Text = ""
        Label2.Text = ""
        Label13.Text = ""
        Label3.Text = ""
        ' Resetting modificar makes the next TextBox1 validation treat the entry as a new vendor
        ' lookup.
        modificar = 0
        dGPrecio.DataSource = Nothing
        dGPrecio.TableStyles.Clear()

    End Sub
    Public Sub texto()
        ' Fresh tables are created here, so texto must run before VerificarDatos, which calls
        ' Rows.Clear on dtCodigo.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dt = New DataTable("RESULTADO")
        Label1.Text = "Vendedor*"
        Label6.Text = "Lista de Precio*"
        Label10.Text = "Ultimo Costo"
        Label3.Text = "Costo Promedio"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterio"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        TxtMoneda4.SendToBack()

        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")

        dGPrecio.CaptionText = "Costos"

        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        ' Both amount boxes use the shared decimal count for quantities.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        ' Escape handling is attached here rather than in the constructor, so it only works once
        ' the form has loaded.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs)

        texto()
        HabilitarBotones()
        VerificarDatos()

    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click

    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
        HabilitarBotonesDet()

    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
        HabilitarBotonesDet()

    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
        HabilitarBotonesDet()

    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
        HabilitarBotonesDet()

    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub

    Public Sub Nuevo()
        Try
            ' Locks navigation before clearing so no row change can refill the fields during the
            ' reset.
            DeshabilitarBotones()
            Limpiar()
            cmdbuscar.Focus()
        Catch ex As Exception
            Dim msg As String
            msg = "Ha ocurrido un error grave!!"
            Mensaje(msg, Nothing)
        Finally
        End Try
    End Sub
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        ' Forces VerificarDatos to reload vendors from the database instead of keeping the cached
        ' table.
        CargarDatos = True
        Limpiar()
        VerificarDatos()
        HabilitarBotonesDet()
    End Sub
    Public Sub Primero()
        VerificarDatos()
        ' Moving the binding manager's Position and then calling AsignarDataBinds is the pattern
        ' every navigation method uses to show the new current row.
        Me.BindingContext(dtCodigo).Position() = 0
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        ' The binding manager keeps Position inside the row range, so pressing back on the first
        ' row stays on row 0.
        Me.BindingContext(dtCodigo).Position() -= 1
        AsignarDataBinds()
        HabilitarBotonesDet()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() += 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the last row; for example, with 5 vendors Position becomes 4.
        Me.BindingContext(dtCodigo).Position() = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    Private Sub Buscar()
        ' The search dialog leaves its choice in the shared campo_*_tablas values, and a key of 0
        ' is treated as nothing selected.
        Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
        If campo_clave_tablas <> 0 Then
            TextBox1.Tag = campo_clave_tablas
            AsignarDataBindsBuscar(campo_clave_tablas)
            TextBox5.Focus()
        End If
    End Sub
    Private Sub AsignarDataBinds()
        'Asigna los datos del dataTable a los controles.
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        ' Binding Tag to CODVENDEDOR copies the current vendor key into TextBox1.Tag, and the
        ' description query and CargarGrilla below read it from there.
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODVENDEDOR"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentMantenimientoCosto.DsRecorrerDescripcion(Val(TextBox1.Tag), EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        ' Removing the bindings right after adding them leaves the controls detached from the
        ' tables, so later typing does not write back into dtDescripcion or dtCodigo.
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        ' The grid is refreshed for the vendor now in TextBox1.Tag, and the detail fields are then
        ' cleared for a fresh list entry.
        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()

    End Sub
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        'Asigna los datos del dataTable a los controles.
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentMantenimientoCosto.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        ' Here Tag is bound from the CODPRODUCTO column of the looked-up description, not from the
        ' navigation table.
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()

    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Any character missing from the shared StringCadena becomes 0 and is swallowed at the
        ' end; '*' must be in that set for the search below to trigger.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox5.Focus()
        ' 42 is '*': it opens the vendor search only while the box is editable and fills the key,
        ' number and description from the choice.
        If KeyAscii = 42 And Not TextBox1.ReadOnly Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox1.Tag = campo_clave_tablas
                TextBox1.Text = campo_numero_tablas
                Label2.Text = campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Same filter as TextBox1, but Enter moves on to TxtMoneda4 and '*' searches the TIPOLISTA
        ' table.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtMoneda4.Focus()
        If KeyAscii = 42 And Not TextBox5.ReadOnly Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox5.Tag = campo_clave_tablas
                TextBox5.Text = campo_numero_tablas
                Label13.Text = campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Rejected characters are swallowed, and Enter jumps to TxtMoneda4, where a further Enter
        ' saves.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            ' Up and Down arrows move through a ring of fields: TextBox1, TextBox5, TxtMoneda1,
            ' TxtMoneda4 and back to TextBox1.
            Case Keys.Up : TxtMoneda1.Focus()
            Case Keys.Down : TextBox5.Focus()
        End Select

    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus()
            Case Keys.Down : TxtMoneda1.Focus()
        End Select

    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox5.Focus()
            Case Keys.Down : TxtMoneda4.Focus()
        End Select

    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' For a typed vendor, the code is validated against the Vendedor table and the grid is
        ' loaded for it. After a grid pick, only the displayed vendor number is restored from the
        ' key kept in Tag.
        If modificar = 0 Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CodVendedor", "Vendedor", "DesVendedor", "NumVendedor", EmpCodigo))
            AsignarDataBindsBuscar([Val](TextBox1.Tag))
            TextBox5.Focus()
        Else
            TextBox1.Text = funcion.Descripcion_Tabla("NumVendedor", "Vendedor", "CodVendedor", Val(TextBox1.Tag), EmpCodigo)
        End If
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' A blank list code is left alone, so leaving an empty field shows no message.
        If TextBox5.Text.Trim <> "" Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox5, Label13, "CodLista", "TipoLista", "DesLista", "NumLista", EmpCodigo))
        End If
    End Sub
    Private Sub CargarGrilla()

        ' Loads the vendor's assigned lists, passing the shared amount decimal count.
        dt = SentMantenimientoCosto.CargarCosto(Val(TextBox1.Tag), CANDECIMALESIMPORTE, EmpCodigo)
        Dim dec As Integer = 0
        For i = dec To dt.Rows.Count - 1
        Next
        ' The grid is only filled while it is visible and a vendor is shown; otherwise its current
        ' contents stay as they are.
        If dGPrecio.Visible And TextBox1.Text <> "" Then

            If dt.Rows.Count <> 0 Then
                ' The style is added before the DataSource is set so the mapped columns apply as
                ' soon as the rows bind.
                DGStyle()
                dGPrecio.DataSource = dt
                Dim ultima As Integer
                ultima = dt.Rows.Count - 1
                ' Selects column 0 of the last row; for example, with 3 rows the current cell
                ' becomes (2, 0).
                Dim CELDA As New System.Windows.Forms.DataGridCell(ultima, 0)
                dGPrecio.CurrentCell = CELDA
            Else
                dGPrecio.TableStyles.Clear()
                dGPrecio.DataSource = Nothing
            End If

        End If

    End Sub
    Sub Grilla()
        'Muestra la grilla de precios
        If dGPrecio.Visible = False Then dGPrecio.Visible = True
    End Sub
    Private Sub DGStyle()
        Dim ts As New DataGridTableStyle
        ' The style matches the grid's table by name, so the results table must be named RESULTADO
        ' for these columns and widths to apply.
        ts.MappingName = "RESULTADO"
        ts.AlternatingBackColor = Color.LightGray
        Dim cColumna As DataGridTextBoxColumn
        'Campo1
        cColumna = New DataGridTextBoxColumn
        cColumna.MappingName = "NUMVENDEDOR"
        cColumna.HeaderText = "Cod. Vendedor"
        cColumna.Width = 50
        ts.GridColumnStyles.Add(cColumna)
        'Campo1
        cColumna = New DataGridTextBoxColumn
        cColumna.MappingName = "DESVENDEDOR"
        cColumna.HeaderText = "Vendedor"
        cColumna.Width = 120
        ts.GridColumnStyles.Add(cColumna)
        'Campo2
        cColumna = New DataGridTextBoxColumn
        ' NUMLISTA is the third column style, index 2, which dGPrecio_MouseUp reads to find the
        ' clicked list.
        cColumna.MappingName = "NUMLISTA"
        cColumna.HeaderText = "Cod. Lista"
        cColumna.Width = 50
        ts.GridColumnStyles.Add(cColumna)
        'Campo3
        cColumna = New DataGridTextBoxColumn
        cColumna.MappingName = "DESLISTA"
        cColumna.HeaderText = "Lista"
        cColumna.Width = 120
        ts.GridColumnStyles.Add(cColumna)

        ts.SelectionBackColor = Color.PaleGreen
        ' Existing styles are cleared first, so repeated calls from resize or reload do not add
        ' duplicate styles.
        dGPrecio.TableStyles.Clear()
        dGPrecio.TableStyles.Add(ts)
        dGPrecio.ReadOnly = True
        dGPrecio.CaptionText = "Listas de Precio por Vendedor"
    End Sub

    Private Sub dGPrecio_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGPrecio.MouseUp

        Try
            ' modificar is reset first and only set to 1 after the list lookups succeed, so a
            ' failed click leaves the form in new-entry mode.
            modificar = 0
            Dim myDataGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            If myHitTest.Row = -1 Then  'no hizo clic en una celda
                ' Exit Sub still runs the Finally block, so focus moves to TxtMoneda1 even when
                ' the click misses the rows, but TEXT_ANTERIOR is then not updated.
                Exit Sub
            End If
            TextBox5.Text = dGPrecio.Item(myHitTest.Row, 2)   'numlista
            ' The displayed list number is turned into its CODLISTA key in Tag and then into its
            ' DESLISTA description, matching what the search and validation paths fill in.
            TextBox5.Tag = funcion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox5.Text, EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", TextBox5.Tag, EmpCodigo)

            modificar = 1
            dGPrecio.Select(myHitTest.Row)
            cmdSiguiente.Enabled = True
            ' The picked list is locked so the selection stays tied to the grid row;
            ' HabilitarBotonesDet unlocks it again on the next navigation.
            TextBox5.ReadOnly = True
            TxtMoneda1.ReadOnly = False

        Catch objException As Exception
            MsgBox(objException.ToString)
        Finally
            TxtMoneda1.Focus()
        End Try
        TEXT_ANTERIOR = TxtMoneda1.Text

    End Sub

    Sub GrabarPrecio()
        ' A list code is required; on a blank code the user is told and sent back to the field
        ' without touching the database.
        If TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese una Sucursal", Nothing)
            TextBox5.Focus()
            Exit Sub
        End If

        Dim condicion_detalle As Boolean
        Dim costo As Decimal
        Dim costo_promedio As Decimal
        ' Checks whether this vendor and list pair already exists, so the same list is never
        ' inserted twice for one vendor.
        condicion_detalle = SentMantenimientoCosto.ExisteDetalleCosto(Val(TextBox1.Tag), Val(TextBox5.Tag), EmpCodigo)

        If condicion_detalle = True Then 'YA EXISTE EL PRECIO CON ESTA LsTA Y DESDE ESTA FECHA
            Mensaje("Lista de precio ya asignada a este vendedor", Nothing)
            LimpiarDetPrecio()
        Else
            estado_generacion = 0
            ' Inserts the pair with the current user and company. On success the grid is reloaded
            ' and the fields are reset for the next list, while on failure the entry is left as
            ' typed.
            If SentMantenimientoCosto.Insertar([Val](TextBox1.Tag), [Val](TextBox5.Tag), costo, costo_promedio, UsuCodigo, EmpCodigo) Then
                Mensaje("Se ha guardado correctamente el Costo", Nothing)
                CargarGrilla() 'pasa el cod_producto y cod_proveedor
                NuevoPrecio()
                HabilitarBotones()
            Else
                Mensaje("El Costo no se ha guardado", Nothing)
            End If
        End If

    End Sub
    Sub LimpiarDetPrecio()
        ' Only the visible detail texts are cleared; the Tags keep their previous keys.
        TextBox5.Text = ""
        TxtMoneda4.Text = ""
        Label13.Text = ""
        TxtMoneda1.Text = ""
    End Sub
    Sub NuevoPrecio()
        ' Without a vendor shown, there is nothing to add a list to, so nothing changes.
        If TextBox1.Text = "" Then
        Else
            TextBox5.ReadOnly = False
            modificar = 0
            LimpiarDetPrecio()
            TextBox5.Focus()
        End If
    End Sub
    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Grilla()
    End Sub
    Private Sub cmdNuevoPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NuevoPrecio()
    End Sub
    Private Sub cmdGrabarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GrabarPrecio()
    End Sub
    Private Sub cmdEliminarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub HabilitarBotonesDet()
        ' Called after each navigation and reload to undo the read-only state set when a grid row
        ' was picked.
        TextBox5.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        TxtMoneda3.ReadOnly = False
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged
        ' Keeps the latest amount text so it can be compared with TEXT_ANTERIOR, captured at the
        ' grid click.
        TEXT_ACTUAL = TxtMoneda1.Text
    End Sub
    Private Sub dGPrecio_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGPrecio.Navigate

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda1.Focus()
            Case Keys.Down
        End Select
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Allows only digits, '/', '*' (today's date), Backspace and Enter for the date.
        Dim Numeros As String = "/0123456789*" & Chr(8) & Chr(13)
        If InStr(Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
        End If
        If KeyAscii = 42 Then TextBox3.Text = Now.ToShortDateString : e.Handled = True
        If KeyAscii = 0 Then e.Handled = True
        ' Adds the separator just before the next character goes in. For example, with "12" typed,
        ' pressing 0 first appends "/" and then inserts the digit, giving "12/0", and at length 5
        ' the second slash is added the same way.
        If KeyAscii <> 8 And e.KeyChar <> "/" And (TextBox3.Text.Trim.Length = 2 Or TextBox3.Text.Trim.Length = 5) Then TextBox3.AppendText("/")
    End Sub

    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda1.Focus()
            Case Keys.Down : TextBox1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            ' Enter in this last field saves the vendor and list pair.
            GrabarPrecio()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub MantenimientoCosto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load order matters: texto creates the tables and handlers, the buttons are enabled, then
        ' the vendors are loaded and the first row is shown.
        texto()
        HabilitarBotones()
        VerificarDatos()

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub cmdPrimero_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub cmdGrilla_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    Private Sub cmdNuevoPre_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoPre.Click
        NuevoPrecio()
    End Sub

    Private Sub cmdGrabarPre_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarPre.Click
        GrabarPrecio()
    End Sub

    Private Sub cmdEliminarPre_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarPre.Click
        EliminarPrecio()
    End Sub
    Public Sub EliminarPrecio()
        ' The confirmation comes before the empty check, so a blank list still asks first and only
        ' then reports that none was chosen.
        If MsgBox("¿Esta Seguro de Eliminar la lista " & TextBox5.Text & "? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Mantenimiento de Precio") = MsgBoxResult.Yes Then
            If TextBox5.Text = "" Then
                Mensaje("No ha elegido la Lista de Precio a eliminar", Nothing)
                Exit Sub
            End If
            ' Deletes using the vendor key, the list key from TextBox5.Tag, the base value from
            ' TxtMoneda1, the user and the company; on success the grid is reloaded and the fields
            ' are reset.
            If SentMantenimientoCosto.Eliminar(Val(TextBox1.Tag), 0, 1, 0, Val(TextBox5.Tag), TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                Mensaje("El Precio se ha eliminado", Nothing)
                CargarGrilla()
                NuevoPrecio()
            Else
                Mensaje("El Precio no se ha eliminado", Nothing)
            End If
        End If
    End Sub
End Class
