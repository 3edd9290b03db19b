' A Windows Forms screen for browsing, creating, editing, deleting, searching and reporting branch
' records ("sucursales") of the current company, with all data calls going through one
' SentSucursal.Sucursal instance. Navigation works on a list of codes in dtCodigo: its binding
' position picks the current code, and AsignarDataBinds fetches that code's detail row into the
' controls. The CargarDatos flag marks the list as stale, and VerificarDatos reloads it lazily
' before each move. Button mode (browse or edit) is switched by HabilitarBotones and
' DeshabilitarBotones, and the caption of cmdGrabar tells Grabar and Cancelar whether an insert or
' an edit is in progress. Window state and gradient colours are loaded from and saved to
' ElriVo.xml around the form's lifetime.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Xml
Public Class Sucursal

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de llamar a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Single data-access object for this form; every load, insert, update, delete and zone query
    ''' goes through it.
    ''' </summary>
    Private SentSucursal As New SentSucursal.Sucursal
    ''' <summary>
    ''' Starts True so the first VerificarDatos call in Sucursal_Load fills the code list; set back
    ''' to True after every save, cancel or delete so the next navigation reloads it.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' List of branch codes for the company; the BindingContext position over this table is the
    ''' navigation cursor used by Primero, Anterior, Siguiente and Ultimo.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Detail row(s) for the code currently shown, replaced on every call to AsignarDataBinds or
    ''' AsignarDataBindsBuscar.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Zone list behind FlatComboBox1; CargarZona replaces it with a fresh table each time Limpiar
    ''' runs.
    ''' </summary>
    Private dtZona As DataTable
    ''' <summary>
    ''' Report order passed to informe.infSucursal: 1 after the user types "2" on right-click of
    ''' cmdReporte, otherwise 0.
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' Colour names captured by ColorChanged; stay Nothing until a ColorChanged event fires.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

#Region "  diseño  "
    ''' <summary>
    ''' The names are kept so Sucursal_Closing can write them back. Configuraciones reads them back with
    ''' ColorGuardado.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
  Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        ' Repaints at once so OnPaintBackground draws the gradient with the new colour.
        Me.Refresh()
        ' Color.Name gives the known colour name, or the ARGB hex digits for a colour that has
        ' none.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default solid background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim LGBrush As Brush

        Try
            ' LinearGradientBrush throws on an empty rectangle, for example a 0x0 client area
            ' while minimized; the empty Catch then skips painting for that pass.
            LGBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                  TopLeftColor.Color, _
                  BottomRightColor.Color, _
                  Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(LGBrush, Me.ClientRectangle)

        Catch

        Finally
            ' LGBrush is Nothing here when the constructor threw, so it is only disposed when it
            ' was actually created.
            If (LGBrush IsNot Nothing) Then
                LGBrush.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' A gradient drawn for the old size would be stretched or left partly stale, so every resize
    ''' forces a full repaint.
    ''' </summary>
    Private Sub Sucursal_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder. Under configuration/Usuario, the "add" entry
    ''' keyed by the form name maximizes the window when its value is "1". The keys with the Color1
    ''' and Color2 suffixes hold colour names. If the file is missing, Load throws; if a key is
    ''' missing, the designer default stays.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ubicacionAplicacion As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim sAppPath As String = ubicacionAplicacion.Location
        Dim carpetaAplicacion As String = sAppPath
        carpetaAplicacion = System.IO.Path.GetDirectoryName(sAppPath)
        ' The settings file is looked up next to the running assembly, not in the current working
        ' directory.
        Dim miArchivo As New System.IO.FileInfo(carpetaAplicacion & "\ElriVo.xml")

        Dim miDocumentoXML As New Xml.XmlDocument
        Dim miNodo As XmlNode

        miDocumentoXML.Load(miArchivo.FullName)

        ' Only "add" children of configuration/Usuario are examined; each one is checked against
        ' all three keys, so one entry can set the window state or a colour.
        For Each miNodo In miDocumentoXML.Item("configuration").Item("Usuario")
            If miNodo.Name = "add" Then
                If miNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If miNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' For a form whose Name is X, the three keys looked for are "X", "XColor1" and
                ' "XColor2".
                If miNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(miNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If miNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(miNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Only rewrites entries that already exist in ElriVo.xml; it never adds missing keys. The
    ''' file is saved on every close.
    ''' </summary>
    Private Sub Sucursal_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ubicacionAplicacion As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim sAppPath As String = ubicacionAplicacion.Location
        Dim carpetaAplicacion As String = sAppPath
        carpetaAplicacion = System.IO.Path.GetDirectoryName(sAppPath)
        Dim miArchivo As New System.IO.FileInfo(carpetaAplicacion & "\ElriVo.xml")

        Dim miDocumentoXML As New Xml.XmlDocument
        Dim miNodo As XmlNode

        miDocumentoXML.Load(miArchivo.FullName)
        ' Same walk as in Configuraciones: the current maximized state is stored as "1" or "0",
        ' and the colour entries get the values held in Color1 and Color2.
        For Each miNodo In miDocumentoXML.Item("configuration").Item("Usuario")
            If miNodo.Name = "add" Then
                If miNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        miNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        miNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If miNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    miNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If miNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    miNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving happens after the walk, so the file is written even when no matching entries were
        ' found.
        miDocumentoXML.Save(miArchivo.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; the Escape character (code 27) closes the form,
    ''' which in turn triggers Sucursal_Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()

    End Sub
#End Region

#Region " funciones de botones "
    ''' <summary>
    ''' Browse mode: record and navigation buttons on, Grabar and Cancelar off.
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
    ''' Edit mode, the exact inverse of HabilitarBotones, so the user can only save or cancel while
    ''' a record is being entered or changed.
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
#End Region

#Region " funciones de carga "
    ''' <summary>
    ''' Reloads the code list only when CargarDatos is True, then rebinds the controls to the row at
    ''' the old position.
    ''' </summary>
    Private Sub VerificarDatos()

        If CargarDatos Then
            ' The position is read before dtCodigo is replaced, because the BindingContext entry
            ' is tied to the table object and the new table gets its own manager.
            Dim posicion As Integer = BindingContext.Item(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = SentSucursal.DsRecorrerCodigo(EmpCodigo)
            ' Restoring by index keeps the user near where they were; if the list shrank, for
            ' example from 5 rows to 3 while at index 4, the currency manager keeps the position
            ' inside the new row range.
            BindingContext.Item(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If

    End Sub
    ''' <summary>
    ''' Resets every input to the empty new-record state and reloads the zone combo.
    ''' </summary>
    Private Sub Limpiar()

        ' A Tag of 0 marks "no record loaded"; Eliminar checks this before deleting.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox7.Tag = 0
        Label10.Text = ""
        cboDepositoCentral.Checked = False
        CheckBox1.Checked = False
        ' CargarZona or SelectedIndex = 0 can throw, for example when the zone list is empty, so
        ' index 0 does not exist; the exception is dropped and the combo is left as it is.
        Try
            CargarZona()
            FlatComboBox1.SelectedIndex = 0
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Must run before Limpiar and VerificarDatos, because it creates the three DataTables they
    ''' read and clear.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtZona = New DataTable("ZONA")

        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Zona"
        Label4.Text = "Direccion"
        Label5.Text = "Telefono"
        Label7.Text = "Pertenece a la sucursal"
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
        cboDepositoCentral.Checked = False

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
        ' Hooked here rather than with Handles, so Salir only takes part in key handling after
        ' Texto has run.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub
#End Region

#Region " formularios "
    ''' <summary>
    ''' The order matters: tables are created (Texto), inputs and zones are set (Limpiar), settings
    ''' are applied (Configuraciones), buttons go to browse mode, and only then is the code list
    ''' loaded and the first record bound.
    ''' </summary>
    Private Sub Sucursal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()

    End Sub
#End Region

#Region " botones "
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub
    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infSucursal()
    End Sub
#End Region

#Region " procedimientos de botones "
    ''' <summary>
    ''' Switches to edit mode with empty fields; cmdGrabar keeps the caption "&amp;Grabar", which
    ''' Grabar reads as an insert.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' The code field is locked because an edit keeps the existing code; the changed caption is
    ''' what makes Grabar call Modificar instead of Insertar, and Cancelar reload the record.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Requires a non-blank code and description (after trimming); on a failed check or a failed
    ''' data call it returns early, leaving the form in edit mode so the user can correct and retry.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Call Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Call Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
            Exit Sub
        End If
        Dim retorno As Boolean
        ' The caption set by Nuevo or Modificar is the only mode flag; for example, after
        ' Modificar the text is "&Grabar Mod.", so this test is False and the update branch runs.
        If cmdGrabar.Text = "&Grabar" Then
            ' The zone comes from the combo's SelectedValue, the parent branch code from
            ' TextBox7.Tag, and the two flags from cboDepositoCentral.Checked and CheckBox1.Tag,
            ' which CheckBox1_CheckedChanged keeps at 1 or 0.
            retorno = SentSucursal.Insertar(TextBox1.Text, TextBox2.Text, FlatComboBox1.SelectedValue, TextBox4.Text, TextBox5.Text, UsuCodigo, EmpCodigo, TextBox7.Tag, cboDepositoCentral.Checked, CheckBox1.Tag)
            If retorno Then
                Call Mensaje("Registro guardado correctamente")
            Else
                Call Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            ' Val(TextBox1.Tag) is the internal key of the record being edited, bound there by
            ' AsignarDataBinds or set by Buscar.
            retorno = SentSucursal.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, FlatComboBox1.SelectedValue, TextBox4.Text, TextBox5.Text, UsuCodigo, EmpCodigo, TextBox7.Tag, cboDepositoCentral.Checked, CheckBox1.Tag)
            If retorno Then
                Call Mensaje("Registro Modificado")
            Else
                Call Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Marks the list stale so the next VerificarDatos, either here or on the next navigation,
        ' reloads it with the saved changes.
        CargarDatos = True
        ' After an edit, the saved values stay on screen and only the caption is reset; after an
        ' insert, the list is reloaded and the cursor is moved to its last row.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
            AsignarDataBinds()
        End If

    End Sub
    ''' <summary>
    ''' Leaves edit mode without saving: an edit reloads the original record by its key, and an
    ''' abandoned new record is cleared before the list is rebound at the current position.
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
    ''' Does nothing unless a record is loaded (Tag not 0); after a confirmed, successful delete it
    ''' clears the fields and reloads the list, so the cursor moves to a remaining row.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim miMensaje As New frmMensaje
            miMensaje.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            miMensaje.ShowDialog()
            If miMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                If SentSucursal.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    Call Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Call Mensaje("Registro Eliminado")
                Else
                    Call Mensaje("Registro no fue Eliminado")
                End If
            End If
            ' The dialog is disposed whether the user answered Yes or not.
            miMensaje.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Every navigation step first reloads the list if it is stale, then moves the position, then
    ''' rebinds, so the controls always show the row the cursor points at.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        ' The currency manager keeps the position in range, so at row 0 Anterior stays on row 0;
        ' Siguiente on the last row behaves the same way.
        BindingContext.Item(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Opens the shared search over branches joined to their zones for this company; a non-zero
    ''' Campo_clave_tablas afterwards is the key the user picked.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("SUCURSAL S LEFT OUTER JOIN ZONA Z ON S.CODZONA = Z.CODZONA", "S.DESSUCURSAL", "S.CODSUCURSAL", "S.NUMSUCURSAL", "Buscar Sucursal", "S.CODEMPRESA = ", "", "", "ISNULL(RTRIM(Z.DESZONA),' ')", "Zona", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            ' Setting the Tag makes the found record the target of a later Modificar, Cancelar or
            ' Eliminar; the navigation position in dtCodigo is not moved.
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
#End Region

#Region " data bind "

    ''' <summary>
    ''' Removes every binding this form creates, so a control is never bound twice to the same
    ''' property when AsignarDataBinds runs again.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        Label10.DataBindings.Clear()
        FlatComboBox1.DataBindings.Clear()
        cboDepositoCentral.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Pushes the current row into the controls in two steps: the code from dtCodigo's current
    ''' position goes into TextBox1.Tag, then that code is used to fetch the detail table that fills
    ''' the other fields.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()

        ' This binding has to be added before DsRecorrerDescripcion is called, because it is what
        ' puts the current code into TextBox1.Tag.
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODSUCURSAL"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentSucursal.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRECCION"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "TELEFONO"))
        FlatComboBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODZONA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSALPERTENECE"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALPERTENECE"))
        Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALPERTENECE"))

        ' A zone code of 0 (or empty) leaves the combo with no selection; otherwise the zone is
        ' picked by value.
        If Val(FlatComboBox1.Tag) <> 0 Then
            FlatComboBox1.SelectedValue = Val(FlatComboBox1.Tag)
        Else
            FlatComboBox1.SelectedIndex = -1
        End If
        ' Flags come in through Tag and are turned into Checked by value: for example, ESTADO2 = 1
        ' checks the box and 0 clears it.
        cboDepositoCentral.DataBindings.Add(New Binding("Tag", dtDescripcion, "ESTADO2"))
        If Val(cboDepositoCentral.Tag) = 0 Then
            cboDepositoCentral.Checked = False
        Else
            cboDepositoCentral.Checked = True
        End If
        CheckBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "ESTADO3"))
        If Val(CheckBox1.Tag) = 0 Then
            CheckBox1.Checked = False
        Else
            CheckBox1.Checked = True
        End If
        ' The bindings are removed again once the values are in place; the controls keep those
        ' values, but edits no longer write back into dtCodigo or dtDescripcion.
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same filling as AsignarDataBinds, but for a key given directly (from Buscar or Cancelar)
    ''' instead of dtCodigo's position; TextBox1.Tag is not rebound, so the caller must already have
    ''' set it.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentSucursal.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRECCION"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "TELEFONO"))
        FlatComboBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODZONA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSALPERTENECE"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALPERTENECE"))
        Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALPERTENECE"))

        If Val(FlatComboBox1.Tag) <> 0 Then
            FlatComboBox1.SelectedValue = Val(FlatComboBox1.Tag)
        Else
            FlatComboBox1.SelectedIndex = -1
        End If
        cboDepositoCentral.DataBindings.Add(New Binding("Tag", dtDescripcion, "ESTADO2"))
        If Val(cboDepositoCentral.Tag) = 0 Then
            cboDepositoCentral.Checked = False
        Else
            cboDepositoCentral.Checked = True
        End If
        CheckBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "ESTADO3"))
        If Val(CheckBox1.Tag) = 0 Then
            CheckBox1.Checked = False
        Else
            CheckBox1.Checked = True
        End If
        LimpiarDatabinds()
    End Sub
#End Region
#Region " pasar foco "
    ''' <summary>
    ''' Same pattern in every field: a character that is not in StringCadena is swallowed by setting
    ''' Handled, and Enter moves focus along TextBox1, TextBox2, FlatComboBox1, TextBox4, TextBox5,
    ''' TextBox7, cmdGrabar.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the typed character is not found in StringCadena; KeyAscii is then
        ' set to 0 as a marker so the check below swallows the key.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                FlatComboBox1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Arrow keys move focus through the same fields; Down from TextBox7 wraps to TextBox1, and Up
    ''' from TextBox1 goes to TextBox5.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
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
                FlatComboBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub FlatComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlatComboBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                FlatComboBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

#End Region
#Region " Validacion "
    ''' <summary>
    ''' Runs once focus leaves the code field; whatever text funcion.crear_validated_codigo returns
    ''' is passed straight to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Call Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub
#End Region

    ''' <summary>
    ''' Opens the branch report in a new maximized viewer window, using the order chosen through the
    ''' right-click on cmdReporte.
    ''' </summary>
    Private Sub infSucursal()
        Ver = New VerInformes()
        reporte = New Reportes.infSucursal()
        ' tipo is read at the moment of the click, so it must be set by a right-click before the
        ' left-click that opens the report.
        reporte.SetDataSource(informe.infSucursal(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' A right-click only chooses the report order and does not open the report; exactly "2" means
    ''' numeric order (tipo = 1), and any other answer, including a cancelled prompt, gives 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim entrada As String = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If entrada = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If

    End Sub
    ''' <summary>
    ''' Replaces the zone list for the company and rebinds the combo, so the SelectedValue that
    ''' Grabar sends is the CODIGO column and the text shown is DESCRIPCION.
    ''' </summary>
    Private Sub CargarZona()
        ' Rows are cleared only when the old table has any, then the reference is replaced with
        ' the newly returned table.
        If dtZona.Rows.Count > 0 Then dtZona.Rows.Clear()
        dtZona = SentSucursal.Zona(EmpCodigo)
        FlatComboBox1.DataSource = dtZona
        FlatComboBox1.ValueMember = "CODIGO"
        FlatComboBox1.DisplayMember = "DESCRIPCION"
    End Sub

    ''' <summary>
    ''' Checks the parent-branch number typed in TextBox7; the text returned by
    ''' funcion.validacion_codigo_tabla_dependiente goes to Mensaje, and Label10 is passed in with
    ''' the other controls.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label10, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Same filter as the other fields, plus the '*' character (code 42), which opens a branch
    ''' search and fills the parent code, number and description; the '*' itself is then swallowed.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdGrabar.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "RTRIM(NUMSUCURSAL)", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    ' The Tag holds the internal key that Grabar sends as the parent branch, while
                    ' the Text shows the branch number returned by the search.
                    TextBox7.Tag = Campo_clave_tablas
                    TextBox7.Text = Campo_numero_tablas
                    Label10.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Keeps CheckBox1.Tag at 1 or 0 in step with Checked, because Grabar sends the Tag and not the
    ''' Checked value; this also runs when AsignarDataBinds sets Checked from ESTADO3.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        With CheckBox1
            If .Checked Then
                .Tag = 1
            Else
                .Tag = 0
            End If
        End With
    End Sub
End Class
