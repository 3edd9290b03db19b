' Maintains a table of seller types (a code and a description) in a Windows form that steps
' through records, searches, inserts, edits, deletes and prints them. The sentTipoVendedor object
' does all data access: dtCodigo holds the list of keys that the BindingContext moves through, and
' dtDescripcion holds the one record shown for the current key. The CargarDatos flag makes
' navigation reload dtCodigo only after a change. The form's window state and gradient colours are
' read from ElriVo.xml on load and written back on close. Texto must run before VerificarDatos,
' because Texto creates the tables.
Imports System.Xml
Imports System.IO
Imports System.Reflection
Public Class TipoVendedor

    ''' <summary>
    ''' Data-access object used for every query and for every insert, update and delete on this
    ''' form.
    ''' </summary>
    Dim sentTipoVendedor As New sentTipoVendedor.SentTipoVendedor
    ''' <summary>
    ''' Dirty flag: when True, the next VerificarDatos call reloads dtCodigo. It starts True so the
    ''' first load fills the table, and Grabar, Cancelar and Eliminar set it again after changes.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infTipoVendedor. It is 0 by default and is set only by a
    ''' right click on cmdReporte.
    ''' </summary>
    Dim tipo As Integer
    Dim Color1, Color2 As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()
        ' Names are kept because Configuraciones restores them with ColorGuardado, and TipoVendedor_Closing
        ' writes them back on close.
        Color1 = TopLeftColor.Color.Name.tostring
        Color2 = BottomRightColor.Color.Name.tostring
    End Sub

    ''' <summary>
    ''' Paints the background as a diagonal gradient from TopLeftColor to BottomRightColor. Errors
    ''' are swallowed so a failed paint leaves the background unfilled; for example,
    ''' LinearGradientBrush throws on an empty rectangle, such as the client area of a minimized
    ''' form.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim gradientBrush As Brush
        Try
            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientBrush, ClientRectangle)
        Catch
            'ignored
        Finally
            If (Not gradientBrush Is Nothing) Then
                gradientBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so each resize repaints it at the new size.
    ''' </summary>
    Private Sub TipoVendedor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Loads per-form settings from ElriVo.xml in the executable's folder. Under
    ''' configuration/Usuario, it looks for add elements whose key is this form's Name, or that Name
    ''' followed by Color1 or Color2. A value of "1" maximizes the window; any other value restores
    ''' it to normal.
    ''' </summary>
    Private Sub Configuraciones()

        Dim _Assembly As Assembly = Assembly.GetExecutingAssembly()
        Dim _rutaCompleta As String = _Assembly.Location
        Dim _Ruta As String = _rutaCompleta
        _Ruta = Path.GetDirectoryName(_rutaCompleta)
        Dim ar As New System.IO.FileInfo(_Ruta & "\ElriVo.xml")

        Dim doc As New XmlDocument()
        doc.XmlResolver = Nothing
        doc.Load(ar.FullName)

        For Each config As XmlNode In doc("configuration")("Usuario")
            If config.Name = "add" Then
                If config.Attributes.GetNamedItem("key").Value = Me.name.tostring Then
                    If config.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If config.Attributes.GetNamedItem("key").Value = Me.name.tostring & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(config.Attributes.GetNamedItem("value").Value.tostring)
                End If
                If config.Attributes.GetNamedItem("key").Value = Me.name.tostring & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(config.Attributes.GetNamedItem("value").Value.tostring)
                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' Writes the current settings back to ElriVo.xml on close: window state as "1" (maximized) or
    ''' "0", and the stored colour names. Only add elements that already exist are updated; no keys
    ''' are added, and a missing Usuario node makes the loop fail.
    ''' </summary>
    Private Sub TipoVendedor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim _Assembly As Assembly = Assembly.GetExecutingAssembly()
        Dim _rutaCompleta As String = _Assembly.Location
        Dim _Ruta As String = _rutaCompleta
        _Ruta = Path.GetDirectoryName(_rutaCompleta)
        Dim ar As New System.IO.FileInfo(_Ruta & "\ElriVo.xml")

        Dim doc As New XmlDocument()
        doc.XmlResolver = Nothing
        doc.Load(ar.FullName)

        For Each config As XmlNode In doc("configuration")("Usuario")
            If config.Name = "add" Then
                If config.Attributes.GetNamedItem("key").Value = Me.name.tostring Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        config.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        config.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If config.Attributes.GetNamedItem("key").Value = Me.name.tostring & "Color1" Then
                    config.Attributes.GetNamedItem("value").Value = Color1
                End If
                If config.Attributes.GetNamedItem("key").Value = Me.name.tostring & "Color2" Then
                    config.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next
        doc.Save(ar.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form when Escape (character code 27) is pressed. Texto attaches this handler to
    ''' the form's KeyPress event.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 27 Then 'Autoriza el ingreso del caracter del teclado
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browsing state: navigation, search, report, new, edit and delete are enabled, and save and
    ''' cancel are disabled. DeshabilitarBotones sets the exact opposite for editing.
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
    ''' Reloads the key list only when CargarDatos is set, and keeps the current row index. For
    ''' example, if position 3 was shown, the new table is also placed at 3. The index is then
    ''' rebound through AsignarDataBinds, and the flag is cleared so later moves reuse the loaded
    ''' table.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentTipoVendedor.DsRecorrerCodigo(EmpCodigo)
            BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' A Tag of 0 marks "no record loaded", which Eliminar checks before deleting.
    ''' </summary>
    Private Sub Limpiar()

        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub
    ''' <summary>
    ''' Creates both DataTables, sets captions and tooltips, and hooks Escape handling. The load
    ''' sequence depends on the tables existing before VerificarDatos and AsignarDataBinds use them.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")


        Label1.Text = "Código"
        Label2.Text = "Descripción"
        'Menú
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
        'Tips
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
    ''' Order matters: Texto creates the tables and Configuraciones applies the saved settings
    ''' before VerificarDatos loads and displays the first data.
    ''' </summary>
    Private Sub TipoVendedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
        infTipoVendedor()
    End Sub
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        Me.TextBox1.Focus()

    End Sub
    ''' <summary>
    ''' The key box is locked so that only the description can change. The new button caption is how
    ''' Grabar and Cancelar later tell an edit from an insert.
    ''' </summary>
    Private Sub Modificar()
        Me.TextBox1.ReadOnly = True
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar Mod."
        Me.TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Requires both boxes to be non-blank. It then inserts or updates depending on the cmdGrabar
    ''' caption, and on failure stays in edit mode. After an insert it reloads the list and jumps to
    ''' the last row; for example, with 5 rows it moves to position 4. After an edit it only
    ''' restores the caption, so the edited values stay on screen.
    ''' </summary>
    Private Sub Grabar()

        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código", Nothing)
            TextBox1.Focus()

        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción", Nothing)
            TextBox2.Focus()

        Else
            If cmdGrabar.Text = "&Grabar" Then
                If sentTipoVendedor.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Mensaje("Registro guardado correctamente", Nothing)
                Else
                    Mensaje("El registro no se ha guardado", Nothing)
                    Exit Sub
                End If
            Else
                If sentTipoVendedor.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Mensaje("Registro Modificado", Nothing)
                Else
                    Mensaje("Registro No se Modifico", Nothing)
                    Exit Sub
                End If
            End If

            TextBox1.ReadOnly = False
            HabilitarBotones()
            Me.cmdNuevo.Focus()
            CargarDatos = True
            If cmdGrabar.Text = "&Grabar Mod." Then
                Me.cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
                AsignarDataBinds()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit mode. A cancelled edit reloads the record whose key is in TextBox1.Tag, which
    ''' brings back the values stored before editing. A cancelled insert clears the boxes and
    ''' reloads the list.
    ''' </summary>
    Private Sub Cancelar()

        TextBox1.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    ''' <summary>
    ''' Deletes only when a record is loaded (Tag is not 0) and the confirmation dialog returns Yes.
    ''' A successful delete clears the boxes and forces a reload of the key list.
    ''' </summary>
    Private Sub Eliminar()

        If Val(TextBox1.Tag) <> 0 Then
            Dim frmMensaje As New frmMensaje
            frmMensaje.lblMensaje.Text = "¿Está seguro de eliminar este registro?"

            frmMensaje.ShowDialog()
            If frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentTipoVendedor.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado", Nothing)
                Else
                    Mensaje("Registro no fue Eliminado", Nothing)
                End If

            End If
            frmMensaje.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        ' The CurrencyManager clamps the position to the valid range, so stepping back from row 0
        ' stays at 0.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        ' Likewise, stepping forward from the last row stays on the last row.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the shared search over table TIPOVENDEDOR and reads the chosen key from
    ''' Campo_clave_tablas. A value of 0 is treated as "nothing chosen" and leaves the current
    ''' record as it is.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("TIPOVENDEDOR", "DESTIPOVENDEDOR", "CODTIPOVENDEDOR", _
         "NUMTIPOVENDEDOR", "Buscar Tipo de Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    Private Sub LimpiarDatabinds()
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Shows the record at the current dtCodigo position. A binding first puts that row's
    ''' CODTIPOVENDEDOR into TextBox1.Tag. The Tag is then used as the key to fetch the record into
    ''' dtDescripcion, and the two boxes are bound to its number and description. All bindings are
    ''' removed at the end, so the boxes keep the values copied in and edits do not write back to
    ''' the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODTIPOVENDEDOR"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentTipoVendedor.DsRecorrerDescripcion _
                        (Val(TextBox1.Tag))

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOVENDEDOR"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOVENDEDOR"))
        LimpiarDatabinds()
    End Sub


    ''' <summary>
    ''' Same display step as AsignarDataBinds, but for a given key instead of the current list
    ''' position. Search and cancel-edit use it; it does not touch TextBox1.Tag.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()

        dtDescripcion.Clear()
        dtDescripcion = sentTipoVendedor.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOVENDEDOR"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOVENDEDOR"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Blocks any character not found in StringCadena by marking the key as handled. An allowed
    ''' Enter moves focus on to the description box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            'Se verifica si el caracter ingresado por el usuario se encuentra
            'en la cadena
            keyAscii = 0 'Si NO se encuentra restringe el uso de ciertos caracteres
        ElseIf keyAscii = Windows.Forms.Keys.Enter Then
            TextBox2.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter for the description box. Here Enter moves focus to the save button.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            'Se verifica si el caracter ingresado por el usuario se encuentra
            'en la cadena
            keyAscii = 0 'Si NO se encuentra restringe el uso de ciertos caracteres
        ElseIf keyAscii = Windows.Forms.Keys.Enter Then
            Me.cmdGrabar.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down both switch to the other box, because the form has only two fields to move
    ''' between.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case (e.KeyCode)

            Case Keys.Down : TextBox2.Focus() : e.Handled = True

            Case Keys.Up : TextBox2.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case (e.KeyCode)

            Case Keys.Down : TextBox1.Focus() : e.Handled = True

            Case Keys.Up : TextBox1.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' After the code box validates, the message shown is whatever funcion.crear_validated_codigo
    ''' returns for this form's table, key and number columns and company.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODTIPOVENDEDOR", _
        "TIPOVENDEDOR", "NUMTIPOVENDEDOR", EmpCodigo))

    End Sub
    ''' <summary>
    ''' Builds and opens the report in a maximized viewer. The data order comes from tipo, which is
    ''' 0 unless a right click changed it.
    ''' </summary>
    Private Sub infTipoVendedor()

        Ver = New VerInformes
        reporte = New Reportes.infTipoVendedor
        reporte.SetDataSource(informe.infTipoVendedor(tipo))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' A right click asks for the report order. Entering "2" sets tipo to 1; any other input,
    ''' including a cancelled or empty box (which Val reads as 0), sets 0. A left click still runs
    ''' the report through Click.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim str As String
            str = InputBox("Ingrese el orden del reporte" & vbCrLf & _
            "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If Val(str) = 2 Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

End Class
