''' <summary>
''' Maintains price-list type records: it browses, creates, modifies and deletes them through the
''' sentTipoListaPrecio object, and opens a report of them. The code list dtCodigo sets the current
''' record by its BindingContext position. For that record, AsignarDataBinds fetches a one-record
''' detail table into dtDescripcion. It binds the controls to that table only long enough to copy
''' the values in, then removes the bindings, so typing never writes back into either table.
''' CargarDatos marks dtCodigo as stale, and VerificarDatos reloads it only while that flag is set.
''' The caption of cmdGrabar tells insert mode from modify mode. Window state and the gradient
''' colours are read from ElriVo.xml on Load and written back on Closing.
''' </summary>
Public Class TipoListaPrecio
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' A single data-access instance serves every load, insert, modify and delete this form
    ''' performs.
    ''' </summary>
    Private sentTipoListaPrecio As sentTipoListaPrecio.TipoListaPrecio = New sentTipoListaPrecio.TipoListaPrecio()
    ''' <summary>
    ''' Starts True so the first VerificarDatos call loads the list. Save, cancel and delete set it
    ''' back to True so the next navigation reloads.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Its rows are not shown directly. Only the CurrencyManager position over this table decides
    ''' which record AsignarDataBinds loads.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Holds the detail of the one record on screen. Each AsignarDataBinds or
    ''' AsignarDataBindsBuscar call replaces it.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.InfTIpoListaPrecio. It is 0 until the right-click prompt on
    ''' cmdReporte sets it, and becomes 1 only when the user types "2".
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' Colour names last reported by ColorChanged. TipoListaPrecio_Closing writes them into the
    ''' Color1 and Color2 entries.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String


#Region " Inicio de Color "



    ''' <summary>
    ''' The names are stored in the settings file on close, and Configuraciones rebuilds them with
    ''' ColorGuardado, so they are saved as names.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Refresh forces OnPaintBackground to run again, so the new colour shows at once.
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient that runs from TopLeftColor in the
    ''' top-left corner to BottomRightColor in the bottom-right. The empty Catch swallows any
    ''' exception raised while painting, so the form keeps running without a background instead of
    ''' failing.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush

        Try

            brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                        Me.ClientRectangle, _
                        Me.TopLeftColor.Color, _
                        Me.BottomRightColor.Color, _
                        System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' A new brush is built for every paint because the gradient depends on the current
            ' ClientRectangle.
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch

        Finally

            ' The brush is disposed on every paint, whether or not FillRectangle succeeded.
            If Not (brush Is Nothing) Then
                brush.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' The gradient is sized to the client rectangle, so a resize must repaint the whole form for
    ''' the gradient to stretch to the new size.
    ''' </summary>
    Private Sub TipoListaPrecio_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub


#End Region

#Region "Configuracion de Pantalla"

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. Under configuration/Usuario, "add" entries are
    ''' matched exactly on key: the form name ("1" means maximised, anything else means normal), and
    ''' the form name plus "Color1" or "Color2" for the gradient colours. A missing file or element
    ''' throws here, and nothing in this method catches it.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is found next to the executing assembly, not in the current working
        ' directory.
        Dim Ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim Ruta As String = Ensamblado.Location
        Dim Archivo As System.IO.FileInfo
        Archivo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(Ruta) & "\ElriVo.xml")

        Dim Doc As New System.Xml.XmlDocument
        Doc.Load(Archivo.FullName)

        Dim Nodo As System.Xml.XmlNode
        ' Each "add" entry is tested against all three keys. Other child nodes of Usuario are
        ' skipped.
        For Each Nodo In Doc.Item("configuration").Item("Usuario")
            If (Nodo.Name = "add") Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It loads the same file, rewrites the value attribute of the entries
    ''' whose keys match this form, and saves the whole document. Entries that do not already exist
    ''' are not created. Any state other than Maximized, including Minimized, is stored as "0".
    ''' </summary>
    Private Sub TipoListaPrecio_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim Ruta As String = Ensamblado.Location
        Dim Archivo As System.IO.FileInfo
        Archivo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(Ruta) & "\ElriVo.xml")
        Dim Doc As New System.Xml.XmlDocument
        Doc.Load(Archivo.FullName)
        Dim Nodo As System.Xml.XmlNode
        For Each Nodo In Doc.Item("configuration").Item("Usuario")
            If (Nodo.Name = "add") Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        Doc.Save(Archivo.FullName)
    End Sub
#End Region

#Region "Procedimientos y Funciones "

    ''' <summary>
    ''' Closes the form when the key typed is Escape (27). Texto attaches this to the form's
    ''' KeyPress event.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Browse mode: every button is enabled except Grabar and Cancelar.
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
    ''' Edit mode, the exact opposite of HabilitarBotones. Navigation, search, delete and report are
    ''' disabled so the user cannot leave an unsaved record.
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
    ''' <summary>
    ''' Reloads the code list only when CargarDatos is set. It keeps the position as an index, not
    ''' as the same record. For example, if the view was at position 3 and a row before it was
    ''' deleted, position 3 now shows the record that followed. The detail is then rebound and the
    ''' flag cleared.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            ' The position is read from the old table's manager before that table is cleared and
            ' replaced.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentTipoListaPrecio.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Setting the Tag values to 0 marks "no record loaded". Eliminar tests Val(TextBox1.Tag)
    ''' against 0 before it deletes.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Tag = 0
        TextBox3.Text = ""
        TextBox4.Tag = 0
        TextBox4.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        Label5.Text = ""
        Label6.Text = ""
    End Sub
    Private Sub Texto()
        ' Both tables must exist before VerificarDatos or AsignarDataBinds runs, because each of
        ' them clears the previous table first.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Moneda"
        Label4.Text = "Lista Base"
        Label7.Text = "Redondeo"
        Label8.Text = "Porcentaje"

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
        ' The handler is added on each call, so Texto must run only once per form.
        AddHandler Me.KeyPress, AddressOf Me.Salir

    End Sub
#End Region

#Region "Procedimientos Principales del Formulario"

    ''' <summary>
    ''' Order matters here. Texto creates the tables that VerificarDatos clears. Configuraciones may
    ''' throw if the settings file is missing, which would stop the remaining steps. VerificarDatos
    ''' then loads the list and shows the record at position 0.
    ''' </summary>
    Private Sub TipoListaPrecio_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub

#End Region


#Region "Cmd de Botones Barra"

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
        infListaPrecio()
    End Sub
#End Region


#Region "Proc. de los Botones"
    ''' <summary>
    ''' Insert mode: the cmdGrabar caption stays "&amp;Grabar", which Grabar reads as an insert.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' The code becomes read-only because it identifies the record being changed. The caption
    ''' change is the only flag Grabar and Cancelar use to recognise modify mode.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Requires a code and a description. It then inserts or modifies depending on the cmdGrabar
    ''' caption. On failure it exits and stays in edit mode so the user can retry. On success it
    ''' returns to browse mode and marks the list stale.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
            Exit Sub
        End If
        ' A blank field gets a non-numeric Tag, and Val of that text is 0. So an empty currency or
        ' base list reaches the data object as 0.
        If TextBox3.Text = "" Then TextBox3.Tag = "Null"
        If TextBox4.Text = "" Then TextBox4.Tag = "NULL"

        If cmdGrabar.Text = "&Grabar" Then
            If sentTipoListaPrecio.Insertar(TextBox1.Text, TextBox2.Text, " Lista de Precios", Val(TextBox3.Tag), Val(TextBox4.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")

            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            ' A modify is keyed by the record's internal key held in TextBox1.Tag, not by the code
            ' typed in TextBox1.
            If sentTipoListaPrecio.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, "Lista de Precios", Val(TextBox3.Tag), Val(TextBox4.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        ' HabilitarBotones does not touch the caption, so it still tells which mode was just
        ' saved.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            ' After an insert, the list is reloaded and the view jumps to its last position, then
            ' the record there is bound.
            Limpiar()
            VerificarDatos()
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()

        End If
    End Sub
    ''' <summary>
    ''' Returns to browse mode. In modify mode it discards the edits by reloading the detail for the
    ''' key still held in TextBox1.Tag. In insert mode it reloads the list and shows the record at
    ''' the previous position.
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
    ''' Acts only when a record is loaded, meaning the Tag is non-zero. It asks for confirmation in
    ''' a modal frmMensaje and deletes only on Yes. The dialog is disposed whether or not the user
    ''' confirmed.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim fr As New frmMensaje
            fr.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            fr.ShowDialog()
            If fr.DialogResult = DialogResult.Yes Then
                If sentTipoListaPrecio.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, "Lista de Precios", UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    ' The list is reloaded at the same index, so the record that moves into the
                    ' deleted slot is shown.
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            fr.Dispose()

        End If
        cmdNuevo.Focus()
    End Sub
    Private Sub Primero()
        ' Each navigation step first reloads the list if it is stale, so it moves over current
        ' data.
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()


    End Sub
    Private Sub Anterior()
        VerificarDatos()
        ' CurrencyManager clamps the position to the valid range. At position 0, Anterior stays at
        ' 0. With 5 rows at position 4, Siguiente also stays at 4.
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
    ''' Opens the lookup over TIPOLISTA. A non-zero key means the user chose a record. That record
    ''' is loaded by key without moving dtCodigo's position, so the next navigation step continues
    ''' from the old list position.
    ''' </summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Tag = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
        End If

    End Sub

#End Region

#Region "DataBindings"
    ''' <summary>
    ''' Removes every binding AsignarDataBinds adds, including the form's own bindings.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label6.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' The Tag binding is added first so that its value is pushed into TextBox1.Tag before Val
    ''' reads it as the key for DsRecorrerDescripcion. For example, if the current dtCodigo row has
    ''' CODLISTA 12, the detail of record 12 is fetched and its columns are copied into the fields.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODLISTA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentTipoListaPrecio.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLISTA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLISTA"))

        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLISTABASE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLISTA1"))
        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLISTA1"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "REDONDEO"))

        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJE"))

        ' TextoSQL is given the text that was just bound, before the bindings are removed.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        ' Unbinding leaves the copied values in the controls and detaches them from both tables.
        ' Later edits therefore change only the controls.
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, but the record is chosen by key instead of by list position.
    ''' TextBox1.Tag is not bound here, so the caller must already have set it, as Buscar and
    ''' Cancelar do.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentTipoListaPrecio.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLISTA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLISTA"))

        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLISTABASE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLISTA1"))
        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLISTA1"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "REDONDEO"))

        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJE"))

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        LimpiarDatabinds()

    End Sub

#End Region


#Region "TextBox KeyPress"
    ''' <summary>
    ''' Any character not found in StringCadena is swallowed by setting keyascii to 0, which marks
    ''' the event handled. Enter moves focus on only if StringCadena contains it.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then

                TextBox2.Focus()


            End If
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then

                TextBox3.Focus()


            End If
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves to TextBox4 and is swallowed. An asterisk (42) opens the currency lookup. If the
    ''' user picks a currency, it fills the key into Tag, the number into Text and the description
    ''' into Label5. The asterisk itself is never typed into the box.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then

                TextBox4.Focus()
                keyascii = 0
            End If

            If keyascii = 42 Then
                MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = MdBuscador.Campo_clave_tablas
                    TextBox3.Text = MdBuscador.Campo_numero_tablas

                    Label5.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", MdBuscador.Campo_clave_tablas, EmpCodigo)

                End If
                keyascii = 0
            End If

        End If

        If keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' An asterisk opens a list lookup for the base list. It joins each list to its currency and
    ''' its own base list and shows currency, base list, percentage and rounding as extra columns,
    ''' filtered by company. If the user picks a list, it fills TextBox4 and Label6 the same way
    ''' TextBox3 is filled.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then

                TxtMoneda1.Focus()
                keyascii = 0
            End If

            If keyascii = 42 Then
                MdBuscador.Buscar_Tabla("TIPOLISTA T LEFT OUTER JOIN MONEDA M ON T.CODMONEDA = M.CODMONEDA  LEFT OUTER JOIN TIPOLISTA T1 ON T.CODLISTABASE=T1.CODLISTA ", "T.DESLISTA", "T.CODLISTA", "T.NUMLISTA", "Buscar Tipo Lista", "T.CODEMPRESA =", "", "", "ISNULL(M.DESMONEDA,'')", "MONEDA", "ISNULL(T1.DESLISTA,'')", "LISTA BASE", "ISNULL(STR(T.PORCENTAJE,4,2),0)", "PORCENTAJE", "ISNULL(STR(T.REDONDEO,4,2),0)", "REDONDEO")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox4.Tag = MdBuscador.Campo_clave_tablas
                    TextBox4.Text = MdBuscador.Campo_numero_tablas
                    Label6.Text = funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", MdBuscador.Campo_clave_tablas, EmpCodigo)


                End If
                keyascii = 0
            End If


        End If

        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then

                TxtMoneda2.Focus()

            End If


        End If

        If keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter on the last field moves focus to cmdGrabar, so the user can save from the keyboard.
    ''' </summary>
    Private Sub Txtmoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then

                cmdGrabar.Focus()

            End If


        End If

        If keyascii = 0 Then e.Handled = True
    End Sub

#End Region

#Region "TextBox KeyDown"
    ''' <summary>
    ''' The arrow keys move focus through the fields in form order. Up from TextBox1 wraps to
    ''' TxtMoneda2, and Down from TxtMoneda2 leads to cmdGrabar.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case (e.KeyCode)
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub Txtmoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown

        Select Case (e.KeyCode)
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                cmdGrabar.Focus()
                e.Handled = True

        End Select
    End Sub
#End Region

#Region "TextBox Validating"
    ''' <summary>
    ''' Checks the typed code against NUMLISTA in TIPOLISTA for the current company, passing
    ''' cmdGrabar and TextBox2 along. Whatever text the check returns goes to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODLISTA", "TIPOLISTA", "NUMLISTA", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Resolves the typed currency number against MONEDA, with Label5 passed to receive the
    ''' description.
    ''' </summary>
    Private Sub Textbox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label5, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Resolves the typed base-list number against TIPOLISTA, with Label6 passed to receive the
    ''' description.
    ''' </summary>
    Private Sub Textbox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox4, Label6, "CODLISTA", "TIPOLISTA", "DESLISTA", "NUMLISTA", EmpCodigo))
    End Sub

#End Region

#Region "Reporte Lista de Precio"
    ''' <summary>
    ''' Each click builds a new viewer and a new report, filled by informe using the order in tipo.
    ''' The viewer opens maximised and non-modal with its group tree hidden.
    ''' </summary>
    Private Sub infListaPrecio()
        ver = New VerInformes
        reporte = New Reportes.InfTipoListaPrecio
        reporte.SetDataSource(informe.InfTIpoListaPrecio(tipo, "Listado de Tipos de Precios"))
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub
#End Region

    ''' <summary>
    ''' Right-click asks for the report order. Only "2" selects order 1. Any other answer, including
    ''' an empty one from Cancel, selects order 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then

            Dim orden As String = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If orden = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If

        End If

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
End Class
