Option Strict Off
Option Explicit On 

Imports System
Imports System.IO
Imports System.Xml
''' <summary>
''' Form for maintaining TipoGasto header records and their detail lines. Headers are browsed from a
''' data set, and details are shown in DataGrid1. Every read and write goes through sentTipoGasto
''' and the funcion helpers. Window state and gradient colours are kept in ElriVo.xml beside the
''' executable.
''' </summary>
Public Class TipoGasto
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Single data-access object for the form. It serves header navigation (DsRecorrerCodigo,
    ''' DsRecorrerDescripcion), header saves (Insertar, Modificar, Eliminar) and detail work
    ''' (DescripcionDet, InsertarDet, ModificarDet, EliminarDet).
    ''' </summary>
    Private sentTipoGasto As New sentTipoGasto.TipoGasto
    Private estado As Integer = 0
    ''' <summary>
    ''' Reload flag for the header list. While True, the next VerificarDatos call refetches ds and
    ''' then clears the flag. Grabar, Cancelar, Eliminar and AsignarDataBindsBuscar set it back to
    ''' True. It starts True so the first navigation in Load fetches the list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Header list. Its "Table" member is reached through BindingContext, and the CurrencyManager
    ''' position in it is the current record.
    ''' </summary>
    Dim ds As DataSet = New DataSet
    ''' <summary>
    ''' Holds the current header fetched by its internal code. TextBox2, TextBox3 and TextBox4 bind
    ''' to its "Table" rows, not to ds.
    ''' </summary>
    Dim DsMover As DataSet = New DataSet
    ''' <summary>
    ''' Names of the two gradient colours. ColorChanged sets them and TipoGasto_Closing writes them
    ''' back to the XML file.
    ''' </summary>
    Dim color1 As String, color2 As String
    ''' <summary>
    ''' Detail table shown in DataGrid1. MakeTable replaces the instance, so code that holds an
    ''' older reference sees rows that are no longer displayed.
    ''' </summary>
    Dim tableGasto As DataTable = New DataTable("TipoGasto")
    ''' <summary>
    ''' Declared without a type, so with Option Strict Off it is late bound, which is why lowercase
    ''' calls such as myDataSet.tables compile. It must contain tableGasto under the name
    ''' "TipoGasto" for the grid style to apply.
    ''' </summary>
    Private myDataSet = New DataSet("myDataSet")
    ''' <summary>
    ''' One-based index of the detail row last clicked in the grid. A value of -1 means no row is
    ''' selected; 0 results from a click outside any row. EliminarColumna, MakeDataSet and Check
    ''' subtract 1 to get the DataTable index.
    ''' </summary>
    Private Linea As Decimal = -1
    ''' <summary>
    ''' Detail edit mode. 0 means the next detail save inserts; 2 means it updates row Linea.
    ''' MouseUp sets 2, and MakeDataSet, CmdNuevo1 and EliminarColumna return it to 0.
    ''' </summary>
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' Description of the account last accepted by TxtConta1_Validated. It is emptied when the
    ''' account number is "0".
    ''' </summary>
    Dim DesPlanCuentas As String = ""
    Dim sentencia_where As String
    ''' <summary>
    ''' Column indexes chosen by clicking grid column headers, read and changed through
    ''' ColSelections.
    ''' </summary>
    Private _colSelections As ArrayList

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Created right after InitializeComponent, so ColSelections never returns Nothing once the
        ' form is constructed.
        _colSelections = New ArrayList
        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Repaints with the new gradient and records the colour names for saving. For an unnamed
    ''' colour, Color.Name yields its hexadecimal ARGB text, and ColorGuardado later receives that
    ''' text back from the XML.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Redibujar
        Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor over the whole client area. Any exception is swallowed, for example the one
    ''' LinearGradientBrush raises for a zero-height rectangle while minimized.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Si obtenemos el background, usamos esta funcion
        Dim brush As System.Drawing.Brush
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
            TopLeftColor.Color, BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)


            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' If the brush constructor threw, brush is still Nothing, so it is disposed only when
            ' it was actually created.
            If Not (brush Is Nothing) Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The grid style is rebuilt because the description and account-description columns take their
    ''' widths from Me.Width. Errors during the rebuild are ignored so resizing never fails.
    ''' </summary>
    Private Sub TipoGasto_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Applies saved per-form settings from ElriVo.xml in the executable's folder. Under
    ''' configuration/Usuario, each "add" element is matched on its key against the form Name. For a
    ''' form named TipoGasto, key "TipoGasto" with value "1" maximizes the window and any other
    ''' value restores it. Keys "TipoGastoColor1" and "TipoGastoColor2" set the two gradient
    ''' colours. Keys that are absent leave the designer defaults in place.
    ''' </summary>
    Private Sub Configuraciones()

        Dim exeConfig As Reflection.Assembly
        Dim configfilepath, strcad As String
        Dim fileconf As FileInfo
        Dim xmlnodeobj As XmlNode
        'Recuperamos la ruta del ejecutable
        exeConfig = Reflection.Assembly.GetExecutingAssembly
        configfilepath = exeConfig.Location
        strcad = configfilepath
        strcad = IO.Path.GetDirectoryName(configfilepath)
        'Creamos una instancia del fichero .config
        fileconf = New FileInfo(strcad & "\ElriVo.xml")

        Dim xdoc As New XmlDocument
        ' With no resolver, loading the document does not fetch any external DTD or entity it
        ' references.
        xdoc.XmlResolver = Nothing
        xdoc.Load(fileconf.FullName)
        ' Iterates the child nodes of the Usuario element. The Name = "add" test skips comments
        ' and other elements before their attributes are read.
        For Each xmlnodeobj In xdoc.Item("configuration").Item("Usuario")
            If xmlnodeobj.Name = "add" Then
                If xmlnodeobj.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If xmlnodeobj.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xmlnodeobj.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(xmlnodeobj.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlnodeobj.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(xmlnodeobj.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the current window state and colour names back into the same XML entries, then saves
    ''' the file. Only entries that already exist are updated; keys missing from the file are not
    ''' added, so those settings are simply not stored.
    ''' </summary>
    Private Sub TipoGasto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim exeConfig As Reflection.Assembly
        Dim configfilepath, strcad As String
        Dim fileconf As FileInfo
        Dim xmlnodeobj As XmlNode
        'Recuperamos la ruta del ejecutable
        exeConfig = Reflection.Assembly.GetExecutingAssembly
        configfilepath = exeConfig.Location
        strcad = configfilepath
        strcad = IO.Path.GetDirectoryName(configfilepath)
        'Creamos una instancia del fichero .config
        fileconf = New FileInfo(strcad & "\ElriVo.xml")

        Dim xdoc As New XmlDocument
        xdoc.XmlResolver = Nothing
        xdoc.Load(fileconf.FullName)
        For Each xmlnodeobj In xdoc.Item("configuration").Item("Usuario")
            If xmlnodeobj.Name = "add" Then
                If xmlnodeobj.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlnodeobj.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlnodeobj.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If xmlnodeobj.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    xmlnodeobj.Attributes.GetNamedItem("value").Value = Me.color1
                End If
                If xmlnodeobj.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    xmlnodeobj.Attributes.GetNamedItem("value").Value = Me.color2
                End If
            End If
        Next
        'Salvamos los cambios en el fichero
        xdoc.Save(fileconf.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. The Escape character has code 27, which equals the
    ''' value of Keys.Escape, so pressing Escape closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: every command except Grabar and Cancelar is enabled.
    ''' </summary>
    Private Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit mode: only Grabar and Cancelar are enabled. This stops navigation or search from moving
    ''' ds while a header is being entered or changed.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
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

    ''' <summary>
    ''' Sets captions and tooltips and attaches Salir to KeyPress. Load calls it once; a second call
    ''' would attach Salir again and make Escape run it twice.
    ''' </summary>
    Public Sub Texto()
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Predeterminado"
        Label5.Text = "Código"
        Label6.Text = "Descripción"
        Label4.Text = "Cuenta"
        Label7.text = "Código"
        Label8.text = "Activo"
        Me.cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        Me.cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdModificar, "Modifica un registro")
        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Empties the header and detail editors and resets TxtConta1 through its reset flag and Mask.
    ''' TextBox1, which carries the internal header code, and TextBox4, which carries PRIORIDAD, are
    ''' hidden.
    ''' </summary>
    Public Sub Limpiar()
        TxtConta1.reset = True
        TxtConta1.Mask = TxtConta1.Mask
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox1.Visible = False
        TextBox4.Visible = False
        TxtConta1.reset = True
    End Sub

    ''' <summary>
    ''' Frames control a with six Linea controls, each brought to the front so it is drawn over
    ''' neighbouring controls. For a control at (100,50) that is 200 wide and 20 high: Linea1 gets
    ''' (98,25,3,45), Linea2 (98,69,204,3), Linea3 (299,48,3,22), Linea4 (284,48,15,3), Linea5
    ''' (282,25,3,25) and Linea6 (98,25,184,3). Parameter a is late bound, so any control with
    ''' Location, Width and Height works.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    ''' <summary>
    ''' Startup order: hide the frame (sender is the form itself), clear the editors, set captions,
    ''' apply XML settings and enter browse mode. VerificarDatos then fetches ds because CargarDatos
    ''' starts True, and Primero shows the first header; Primero's own VerificarDatos call finds the
    ''' flag already cleared.
    ''' </summary>
    Private Sub TipoGasto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MoverLinea(sender, False)
        Limpiar()
        Me.Texto()
        Principal.AsignarEventos(Me)
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        Primero()
    End Sub

    ''' <summary>
    ''' Prepares a new header. Bindings are removed first so the blanks and the "0" code do not stay
    ''' tied to the current record. TextBox1 = "0" marks "no saved header", which TextBox2_Validated
    ''' and txtFocus_GotFocus test for. The detail table is rebuilt empty and myDataSet is replaced,
    ''' so CargarColumnas re-adds tableGasto later.
    ''' </summary>
    Public Sub Nuevo()
        Try
            TextBox1.DataBindings.Clear()
            TextBox2.DataBindings.Clear()
            TextBox3.DataBindings.Clear()
            TextBox4.DataBindings.Clear()
            Limpiar()
            TextBox1.Text = "0"
            TextBox2.Focus()
            DeshabilitarBotones()
            MakeTable()
            MakeDataStyle()
            myDataSet = New DataSet("TipoGasto")
            DataGrid1.DataSource = myDataSet.tables("TipoGasto")
        Catch
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Enters modify mode. The code field becomes read-only because Modificar in sentTipoGasto
    ''' receives the code from TextBox2. The Grabar caption itself is the mode flag that Grabar and
    ''' Cancelar compare against.
    ''' </summary>
    Public Sub Modificar()
        Try
            TextBox2.ReadOnly = True
            TextBox2.Focus()
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."

        Catch
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Saves the header in the mode given by the Grabar caption. Si.Checked becomes the 1/0 default
    ''' flag. Afterwards CargarDatos is set so the next navigation refetches ds, and the form
    ''' returns to browse mode.
    ''' </summary>
    Public Sub Grabar()
        Dim Si_Predeterminado As Object

        If Si.Checked = True Then
            Si_Predeterminado = 1
        Else
            Si_Predeterminado = 0
        End If

        If cmdGrabar.Text = "&Grabar" Then
            ' Insertar's result becomes the internal code in TextBox1. With Option Strict Off, the
            ' next comparison converts that text to a number, so any value above 0 counts as a
            ' successful insert.
            Me.TextBox1.Text = Me.sentTipoGasto.Insertar(Me.TextBox2.Text.Trim, TextBox3.Text.Trim, Si_Predeterminado, usucodigo, EmpCodigo)
            If TextBox1.Text > 0 Then
                Mensaje("Registro grabado correctamente")
            Else
                Mensaje("El registro no se ha grabado")
                Call Limpiar()
            End If
        End If

        If cmdGrabar.Text = "&Grabar Mod." Then
            If Me.sentTipoGasto.Modificar(Me.TextBox2.Text.Trim, Me.TextBox3.Text.Trim, Si_Predeterminado, usucodigo, EmpCodigo) Then
                Mensaje("Registro modificado correctamente")
            Else
                Mensaje("Registro no se ha modificado")
            End If
            ' The caption is restored so the next save is an insert again.
            cmdGrabar.Text = "&Grabar"
        End If
        CargarDatos = True
        HabilitarBotones()
        TextBox2.ReadOnly = False
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' In modify mode only the caption is restored and the displayed values stay; in new mode the
    ''' editors are cleared. Either way CargarDatos makes the next navigation refetch the list.
    ''' </summary>
    Public Sub Cancelar()
        TextBox2.ReadOnly = False
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
        End If
        HabilitarBotones()
        CargarDatos = True
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Asks for confirmation through frmMensaje and deletes by the internal code in TextBox1. A
    ''' False result from Eliminar is reported as a refusal. The dialog is disposed explicitly
    ''' because a form shown with ShowDialog is not disposed on close.
    ''' </summary>
    Public Sub Eliminar()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea eliminar el Tipo de Gasto  " + TextBox3.Text + ""

        msg.ShowDialog()

        If msg.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            If Me.sentTipoGasto.Eliminar(Me.TextBox1.Text.Trim) Then
                CargarDatos = True
                Limpiar()
                Mensaje("Registro eliminado correctamente")
            Else
                Mensaje("El registro no se ha eliminado para proteger datos relacionados")
            End If
        End If

        msg.Dispose()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()

    End Sub

    ''' <summary>
    ''' Lets the user pick a header through Buscar_Tabla over TIPOGASTO and reads the chosen key
    ''' from Campo_clave_tablas. A result of 0 leaves the current record on screen. Otherwise that
    ''' record is loaded without changing the position in ds.
    ''' </summary>
    Public Sub Buscar()
        Buscar_Tabla("TIPOGASTO", "DESTIPOGASTO", "CODTIPOGASTO", "NUMTIPOGASTO", "Buscar Gasto Contable")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(CLng(Campo_clave_tablas))
        End If

    End Sub

    ''' <summary>
    ''' Each navigation method refreshes ds if needed, moves the CurrencyManager and rebinds.
    ''' CurrencyManager clamps positions to the valid range, so Siguiente on the last record stays
    ''' on the last record.
    ''' </summary>
    Public Sub Siguiente()
        VerificarDatos()
        Dim CurrencyManagerObject As CurrencyManager = _
               CType(Me.BindingContext(ds, "Table"), CurrencyManager)
        CurrencyManagerObject.Position = CurrencyManagerObject.Position + 1
        AsignarDataBinds(ds)
    End Sub

    ''' <summary>
    ''' Moving back from position 0 asks for -1, which the CurrencyManager clamps to 0.
    ''' </summary>
    Public Sub Anterior()
        VerificarDatos()
        Dim CurrencyManagerObject As CurrencyManager = _
               CType(Me.BindingContext(ds, "Table"), CurrencyManager)
        CurrencyManagerObject.Position = CurrencyManagerObject.Position - 1
        AsignarDataBinds(ds)
    End Sub

    ''' <summary>
    ''' With 10 headers this sets position 9.
    ''' </summary>
    Public Sub Ultimo()
        VerificarDatos()
        Dim CurrencyManagerObject As CurrencyManager = _
               CType(Me.BindingContext(ds, "Table"), CurrencyManager)
        CurrencyManagerObject.Position = CurrencyManagerObject.Count - 1
        AsignarDataBinds(ds)
    End Sub

    Public Sub Primero()
        VerificarDatos()
        Dim CurrencyManagerObject As CurrencyManager = _
               CType(Me.BindingContext(ds, "Table"), CurrencyManager)
        CurrencyManagerObject.Position = 0
        Call AsignarDataBinds(ds)
    End Sub

    ''' <summary>
    ''' Refetches the header list only when CargarDatos is set and keeps the user at the same index.
    ''' For example, at position 4, a save reloads the list and position 4 is restored. If the list
    ''' shrank to 4 rows, the CurrencyManager clamps the position to 3. The Contains check avoids
    ''' asking for a position before "Table" exists on the first load.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            Dim posicion As Integer = If(ds.Tables.Contains("Table"), Me.BindingContext(ds, "Table").Position, 0)
            ds.Clear()
            ds = Me.sentTipoGasto.DsRecorrerCodigo(EmpCodigo)
            ' The new ds instance gets its own CurrencyManager starting at 0, so the saved
            ' position must be set explicitly.
            Me.BindingContext(ds, "Table").Position = posicion
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the header at the current ds position. TextBox1 is bound to CODTIPOGASTO and its text
    ''' is read at once to fetch that header into DsMover and its detail rows into the grid.
    ''' TextBox2 to TextBox4 then bind to the first row of DsMover. Val of an empty code gives 0.
    ''' The parameter shadows the field of the same name.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As System.Data.DataSet)
        TextBox4.Text = ""
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()

        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.CODTIPOGASTO"))
        ' The previous single-record set is released before being replaced, so bindings created
        ' below refer only to the new DsMover.
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = Me.sentTipoGasto.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
        CargarColumnas(Val(TextBox1.Text.Trim))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMTIPOGASTO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DESTIPOGASTO"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.PRIORIDAD"))
        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
        TextBox3.Text = TextBox3.Text.Trim
        TextBox4.Text = TextBox4.Text.Trim
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, but the key comes from Buscar instead of the ds position. TextBox1
    ''' stays unbound, holding the text Buscar put there, and CargarColumnas reads it. CargarDatos
    ''' is set so the next navigation refetches ds and continues from the position held before the
    ''' search.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox4.Text = ""
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = Me.sentTipoGasto.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)
        CargarColumnas(Val(TextBox1.Text.Trim))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMTIPOGASTO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DESTIPOGASTO"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.PRIORIDAD"))
        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
        TextBox4.Text = TextBox4.Text.Trim
        TextBox3.Text = TextBox3.Text.Trim
        CargarDatos = True
    End Sub

    ''' <summary>
    ''' Turns the bound PRIORIDAD value into the Si/No choice that Grabar reads back. 0 checks No, 1
    ''' checks Si, and any other value leaves both as they were.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        If Val(TextBox4.Text) = 0 Then No.Checked = True
        If Val(TextBox4.Text) = 1 Then Si.Checked = True
    End Sub

    ''' <summary>
    ''' Enter on either choice moves focus to the save button.
    ''' </summary>
    Private Sub Si_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Si.KeyPress, No.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Return Then cmdGrabar.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Discards any character not found in StringCadena by marking the key as handled. Enter is
    ''' tested only in the Else branch, so it moves focus to TextBox3 only if StringCadena contains
    ''' it.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim strValidChars As Object
        strValidChars = StringCadena
        If InStr(strValidChars, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else : If KeyAscii = System.Windows.Forms.Keys.Return Then TextBox3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim strValidChars As Object
        strValidChars = StringCadena
        If InStr(strValidChars, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else : If KeyAscii = System.Windows.Forms.Keys.Return Then No.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' An empty code sends focus back. In new mode, identified by an enabled button captioned
    ''' "&amp;Grabar", Validar_Tabla looks up the internal code for this NUMTIPOGASTO. A result of 0
    ''' means the code is free. A non-zero result means it is taken, so the editors are cleared. In
    ''' browse or modify mode only the emptiness check runs.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text = "" Then
            Mensaje("Debe de cargar un código")
            TextBox2.Focus()
            Exit Sub
        End If

        If cmdGrabar.Enabled = True And cmdGrabar.Text = "&Grabar" Then
            If TextBox2.Text.Length = 0 Then
                Exit Sub
            End If
            TextBox1.Text = funcion.Validar_Tabla("CODTIPOGASTO", "TIPOGASTO", "NUMTIPOGASTO", TextBox2.Text, EmpCodigo)
            If TextBox1.Text = 0 Then
                Mensaje("Código Nuevo!!!")
                TextBox4.Focus()
            Else
                Mensaje("Código Existe..!!!")
                Call Limpiar()
                TextBox2.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys cycle focus through TextBox2, TextBox3 and No.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Down Then
            TextBox3.Focus()
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            No.Focus()
        End If
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Down Then
            No.Focus()
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            TextBox2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each editor in the detail area draws the Linea frame around itself when it gets focus.
    ''' </summary>
    Private Sub TextBox5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub
    ''' <summary>
    ''' Same character filter as TextBox2. Enter moves on to TextBox6 only if StringCadena contains
    ''' it.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim strValidChars As Object
        strValidChars = StringCadena

        If InStr(strValidChars, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else : If KeyAscii = System.Windows.Forms.Keys.Return Then TextBox6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Same filter; Enter moves to the account field TxtConta1.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim strValidChars As Object
        strValidChars = StringCadena

        If InStr(strValidChars, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else : If KeyAscii = System.Windows.Forms.Keys.Return Then TxtConta1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Builds a new, empty detail table. The Add calls, not the declarations, fix the column order:
    ''' Codigo 0, Descripcion 1, Plan de Cuentas 2, Desplancuenta 3, Predeterminado 4, Estado 5.
    ''' DataGrid1_MouseUp reads cells by these indexes and treats column 4 as the default flag.
    ''' </summary>
    Private Sub MakeTable()
        tableGasto = New DataTable("TipoGasto")

        ' Crear la tabla del detalle
        Dim column As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim column3 As DataColumn = New DataColumn("Predeterminado", GetType(Boolean))
        Dim column1 As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim column4 As DataColumn = New DataColumn("Estado", GetType(Boolean))
        Dim column5 As DataColumn = New DataColumn("Plan de Cuentas", GetType(String))
        Dim column6 As DataColumn = New DataColumn("Desplancuenta", GetType(String))

        tableGasto.Columns.Add(column)
        tableGasto.Columns.Add(column1)
        tableGasto.Columns.Add(column5)
        tableGasto.Columns.Add(column6)
        tableGasto.Columns.Add(column3)
        tableGasto.Columns.Add(column4)
    End Sub

    ''' <summary>
    ''' Writes the detail editors into the grid table after a successful database save. The account
    ''' description is looked up from the key in TxtConta1.Tag. In edit mode (EstadoDetalle 2) it
    ''' overwrites row Linea-1, so Linea 3 updates index 2, and then drops the selection. Otherwise
    ''' it appends a row. Predeterminado is always written as False.
    ''' </summary>
    Private Sub MakeDataSet()
        If myDataSet.Tables.Contains("TipoGasto") = False Then
            myDataSet.Tables.Add(tableGasto)
        End If
        Dim codcuenta As String = ""
        codcuenta = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)

        If EstadoDetalle = 2 Then
            tableGasto.Rows.Item(Linea - 1)("Codigo") = TextBox5.Text.Trim
            tableGasto.Rows.Item(Linea - 1)("Descripcion") = TextBox6.Text.Trim
            tableGasto.Rows.Item(Linea - 1)("Plan de Cuentas") = TxtConta1.Cuenta
            tableGasto.Rows.Item(Linea - 1)("Desplancuenta") = codcuenta
            tableGasto.Rows.Item(Linea - 1)("Predeterminado") = False
            tableGasto.Rows.Item(Linea - 1)("Estado") = CheckBox2.Checked
            Linea = -1
            EstadoDetalle = 0
        Else
            ' i is Count+1 taken before the row is added, so i-1 is the new row's index. With 4
            ' rows, i is 5 and the new row sits at index 4.
            Dim i As Integer = tableGasto.Rows.Count + 1
            Dim nrows As System.Data.DataRow = tableGasto.NewRow()
            tableGasto.Rows.Add(nrows)
            tableGasto.Rows(i - 1).Item("Codigo") = TextBox5.Text.Trim
            tableGasto.Rows(i - 1).Item("Descripcion") = TextBox6.Text.Trim
            tableGasto.Rows(i - 1).Item("Plan de Cuentas") = TxtConta1.Cuenta
            tableGasto.Rows(i - 1).Item("Desplancuenta") = codcuenta
            tableGasto.Rows(i - 1).Item("Predeterminado") = False
            tableGasto.Rows(i - 1).Item("Estado") = CheckBox2.Checked
        End If
    End Sub

    ''' <summary>
    ''' Builds the grid style. MappingName "TipoGasto" makes it apply only while the grid shows a
    ''' table of that name. Description gets Me.Width - 670 and the account description Me.Width -
    ''' 700, so a 1000-wide form gives 330 and 300. Only the Pre. and Activo check columns are
    ''' editable.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TableStyle As DataGridTableStyle = New DataGridTableStyle
        Dim codigoStyle As DataGridTextBoxColumn = New DataGridTextBoxColumn
        Dim descripStyle As DataGridTextBoxColumn = New DataGridTextBoxColumn
        Dim planCuentasStyle As DataGridTextBoxColumn = New DataGridTextBoxColumn
        Dim desplancuenta As DataGridTextBoxColumn = New DataGridTextBoxColumn
        Dim CheckBoxColumnStyle As DataGridBoolColumn = New DataGridBoolColumn
        Dim CheckBox2ColumnStyle As DataGridBoolColumn = New DataGridBoolColumn
        TableStyle.MappingName = "TipoGasto"
        TableStyle.AlternatingBackColor = Color.LightGray
        With codigoStyle
            .MappingName = "Codigo"
            .HeaderText = "Código"
            .Width = 60
            .ReadOnly = True
        End With
        TableStyle.GridColumnStyles.Add(codigoStyle)

        With descripStyle
            .MappingName = "Descripcion"
            .HeaderText = "Descripción"
            .Width = Me.Width - 670
            .ReadOnly = True
        End With
        TableStyle.GridColumnStyles.Add(descripStyle)

        With planCuentasStyle
            .MappingName = "Plan de Cuentas"
            .HeaderText = "Plan de Cuentas"
            .Width = 110
            .ReadOnly = True
        End With
        TableStyle.GridColumnStyles.Add(planCuentasStyle)

        With desplancuenta
            .MappingName = "Desplancuenta"
            .HeaderText = ""
            .Width = Me.Width - 700
            .ReadOnly = True
        End With
        TableStyle.GridColumnStyles.Add(desplancuenta)

        With CheckBoxColumnStyle
            .MappingName = "Predeterminado"
            .HeaderText = "Pre."
            .Width = 45
            .ReadOnly = False
        End With
        TableStyle.GridColumnStyles.Add(CheckBoxColumnStyle)

        With CheckBox2ColumnStyle
            .MappingName = "Estado"
            .HeaderText = "Activo"
            .Width = 45
            .ReadOnly = False
        End With
        TableStyle.GridColumnStyles.Add(CheckBox2ColumnStyle)

        TableStyle.SelectionBackColor = Color.PaleTurquoise
        TableStyle.RowHeadersVisible = False
        TableStyle.AllowSorting = False
        DataGrid1.AllowSorting = False
        ' Existing styles are cleared first because the collection rejects a second style with the
        ' same mapping name when this runs again.
        DataGrid1.TableStyles.Clear()
        DataGrid1.TableStyles.Add(TableStyle)
        DataGrid1.AllowSorting = False
    End Sub


    ''' <summary>
    ''' Widens the last grid column so the columns fill the grid. RowTotal is the column count of
    ''' the bound table, 6 for the detail table. The loop adds the row header width and columns 0 to
    ''' 4, and the Activo column receives the remaining gap. For example, a 700-wide client area
    ''' with fewer than 7 rows gives 731 available. With a row header of 35 and columns of 60, 230,
    ''' 110, 200 and 45, the total is 680, so Activo becomes 51. If the data source is not a table,
    ''' RowTotal is 0 and the failing width assignment is caught.
    ''' </summary>
    Private Sub EstirarColumna()
        '------------------------------------------------------------------------
        'Esta sección del código permite que la columna ajuste su tamaño de for
        'ma automática al cambiar el tamaño del formulario.
        '------------------------------------------------------------------------
        ' El data set que se asigna al control es declarado para 
        ' iterar a través de la colleción de columnas, y agragar el anxho
        ' de las mismas para obtener el total del "RowHeader"
        Dim myTable As DataTable = DataGrid1.DataSource
        Dim i, columnaWidth, RowTotal As Integer
        Dim anchoMaximoGrid As Integer
        Try
            RowTotal = myTable.Columns.Count
        Catch ex As Exception
            RowTotal = 0
        End Try

        'El formulario puede tener barras de desplazamiento,
        'por eso se reserva un margen en el ancho disponible.
        If tableGasto.Rows.Count < 7 Then
            anchoMaximoGrid = DataGrid1.ClientSize.Width - i - 4 + 35
        Else
            anchoMaximoGrid = DataGrid1.ClientSize.Width - i - 4 + 18
        End If
        columnaWidth = DataGrid1.TableStyles("TipoGasto").RowHeaderWidth

        For i = 0 To RowTotal - 2 'OJO RowTotal - 2 PARA QUE SIEMPRE QUEDE CORTO
            columnaWidth += DataGrid1.TableStyles("TipoGasto").GridColumnStyles(i).Width
        Next
        ' Si la suma de los anchos de columnas deja un hueco,
        ' se agrega a la última columna
        Try
            If columnaWidth < anchoMaximoGrid Then
                ' Establecer ancho de ultima columna en el tableStyle
                DataGrid1.TableStyles("TipoGasto").GridColumnStyles(RowTotal - 1).Width = (anchoMaximoGrid - columnaWidth)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DataGrid1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseMove
        Dim dtg As System.Windows.Forms.DataGrid = sender

        Dim pt As Point = New Point(e.X, e.Y)
        Dim htInfo As DataGrid.HitTestInfo = dtg.HitTest(pt)

        If htInfo.Type = DataGrid.HitTestType.ColumnResize Then
        End If

    End Sub

    ''' <summary>
    ''' A click records the hit row as Linea (row 0 becomes 1). In column 4, two EstablerPrioridad
    ''' calls first set PREDETERMINADO to 0 for the company's rows, then to 1 for the clicked code,
    ''' with quotes doubled so O'B becomes 'O''B'. Check then marks that row in the table. In every
    ''' case the row is loaded into the detail editors in edit mode.
    ''' </summary>
    Private Sub DataGrid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseUp
        Try
            Dim dtg As System.Windows.Forms.DataGrid = sender

            Dim pt As Point = New Point(e.X, e.Y)
            Dim htInfo As DataGrid.HitTestInfo = dtg.HitTest(pt)
            Linea = htInfo.Row + 1


            If htInfo.Column = 4 Then
                If funcion.EstablerPrioridad("TIPOGASTODET", usucodigo, EmpCodigo, "CODUSUARIO", "FECGRA", "codempresa", "PREDETERMINADO", 0) Then
                    funcion.EstablerPrioridad("TIPOGASTODET", usucodigo, "'" & Replace(DataGrid1.Item(htInfo.Row, 0) & "", "'", "''") & "' AND CODEMPRESA = " & EmpCodigo & "", "CODUSUARIO", "FECGRA", "NUMTIPOGASTODET", "PREDETERMINADO", 1)
                    Mensaje("Se estableció el predeterminado")
                Else
                    Mensaje("Ocurrió un error al establecer el predeterminado")
                End If
                Check()
            End If

            EstadoDetalle = 2
            TextBox5.Text = DataGrid1.Item(htInfo.Row, 0)
            TextBox6.Text = DataGrid1.Item(htInfo.Row, 1)
            TxtConta1.Text = DataGrid1.Item(htInfo.Row, 2)
            CheckBox2.Checked = DataGrid1.Item(htInfo.Row, 5)
            Dim a As String
            a = TxtConta1.Text
            TxtConta1.SetText(a)
            ' Called directly so the account key in Tag and DesPlanCuentas are rebuilt from the
            ' account number just copied from the grid.
            TxtConta1_Validated(TxtConta1, Nothing)
            DataGrid1.Select(htInfo.Row)
            TextBox6.Focus()
        Catch ex As Exception
            ' If any step throws, the form drops back to new-detail mode with no selected row.
            EstadoDetalle = 0
            Linea = -1
            Mensaje("No se pudo cargar el detalle seleccionado: " & ex.Message)
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Maintains the ColSelections list. A plain click on a row header clears it. On a column
    ''' header, Shift extends from the last selected column (last 1, Shift-click 3 adds 2 and 3),
    ''' Ctrl toggles the clicked column, and a plain click selects only that column and unselects
    ''' every row.
    ''' </summary>
    Private Sub DataGrid1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim p As New Point(e.X, e.Y)
        Dim bShiftPressed As Boolean = (Control.ModifierKeys And Keys.Shift) = Keys.Shift
        Dim bCtrlPressed As Boolean = (Control.ModifierKeys And Keys.Control) = Keys.Control
        Dim ht As System.Windows.Forms.DataGrid.HitTestInfo = DataGrid1.HitTest(p)
        If ht.Type = DataGrid.HitTestType.RowHeader AndAlso Not bShiftPressed AndAlso Not bCtrlPressed Then
            ColSelections.Clear()
            Invalidate()
        ElseIf ht.Type = DataGrid.HitTestType.ColumnHeader Then
            Dim i, j As Integer

            If (bShiftPressed AndAlso (ColSelections.Count > 0)) Then
                i = CInt(ColSelections(ColSelections.Count - 1))
                If ht.Column > i Then
                    For j = (i + 1) To ht.Column
                        If Not ColSelections.Contains(j) Then
                            ColSelections.Add(j)
                        End If
                    Next
                ElseIf ht.Column < i Then
                    For j = (i + 1) To ht.Column Step -1
                        If Not ColSelections.Contains(j) Then
                            ColSelections.Add(j)
                        End If
                    Next
                End If
            ElseIf bCtrlPressed Then
                If ColSelections.Contains(ht.Column) Then
                    ColSelections.Remove(ht.Column)
                Else
                    ColSelections.Add(ht.Column)
                End If
            Else
                ColSelections.Clear()
                ClearRowSelections(DataGrid1)
                ColSelections.Add(ht.Column)
            End If
            Invalidate()
            Exit Sub
        ElseIf (ColSelections.Count > 0) And (Not bShiftPressed) And (Not bCtrlPressed) Then
            ' clicks elsewhere in control should clear column selections
            ColSelections.Clear()
            Invalidate()
        End If
        MyBase.OnMouseDown(e)
        ' After base handling, a selected current row clears any column selection made without
        ' modifiers, so row and column selections do not coexist.
        If Not bShiftPressed And Not bCtrlPressed And DataGrid1.IsSelected(DataGrid1.CurrentRowIndex) Then
            If ColSelections.Count > 0 Then
                ColSelections.Clear()
                Invalidate()
            End If
        End If
        DataGrid1.AllowNavigation = False
        DataGrid1.AllowSorting = False
        DataGrid1.AllowDrop = False
    End Sub

    'DataGrid control's current row selection is cleared here
    Private Sub ClearRowSelections(ByVal datag As System.Windows.Forms.DataGrid)
        Dim row As Integer = 0
        Dim dt As DataTable = datag.DataSource
        While row < dt.Rows.Count
            If datag.IsSelected(row) Then datag.UnSelect(row)
            row += 1
        End While
    End Sub

    'This collection will keep track of the column selections
    ReadOnly Property ColSelections() As ArrayList
        Get
            Return _colSelections
        End Get
    End Property
    ''' <summary>
    ''' Makes exactly one detail row the default in the table. A non-zero argument is a 0-based row
    ''' index, for example 2 marks the third row. Without an argument row Linea-1 is marked, so
    ''' Linea 2 marks index 1. If no row matches, as with Linea -1, row 0 is marked instead. On an
    ''' empty table that last assignment throws and is ignored.
    ''' </summary>
    Private Sub Check(Optional ByVal Valor_A_Cambiar As Integer = 0)
        Dim i As Integer
        If Valor_A_Cambiar <> 0 Then


            For i = 0 To tableGasto.Rows.Count - 1
                tableGasto.Rows(i).Item("Predeterminado") = False
            Next
            tableGasto.Rows(Valor_A_Cambiar).Item("Predeterminado") = True
        Else
            Dim actualizo As Boolean = False
            For i = 0 To tableGasto.Rows.Count - 1
                If i = Linea - 1 Then
                    tableGasto.Rows(i).Item("Predeterminado") = True
                    actualizo = True
                Else
                    tableGasto.Rows(i).Item("Predeterminado") = False
                End If
            Next
            If actualizo = False Then
                Try
                    tableGasto.Rows(0).Item("Predeterminado") = True
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid with the detail rows of header Cabecera. tableGasto is re-added to
    ''' myDataSet when Nuevo replaced the set. Reader columns map to table columns, with
    ''' NUMTIPOGASTODET as Codigo and ESTADO as Estado. If reading fails part way, the rows already
    ''' read stay and a message is shown. The style is rebuilt and the grid rebound even then.
    ''' </summary>
    Public Sub CargarColumnas(ByVal Cabecera As Integer)
        Dim id As Long
        Dim rd As SqlClient.SqlDataReader
        Dim rowcont As Integer
        Dim Fila As DataRow
        Try

            id = 0
            If myDataSet.Tables.Contains("TipoGasto") = False Then
                MakeTable()
                myDataSet.Tables.Add(tableGasto)
            End If
            tableGasto.Rows.Clear()
            Try
                rd = Me.sentTipoGasto.DescripcionDet(Cabecera)
                Do While rd.Read
                    rowcont = tableGasto.Rows.Count + 1
                    Fila = tableGasto.NewRow()
                    tableGasto.Rows.Add(Fila)
                    tableGasto.Rows(rowcont - 1).Item("Codigo") = rd.Item("NUMTIPOGASTODET")
                    tableGasto.Rows(rowcont - 1).Item("Descripcion") = rd.Item("DESTIPOGASTODET")
                    tableGasto.Rows(rowcont - 1).Item("Plan de Cuentas") = rd.Item("PLANCUENTAS")
                    tableGasto.Rows(rowcont - 1).Item("Desplancuenta") = rd.Item("DESPLANCUENTA")
                    tableGasto.Rows(rowcont - 1).Item("Predeterminado") = rd.Item("PREDETERMINADO")
                    tableGasto.Rows(rowcont - 1).Item("Estado") = rd.Item("ESTADO")
                Loop
                rd.Close()
            Catch x As Exception
                Mensaje("No se pudo cargar el detalle completo: " & x.Message)
            End Try
        Finally

            MakeDataStyle()
            DataGrid1.DataSource = myDataSet.tables("TipoGasto")


        End Try

    End Sub

    ''' <summary>
    ''' Reloads the detail grid from the database for the header whose internal code is in TextBox1.
    ''' </summary>
    Private Sub CmdCargar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCargar1.Click
        CargarColumnas(Val(TextBox1.Text))
    End Sub

    ''' <summary>
    ''' Runs the detail save whenever txtFocus gains focus; its Text carries the requested step. It
    ''' requires a code, a description and a saved header, meaning TextBox1 is not 0. InsertarDet
    ''' runs when EstadoDetalle is 0 and ModificarDet when it is 2; a failure clears the text so the
    ''' grid is not touched. On "linea" the row is written to the grid, and the second check in this
    ''' same call then clears the editors for the next line.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If TextBox5.Text = "" Then
            Mensaje("Debe cargar un código as su descripción")
            TextBox5.Focus()
            Exit Sub
        End If
        If TextBox6.Text = "" Then
            Mensaje("Debe cargar una descripción")
            TextBox6.Focus()
            Exit Sub
        End If
        If Not Val(TextBox1.Text) = 0 Then
            If EstadoDetalle = 0 Then
                ' TxtConta1.Tag carries the validated account key and CheckBox2.Tag the 1/0 active
                ' flag, both set by their own handlers.
                Dim Si_No As Boolean = Me.sentTipoGasto.InsertarDet(TextBox1.Text, TextBox5.Text, TextBox6.Text, usucodigo, EmpCodigo, TxtConta1.Tag, CheckBox2.Tag) > 0
                If Si_No Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("No se ha guardado el registro")
                    Me.txtFocus.Text = ""
                End If
            End If
            If EstadoDetalle = 2 Then
                Dim Si_No As Boolean = Me.sentTipoGasto.ModificarDet(TextBox1.Text, TextBox5.Text, TextBox6.Text, usucodigo, EmpCodigo, TxtConta1.Tag, CheckBox2.Tag)
                If Si_No Then
                    Mensaje("Registro modificado correctamente")
                Else
                    Mensaje("El registro no se ha modificado")
                    Me.txtFocus.Text = ""
                End If
            End If
            If txtFocus.Text = "linea" Then
                Me.agregarDetalle()
                Me.txtFocus.Text = "agregarNuevoDetalle()"
                Me.txtFocus.Focus()
            End If
            If txtFocus.Text = "agregarNuevoDetalle()" Then
                Me.agregarNuevoDetalle()
            End If
        Else
            Mensaje("No ha seleccionado ningún Tipo de Gasto")
        End If

    End Sub

    ''' <summary>
    ''' Order matters: MakeDataSet writes the row, and MakeDataStyle recreates the "TipoGasto" style
    ''' that EstirarColumna looks up by name.
    ''' </summary>
    Public Sub agregarDetalle()
        MakeDataSet()
        MakeDataStyle()
        EstirarColumna()
    End Sub

    ''' <summary>
    ''' Empties the code, description and account fields for the next line. CheckBox2 keeps its
    ''' state, and MakeDataSet has already left edit mode.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TxtConta1.Text = ""
        TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' Arrow keys cycle focus through TextBox5, TextBox6 and TxtConta1.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Down Then
            TxtConta1.Focus()
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            TextBox6.Focus()
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Down Then
            TextBox5.Focus()
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            TxtConta1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Abandons any grid selection and returns to new-detail mode with empty editors.
    ''' </summary>
    Private Sub CmdNuevo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNuevo1.Click
        TextBox5.Text = ""
        TextBox6.Text = ""
        TxtConta1.Text = ""
        Linea = -1
        EstadoDetalle = 0
        TextBox5.Focus()
    End Sub

    Private Sub CmdGrabar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGrabar1.Click
        GrabarColumnas()
    End Sub

    ''' <summary>
    ''' Triggers the same detail save path that Enter uses in TxtConta1 and CheckBox2.
    ''' </summary>
    Public Sub GrabarColumnas()
        Me.txtFocus.Text = "linea"
        Me.txtFocus.Focus()
    End Sub

    Private Sub CmdBorrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBorrar1.Click
        EliminarColumna()
    End Sub

    ''' <summary>
    ''' Requires a row selected in the grid (Linea above 0). The detail is deleted by header code
    ''' and detail code. On success the table row Linea-1 is removed. Sorting is disabled on the
    ''' grid, so the clicked row index still matches the DataTable index.
    ''' </summary>
    Private Sub EliminarColumna()
        If Linea <= 0 Then
            Mensaje("No ha selecionado ningún detalle para eliminar")
            Exit Sub
        End If
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea eliminar la descripción " + TextBox6.Text.Trim + "?"

        msg.ShowDialog()

        If msg.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            If Me.sentTipoGasto.EliminarDet(TextBox1.Text, TextBox5.Text, EmpCodigo) Then
                tableGasto.Rows.RemoveAt(Linea - 1)
                Linea = -1
                Mensaje("Registro eliminado correctamente")
                TextBox5.Text = ""
                TextBox6.Text = ""
                EstadoDetalle = 0
                TextBox5.Focus()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If

        msg.Dispose()
    End Sub

    ''' <summary>
    ''' A non-empty detail code is looked up among TIPOGASTODET. A code that already exists is
    ''' rejected and the code and description are cleared.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Not TextBox5.Text = "" Then
            If TextBox5.Text.Length = 0 Then
                Exit Sub
            End If
            If funcion.Validar_Tabla("CODTIPOGASTODET", "TIPOGASTODET", "NUMTIPOGASTODET", TextBox5.Text, EmpCodigo) = 0 Then
                Mensaje("Código Nuevo!!!")
                TextBox6.Focus()
            Else
                Mensaje("Código Existe..!!!")
                TextBox5.Text = ""
                TextBox6.Text = ""
                TextBox5.Focus()
            End If
        End If
    End Sub


    Private Sub TxtConta1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtConta1.MouseMove

    End Sub

    ''' <summary>
    ''' The sender is late bound, so any control with Cuenta and Tag works; MouseUp passes TxtConta1
    ''' with Nothing for e. An account number of "0" means no account, with Tag 0 and no
    ''' description. Otherwise Tag becomes the key of a matching account. The extra condition
    ''' appended to the company argument limits the lookup to asentable = 1. A key of 0 resets the
    ''' field and keeps focus there.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        Dim codcuenta As String
        If sender.cuenta <> "0" Then
            sender.tag = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", sender.Cuenta, EmpCodigo & "  and asentable = 1")
            If sender.tag = 0 Then
                Mensaje("La cuenta contable no existe, ingrese otra")
                sender.Reset = True
                sender.Mask = sender.Mask
                sender.Focus()
            Else
                ' Second check on the ASENTABLE flag of the found key. It stops before the
                ' description is read, so DesPlanCuentas keeps its previous value.
                If Val(funcion.Validar_Tabla("ASENTABLE", "PLANCUENTAS", "CODPLANCUENTA", sender.Tag, EmpCodigo)) = 0 Then
                    Mensaje("La cuenta no es imputable, ingrese otra")
                    sender.focus()
                    Exit Sub
                End If
                codcuenta = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", (sender.tag), EmpCodigo)
                DesPlanCuentas = codcuenta
            End If
        Else
            DesPlanCuentas = ""
            sender.tag = 0
        End If
    End Sub

    ''' <summary>
    ''' Opens the account search limited to asentable = 1. On OK, the chosen key goes into
    ''' TxtConta1.Tag and the account number into Cuenta and the displayed text. The dialog is
    ''' disposed after ShowDialog returns.
    ''' </summary>
    Public Sub Buscar_cuenta()
        Dim oBuscarCuenta As New BuscarCuenta
        Dim oFuncion As New Funcion.Funcion
        oBuscarCuenta.Text = "Buscar Cuenta Contable"
        oBuscarCuenta.CargarConoSinAsentables("  and asentable = 1")
        With oBuscarCuenta
            Dim oReader As SqlClient.SqlDataReader = oFuncion.BuscarCuenta(EmpCodigo, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA")
            .Cargar_Datos(oReader)
            oBuscarCuenta.ShowDialog()
            If oBuscarCuenta.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim resultado As parametros = oBuscarCuenta.ResultadoBusqueda
                TxtConta1.Tag = Val(resultado.CodBuscarCuenta)
                TxtConta1.Cuenta = resultado.NumBuscarCuenta
                TxtConta1.SetText(resultado.NumBuscarCuenta)
            End If
        End With
        oBuscarCuenta.Dispose()
    End Sub


    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            TextBox6.Focus()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            TextBox5.Focus()
        End If
    End Sub

    Private Sub TxtConta1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.GotFocus
        MoverLinea(sender, True)
    End Sub

    ''' <summary>
    ''' Enter saves the detail line through txtFocus, and the asterisk (code 42) opens the account
    ''' search.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim ds As DataSet

        If KeyAscii = System.Windows.Forms.Keys.Return Then
            Me.txtFocus.Text = "linea"
            Me.txtFocus.Focus()
        End If
        If KeyAscii = 42 Then
            ds = New DataSet
            Buscar_cuenta()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Keeps Tag at 1 or 0 to match the check state, because InsertarDet and ModificarDet send Tag
    ''' rather than Checked. The caption shows Sí or No.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        With CheckBox2
            If .Checked Then
                .Text = "Sí"
                .Tag = 1
            Else
                .Text = "No"
                .Tag = 0
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enter on the active check saves the detail line through the same txtFocus path.
    ''' </summary>
    Private Sub CheckBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = System.Windows.Forms.Keys.Return Then
            Me.txtFocus.Text = "linea"
            Me.txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtConta1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.TextChanged
    End Sub


    Private Sub DataGrid1_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles DataGrid1.Navigate
    End Sub
    Private Sub DataGrid1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.Validated
    End Sub

End Class
