''' <summary>
''' Maintains records that pair a Sucursal with a Producto and a maximum quantity, offering browse,
''' insert, modify, delete, search and a report. The key table dtCodigo holds the rows for
''' EmpCodigo, and its BindingContext position is the current record. AsignarDataBinds uses that
''' row's keys to fetch details into dtDescripcion and copies them into the controls. The caption of
''' cmdGrabar tells Grabar and Cancelar whether an insert or a modify is under way, while
''' CargarDatos marks the key table as stale so that VerificarDatos reloads it lazily before
''' navigation. Window state and the two gradient colours are read from an XML file on load and
''' written back on closing.
''' </summary>
Public Class SucursalLimiteProd
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data-access object behind every load, insert, modify and delete call on this form.
    ''' </summary>
    Dim SentLimiteProd As New sentSucursalLimiteProd.sentSucursalLimiteProd
    ''' <summary>
    ''' Starts True so that the first VerificarDatos call loads the key table; each successful save,
    ''' cancel or delete sets it True again.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Key columns CODSUCURSAL and CODPRODUCTO of every record, navigated through the form's
    ''' BindingContext.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Descriptive columns for the current key pair only, replaced on each AsignarDataBinds or
    ''' AsignarDataBindsBuscar call.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report ordering switch: 1 after the right-click prompt receives "2", otherwise 0; read by
    ''' ArmarOrden.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Column list passed to the report query, built by ArmarOrden just before each report.
    ''' </summary>
    Dim orden As String
    ''' <summary>
    ''' Colour names written to the XML file on closing; assigned only in ColorChanged.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs when either gradient colour changes, including the assignments made in Configuraciones
    ''' during load.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints first so that OnPaintBackground redraws the gradient with the new colours.
        Me.Refresh()
        ' Color.Name gives a known colour name, or a hex ARGB string for a custom colour; that
        ' string is what is later saved.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim background As Brush
        Try
            ' The diagonal gradient runs from the top-left colour to the bottom-right colour
            ' across the client area.
            background = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(background, Me.ClientRectangle)
        Catch
        Finally
            ' The brush stays Nothing if construction failed, so it is disposed only when it
            ' exists.
            If Not background Is Nothing Then background.Dispose()
        End Try
    End Sub
    Private Sub SucursalLimiteProd_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' The gradient is stretched to the client size, so the whole form must be repainted after
        ' a resize.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Settings are read from ElriVo.xml beside the executable, under configuration/Usuario. The
    ''' keys are the form name (window state, "1" means maximized) and the form name plus Color1 or
    ''' Color2. A missing file or section makes Load or the lookup fail.
    ''' </summary>
    Private Sub Configuraciones()
        Dim A As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim configFile As IO.FileInfo = New IO.FileInfo(IO.Path.GetDirectoryName(A.Location) & "\ElriVo.xml")
        Dim XmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        ' With no resolver, external DTDs or entities referenced by the file are not fetched.
        XmlDoc.XmlResolver = Nothing
        Dim Nodo As System.Xml.XmlNode
        XmlDoc.Load(configFile.FullName)

        ' Each child of configuration/Usuario is checked; only "add" elements whose key matches
        ' one of this form's three keys have any effect.
        For Each Nodo In XmlDoc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any stored value other than "1" restores the normal window state.
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If (Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    Me.BottomRightColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub SucursalLimiteProd_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim A As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim configFile As IO.FileInfo = New IO.FileInfo(IO.Path.GetDirectoryName(A.Location) & "\ElriVo.xml")
        Dim XmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        XmlDoc.XmlResolver = Nothing
        Dim Nodo As System.Xml.XmlNode
        ' The file is reloaded at close rather than kept from load, so any changes made to it
        ' meanwhile are preserved apart from the three keys below.
        XmlDoc.Load(configFile.FullName)

        ' Only existing "add" entries are updated; a key missing from the file is not created, so
        ' that setting is lost.
        For Each Nodo In XmlDoc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' Maximized is stored as "1" and every other state as "0", which is the
                        ' encoding Configuraciones reads.
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites the whole file in place.
        XmlDoc.Save(configFile.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character code 27 is Escape, which closes the form
    ''' and so triggers the Closing save.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Kar As Short = Asc(e.KeyChar)
        If Kar = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Browse state: navigation, new, modify, delete, search and report are on, while save and
    ''' cancel are off.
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
    ''' Edit state, the exact opposite of HabilitarBotones, so the user must save or cancel before
    ''' navigating.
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
    Private Sub VerificarDatos()
        ' Reloads only when the data is marked stale, so repeated navigation clicks do not query
        ' again.
        If CargarDatos Then
            ' The position is read from the old table before it is replaced; the same index is
            ' then applied to the new table's currency manager.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = SentLimiteProd.DsRecorrerCodigo(EmpCodigo)
            ' If the reloaded table is shorter, the currency manager clamps the index, for example
            ' 7 becomes 4 when only 5 rows remain.
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            ' Cleared only after a successful reload, so a failing load leaves the flag set and
            ' the next navigation tries again.
            CargarDatos = False
        End If
    End Sub
    Private Sub Limpiar()
        ' A Tag of 0 means no record is selected; Eliminar checks this and does nothing.
        Me.TextBox1.Tag = 0
        Me.TextBox1.Text = ""
        Me.TextBox2.Tag = 0
        Me.TextBox2.Text = ""
        Me.TxtMoneda1.Text = ""
        Me.Label4.Text = ""
        Me.Label5.Text = ""
        Me.RadioButton1.Checked = True
    End Sub
    Private Sub Texto()
        ' Empty tables are created here so that VerificarDatos, called later in Load, has a table
        ' whose position it can read before the first query.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Me.Label1.Text = "Sucursal"
        Me.Label2.Text = "Producto"
        Me.Label3.Text = "Cantidad Maxima"
        Me.RadioButton1.Text = "Agrupado por Producto"
        Me.RadioButton2.Text = "Agrupado por Sucursal"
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

        ' Escape handling is added here rather than with a Handles clause; since Texto runs once
        ' per Load, the handler is attached once.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    Private Sub SucursalLimiteProd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters: Texto must run before VerificarDatos because it creates dtCodigo, and
        ' Configuraciones sets colours and window state before the first record is shown.
        Limpiar()
        AsignarEventos(Me)
        Me.Texto()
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
    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        ' ArmarOrden must run first because the report query reads the orden field.
        ArmarOrden()
        infSucursalLimiteProd()
    End Sub
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        Me.TextBox1.Focus()

    End Sub
    Private Sub Modificar()
        ' The key fields are locked so that a modify changes only the quantity of the existing
        ' pair.
        Me.TextBox1.ReadOnly = True
        Me.TextBox2.ReadOnly = True
        DeshabilitarBotones()
        ' This caption is the flag Grabar and Cancelar test to tell modify mode from insert mode.
        Me.cmdGrabar.Text = "&Grabar Mod."
        Me.TxtMoneda1.Focus()

    End Sub
    Private Sub Grabar()
        ' The three required fields are checked in screen order, and focus goes to the first empty
        ' one.
        If Me.TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese una Sucursal", Nothing)
            Me.TextBox1.Focus()
        ElseIf Me.TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese un Producto", Nothing)
            Me.TextBox2.Focus()
        ElseIf Me.TxtMoneda1.Text.Trim = "" Then
            Mensaje("Ingrese Cantidad Maxima", Nothing)
            Me.TxtMoneda1.Focus()
        Else
            ' An exact "&Grabar" caption means a new record; any other caption is treated as a
            ' modify.
            If Me.cmdGrabar.Text = "&Grabar" Then
                If SentLimiteProd.Insertar(Val(Me.TextBox1.Tag), Val(Me.TextBox2.Tag), Me.TxtMoneda1.TxtMonedaBase, Me.Label4.Text, Me.Label5.Text, UsuCodigo, EmpCodigo) Then
                    Mensaje("Registro guardado correctamente", Nothing)
                Else
                    Mensaje("El registro no se ha guardado", Nothing)
                    ' On failure the form stays in edit state with the typed values intact, so the
                    ' user can retry or cancel.
                    Exit Sub
                End If
            Else
                If SentLimiteProd.Modificar(Val(Me.TextBox1.Tag), Me.Label4.Text, Val(Me.TextBox2.Tag), Me.Label5.Text, Me.TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                    Mensaje("Registro Modificado", Nothing)
                Else
                    Mensaje("Registro No se Modifico", Nothing)
                    Exit Sub
                End If
            End If
            Me.TextBox1.ReadOnly = False
            Me.TextBox2.ReadOnly = False
            HabilitarBotones()
            Me.cmdNuevo.Focus()
            ' Marks the key table stale; after a modify it is reloaded on the next navigation.
            CargarDatos = True
            If Me.cmdGrabar.Text = "&Grabar Mod." Then
                Me.cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                ' After an insert the reloaded table is positioned on its last row, and that row's
                ' details are shown.
                Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                AsignarDataBinds()
            End If
        End If

    End Sub
    Private Sub Cancelar()
        Me.TextBox1.ReadOnly = False
        Me.TextBox2.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        ' After a cancelled modify the caption is restored and the displayed record is left as it
        ' was; a cancelled insert clears the fields and reloads.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    Private Sub Eliminar()
        ' Val of the Tag is 0 after Limpiar or for an empty form, so nothing is deleted in that
        ' case.
        If Val(Me.TextBox1.Tag) <> 0 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msg.ShowDialog()
            ' Only an explicit Yes from the confirmation dialog goes on to delete.
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                If SentLimiteProd.Eliminar(Val(Me.TextBox1.Tag), Me.Label4.Text, Val(Me.TextBox2.Tag), Me.Label5.Text, Me.TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    ' Reloading keeps the old index, so the view moves to the row that follows the
                    ' deleted one, or to the last row.
                    VerificarDatos()
                    Mensaje("Registro Eliminado", Nothing)
                Else
                    Mensaje("Registro no fue Eliminado", Nothing)
                End If
            End If
            msg.Dispose()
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
        ' Moving before the first row or past the last is clamped by the currency manager, so the
        ' first and last records simply stay shown.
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
        ' The search joins the link table with products and branches, filtered by company, and
        ' returns the chosen product key along with the branch number.
        Buscar_Tabla("SUCURSALLIMITEPROD SL,PRODUCTOS P, SUCURSAL S", " RTRIM(P.DESPRODUCTO) + ' ' + RTRIM(S.DESSUCURSAL)", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Limite de Producto por Sucursal", " P.CODPRODUCTO = SL.CODPRODUCTO  AND S.CODSUCURSAL = SL.CODSUCURSAL  AND P.CODEMPRESA = ", "", "", "S.NUMSUCURSAL", "Codigo Sucursal", "", "", "", "", "", "", "")
        ' A zero key means nothing was chosen; otherwise the branch number in Campo1_clave is
        ' translated back to its CODSUCURSAL.
        If Campo_clave_tablas <> 0 Then
            Me.TextBox2.Tag = Campo_clave_tablas
            Dim Valor As String = Campo1_clave
            Me.TextBox1.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Valor, EmpCodigo)
            ' Shows the found pair directly, without moving the key table's position, so the next
            ' navigation continues from the previous record.
            AsignarDataBindsBuscar(Me.TextBox1.Tag, Campo_clave_tablas)
        End If
    End Sub
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TxtMoneda1.DataBindings.Clear()
        Me.Label4.DataBindings.Clear()
        Me.Label5.DataBindings.Clear()
    End Sub
    Private Sub AsignarDataBinds()
        ' Earlier bindings are removed first, because adding a second binding for the same
        ' property throws.
        LimpiarDatabinds()
        Me.TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODSUCURSAL"))
        ' The Tag bindings immediately push the current row's keys into the Tags, which the next
        ' query reads.
        Me.TextBox2.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPRODUCTO"))

        dtDescripcion.Rows.Clear()
        ' For example, a current row with CODSUCURSAL 3 and CODPRODUCTO 15 loads the details of
        ' exactly that pair.
        dtDescripcion = SentLimiteProd.DsRecorrerDescripcion(Val(Me.TextBox1.Tag), Val(Me.TextBox2.Tag))

        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Me.Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPRODUCTO"))
        Me.Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "CANTIDADMAXIMA"))
        ' Unbinding after the values are pushed leaves them as plain text, so later edits are not
        ' written back into either table.
        LimpiarDatabinds()

        ' Hands the loaded quantity text to the TxtMoneda1 control through its own TextoSQL
        ' method.
        Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)

    End Sub
    ''' <summary>
    ''' Same display as AsignarDataBinds, but the branch and product keys come from the search
    ''' result instead of the key table.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Int64, ByVal parametro2 As Int64)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentLimiteProd.DsRecorrerDescripcion(parametro, parametro2)

        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Me.Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPRODUCTO"))
        Me.Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "CANTIDADMAXIMA"))
        LimpiarDatabinds()
        Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Kar As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is absent from StringCadena, and 0 equals False, so
        ' characters outside that set are cancelled.
        If InStr(StringCadena, Chr(Kar)) = False Then
            Kar = 0
        ElseIf Kar = 13 Then
            Me.TextBox2.Focus()
        End If

        ' An asterisk (42) opens the branch lookup, but only while the field is editable, so keys
        ' stay fixed during a modify.
        If Kar = 42 And Me.TextBox1.ReadOnly = False Then
            Buscar_Tabla("SUCURSAL", "RTRIM(DESSUCURSAL)", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox1.Tag = Campo_clave_tablas
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label4.Text = Campo_descripcion_tablas
            End If
            ' The asterisk itself is never typed into the field.
            Kar = 0
        End If

        ' Setting Handled stops the character from reaching the text box.
        If Kar = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Kar As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Kar)) = False Then
            Kar = 0
        ElseIf Kar = 13 Then
            Me.TxtMoneda1.Focus()
        End If

        ' As in the branch field, an asterisk opens the product lookup when editable and is then
        ' suppressed.
        If Kar = 42 And Me.TextBox2.ReadOnly = False Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox2.Tag = Campo_clave_tablas
                Me.TextBox2.Text = Campo_numero_tablas
                Me.Label5.Text = Campo_descripcion_tablas

            End If
            Kar = 0
        End If

        If Kar = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Kar As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Kar)) = False Then
            Kar = 0
        ElseIf Kar = 13 Then
            Me.cmdGrabar.Focus()
        End If
        If Kar = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down cycle through the three fields, wrapping from the first to the last and
        ' back.
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Shows whatever message the shared validation returns for the branch code, passing the
        ' save button, field, description label and SUCURSAL column names.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox1, Me.Label4, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Same validation for the product field, matched against PRODUCTOS by CODIGOBARRA.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox2, Me.Label5, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo), Nothing)
    End Sub
    ''' <summary>
    ''' RadioButton1 sorts by product then branch, and RadioButton2 by branch then product; tipo
    ''' picks the ORDEN columns when 1 and the NUM columns when 0.
    ''' </summary>
    Public Sub ArmarOrden()
        orden = ""
        If Me.RadioButton1.Checked Then
            If tipo = 1 Then
                ' For example, grouping by product after the prompt received "2" gives "
                ' ORDENPRODUCTO, ORDENSUCURSAL".
                orden = " ORDENPRODUCTO, ORDENSUCURSAL"
            Else
                orden = " NUMPRODUCTO, NUMSUCURSAL "
            End If
        Else
            If tipo = 1 Then
                orden = " ORDENSUCURSAL, ORDENPRODUCTO"
            Else
                orden = " NUMSUCURSAL, NUMPRODUCTO "
            End If

        End If
    End Sub
    Private Sub infSucursalLimiteProd()
        Ver = New VerInformes

        ' The report layout follows the same radio button that chose the sort order, so grouping
        ' and sorting agree.
        If RadioButton1.Checked Then
            reporte = New Reportes.infSucursalLimiteProd
        Else
            reporte = New Reportes.infLimiteProductoSuc
        End If


        reporte.SetDataSource(informe.infSucursalLimiteProd(orden))


        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        ' Shown without blocking, so this form stays usable while the report is open.
        Ver.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        ' A right click on the report button asks for the ordering, while a left click runs the
        ' report through the Click handler.
        If e.Button = MouseButtons.Right Then
            Dim respuesta As String
            respuesta = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            ' Only the exact answer "2" sets tipo to 1; any other text, including an empty result
            ' from a cancelled prompt, sets 0.
            If respuesta = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
