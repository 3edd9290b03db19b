' Maintains voucher-type records: each has a code, a description, an accounting account and ten
' option checkboxes, and the form steps through a company-filtered list of them. On load, Texto
' creates the two tables and VerificarDatos fills the key list dtCodigo. The binding position on
' that list is the cursor. AsignarDataBinds fetches the detail row for that key into
' dtDescripcion, binds the controls to it and then clears the bindings, so the controls hold a
' detached copy. Nuevo and Modificar switch the buttons into edit mode, and Grabar or Cancelar
' switch them back, using the caption of cmdGrabar to tell insert from update. Window state and
' the two gradient colours are read from ElriVo.xml on load and written back on close.
Option Strict Off
Option Explicit On
Public Class TipoComprobante
    ''' <summary>
    ''' Data-access object behind every database call on this form: list, detail, insert, update and
    ''' delete.
    ''' </summary>
    Dim SentComprobante As New SentTipoComprobante.TipoComprobante
    ''' <summary>
    ''' True means dtCodigo is stale and the next VerificarDatos must reload it. It starts True so
    ''' that Load fills the list. Successful saves, cancels and deletes set it again, and
    ''' VerificarDatos clears it after reloading.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Key list whose BindingContext position is the navigation cursor; AsignarDataBinds reads
    ''' CODCOMPROBANTE from its current row.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Holds the single detail row of the record currently shown; it is replaced on every
    ''' AsignarDataBinds or AsignarDataBindsBuscar call.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infTipoComprobante: 1 after the user answers "2" in the
    ''' right-click prompt, otherwise 0.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Colour names are assigned only in ColorChanged and are written to the settings file in
    ''' TipoComprobante_Closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim Compras As Integer
    Dim Ventas As Integer
    Dim Cobros As Integer
    Dim Pagos As Integer
    Dim Inventario As Integer
    Dim Conventas As Integer
    Dim Concompras As Integer
    Dim Ncredito As Integer
    Dim Ndebito As Integer
    Dim Otros As Integer

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Handles both colour pickers and recomputes both names, so Color1 and Color2 always match the
    ''' current pair, whichever picker changed.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, _
          BottomRightColor.ColorChanged
        '  When the color is changed force a repaint of the form background.
        Me.Refresh()
        ' Color.Name is stored because Configuraciones rebuilds the colour with ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' The base method is not called. The empty Catch swallows any exception, such as the one
    ''' LinearGradientBrush raises for a zero-width or zero-height rectangle, so painting is skipped
    ''' for that pass.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground( _
          ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            '  Paint the background of this form using a two-color gradient.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
               Me.ClientRectangle, _
               Me.TopLeftColor.Color, _
               Me.BottomRightColor.Color, _
               System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush stays Nothing when its constructor threw, so it is disposed only when it
            ' was created.
            If (Not (brush Is Nothing)) Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched to the client size, so any resize needs a full repaint, not just a
    ''' repaint of the newly exposed edge.
    ''' </summary>
    Private Sub TipoComprobante_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    Private Sub Configuraciones()

        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim configpath As String = asm.Location
        Dim newPath As String = configpath
        newPath = System.IO.Path.GetDirectoryName(configpath)
        ' Settings are read from ElriVo.xml in the folder of the executing assembly. A missing
        ' file or a missing configuration/Usuario element makes Load or the loop throw.
        Dim fi As New System.IO.FileInfo(newPath + "\ElriVo.xml")
        Dim l_doc As New System.Xml.XmlDocument
        ' Without a resolver, Load fetches no external DTDs or entities that the file refers to.
        l_doc.XmlResolver = Nothing
        l_doc.Load(fi.FullName)

        ' Get all the settings
        For Each l_node As System.Xml.XmlNode In l_doc("configuration")("Usuario").ChildNodes
            If l_node.Name = "add" Then
                ' Get the keys
                If l_node.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' The key equal to the form name stores the window state, "1" for maximized
                    ' and anything else for normal. The keys with the suffixes Color1 and Color2
                    ' store colour names for ColorGuardado.
                    If l_node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal

                    End If

                End If
                If l_node.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(l_node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If l_node.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(l_node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reloads the file from disk and overwrites only the value attributes of keys that already
    ''' exist. Keys missing for this form are not created, so nothing is saved for them. A minimized
    ''' window is written as "0" and comes back as Normal on the next load.
    ''' </summary>
    Private Sub TipoComprobante_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim configpath As String = asm.Location
        Dim newPath As String = configpath
        newPath = System.IO.Path.GetDirectoryName(configpath)
        Dim fi As New System.IO.FileInfo(newPath + "\ElriVo.xml")
        Dim l_doc As New System.Xml.XmlDocument
        l_doc.XmlResolver = Nothing
        ' Load and the loop throw on a missing file or a missing configuration/Usuario element,
        ' the same way as in Configuraciones, and closing then fails with them.
        l_doc.Load(fi.FullName)
        ' Get all the settings
        For Each l_node As System.Xml.XmlNode In l_doc("configuration")("Usuario").ChildNodes
            If l_node.Name = "add" Then
                ' Get the keys
                If l_node.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        l_node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        l_node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If l_node.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    l_node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If l_node.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    l_node.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' Save the settings 
        l_doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Escape (character 27) closes the form, which in turn runs the closing handler that saves the
    ''' settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim asc As Short
        asc = Microsoft.VisualBasic.Asc(e.KeyChar)
        If asc = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: new, edit, delete, search, navigation and report are on, and save and cancel
    ''' are off. It must pair with DeshabilitarBotones, because Grabar and Cancel are the only ways
    ''' out of edit mode.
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
    ''' Edit mode is the exact inverse of HabilitarBotones. Navigation is blocked, so the shown
    ''' record cannot change while it is being edited.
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
    ''' The position is read before the table is replaced, because the new DataTable gets a new
    ''' currency manager starting at 0. For example, if the old list stood at 3, the new one is set
    ''' to 3. If the reloaded list is shorter, the currency manager clamps the value to its last
    ''' row.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            ' dtCodigo must already exist here. Texto creates it, so TipoComprobante_Load has to run Texto before
            ' VerificarDatos.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            ' The old table's rows are emptied before the reference is replaced by the fresh
            ' result from DsRecorrerCodigo.
            dtCodigo.Rows.Clear()
            dtCodigo = SentComprobante.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Resets every field for insert mode. A Tag of 0 on TextBox1 means no database key, and Grabar
    ''' in update mode and Cancelar read that key through Val(TextBox1.Tag). Limpiar runs before
    ''' Texto in Load, so it must not touch dtCodigo or dtDescripcion.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TxtConta1.Reset = True
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        CheckBox4.Checked = False
        CheckBox5.Checked = False
        CheckBox6.Checked = False
        CheckBox7.Checked = False
        CheckBox8.Checked = False
        CheckBox9.Checked = False
        CheckBox10.Checked = False
        Label4.Text = ""
    End Sub

    ''' <summary>
    ''' Creates empty tables so that VerificarDatos and AsignarDataBinds have objects to work on,
    ''' sets all captions and tooltips, where "&amp;" marks the access key, and hooks Escape.
    ''' AddHandler adds one more handler on every call, so this runs only once, from Load.
    ''' </summary>
    Sub Texto()
        'cargar en memoria lo que seria el datatable
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Cuenta Contable*"
        GroupBox1.Text = "Opciones"
        CheckBox1.Text = "Compras"
        CheckBox2.Text = "Ventas"
        CheckBox3.Text = "Cobros"
        CheckBox4.Text = "Pagos"
        CheckBox5.Text = "Inventario"
        CheckBox6.Text = "Nota de Credito"
        CheckBox7.Text = "Nota de Debito"
        CheckBox8.Text = "Otros"
        CheckBox9.Text = "Controla Timbrado"
        CheckBox10.Text = "Rango por Sucursal (Para Transferencias)"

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

        'Asignar evento KeyPress a todos los controles del formulario
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters here. Texto must create the tables before VerificarDatos. Configuraciones sets
    ''' window state and colours before the first display, and HabilitarBotones puts the form in
    ''' browse mode before the first record is bound.
    ''' </summary>
    Private Sub TipoComprobante_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' The click handlers below only forward to the action methods, so each action can also be
    ''' reached without its button.
    ''' </summary>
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
        infTipoComprobante()
    End Sub

    ''' <summary>
    ''' Insert mode keeps the caption "&amp;Grabar", which is how Grabar and Cancelar tell it apart
    ''' from update mode.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The caption change to "&amp;Grabar Mod." is the update-mode flag that Grabar and Cancelar
    ''' test. The code is made read-only because the update sends the key from TextBox1.Tag together
    ''' with the code shown.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Validates that code and description are not blank, then inserts or updates through
    ''' SentComprobante. The checkbox states and the account key in TxtConta1.Tag go as arguments,
    ''' and the two literal zeros are passed as they stand.
    ''' </summary>
    Private Sub Grabar()
        If (TextBox1.Text.Trim() = "") Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        ElseIf (TextBox2.Text.Trim() = "") Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
            Exit Sub
        Else 'Grabar
            Dim elegir As Boolean
            ' The exact caption string decides between insert and update, so renaming either
            ' caption would misroute the save.
            If (cmdGrabar.Text = "&Grabar") Then
                elegir = SentComprobante.Insertar(TextBox1.Text, TextBox2.Text, Val(CheckBox1.Checked), Val(CheckBox2.Checked), Val(CheckBox3.Checked), Val(CheckBox4.Checked), Val(CheckBox5.Checked), 0, 0, Val(CheckBox6.Checked), Val(CheckBox7.Checked), Val(CheckBox8.Checked), TxtConta1.Tag, UsuCodigo, EmpCodigo, Val(CheckBox9.Checked), Val(CheckBox10.Checked))
                If elegir = True Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    ' On failure it leaves without restoring the buttons, so the form stays in
                    ' edit mode and the user can correct the data and retry.
                    Exit Sub
                End If
            Else
                elegir = SentComprobante.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, Val(CheckBox1.Checked), Val(CheckBox2.Checked), Val(CheckBox3.Checked), Val(CheckBox4.Checked), Val(CheckBox5.Checked), 0, 0, Val(CheckBox6.Checked), Val(CheckBox7.Checked), Val(CheckBox8.Checked), TxtConta1.Tag, UsuCodigo, EmpCodigo, Val(CheckBox9.Checked), Val(CheckBox10.Checked))
                If elegir = True Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If
        End If

        ' From here on the save succeeded. The form returns to browse mode, and CargarDatos forces
        ' the list to reload on the next VerificarDatos call.
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' After an update only the caption is restored, and the list reloads lazily on the next
        ' navigation. After an insert the list is reloaded now, and the last row is shown; with 8
        ' rows, for example, the position becomes 7.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. Update mode rereads the record from the database, which
    ''' throws away any edits made on screen.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' In update mode the caption and the saved record are restored. In insert mode the fields are cleared and
        ' the list is reloaded.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            ' The key still held in TextBox1.Tag identifies the record to restore.
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Acts only when a code is shown, and deletes only when the confirmation dialog returns Yes.
    ''' The dialog is disposed whichever answer is given.
    ''' </summary>
    Private Sub Eliminar()
        If TextBox1.Text <> "" Then
            Dim Mens As New frmMensaje
            Mens.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            Mens.ShowDialog()
            If Mens.DialogResult = DialogResult.Yes Then
                If SentComprobante.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    ' Reloading keeps the old position, so the form shows the row that moved into
                    ' the deleted one's place, or the last row if the deleted one was last.
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            Mens.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method first lets VerificarDatos apply any pending reload, then moves the
    ''' cursor and rebinds. Moves past either end are clamped by the currency manager, so Anterior
    ''' on the first row stays there.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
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
    ''' Buscar_Tabla leaves the chosen key in Campo_clave_tablas, where 0 means nothing was picked.
    ''' The dtCodigo position is not moved, so later navigation continues from where it was before
    ''' the search.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
        ' The key is put in TextBox1.Tag because AsignarDataBindsBuscar does not bind Tag, and
        ' Modificar, Eliminar and Cancelar read it from there.
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If

    End Sub

    ''' <summary>
    ''' Clears every binding, because adding a second binding for the same control property throws.
    ''' Both binding methods call this before they add bindings and again after.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TxtConta1.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        CheckBox2.DataBindings.Clear()
        CheckBox3.DataBindings.Clear()
        CheckBox4.DataBindings.Clear()
        CheckBox5.DataBindings.Clear()
        CheckBox6.DataBindings.Clear()
        CheckBox7.DataBindings.Clear()
        CheckBox8.DataBindings.Clear()
        CheckBox9.DataBindings.Clear()
        CheckBox10.DataBindings.Clear()

        Label4.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Works in two steps. A Tag binding on the current row of dtCodigo yields the key, and that
    ''' key then fetches the detail row that the visible fields are bound to.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCOMPROBANTE"))

        dtDescripcion.Rows.Clear()
        ' Val turns the bound key into a number. An empty Tag gives 0.
        dtDescripcion = SentComprobante.DsRecorrerDescripcion(Val(TextBox1.Tag))

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TxtConta1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPLANCUENTA"))
        TxtConta1.DataBindings.Add(New Binding("TEXT", dtDescripcion, "NUMPLANCUENTA"))
        Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTA"))

        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "COMPRAS"))
        CheckBox2.DataBindings.Add(New Binding("Checked", dtDescripcion, "VENTAS"))
        CheckBox3.DataBindings.Add(New Binding("Checked", dtDescripcion, "COBROS"))
        CheckBox4.DataBindings.Add(New Binding("Checked", dtDescripcion, "PAGOS"))
        CheckBox5.DataBindings.Add(New Binding("Checked", dtDescripcion, "INVENTARIO"))
        CheckBox6.DataBindings.Add(New Binding("Checked", dtDescripcion, "NCREDITO"))
        CheckBox7.DataBindings.Add(New Binding("Checked", dtDescripcion, "NDEBITO"))
        CheckBox8.DataBindings.Add(New Binding("Checked", dtDescripcion, "OTROS"))
        CheckBox9.DataBindings.Add(New Binding("Checked", dtDescripcion, "CONTROLTIMBRADO"))
        CheckBox10.DataBindings.Add(New Binding("Checked", dtDescripcion, "RANGOPORSUCURSAL"))

        ' A Tag of 0 means the record has no account, so the account control is reset. Otherwise
        ' its text is reapplied through SetText.
        If TxtConta1.Tag = 0 Then
            TxtConta1.Reset = True
        Else
            TxtConta1.SetText(TxtConta1.Text)
        End If

        ' Unbinding leaves the pushed values on screen but detached. Edits therefore never flow
        ' back into the tables, and saving always goes through SentComprobante.
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same binding as AsignarDataBinds, but the key comes from the caller instead of from
    ''' dtCodigo, so TextBox1.Tag is left as the caller set it. The String parameter is converted
    ''' with CLng, so a non-numeric value throws.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As String)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentComprobante.DsRecorrerDescripcion(CLng(parametro))

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TxtConta1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPLANCUENTA"))
        TxtConta1.DataBindings.Add(New Binding("TEXT", dtDescripcion, "NUMPLANCUENTA"))
        Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTA"))

        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "COMPRAS"))
        CheckBox2.DataBindings.Add(New Binding("Checked", dtDescripcion, "VENTAS"))
        CheckBox3.DataBindings.Add(New Binding("Checked", dtDescripcion, "COBROS"))
        CheckBox4.DataBindings.Add(New Binding("Checked", dtDescripcion, "PAGOS"))
        CheckBox5.DataBindings.Add(New Binding("Checked", dtDescripcion, "INVENTARIO"))
        CheckBox6.DataBindings.Add(New Binding("Checked", dtDescripcion, "NCREDITO"))
        CheckBox7.DataBindings.Add(New Binding("Checked", dtDescripcion, "NDEBITO"))
        CheckBox8.DataBindings.Add(New Binding("Checked", dtDescripcion, "OTROS"))
        CheckBox9.DataBindings.Add(New Binding("Checked", dtDescripcion, "CONTROLTIMBRADO"))
        CheckBox10.DataBindings.Add(New Binding("Checked", dtDescripcion, "RANGOPORSUCURSAL"))
        If TxtConta1.Tag = 0 Then
            TxtConta1.Reset = True
        Else
            TxtConta1.SetText(TxtConta1.Text)
        End If

        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are swallowed by setting Handled. Enter moves focus to
    ''' the description, but only if character 13 is itself in StringCadena; otherwise it is
    ''' swallowed like any other character.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim asc As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(asc)) = 0 Then
            asc = 0
        Else
            If asc = 13 Then
                TextBox2.Focus()
            End If
        End If
        If asc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the code box. Enter moves on to the account field.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim asc As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(asc)) = 0 Then
            asc = 0
        Else
            If asc = 13 Then
                TxtConta1.Focus()
            End If
        End If
        If asc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter. Enter jumps to the save button, and "*" opens the account lookup, which is
    ''' limited by the condition text to ASENTABLE = 1 and the company. The asterisk is always
    ''' swallowed, whatever the lookup returns, but it is seen at all only if it is in StringCadena.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim asc As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(asc)) = 0 Then
            asc = 0
        Else
            If asc = 13 Then
                cmdGrabar.Focus()
            End If
            If asc = 42 Then
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    ' Key, number and description of the chosen account are copied straight into
                    ' the controls, without going through TxtConta1_Validated.
                    TxtConta1.Tag = Campo_clave_tablas
                    TxtConta1.SetText(Campo_numero_tablas)
                    Label4.Text = Campo_descripcion_tablas
                End If
                asc = 0
            End If
        End If
        If asc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down keys cycle focus through the three fields as a ring: code, description, account
    ''' and back to code. The KeyDown handlers below use the same order.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Whatever text crear_validated_codigo returns for the typed code is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' A Cuenta of "0" means no account and sets the key to 0. Any other number is looked up among
    ''' postable accounts of the company. A result of 0 means not found, so the field is emptied and
    ''' refocused.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated

        If TxtConta1.Cuenta <> "0" Then
            ' The company code and the " and asentable = 1" text are joined into a single filter
            ' argument.
            Dim value_conta As Long = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, (EmpCodigo & "  and asentable = 1"))
            If value_conta <> 0 Then
                TxtConta1.Tag = value_conta
                Label4.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", value_conta.ToString, EmpCodigo)
            Else
                Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()
            End If

        Else
            TxtConta1.Tag = 0
        End If

    End Sub

    ''' <summary>
    ''' A new viewer and report are built on each click and shown modeless and maximized, sorted by
    ''' the current value of tipo.
    ''' </summary>
    Private Sub infTipoComprobante()
        Ver = New VerInformes
        reporte = New Reportes.infTipoComprobante
        reporte.SetDataSource(informe.infTipoComprobante(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte

        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' The Click event is raised only for the left button, so a right click only chooses the order,
    ''' and the next left click prints. Any answer other than "2", including an empty one from
    ''' Cancel, sets alphabetical order (0).
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim t As String = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If t = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
