' Drives a Windows Forms screen for keeping per-product sale prices, where each price row is keyed
' by branch, customer type, currency and priority. On load the form fills dtCodigo with the
' company's product list, and the navigation buttons move a BindingContext position over it. Each
' move copies the current product's barcode and description into the header controls and reloads
' the price grid through CargarGrilla. Clicking a grid row copies that row into the detail fields,
' and GrabarPrecio then updates the row if that key combination exists or inserts it otherwise.
' Window state and gradient colours are read from ElriVo.xml at load and written back on close.
Imports System.Xml
Imports System.Reflection
Imports System.IO

Public Class MantenimientoPrecioTelefonia
    ''' <summary>
    ''' Data-access object behind every product, description and price query and every insert,
    ''' update and delete on this form.
    ''' </summary>
    Dim SentPrecioTelefonia As New sentMantenimientoPrecio.sentMantenimientoPrecio
    ''' <summary>
    ''' Reload gate for dtCodigo: VerificarDatos refetches the product list only while this is True,
    ''' then resets it. Eliminar and Cancelar set it to force a refresh.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Colour names captured by ColorChanged and written to the settings file on close; nothing
    ''' else in this form assigns them.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' Product list that the navigation buttons walk through. Its BindingContext position is the
    ''' "current product".
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' One-product detail (CODIGOBARRA, DESPRODUCTO, CODPRODUCTO) fetched for the current or
    ''' searched product and used only to fill TextBox1 and Label2.
    ''' </summary>
    Dim dtDescripcion As DataTable
    Dim condicion_guardar As Boolean
    ''' <summary>
    ''' Price rows for the current product that the grid shows. DGStyle's table style targets the
    ''' name RESULTADO given here.
    ''' </summary>
    Dim dt As DataTable

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Keeps the colour names that MantenimientoPrecioTelefonia_Closing writes back to the settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints at once so the gradient in OnPaintBackground uses the newly picked colours.
        Me.Refresh()
        Me.color1 = Me.TopLeftColor.Color.Name.ToString
        Me.color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the plain background colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim pincel As Brush = Nothing
        ' LinearGradientBrush throws when the rectangle has zero width or height, for example
        ' while the form is minimized. The empty Catch then skips painting, and Finally still
        ' disposes any brush that was created.
        Try
            pincel = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(pincel, Me.ClientRectangle)
        Catch
        Finally
            If Not pincel Is Nothing Then
                pincel.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' DGStyle is rebuilt on every resize because the description column width is computed from
    ''' Me.Width. Refresh then repaints the gradient over the new client size.
    ''' </summary>
    Private Sub MantenimientoPrecioTelefonia_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            DGStyle()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. Keys are the form Name ("1" = maximized)
    ''' and Name &amp; "Color1"/"Color2". The file and the configuration/Usuario element must exist,
    ''' or Load or the loop throws.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is looked up in the folder of the running assembly, not the current
        ' working directory.
        Dim Assm As Assembly = Assembly.GetExecutingAssembly

        Dim archivo As String = Assm.Location
        Dim directorio As String = archivo
        directorio = Path.GetDirectoryName(archivo)
        Dim finfo As New FileInfo(directorio & "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument
        ' With no resolver, Load does not fetch external DTDs or entities referenced by the file.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(finfo.FullName)
        ' Every "add" child is compared against all three keys, so one pass applies window state
        ' and both colours. Any value other than "1" for the form key restores Normal.
        For Each xn As XmlNode In xmlDoc("configuration")("Usuario")
            If xn.Name = "add" Then
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xn.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' ColorGuardado turns the stored string back into a Color. Setting the picker
                    ' raises ColorChanged, which also refreshes the form.
                    Me.TopLeftColor.Color = ColorGuardado(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones in reverse. Only "add" entries that already exist for this form are
    ''' overwritten, no new ones are created, and the whole document is saved back to the same path.
    ''' </summary>
    Private Sub MantenimientoPrecioTelefonia_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Assm As Assembly = Assembly.GetExecutingAssembly
        Dim archivo As String = Assm.Location
        Dim directorio As String = archivo
        directorio = Path.GetDirectoryName(archivo)
        Dim finfo As New FileInfo(directorio & "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(finfo.FullName)

        For Each xn As XmlNode In xmlDoc("configuration")("Usuario")
            If xn.Name = "add" Then
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stores "1" for maximized and "0" for any other state, which Configuraciones
                    ' reads back as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xn.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xn.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The colours saved are whatever ColorChanged last captured in color1 and
                    ' color2.
                    xn.Attributes.GetNamedItem("value").Value = color1
                End If

                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xn.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        xmlDoc.Save(finfo.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in texto. Escape (code 27) closes the form, which runs the
    ''' Closing handler and saves settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 27
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Re-enables delete, search and the four navigation buttons after DeshabilitarBotones, used
    ''' while the form is browsing records.
    ''' </summary>
    Public Sub HabilitarBotones()

        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub
    ''' <summary>
    ''' Used by Nuevo so navigation and delete cannot act on dtCodigo while a new entry is being
    ''' typed.
    ''' </summary>
    Public Sub DeshabilitarBotones()

        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

    ''' <summary>
    ''' Refetches the product list only when CargarDatos is set, keeping the record position.
    ''' Example: at position 4, the new table's CurrencyManager is set back to 4; if the new list
    ''' has only 3 rows, the CurrencyManager clamps it to 2. It then loads that product's header and
    ''' grid and clears the flag.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            ' The position must be read before dtCodigo is replaced, because BindingContext is
            ' keyed by the table object and the new table gets a fresh manager at position 0.
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = SentPrecioTelefonia.DsRecorrerCodigoTelefonia(EmpCodigo)
            BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Clears header and detail fields and unbinds the grid. It also resets the price box to the
    ''' default number of decimals, which DecimalMoneda may later lower to 0 for a currency.
    ''' </summary>
    Public Sub Limpiar()

        TextBox1.Text = ""

        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        Label2.Text = ""
        Label13.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        dGPrecio.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Creates the three DataTables and sets captions and tooltips. It must run before
    ''' VerificarDatos, which reads BindingContext(dtCodigo). Each call adds the Escape handler
    ''' again, so it should run once per form.
    ''' </summary>
    Public Sub texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dt = New DataTable("RESULTADO")

        Label1.Text = "Producto*"
        Label6.Text = "Sucursal*"
        Label7.Text = "Tipo Cliente*"
        Label14.Text = "Moneda*"
        Label12.Text = "Prioridad*"
        Label10.Text = "Precio Venta"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")


        dGPrecio.CaptionText = "Precios"
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' The order matters: the tables are created in texto before VerificarDatos uses them, and
    ''' Configuraciones applies the saved state before the first data load.
    ''' </summary>
    Private Sub MantenimientoPrecioTelefonia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()

        ' The price-row delete button follows the visibility of the product delete button.
        If cmdEliminar.Visible = False Then
            cmdEliminarPre.Visible = False
        End If

    End Sub


    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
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
    ''' <summary>
    ''' Puts the form into entry mode: navigation is locked, fields are cleared and focus goes to
    ''' the product code.
    ''' </summary>
    Public Sub Nuevo()
        Dim men As WinPopup.WinPopup
        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox1.Focus()
        Catch ex As Exception
            men = Nothing
            Mensaje("Ha ocurrido un error grave!!", men)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Deletes every price row of the current product (TextBox1.Tag) after a Yes in the
    ''' confirmation dialog. An empty product code does nothing and shows no dialog.
    ''' </summary>
    Public Sub Eliminar()
        Dim men As WinPopup.WinPopup
        If TextBox1.Text.Trim().Length <> 0 Then
            Dim frmConfirma As New frmMensaje

            frmConfirma.lblMensaje.Text = "Esta seguro de eliminar Lista de Precios del Producto " & Label2.Text & "?"

            frmConfirma.ShowDialog()
            If frmConfirma.DialogResult = DialogResult.Yes Then

                If SentPrecioTelefonia.EliminarTodoTelefonia(Val(TextBox1.Tag), EmpCodigo, SucCodigo, UsuCodigo) Then

                    ' After a successful delete the product list is forced to reload at the same
                    ' position, so the header and grid move to whatever product now sits there.
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    men = Nothing
                    Mensaje("Registros Eliminados", men)
                    CargarGrilla()
                    HabilitarBotonesDet()
                Else

                    men = Nothing
                    Mensaje("Registro no fue Eliminado", men)

                End If
            End If
            frmConfirma.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Leaves entry mode: unlocks the product code, restores buttons, forces a product-list reload
    ''' and unlocks the detail key fields.
    ''' </summary>
    Public Sub Cancelar()

        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
        HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' Each navigation method first makes sure dtCodigo is loaded, moves the position, then reloads
    ''' header and grid. The CurrencyManager clamps out-of-range positions, so Anterior at row 0 or
    ''' Siguiente at the last row stays put.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
        HabilitarBotonesDet()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the last row. With an empty list this is -1, which the CurrencyManager also
        ' clamps.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the product lookup with a filter on CODLINEANEGOCIO and CODEMPRESA and an extra column
    ''' for the entry date in dd/mm/yyyy (style 103). A non-zero Campo_clave_tablas afterwards means
    ''' a product was chosen, and that key loads the header and grid.
    ''' </summary>
    Private Sub Buscar()

        Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "CODLINEANEGOCIO IN (1, 3) AND CODEMPRESA = ", "", "", _
                     "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", "")

        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If

    End Sub

    ''' <summary>
    ''' Fills the header for the product at the current dtCodigo position. Adding a binding copies
    ''' the current row's value into the control, and clearing the bindings right after leaves the
    ''' copied values in place. This stops later typing from writing back into the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        ' Asigna las Propiedades de los Datos a los Controles
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPRODUCTO"))

        dtDescripcion.Rows.Clear()
        ' This step must follow the Tag binding above, because the Tag now holds the current row's
        ' CODPRODUCTO and selects which description to fetch.
        dtDescripcion = SentPrecioTelefonia.DsRecorrerDescripcion(Val(TextBox1.Tag), EmpCodigo)

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        ' The grid is reloaded for the new product and the detail fields are emptied, so no price
        ' row is selected after moving.
        CargarGrilla()
        LimpiarDetPrecio()

    End Sub

    ''' <summary>
    ''' Same copy-then-unbind approach as AsignarDataBinds, but the product key comes from the
    ''' search result. Tag is taken from dtDescripcion rather than dtCodigo, so the dtCodigo
    ''' position does not change.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        ' Asigna las Propiedades de los Datos a los Controles
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentPrecioTelefonia.DsRecorrerDescripcion(CLng(parametro_busqueda), EmpCodigo)

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()
    End Sub

    ''' <summary>
    ''' Shared pattern for the lookup fields: a key not found in StringCadena is zeroed and
    ''' swallowed. Enter moves focus to the next field, and '*' (code 42) opens a lookup unless the
    ''' box is read-only. If '*' is missing from StringCadena it is zeroed first and the lookup
    ''' never opens.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox5.Focus()

        End If
        If KeyAscii = 42 And Not TextBox1.ReadOnly Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Only a non-zero key from the lookup changes the fields. Cancelling the lookup leaves
            ' the previous code, number and description as they were.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            ' The '*' itself is never typed into the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 42 And Not TextBox5.ReadOnly Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter order through the fields is product, branch, customer type, currency, priority,
        ' then price.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 And Not TextBox6.ReadOnly Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label3.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        ' Unlike the other lookup fields, this check does not test ReadOnly, so the priority
        ' lookup opens even when TextBox7 is locked.
        If KeyAscii = 42 Then
            Buscar_Tabla("PRECIOPRIORIDAD", "DESPRIORIDAD", "CODPRIORIDAD", "NUMPRIORIDAD", "Prioridad de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 And Not TextBox9.ReadOnly Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' In the price box, Enter saves the row through GrabarPrecio instead of moving focus. Keys
    ''' outside StringCadena are discarded as in the other fields.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            GrabarPrecio()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows cycle focus through the same field order as Enter, wrapping between the
    ''' product code and the price box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda1.Focus()
            Case Keys.Down : TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode

            Case Keys.Up : TextBox1.Focus()
            Case Keys.Down : TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode

            Case Keys.Up : TextBox5.Focus()
            Case Keys.Down : TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode

            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode

            Case Keys.Up : TextBox6.Focus()
            Case Keys.Down : TextBox7.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up : TextBox7.Focus()
            Case Keys.Down : TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Each Validated handler passes its box, its description label and the table and column names
    ''' to validacion_codigo_tabla_dependiente, then shows whatever text comes back through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim men As WinPopup.WinPopup = Nothing
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo), men)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim men As WinPopup.WinPopup = Nothing
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox5, Label13, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), men)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim men As WinPopup.WinPopup = Nothing
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox6, Label3, "CODTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", "NUMTIPOCLIENTE", EmpCodigo), men)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim men As WinPopup.WinPopup = Nothing
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox7, Label5, "CODPRIORIDAD", "PRECIOPRIORIDAD", "DESPRIORIDAD", "NUMPRIORIDAD", EmpCodigo), men)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim men As WinPopup.WinPopup = Nothing
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox9, Label4, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), men)
    End Sub


    ''' <summary>
    ''' Always refetches dt for the product in TextBox1.Tag. It rebinds the grid only when the grid
    ''' is visible and a product code is shown, so a hidden grid keeps its old contents until the
    ''' next call.
    ''' </summary>
    Private Sub CargarGrilla()

        dt = SentPrecioTelefonia.CargarPrecioTelefonia(Val(TextBox1.Tag), CANDECIMALESIMPORTE, EmpCodigo)

        If dGPrecio.Visible And TextBox1.Text <> "" Then
            If dt.Rows.Count <> 0 Then
                DGStyle()
                dGPrecio.DataSource = dt
                ' Selects the last row. Example: 3 price rows give current cell (2, 0).
                Dim rowActiva As Integer = dt.Rows.Count - 1
                Dim Celda As New DataGridCell(rowActiva, 0)
                dGPrecio.CurrentCell = Celda

            Else
                ' With no rows the styles are removed as well, so the grid shows nothing instead
                ' of empty styled columns.
                dGPrecio.TableStyles.Clear()
                dGPrecio.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only ever makes the grid visible; nothing here hides it again.
    ''' </summary>
    Public Sub Grilla()
        If dGPrecio.Visible Then
        Else
            dGPrecio.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Column order here fixes the indexes that dGPrecio_MouseUp reads: 0 branch, 1 customer type,
    ''' 2 description, 3 currency, 4 priority, 5 price. The style applies only while the bound
    ''' table's name is RESULTADO.
    ''' </summary>
    Private Sub DGStyle()
        Dim dgTableDetalle As New DataGridTableStyle
        dgTableDetalle.MappingName = "RESULTADO"
        dgTableDetalle.AlternatingBackColor = Color.LightGray

        Dim dgColumnProducto As New DataGridTextBoxColumn
        dgColumnProducto.MappingName = "NUMSUCURSAL"
        dgColumnProducto.HeaderText = "Sucursal"
        dgColumnProducto.Width = 80
        dgTableDetalle.GridColumnStyles.Add(dgColumnProducto)

        dgColumnProducto = New DataGridTextBoxColumn
        dgColumnProducto.MappingName = "NUMTIPOCLIENTE"
        dgColumnProducto.HeaderText = "Tipo Cliente"
        dgColumnProducto.Width = 80
        dgTableDetalle.GridColumnStyles.Add(dgColumnProducto)

        dgColumnProducto = New DataGridTextBoxColumn
        dgColumnProducto.MappingName = "DESTIPOCLIENTE"
        dgColumnProducto.HeaderText = "Descripcion"
        ' The description column takes the width left after the other columns. Example: a
        ' 1000-pixel-wide form gives 465, beside the fixed 80×4 + 120 = 440 pixels.
        dgColumnProducto.Width = Me.Width - 535
        dgTableDetalle.GridColumnStyles.Add(dgColumnProducto)

        dgColumnProducto = New DataGridTextBoxColumn
        dgColumnProducto.MappingName = "NUMMONEDA"
        dgColumnProducto.HeaderText = "Moneda"
        dgColumnProducto.Width = 80
        dgTableDetalle.GridColumnStyles.Add(dgColumnProducto)

        dgColumnProducto = New DataGridTextBoxColumn
        dgColumnProducto.MappingName = "NUMPRIORIDAD"
        dgColumnProducto.HeaderText = "Prioridad"
        dgColumnProducto.Width = 80
        dgTableDetalle.GridColumnStyles.Add(dgColumnProducto)

        dgColumnProducto = New DataGridTextBoxColumn
        dgColumnProducto.MappingName = "PRECIOVENTA"
        dgColumnProducto.HeaderText = "Precio de Venta"
        dgColumnProducto.Width = 120
        dgTableDetalle.GridColumnStyles.Add(dgColumnProducto)


        dgTableDetalle.SelectionBackColor = Color.PaleGreen

        dGPrecio.TableStyles.Clear()
        dGPrecio.TableStyles.Add(dgTableDetalle)
        dGPrecio.ReadOnly = True
        dGPrecio.CaptionText = "Precios"

    End Sub

    ''' <summary>
    ''' Copies the clicked grid row into the detail fields and looks up each code's key and
    ''' description by its visible number. A click outside a data row gives Row -1, so Item throws
    ''' and the empty Catch ends the handler with the fields unchanged.
    ''' </summary>
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGPrecio.MouseUp
        Try
            Dim dgOrigen As DataGrid = CType(sender, DataGrid) ' Setear control que provocó el evento
            Dim Info As DataGrid.HitTestInfo = dgOrigen.HitTest(e.X, e.Y) ' Setear los datos obtenidos del punto donde ocurre el evento

            ' Column 2, the description, is skipped; Label3 gets its text from the lookup below
            ' instead.
            TextBox5.Text = dGPrecio.Item(Info.Row, 0)
            TextBox6.Text = dGPrecio.Item(Info.Row, 1)
            TextBox9.Text = dGPrecio.Item(Info.Row, 3)
            TextBox7.Text = dGPrecio.Item(Info.Row, 4)

            TextBox5.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox5.Text, EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox5.Text, EmpCodigo)
            TextBox6.Tag = funcion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox6.Text, EmpCodigo)
            Label3.Text = funcion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox6.Text.Trim(), EmpCodigo)
            TextBox9.Tag = funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox9.Text, EmpCodigo)
            Label4.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox9.Text, EmpCodigo)
            TextBox7.Tag = funcion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox7.Text, EmpCodigo)
            Label5.Text = funcion.Descripcion_Tabla("DESPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox7.Text, EmpCodigo)

            ' Must run after TextBox9.Tag is set and before the price is written, so the price
            ' shows with the selected currency's decimals.
            DecimalMoneda()
            TxtMoneda1.Text = dGPrecio.Item(Info.Row, 5)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            dGPrecio.Select(Info.Row)
            Me.cmdSiguiente.Enabled = True

            ' Branch, customer type and currency are locked so the row's key stays fixed while it
            ' is edited; priority and price stay editable. HabilitarBotonesDet or NuevoPrecio
            ' unlock them again.
            TextBox5.ReadOnly = True
            TextBox6.ReadOnly = True
            TextBox9.ReadOnly = True
            TextBox5.Focus()
        Catch
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Checks the four key fields in screen order and focuses the first empty one. If all are
    ''' filled, the product, branch, customer type, currency and priority keys decide whether the
    ''' row already exists: an existing row is updated, any other combination is inserted. The price
    ''' stored is TxtMoneda1.TxtMonedaBase, not the displayed text.
    ''' </summary>
    Public Sub GrabarPrecio()
        Dim men As WinPopup.WinPopup

        If TextBox5.Text.Trim() = "" Then
            men = Nothing
            Mensaje("Ingrese una Sucursal", men)
            TextBox5.Focus()
        ElseIf TextBox6.Text.Trim() = "" Then
            men = Nothing
            Mensaje("Ingrese un Tipo de Cliente", men)
            TextBox6.Focus()
        ElseIf TextBox9.Text.Trim() = "" Then
            men = Nothing
            Mensaje("Ingrese una Moneda", men)
            TextBox9.Focus()
        ElseIf TextBox7.Text.Trim() = "" Then
            men = Nothing
            Mensaje("Ingrese una Prioridad", men)
            TextBox7.Focus()
        Else
            If SentPrecioTelefonia.ExisteDetallePrecioTelefonia(CStr(Val(TextBox1.Tag)), Val(TextBox5.Tag), EmpCodigo, Val(TextBox6.Tag), Val(TextBox9.Tag), Val(TextBox7.Tag)) Then
                If SentPrecioTelefonia.ModificarTelefonia(Val(TextBox1.Tag), Val(TextBox6.Tag), Val(TextBox9.Tag), Val(TextBox7.Tag), Val(TextBox5.Tag), TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                    men = Nothing
                    Mensaje("Se ha modificado correctamente el Precio", men)
                    CargarGrilla()
                    ' After a successful save the grid is reloaded and the detail fields are
                    ' cleared and unlocked for the next entry.
                    NuevoPrecio()
                    HabilitarBotones()
                    HabilitarBotonesDet()
                Else
                    men = Nothing
                    Mensaje("El Precio no se modifico", men)

                End If
            Else
                If SentPrecioTelefonia.InsertarTelefonia(Val(TextBox1.Tag), Val(TextBox6.Tag), Val(TextBox9.Tag), Val(TextBox7.Tag), Val(TextBox5.Tag), TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                    men = Nothing
                    Mensaje("Se ha guardado correctamente el Precio", men)
                    CargarGrilla()
                    NuevoPrecio()
                    HabilitarBotones()
                Else
                    men = Nothing
                    Mensaje("El Precio no se ha guardado", men)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears only the price-row fields and labels; the product header and grid are left alone.
    ''' </summary>
    Public Sub LimpiarDetPrecio()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        Label13.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        TxtMoneda1.Text = ""
    End Sub

    ''' <summary>
    ''' Does nothing until a product is shown. Otherwise it unlocks the key fields locked by a grid
    ''' click and empties them for a new row.
    ''' </summary>
    Public Sub NuevoPrecio()
        If TextBox1.Text = "" Then
            Exit Sub
        Else

            TextBox5.ReadOnly = False
            TextBox6.ReadOnly = False
            TextBox9.ReadOnly = False
            LimpiarDetPrecio()
            TextBox5.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The confirmation is asked before checking that a row and a product are selected. A Yes with
    ''' nothing selected only shows a message, and the dialog is disposed on every path.
    ''' </summary>
    Public Sub EliminarPrecio()
        Dim frmConfirma As New frmMensaje
        Dim men As WinPopup.WinPopup

        frmConfirma.lblMensaje.Text = "Desea eliminar el Precio " & TxtMoneda1.Text.ToString & " ?"
        frmConfirma.ShowDialog()
        If frmConfirma.DialogResult = DialogResult.Yes Then
            If Me.TextBox5.Text = "" Then
                men = Nothing
                Mensaje("No ha elegido un Precio a eliminar", men)
                frmConfirma.Dispose()
                Exit Sub
            End If
            If Me.TextBox1.Text = "" Then
                men = Nothing
                Mensaje("No ha seleccionado una producto", men)
                frmConfirma.Dispose()
                Exit Sub
            End If

            ' The row is identified by the same five keys as in GrabarPrecio, together with the
            ' price base value. On success the grid reloads and the detail fields are reset.
            If SentPrecioTelefonia.EliminarTelefonia(Val(Me.TextBox1.Tag), Val(Me.TextBox6.Tag), Val(Me.TextBox9.Tag), Val(Me.TextBox7.Tag), Val(Me.TextBox5.Tag), TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                men = Nothing
                Mensaje("El Precio se ha eliminado", men)
                CargarGrilla()
                NuevoPrecio()
            Else
                men = Nothing
                Mensaje("El Precio no se ha eliminado", men)

            End If

        End If
        frmConfirma.Dispose()
    End Sub

    ''' <summary>
    ''' Reads the DECIMALES column of the currency in TextBox9.Tag. Only the string "0" turns off
    ''' decimals; any other value uses CANDECIMALESIMPORTE.
    ''' </summary>
    Public Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Val(TextBox9.Tag), EmpCodigo) = "0" Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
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
        EliminarPrecio()
    End Sub

    ''' <summary>
    ''' Unlocks the three key fields that dGPrecio_MouseUp locks. The navigation clicks call it so
    ''' browsing to another product allows new entries.
    ''' </summary>
    Private Sub HabilitarBotonesDet()
        TextBox5.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox9.ReadOnly = False
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated

    End Sub

End Class
