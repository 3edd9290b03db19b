' Maintains promotion date ranges for products at each branch (sucursal). All data reads and
' writes go through the SentMantenimientoPromocion service. The navigation buttons move a
' BindingContext position over the product list dtCodigo. Each move runs AsignarDataBinds, which
' fetches that product's barcode and description and reloads the dGPrecio grid through
' CargarGrilla. The detail fields (TextBox5 for the branch, Fecha1 and Fecha2 for the dates) feed
' GrabarPrecio and EliminarPrecio, and GenerarPromocion inserts rows for the Fecha3–Fecha4 range.
' Window state and the two gradient colours are read from ElriVo.xml on Load and written back on
' Closing.
Option Strict Off
Option Explicit On
Imports System.Drawing.Drawing2D
Imports LaMarvin.Windows.Forms

Public Class MantenimientoPromocion

    ''' <summary>
    ''' Single service instance shared by every load, insert, modify and delete in the form.
    ''' </summary>
    Private SentMantenimientoPromocion As New SentMantenimientoPromocion.sentMantenimientoPromocion

    ''' <summary>
    ''' When True, the next VerificarDatos reloads dtCodigo from the service and then resets this
    ''' flag to False. Eliminar and Cancelar set it back to True to force a fresh product list.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Colour names that MantenimientoPromocion_Closing stores under the keys "&lt;form
    ''' name&gt;Color1" and "&lt;form name&gt;Color2".
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' Product list walked by the navigation buttons; the current row is tracked by
    ''' Me.BindingContext.Item(dtCodigo).Position.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Holds the lookup result for one product, whose first row supplies the CODIGOBARRA and
    ''' DESPRODUCTO values.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Rows returned by DsGeneracion, each giving a CODPRODUCTO and CODSUCURSAL pair for
    ''' GenerarPromocion.
    ''' </summary>
    Dim dtGeneracion As DataTable
    Dim condicion_guardar As Boolean
    ''' <summary>
    ''' Source of dGPrecio. DGStyle's table style maps by table name "RESULTADO", so the columns
    ''' only appear as styled when the bound table carries that name.
    ''' </summary>
    Dim dt As DataTable

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints so the gradient shows the new colours at once. The colour names are kept for
        ' MantenimientoPromocion_Closing, which writes them back to ElriVo.xml.
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor across the client area.
    ''' LinearGradientBrush throws on a zero-width or zero-height rectangle, for example when the
    ''' form is minimized, and the empty Catch skips painting in that case. The brush is disposed
    ''' only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim _brush As Brush
        Try
            _brush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(_brush, Me.ClientRectangle)
        Catch
        Finally
            If Not _brush Is Nothing Then _brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to the client area, so the whole form is repainted after every resize.
    ''' The grid style is also rebuilt here, and any error from that is ignored.
    ''' </summary>
    Private Sub MantenimientoPromocion_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            DGStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. Among the "add" children of
    ''' configuration/Usuario it looks for three keys. For a form named MantenimientoPromocion these
    ''' are "MantenimientoPromocion", whose value "1" maximizes and any other value gives Normal,
    ''' then "MantenimientoPromocionColor1" and "MantenimientoPromocionColor2". Keys that are absent
    ''' leave the designer values in place. A missing file, or an "add" node without key or value
    ''' attributes, throws here, and nothing in this method catches it.
    ''' </summary>
    Private Sub Configuraciones()
        Dim mia As System.Reflection.Assembly

        mia = System.Reflection.Assembly.GetExecutingAssembly

        Dim RutaAssembly As String
        RutaAssembly = mia.Location

        Dim file As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(RutaAssembly) & "\" & "ElriVo.xml")

        Dim xml As New Xml.XmlDocument
        ' With no resolver, loading does not fetch external DTDs or entities.
        xml.XmlResolver = Nothing
        xml.Load(file.FullName)

        Dim nodo As Xml.XmlNode

        For Each nodo In xml("configuration")("Usuario")

            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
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
    ''' Writes the current window state ("1" or "0") and both colour names back into ElriVo.xml and
    ''' saves it. Only "add" nodes that already exist are updated, so a key that is absent from the
    ''' file is never created.
    ''' </summary>
    Private Sub MantenimientoPromocion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim mia As System.Reflection.Assembly
        mia = System.Reflection.Assembly.GetExecutingAssembly
        Dim RutaAssembly As String
        RutaAssembly = mia.Location

        Dim archivo As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(RutaAssembly) & "\" & "ElriVo.xml")
        Dim xml As New System.Xml.XmlDocument

        xml.XmlResolver = Nothing
        xml.Load(archivo.FullName)

        Dim nodo As System.Xml.XmlNode

        ' Read again here so the saved colours do not depend on ColorChanged having fired during
        ' this session.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString

        For Each nodo In xml("configuration")("Usuario")

            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = color2
                End If

            End If

        Next

        xml.Save(archivo.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in texto. Escape (character 27) closes the form, which runs
    ''' the Closing save.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Escape
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Re-enables the delete, search and four navigation buttons that DeshabilitarBotones turns
    ''' off.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub

    Public Sub DeshabilitarBotones()
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

    ''' <summary>
    ''' Reloads the product list only when CargarDatos is set. The position is read before the table
    ''' is replaced and then applied to the new table. CurrencyManager clamps positions, so after a
    ''' delete that leaves 5 rows, an old position of 5 becomes 4.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            Dim posicion As Integer = Me.BindingContext.Item(dtCodigo).Position
            ' On the first call dtCodigo is the empty "CODIGO" table from texto, so texto must run
            ' before this method or dtCodigo is Nothing.
            dtCodigo.Rows.Clear()
            dtCodigo = Me.SentMantenimientoPromocion.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext.Item(dtCodigo).Position = posicion
            Me.AsignarDataBinds()

            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Clears the header and detail fields and unbinds the grid. The Tag values of TextBox1 and
    ''' TextBox5 are left as they are.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox5.Text = ""
        Label2.Text = ""
        Label13.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Fecha3.Text = ""
        Fecha4.Text = ""
        dGPrecio.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Creates the four empty tables so the later Rows.Clear calls always have an object. It also
    ''' sets captions and tooltips and hooks Escape through Salir.
    ''' </summary>
    Public Sub texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dt = New DataTable("RESULTADO")
        dtGeneracion = New DataTable("GENERACION")
        Label1.Text = "Producto*"
        Label6.Text = "Sucursal*"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        Tool.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(Me.cmdbuscar, "Busca registros")
        dGPrecio.CaptionText = "Precios"
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' The order matters: texto creates dtCodigo before VerificarDatos uses it, and Configuraciones
    ''' sets the colours before the first paint of the loaded form.
    ''' </summary>
    Private Sub MantenimientoPromocion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        Me.Limpiar()
        Me.texto()
        Configuraciones()
        Me.HabilitarBotones()
        Me.VerificarDatos()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Nuevo()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Me.Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Me.Primero()
        Me.HabilitarBotonesDet()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Me.Anterior()
        Me.HabilitarBotonesDet()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Me.Siguiente()
        Me.HabilitarBotonesDet()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Me.Ultimo()
        Me.HabilitarBotonesDet()
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Prepares for a new product entry by locking navigation and clearing the fields. Any error is
    ''' reported through Principal.Mensaje.
    ''' </summary>
    Public Sub Nuevo()
        Try
            Me.DeshabilitarBotones()
            Me.Limpiar()
            TextBox1.Focus()

        Catch ex As Exception
            Principal.Mensaje("Ha ocurrido un error grave!!", Nothing)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when a barcode is shown. After confirmation it deletes every promotion of the
    ''' product whose code is in TextBox1.Tag. On success it forces a product reload so navigation
    ''' reflects the removal.
    ''' </summary>
    Public Sub Eliminar()
        Dim dlg As frmMensaje
        If TextBox1.Text.Trim.Length <> 0 Then
            dlg = New frmMensaje
            dlg.lblMensaje.Text = "Esta seguro de eliminar Lista de Precios del Producto " + Label2.Text + "?"
            dlg.ShowDialog()
            If dlg.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                If Me.SentMantenimientoPromocion.EliminarTodo(Val(TextBox1.Tag), EmpCodigo) Then
                    Me.Limpiar()
                    CargarDatos = True
                    Me.VerificarDatos()
                    Principal.Mensaje("Registros Eliminados", Nothing)
                    CargarGrilla()
                    HabilitarBotonesDet()
                Else
                    Principal.Mensaje("Registro no fue Eliminado", Nothing)
                End If
            End If
            dlg.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Unlocks the product field, restores navigation and forces a reload of the product list.
    ''' Cancelar then clears the fields and unlocks the branch field.
    ''' </summary>
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        Me.HabilitarBotones()
        CargarDatos = True
        Me.Limpiar()
        Me.VerificarDatos()
        Me.HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' Each move first runs VerificarDatos so a pending reload happens before positioning.
    ''' AsignarDataBinds runs even when the position did not change.
    ''' </summary>
    Public Sub Primero()
        Me.VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = 0
        Me.AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        Me.VerificarDatos()
        ' CurrencyManager clamps the position, so pressing Anterior on the first row stays at 0.
        ' Likewise Siguiente on the last row stays put.
        Me.BindingContext.Item(dtCodigo).Position -= 1
        Me.AsignarDataBinds()
        HabilitarBotonesDet()
    End Sub

    Public Sub Siguiente()
        Me.VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position += 1
        Me.AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        Me.VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
        Me.AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the product search dialog. A found product is shown through AsignarDataBindsBuscar,
    ''' but the dtCodigo position is not moved, so the next navigation continues from the earlier
    ''' row.
    ''' </summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", "")
        'Si el usuario devuelve un 0 es porque no se selecciono nada.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            'Asignar el codigo.
            TextBox1.Tag = MdBuscador.Campo_clave_tablas
            ' The existing comment describes this step. The shown code stores the chosen key in
            ' TextBox1.Tag and displays that product.
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
        End If
    End Sub

    'Asignar los DataBinds a los campos.
    Private Sub AsignarDataBinds()
        ' Each binding is added and then cleared again at once. Adding a Binding pushes the
        ' current data value into the property, and clearing it stops tracking but leaves the
        ' value. This copies a value without keeping a live link.
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        ' This must come before the description query, because Val(TextBox1.Tag) has to hold the
        ' new row's CODPRODUCTO when DsRecorrerDescripcion runs.
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPRODUCTO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = Me.SentMantenimientoPromocion.DsRecorrerDescripcion(Val(TextBox1.Tag), EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        ' The grid reload relies on TextBox1.Tag and TextBox1.Text having been filled by the
        ' bindings above. The detail fields are then cleared so they do not describe the previous
        ' product.
        CargarGrilla()
        LimpiarDetPrecio()
    End Sub

    ''' <summary>
    ''' Does the same as AsignarDataBinds, but the product comes from the search key instead of
    ''' dtCodigo, and Tag is copied from the description row. It also unlocks the branch field at
    ''' the end.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        dtDescripcion.Rows.Clear()
        dtDescripcion = Me.SentMantenimientoPromocion.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Any character not found in StringCadena becomes 0 and is swallowed at the end of the
        ' handler. Enter and '*' are therefore acted on only if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        ' '*' opens the product lookup when the field is editable. Handled is set so the asterisk
        ' is not typed into the box.
        If KeyAscii = 42 And TextBox1.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Label2.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Uses the same filter as TextBox1. Enter moves to Fecha1 and '*' opens the branch lookup
        ' over SUCURSAL.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 And TextBox5.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas
                TextBox5.Text = MdBuscador.Campo_numero_tablas
                Label13.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Up and Down arrows form a focus cycle: TextBox1, TextBox5, Fecha1, Fecha2, then back to
    ''' TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox5.Focus()
            Case Keys.Up
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Fecha1.Focus()
            Case Keys.Up
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The shared validation routine receives the field, its label and the PRODUCTOS table
        ' columns. Whatever string it returns is shown through Principal.Mensaje.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox5, Label13, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub CargarGrilla()
        ' The query always runs, but the grid is only rebound when it is visible and a product
        ' barcode is shown. When it is hidden the old grid contents remain.
        dt = Me.SentMantenimientoPromocion.CargarPrecio(Val(TextBox1.Tag), CANDECIMALESIMPORTE, EmpCodigo)
        If dGPrecio.Visible = True And TextBox1.Text <> "" Then
            If dt.Rows.Count <> 0 Then
                DGStyle()
                dGPrecio.DataSource = dt
                ' The selection moves to the last row. For example, 3 rows give the cell (2, 0).
                Dim p As Integer = dt.Rows.Count - 1
                Dim o As New DataGridCell(p, 0)
                dGPrecio.CurrentCell = o
            Else
                dGPrecio.TableStyles.Clear()
                dGPrecio.DataSource = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only shows the grid; there is no path here that hides it again.
    ''' </summary>
    Public Sub Grilla()
        If dGPrecio.Visible = True Then
            Exit Sub
        Else
            dGPrecio.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Builds a read-only style with four columns. dGPrecio_MouseUp reads them by index, so 0 is
    ''' NUMSUCURSAL, 2 is FECHADESDE and 3 is FECHAHASTA. Reordering or inserting columns changes
    ''' what that handler copies.
    ''' </summary>
    Private Sub DGStyle()
        Dim estiloTabla As New DataGridTableStyle
        Dim estiloColumna As DataGridTextBoxColumn

        estiloTabla.MappingName = "RESULTADO"
        estiloTabla.AlternatingBackColor = System.Drawing.Color.LightGray

        '0
        estiloColumna = New DataGridTextBoxColumn
        estiloColumna.MappingName = "NUMSUCURSAL"
        estiloColumna.HeaderText = "Sucursal"
        estiloColumna.Width = 80
        estiloTabla.GridColumnStyles.Add(estiloColumna)

        '1
        estiloColumna = New DataGridTextBoxColumn
        estiloColumna.MappingName = "DESSUCURSAL"
        estiloColumna.HeaderText = "Desc.Sucursal"
        estiloColumna.Width = 80
        estiloTabla.GridColumnStyles.Add(estiloColumna)

        '2
        estiloColumna = New DataGridTextBoxColumn
        estiloColumna.MappingName = "FECHADESDE"
        estiloColumna.HeaderText = "FECHA DESDE"
        estiloColumna.Width = 120
        estiloTabla.GridColumnStyles.Add(estiloColumna)

        '3
        estiloColumna = New DataGridTextBoxColumn
        estiloColumna.MappingName = "FECHAHASTA"
        estiloColumna.HeaderText = "FECHA HASTA"
        estiloColumna.Width = 120
        estiloTabla.GridColumnStyles.Add(estiloColumna)

        estiloTabla.SelectionBackColor = System.Drawing.Color.PaleGreen
        dGPrecio.TableStyles.Clear()
        dGPrecio.TableStyles.Add(estiloTabla)
        dGPrecio.ReadOnly = True
        dGPrecio.CaptionText = "Precios"
    End Sub
    ''' <summary>
    ''' Copies the clicked row's branch number and dates into the detail fields. It then looks up
    ''' the branch code and description by number. A click outside the data rows gives a hit-test
    ''' row of -1, the Item call throws, and the empty Catch ignores the click.
    ''' </summary>
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGPrecio.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)

            TextBox5.Text = dGPrecio.Item(hti.Row, 0)
            Fecha1.Text = dGPrecio.Item(hti.Row, 2)
            Fecha2.Text = dGPrecio.Item(hti.Row, 3)

            TextBox5.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox5.Text, EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox5.Text, EmpCodigo)

            dGPrecio.Select(hti.Row)
            cmdSiguiente.Enabled = True
            ' Locking the branch keeps the row's product and branch key fixed while only its dates
            ' are edited. HabilitarBotonesDet and NuevoPrecio unlock it again.
            TextBox5.ReadOnly = True
            TextBox5.Focus()
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Both dates must be filled in. If ExisteDetallePrecio finds the product, branch and date
    ''' pair, the row is modified; otherwise it is inserted. After a successful save the grid is
    ''' reloaded and NuevoPrecio resets the detail fields. Only the modify path also calls
    ''' HabilitarBotonesDet.
    ''' </summary>
    Public Sub GrabarPrecio()

        If Fecha1.Text.Trim = "" Then
            mensaje("Ingrese una fecha", Nothing)
            Fecha1.Focus()
            Exit Sub
        End If

        If Fecha2.Text.Trim = "" Then
            mensaje("Ingrese una fecha", Nothing)
            Fecha2.Focus()
            Exit Sub
        End If

        If Me.SentMantenimientoPromocion.ExisteDetallePrecio(Val(TextBox1.Tag), Val(TextBox5.Tag), EmpCodigo, Fecha1.Text, Fecha2.Text) Then
            If Me.SentMantenimientoPromocion.Modificar(Val(TextBox1.Tag), Val(TextBox5.Tag), Fecha1.Text, Fecha2.Text, UsuCodigo, EmpCodigo) Then
                mensaje("Se ha modificado correctamente el Precio", Nothing)
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
                HabilitarBotonesDet()
            Else
                mensaje("El Precio no se modifico", Nothing)
            End If
        Else
            If Me.SentMantenimientoPromocion.Insertar(Val(TextBox1.Tag), Val(TextBox5.Tag), Fecha1.Text, Fecha2.Text, UsuCodigo, EmpCodigo) Then
                mensaje("Se ha guardado correctamente el Precio", Nothing)
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
            Else
                mensaje("El Precio no se ha guardado", Nothing)
            End If
        End If
    End Sub
    Public Sub LimpiarDetPrecio()
        TextBox5.Text = ""
        Label13.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
    End Sub

    ''' <summary>
    ''' Does nothing while no product barcode is shown; otherwise it unlocks and clears the detail
    ''' fields for a new entry.
    ''' </summary>
    Public Sub NuevoPrecio()
        If TextBox1.Text = "" Then
            Exit Sub
        End If
        TextBox5.ReadOnly = False
        LimpiarDetPrecio()
        TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' The confirmation is asked before the check that a product is selected. The delete is keyed
    ''' by product, branch and the two dates currently in the detail fields.
    ''' </summary>
    Public Sub EliminarPrecio()
        Dim frmConfirma As frmMensaje = New frmMensaje
        frmConfirma.lblMensaje.Text = "Desea eliminar esta promocion ?"
        frmConfirma.ShowDialog()
        If frmConfirma.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            If TextBox1.Text = "" Then
                mensaje("No ha seleccionado una producto", Nothing)
                Exit Sub
            End If
            If Me.SentMantenimientoPromocion.Eliminar(Val(TextBox1.Tag), Val(TextBox5.Tag), Fecha1.Text, Fecha2.Text, UsuCodigo, EmpCodigo) Then
                mensaje("El Precio se ha eliminado", Nothing)
                CargarGrilla()
                NuevoPrecio()
            Else
                mensaje("El Precio no se ha eliminado", Nothing)
            End If
        End If
        'Liberar el formulario de la memoria.
        frmConfirma.Dispose()
    End Sub

    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    Private Sub cmdNuevoPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoPre.Click
        NuevoPrecio()
    End Sub

    Private Sub cmdGrabarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarPre.Click
        GrabarPrecio()
    End Sub

    Private Sub cmdEliminarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarPre.Click
        Me.EliminarPrecio()
    End Sub
    ''' <summary>
    ''' Only unlocks the branch field; the navigation buttons are untouched.
    ''' </summary>
    Private Sub HabilitarBotonesDet()
        TextBox5.ReadOnly = False
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to Fecha2. '*' shows the date control's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' Enter in the second date saves immediately through GrabarPrecio.
            GrabarPrecio()
        End If
        If KeyAscii = 42 Then
            mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        GenerarPromocion()
    End Sub

    ''' <summary>
    ''' Both target dates, Fecha3 and Fecha4, are required. The source rows are fetched with
    ''' DsGeneracion using Fecha1 and Fecha2, which are not checked here.
    ''' </summary>
    Sub GenerarPromocion()
        If Fecha3.Text.Trim = "" Then
            mensaje("Ingrese una fecha", Nothing)
            Fecha3.Focus()
            Exit Sub
        End If

        If Fecha4.Text.Trim = "" Then
            mensaje("Ingrese una fecha", Nothing)
            Fecha4.Focus()
            Exit Sub
        End If
        dtGeneracion.Rows.Clear()
        dtGeneracion = Me.SentMantenimientoPromocion.DsGeneracion(Fecha1.Text, Fecha2.Text, EmpCodigo)
        ' Each product and branch pair that has no entry for Fecha3–Fecha4 is inserted with that
        ' range, and pairs that already have one are skipped. Messages and grid reloads happen per
        ' inserted row. With 3 source rows and one already present, there are two inserts and two
        ' success messages.
        For i As Integer = 0 To dtGeneracion.Rows.Count - 1
            If Not Me.SentMantenimientoPromocion.ExisteDetallePrecio(dtGeneracion.Rows(i).Item("CODPRODUCTO"), dtGeneracion.Rows(i).Item("CODSUCURSAL"), EmpCodigo, Fecha3.Text, Fecha4.Text) Then
                If Me.SentMantenimientoPromocion.Insertar(CLng(dtGeneracion.Rows(i).Item("CODPRODUCTO")), dtGeneracion.Rows(i).Item("CODSUCURSAL"), Fecha3.Text, Fecha4.Text, UsuCodigo, EmpCodigo) Then
                    mensaje("Se ha generado correctamente la Promoción", Nothing)
                    CargarGrilla()
                    NuevoPrecio()
                    HabilitarBotones()
                Else
                    mensaje("El Precio no se ha guardado", Nothing)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Up goes to TextBox1 and Down to Fecha4; from Fecha4, Down jumps to TextBox5.
    ''' </summary>
    Private Sub Fecha3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha4.Focus()
        End If
        If KeyAscii = 42 Then
            mensaje(Fecha3.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Enter moves focus to Button1, so the next Enter or Space there starts GenerarPromocion.
    ''' </summary>
    Private Sub Fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Button1.Focus()
        End If
        If KeyAscii = 42 Then
            mensaje(Fecha4.Mensaje, Nothing)
        End If
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub

    Private Sub dGPrecio_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGPrecio.Navigate

    End Sub
End Class
