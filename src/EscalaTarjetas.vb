' A Windows form for browsing and editing ESCALATARJETAS records of the current company
' (EmpCodigo), each with a code, a description and six PORCENTAJE/TOPEIMPORTE pairs. dtCodigo
' holds the list that the navigation buttons move through. For the current key, AsignarDataBinds
' loads dtDescripcion, briefly binds the text boxes to it and then removes the bindings, so the
' boxes keep a detached copy that Grabar sends back through Insertar or Modificar. CargarDatos
' marks the list as stale after a save, cancel or delete, and VerificarDatos reloads it before the
' next move. The buttons switch between browse and edit mode, cmdGrabar's caption tells Grabar
' whether to insert or modify, and the gradient colours and window state are read from and written
' back to ElriVo.xml beside the assembly.
Option Explicit On 

Imports SentEscalaTarjeta.escalatarjeta
Imports Stock.Principal
Imports WinPopup.WinPopup
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.Reflection

Public Class EscalaTarjetas

    ''' <summary>
    ''' DsRecorrerCodigo, DsRecorrerDescripcion, Insertar, Modificar and Eliminar are all called on
    ''' this one instance.
    ''' </summary>
    Private SentEscalaTarjeta As New SentEscalaTarjeta.EscalaTarjeta 'nombre de la sentencia
    ''' <summary>
    ''' Stale-list flag. It starts True so the first VerificarDatos in Load fills dtCodigo, and
    ''' Grabar, Cancelar and Eliminar set it back to True so the next navigation reloads from the
    ''' database. VerificarDatos is the only place that sets it to False.
    ''' </summary>
    Dim CargarDatos As Boolean = True 'nombre del getcodigo
    ''' <summary>
    ''' List of records for EmpCodigo. Its BindingContext position is the form's current record, and
    ''' its CODESCALA column supplies the key that AsignarDataBinds copies into TextBox1.Tag.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Detail rows for one key, fetched again by AsignarDataBinds and AsignarDataBindsBuscar and
    ''' bound to the boxes only while those methods run.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Colour names stored by ColorChanged and written by EscalaTarjetas_Closing; nothing else in
    ''' this class assigns them.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Repaints with the new colours and keeps their names in Color1 and Color2, which EscalaTarjetas_Closing
    ''' writes to the settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' An empty client rectangle, as when the form is minimised, makes the LinearGradientBrush
    ''' constructor throw; the empty Catch drops that and nothing is painted. The brush is disposed
    ''' in Finally whether painting succeeded or not.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        'Paint the background on a linear gradient brush
        Dim gr As System.Drawing.Brush = Nothing
        Try
            gr = New System.Drawing.Drawing2D.LinearGradientBrush _
                (Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gr, Me.ClientRectangle)
        Catch
        Finally
            If Not gr Is Nothing Then gr.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is computed from the client rectangle, so a resize needs a full repaint to
    ''' spread it over the new size.
    ''' </summary>
    Private Sub EscalaTarjetas_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Under configuration/Usuario,
    ''' the add element keyed by the form name sets the window state ("1" means maximised, anything
    ''' else normal). The keys with suffix Color1 and Color2 give the gradient colours by name. A
    ''' missing file, or a missing configuration or Usuario element, throws out of this method and
    ''' so out of Load.
    ''' </summary>
    Private Sub Configuraciones()
        'Configuraciones del Color de Pantalla
        Dim a As Assembly = Assembly.GetExecutingAssembly()
        Dim Directorio As String = a.Location
        Dim f As FileInfo
        ' The path is built from the assembly's own location, so the settings file must sit in the
        ' folder of the assembly that contains this form, whatever the working directory is.
        f = New FileInfo(System.IO.Path.GetDirectoryName(Directorio) & "\ElriVo.xml")
        Dim d As New XmlDocument()
        d.Load(f.FullName)

        ' Walks the children of Usuario; comments and other non-add nodes fail the Name test and
        ' are skipped. An add element without a key or value attribute makes GetNamedItem return
        ' Nothing, and the access then throws.
        For Each n As XmlNode In d("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Example: if Me.Name is EscalaTarjetas, key EscalaTarjetas with value 1
                    ' maximises the form, and value 0 or any other text gives a normal window.
                    If n.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If n.Attributes.GetNamedItem("key").Value = (Me.Name.ToString() & "Color1") Then
                    ' The stored text is whatever Color.Name produced in ColorChanged, such as Red
                    ' for a known colour or the ARGB hex digits for a custom one.
                    TopLeftColor.Color = ColorGuardado(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If n.Attributes.GetNamedItem("key").Value = (Me.Name.ToString() & "Color2") Then
                    BottomRightColor.Color = ColorGuardado(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the window state and colours back into the same ElriVo.xml nodes that Configuraciones
    ''' reads, then saves the file. Only add elements that already exist are updated; a key missing
    ''' from the file is not created. As in Configuraciones, a missing file or element throws, here
    ''' while the form is closing.
    ''' </summary>
    Private Sub EscalaTarjetas_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Configuraciones del Color de Pantalla
        Dim a As Assembly = Assembly.GetExecutingAssembly()
        Dim Directorio As String = a.Location
        Dim f As FileInfo
        f = New FileInfo(System.IO.Path.GetDirectoryName(Directorio) & "\ElriVo.xml")
        Dim d As New XmlDocument()
        d.Load(f.FullName)

        For Each n As XmlNode In d("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Stored as 1 for maximised and 0 otherwise, the two cases Configuraciones
                    ' tells apart; a minimised form is saved as 0.
                    If Me.WindowState = FormWindowState.Maximized Then
                        n.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        n.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' If neither colour picker changed during this session, Color1 and Color2 still
                ' hold their initial value when written here.
                If n.Attributes.GetNamedItem("key").Value = Me.Name & "Color1" Then
                    n.Attributes.GetNamedItem("value").Value = Color1
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name & "Color2" Then
                    n.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves the whole document back over the path it was loaded from.
        d.Save(f.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by AddHandler in Texto, not by Handles; character 27 is
    ''' Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Salir
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then 'Presiono ESC
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: every button is enabled except cmdGrabar and cmdCancelar. DeshabilitarBotones
    ''' is its exact inverse.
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
    End Sub
    ''' <summary>
    ''' Edit mode: only cmdGrabar and cmdCancelar stay usable, so the user must save or cancel
    ''' before navigating, searching or deleting.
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
    End Sub

    ''' <summary>
    ''' Reloads dtCodigo only when CargarDatos is set, keeps the row index across the reload, then
    ''' shows that row. BindingContext is keyed by the table object, so the position read before the
    ''' reload belongs to the old table and is reapplied to the new table's manager. The
    ''' CurrencyManager clamps it into range, so position 3 on a reloaded list of 3 rows becomes 2.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then 'para cargar los datos
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = SentEscalaTarjeta.DsRecorrerCodigo(EmpCodigo)
            BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Empties every input and resets TextBox1.Tag to 0, the value Eliminar treats as no record
    ''' selected. Because AsignarDataBinds removes its bindings before returning, clearing the boxes
    ''' does not change dtCodigo or dtDescripcion.
    ''' </summary>
    Private Sub Limpiar() 'agregar los datos de las cajas de texto
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
    End Sub


    ''' <summary>
    ''' Besides captions, tooltips and decimal places, this creates dtCodigo and dtDescripcion. It
    ''' must therefore run before VerificarDatos or either binding method, which call Rows.Clear or
    ''' Clear on those tables. PORCENTAJE boxes (TxtMoneda2, 3, 5, 7, 9, 11) get CANDECIMALESIMPORTE
    ''' places and TOPEIMPORTE boxes (TxtMoneda1, 4, 6, 8, 10, 12) get 0.
    ''' </summary>
    Private Sub Texto() 'para cargar los textos que se muestran
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripcion"
        Label3.Text = "Porcentaje"
        Label4.Text = "Importe Tope"
        Label5.Text = "Importe Tope2"
        Label6.Text = "Porcentaje2"
        Label7.Text = "Importe Tope3"
        Label8.Text = "Porcentaje3"
        Label9.Text = "Importe Tope4"
        Label10.Text = "Porcentaje4"
        Label11.Text = "Importe Tope5"
        Label12.Text = "Porcentaje5"
        Label13.Text = "Importe Tope6"
        Label14.Text = "Porcentaje6"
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

        'asignamos el Tipo de formato a las cajas de texto de moneda
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda1.TxtMonedaDecimales = CStr(0)
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda4.TxtMonedaDecimales = CStr(0)
        TxtMoneda5.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda6.TxtMonedaDecimales = CStr(0)
        TxtMoneda7.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda8.TxtMonedaDecimales = CStr(0)
        TxtMoneda9.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda10.TxtMonedaDecimales = CStr(0)
        TxtMoneda11.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda12.TxtMonedaDecimales = CStr(0)

        'evento que realiza la funcion del cuadro de texto
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: Texto creates the tables that VerificarDatos fills, and HabilitarBotones puts
    ''' the form in browse mode before the first record is shown. Configuraciones throws if
    ''' ElriVo.xml or its configuration/Usuario nodes are missing, and the rest of Load is then not
    ''' reached.
    ''' </summary>
    Private Sub EscalaTarjetas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Texto()
        'Configuraciones
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' Each button handler only forwards to the routine of the same name below, where the logic
    ''' lives.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub


    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        'eliminar
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    '#################################[ CODIGO PERSONALIZADO ]################################
    Private Sub Nuevo()
        ' Edit mode with empty boxes and Tag 0; cmdGrabar keeps its &Grabar caption, and that
        ' caption is what makes Grabar insert.
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Switches Grabar to the modify path through the caption: Grabar and Cancelar compare
    ''' cmdGrabar.Text with "&amp;Grabar Mod." to choose their path, and both restore "&amp;Grabar"
    ''' afterwards. TextBox1 is made read-only so the code can't change while the record keyed by
    ''' TextBox1.Tag is edited; Grabar and Cancelar make it editable again.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Saves the boxes as a new record, or as changes to the record keyed by TextBox1.Tag,
    ''' depending on cmdGrabar's caption. A failed save exits while still in edit mode, so the user
    ''' can correct the data and retry, or cancel. On success it returns to browse mode, marks the
    ''' list stale and moves the list position to the saved record.
    ''' </summary>
    Private Sub Grabar()
        ' A blank or whitespace-only code stops the save before any database call.
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código", Nothing)
            TextBox1.Focus()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then
            'Variable que captura si salio bien la grabacion
            'Esta sentencia se encuentra en la capa del mediador
            Dim Grabo As Boolean = SentEscalaTarjeta.Insertar(TextBox1.Text, TextBox2.Text, TxtMoneda2.Text, TxtMoneda1.Text, TxtMoneda3.Text, TxtMoneda4.Text, TxtMoneda5.Text, TxtMoneda6.Text, TxtMoneda7.Text, TxtMoneda8.Text, TxtMoneda9.Text, TxtMoneda10.Text, TxtMoneda11.Text, TxtMoneda12.Text, UsuCodigo, EmpCodigo)
            If Grabo = True Then 'si la grabacion fue exitosa
                Mensaje("Registro guardado correctamente", Nothing)
            Else
                Mensaje("El registro no se ha guardado", Nothing)
                Exit Sub
            End If
        Else
            ' Same argument order as Insertar, with the record key from TextBox1.Tag in front.
            Dim Modifico As Boolean = SentEscalaTarjeta.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, TxtMoneda2.Text, TxtMoneda1.Text, TxtMoneda3.Text, TxtMoneda4.Text, TxtMoneda5.Text, TxtMoneda6.Text, TxtMoneda7.Text, TxtMoneda8.Text, TxtMoneda9.Text, TxtMoneda10.Text, TxtMoneda11.Text, TxtMoneda12.Text, UsuCodigo, EmpCodigo)
            If Modifico = True Then
                Mensaje("Registro Modificado", Nothing)
            Else
                Mensaje("Registro No se Modifico", Nothing)
                Exit Sub
            End If

        End If
        ' Browse mode is restored only after a successful save; both failure branches exit above.
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Forces the next VerificarDatos to reload, so the saved values appear in the list.
        CargarDatos = True
        'para que no se deshaga el cambio realizado si esta modificando se define a todo con nulo
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            ' After an insert: clear the boxes, reload the list, then show its last row, so that
            ' Tag holds that row's key for the search below.
            Limpiar()
            VerificarDatos()
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If

        'recargar los datos ...
        Dim I As Long
        ' Finds the list index of the record whose codEscala equals Tag. Example: codEscala values
        ' 4, 7, 9 with Tag 7 exit with I = 2, giving position 1. With no match the loop ends with
        ' I = Count + 1, the position is set to Count, and the CurrencyManager clamps it to the
        ' last row. The boxes are not rebound here.
        For I = 1 To dtCodigo.Rows.Count
            ' DataTable column lookup by name ignores case when there is no exact match, so
            ' codEscala finds the CODESCALA column.
            If dtCodigo.Rows(I - 1).Item("codEscala") = Val(TextBox1.Tag) Then Exit For
        Next
        BindingContext(dtCodigo).Position = (I - 1)
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. When modifying, the record keyed by TextBox1.Tag is read
    ''' again from the database, replacing whatever was typed. When inserting, the boxes are cleared
    ''' and, since CargarDatos was just set, VerificarDatos reloads the list and shows the row at
    ''' the current position.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        'para que no se deshaga el cambio realizado si esta modificando se define a todo con nulo
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            ' Refills the boxes for this key; the list position that AsignarDataBindsBuscar then
            ' sets is found from Campo_clave_tablas.
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the record keyed by TextBox1.Tag after a Yes in the frmMensaje dialog. A Tag of 0,
    ''' as left by Limpiar, skips everything except the final focus move. On success the boxes are
    ''' cleared and the list reloaded at the old index, which is clamped when the deleted row was
    ''' the last.
    ''' </summary>
    Private Sub Eliminar()
        'eliminar
        If Val(TextBox1.Tag) <> 0 Then
            Dim eleccion As New frmMensaje
            eleccion.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            eleccion.ShowDialog()
            If eleccion.DialogResult = DialogResult.Yes Then
                If SentEscalaTarjeta.Eliminar(CType(Val(TextBox1.Tag), Long), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado", Nothing)
                Else
                    Mensaje("Registro no fue Eliminado", Nothing)
                End If
            End If
            ' Disposed on every path after ShowDialog, whatever the answer.
            eleccion.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation routine first lets VerificarDatos apply any pending reload, then moves the
    ''' dtCodigo position and calls AsignarDataBinds. The boxes are not left bound, so without that
    ''' call they would keep showing the previous record.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' On the first row the CurrencyManager keeps the position at 0, so this just shows the
        ' same record again; Siguiente on the last row behaves the same way.
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Calls Buscar_Tabla with the table name, the description, key and code column names and a
    ''' caption, then reads Campo_clave_tablas. A value of 0 leaves the form unchanged; any other
    ''' value becomes TextBox1.Tag and its record is loaded.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("ESCALATARJETAS", _
                     "DESESCALA", _
                     "CODESCALA", _
                     "NUMESCALA", _
                     "Buscar Escala", _
                     "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If

    End Sub

    ''' <summary>
    ''' Removes every binding from the form and the fourteen input controls. Both binding methods
    ''' call it first, so bindings don't accumulate, and last, so the controls keep a copy of the
    ''' values. Later typing or Limpiar therefore never writes into dtCodigo or dtDescripcion.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        'Cargar Datas Binds
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()

        TxtMoneda2.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Shows the record at the current dtCodigo position. Binding Tag to CODESCALA copies that
    ''' row's key into TextBox1.Tag, and that key is used to fetch the record's details into a fresh
    ''' dtDescripcion. The boxes are bound to its first row, formatted, and unbound again at the
    ''' end.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, _
                                              "CODESCALA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentEscalaTarjeta.DsRecorrerDescripcion(CType(Val(TextBox1.Tag), Long))

        ' Column map, the same in AsignarDataBindsBuscar: TextBox1 NUMESCALA, TextBox2 DESESCALA,
        ' TxtMoneda2 PORCENTAJE, TxtMoneda1 TOPEIMPORTE, then TxtMoneda3 to 12 alternating
        ' PORCENTAJEn and TOPEIMPORTEn for n = 2 to 6.
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                      "NUMESCALA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                              "DESESCALA"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                              "PORCENTAJE"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                             "TOPEIMPORTE"))

        TxtMoneda3.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                             "PORCENTAJE2"))
        TxtMoneda4.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                             "TOPEIMPORTE2"))
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                             "PORCENTAJE3"))
        TxtMoneda6.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                             "TOPEIMPORTE3"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                             "PORCENTAJE4"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                             "TOPEIMPORTE4"))
        TxtMoneda9.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                             "PORCENTAJE5"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                            "TOPEIMPORTE5"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                            "PORCENTAJE6"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                            "TOPEIMPORTE6"))

        'asignamos el Tipo de formato a las cajas de texto de moneda
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        ' PORCENTAJE boxes get CANDECIMALESIMPORTE places and TOPEIMPORTE boxes 0, the same split
        ' Texto applies, set again on every load.
        TxtMoneda1.TxtMonedaDecimales = CStr(0)
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda4.TxtMonedaDecimales = CStr(0)
        TxtMoneda5.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda6.TxtMonedaDecimales = CStr(0)
        TxtMoneda7.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda8.TxtMonedaDecimales = CStr(0)
        TxtMoneda9.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda10.TxtMonedaDecimales = CStr(0)
        TxtMoneda11.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda12.TxtMonedaDecimales = CStr(0)

        'convertimos el valor de la caja de texto(move) a un valor normal de la db
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        ' TextoSQL runs on the six TOPEIMPORTE boxes and then on the six PORCENTAJE boxes, each
        ' with its own current text, while the bindings are still attached.
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)


        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Loads the record with key parametro into the boxes without going through the dtCodigo
    ''' position, then moves that position to the matching row so later navigation continues from
    ''' there. Unlike AsignarDataBinds it does not bind TextBox1.Tag; Buscar sets Tag before
    ''' calling, and Cancelar keeps the Tag it already has.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)

        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentEscalaTarjeta.DsRecorrerDescripcion(parametro)

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                     "NUMESCALA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                              "DESESCALA"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                             "PORCENTAJE"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                               "TOPEIMPORTE"))

        TxtMoneda3.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                               "PORCENTAJE2"))
        TxtMoneda4.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                              "TOPEIMPORTE2"))
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                             "PORCENTAJE3"))
        TxtMoneda6.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                              "TOPEIMPORTE3"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                             "PORCENTAJE4"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                              "TOPEIMPORTE4"))
        TxtMoneda9.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                             "PORCENTAJE5"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                            "TOPEIMPORTE5"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                            "PORCENTAJE6"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, _
                                            "TOPEIMPORTE6"))

        'asignamos el Tipo de formato a las cajas de texto de moneda
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda1.TxtMonedaDecimales = CStr(0)
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda4.TxtMonedaDecimales = CStr(0)
        TxtMoneda5.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda6.TxtMonedaDecimales = CStr(0)
        TxtMoneda7.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda8.TxtMonedaDecimales = CStr(0)
        TxtMoneda9.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda10.TxtMonedaDecimales = CStr(0)
        TxtMoneda11.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda12.TxtMonedaDecimales = CStr(0)

        'convertimos el valor de la caja de texto(move) a un valor normal de la db
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)


        LimpiarDatabinds()

        'recargar los datos ...
        Dim I As Long
        For I = 1 To dtCodigo.Rows.Count
            If dtCodigo.Rows(I - 1).Item("codEscala") = Campo_clave_tablas Then Exit For
        Next
        BindingContext(dtCodigo).Position = (I - 1)

    End Sub

#Region "eventos del control"


    ''' <summary>
    ''' Every KeyPress handler below follows one pattern: a character not found in StringCadena is
    ''' swallowed by setting Handled, and Enter, if StringCadena contains it, moves focus on. Enter
    ''' order: TextBox1 to TextBox2 to cmdGrabar, and TxtMoneda2, 1, 3, 4 and on through 12, then
    ''' cmdGrabar.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the character is absent; KeyAscii is set to 0 only to carry that
        ' rejection to the test at the end.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'presiono Enter
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter here goes straight to cmdGrabar and skips the amount boxes; the arrow keys still reach
    ''' them.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'presiono Enter
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'presiono Enter
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'presiono Enter
                TxtMoneda3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'presiono Enter
                TxtMoneda4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'presiono Enter
                TxtMoneda5.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'presiono Enter
                TxtMoneda6.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'presiono Enter
                TxtMoneda7.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'presiono Enter
                TxtMoneda8.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'presiono Enter
                TxtMoneda9.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'presiono Enter
                TxtMoneda10.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'presiono Enter
                TxtMoneda11.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'presiono Enter
                TxtMoneda12.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'presiono Enter
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus around a ring: TextBox1, TextBox2, TxtMoneda2, TxtMoneda1,
    ''' then TxtMoneda3 to 12, and back to TextBox1. Up on TextBox1 therefore goes to TxtMoneda12.
    ''' Handled marks the arrow as consumed.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda12.Focus()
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
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda7.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda8.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda9.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda11.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda10.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda12.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down on the last amount box wraps to TextBox1, closing the ring.
    ''' </summary>
    Private Sub TxtMoneda12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Fires each time focus leaves TextBox1 and validation succeeds, including while the box is
    ''' read-only during a modify. What is checked is decided by funcion.crear_validated_codigo, and
    ''' its returned text goes to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "CODESCALA", "ESCALATARJETAS", "NUMESCALA", EmpCodigo), Nothing)

    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

End Class
