' A Windows Forms editor for department records, each with a code, a description and a country,
' read and written through one SentDepartamento object. On load it creates the working tables,
' fills the country list, restores window state and gradient colours from ElriVo.xml, and loads
' the list of department keys. Navigation moves the BindingContext position over that key list;
' each move fetches the matching row into a detail table, copies its fields into the controls by
' binding, then unbinds at once. The caption of cmdGrabar tells Grabar and Cancelar whether an
' insert or an update is in progress. The CargarDatos flag marks when the key list must be
' reloaded, and closing writes window state and colours back to the same XML file.
Imports System.IO
Imports System.Xml
Imports System.Reflection

Public Class Departamento
    ''' <summary>
    ''' The single data-access object behind every read and write of departments and countries on
    ''' this form.
    ''' </summary>
    Dim SentDepartamento As New SentDepartamento.Departamento
    ''' <summary>
    ''' Starts True so the first VerificarDatos call from Load fetches the key list; saving,
    ''' cancelling and deleting set it True again.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Key list whose BindingContext position is the current record; it is replaced by a new table
    ''' on every reload.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Detail rows for one key, refilled by AsignarDataBinds and AsignarDataBindsBuscar.
    ''' </summary>
    Private dtDescripcion As DataTable
    Private dtCargarPais As DataTable
    ''' <summary>
    ''' Report order passed to informe.infDepartamento: 0 by default, 1 after the user enters 2 on a
    ''' right-click of cmdReporte.
    ''' </summary>
    Private tipo As Integer

    ''' <summary>
    ''' Only ColorChanged assigns these, and the Closing handler writes them back to ElriVo.xml.
    ''' </summary>
    Private Color1, Color2 As String

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Call refresh here to repaint our wonderful background
        Me.Refresh()

        ' The colour name is kept so Configuraciones can restore it later through ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from the top-left colour to the bottom-right colour. Exceptions
    ''' are swallowed, for example the one LinearGradientBrush throws for a zero-sized client area
    ''' when the form is minimized.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim gradientBrush As Brush

        Try
            ' Create a Linear Gradient Brush object based on our picked colors.
            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' Draw a filled rectangle over the Window area with our gradient brush.
            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
        Catch
            ' Do nothing if an error occurres.
        Finally
            ' The brush stays Nothing when its constructor threw, so it is disposed only if it was
            ' created.
            If gradientBrush Is Nothing = False Then
                gradientBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so every size change needs a full repaint.
    ''' </summary>
    Private Sub Departamento_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' Call refresh to throw off the Paint event to repaint our background
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder and expects configuration/Usuario to exist.
    ''' Each "add" entry is matched by key: the form name gives the window state ("1" means
    ''' maximized), and the form name plus Color1 or Color2 gives the gradient colours. Missing keys
    ''' leave the designer values in place.
    ''' </summary>
    Private Sub Configuraciones()

        Dim ensamblado As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim v As String = ensamblado.Location
        Dim Director As String = v
        Director = Path.GetDirectoryName(v)
        Dim Lector As New FileInfo(Director & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(Lector.FullName)

        Dim ConfigNode As XmlNode
        ' Each "add" node must carry both "key" and "value" attributes, because
        ' GetNamedItem(...).Value is read without a check.
        For Each ConfigNode In xmlDoc.Item("configuration").Item("Usuario")
            If ConfigNode.Name = "add" Then
                If ConfigNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If ConfigNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' The stored colour string is turned back into a Color by ColorGuardado.
                If ConfigNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then TopLeftColor.Color = ColorGuardado(ConfigNode.Attributes.GetNamedItem("value").Value.ToString)
                If ConfigNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then BottomRightColor.Color = ColorGuardado(ConfigNode.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones, but it only overwrites entries that already exist. If the file has
    ''' no key for this form, nothing is saved for it.
    ''' </summary>
    Private Sub Departamento_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim ensamblado As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim v As String = ensamblado.Location
        Dim Director As String = v
        Director = Path.GetDirectoryName(v)
        Dim Lector As New FileInfo(Director & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(Lector.FullName)

        Dim ConfigNode As XmlNode
        For Each ConfigNode In xmlDoc.Item("configuration").Item("Usuario")
            If ConfigNode.Name = "add" Then
                If ConfigNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized is stored as "1". Normal and Minimized both become "0", so a
                    ' form closed while minimized reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        ConfigNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        ConfigNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If ConfigNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then ConfigNode.Attributes.GetNamedItem("value").Value = Color1
                If ConfigNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then ConfigNode.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next

        ' The whole document is rewritten in place over the file it was loaded from.
        xmlDoc.Save(Lector.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress event in Texto; character 27 is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse mode: Grabar and Cancelar are off and every other button is on.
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
    ''' Edit mode is the exact inverse, so the user cannot navigate, search or delete while an
    ''' insert or update is pending.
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
    ''' Reloads the key list only when the flag is set, and carries the old position index over to
    ''' the new table. For example, if row 4 of 5 is deleted, position 4 is applied to a 4-row list
    ''' and the currency manager clamps it to 3, the new last row.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            'Lenar TERMINAL
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = SentDepartamento.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' A Tag of 0 means no stored record is on screen; Eliminar relies on this.
    ''' </summary>
    Private Sub Limpiar()
        'DEPARTAMENTO
        Me.TextBox1.Tag = 0
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""

        ''PAIS
        Try
            ' The country list is reloaded on every clear. An empty list makes SelectedIndex = 0
            ' throw, and the Catch swallows it.
            CargarPais()
            Me.FlatComboBox1.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Must run first in Load, because it creates the three DataTables that Limpiar, CargarPais and
    ''' VerificarDatos dereference.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtCargarPais = New DataTable("PAIS")

        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Pais"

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

        Tool1.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(Me.cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(Me.cmdBuscar, "Busca registros")


        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' The order matters: tables first, then the country list is filled before any binding tries to
    ''' select a country, then layout, then the key list, which shows the record at position 0.
    ''' </summary>
    Private Sub Departamento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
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
        infDepartamento()
    End Sub
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Locks the code field and changes the caption; that caption becomes the mode flag read by
    ''' Grabar and Cancelar.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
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

        ' The exact caption "&Grabar" means insert; any other caption, in practice "&Grabar Mod.",
        ' means update.
        If Me.cmdGrabar.Text = "&Grabar" Then  'insertar
            If SentDepartamento.Insertar(TextBox1.Text, TextBox2.Text, CLng(FlatComboBox1.SelectedValue), UsuCodigo, EmpCodigo) = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                ' Returning here leaves the form in edit mode, so the user can correct the data
                ' and try again.
                Exit Sub
            End If
        Else 'modificar
            ' An update finds the row by the key held in TextBox1.Tag, not by the code text, which
            ' Modificar made read-only.
            If SentDepartamento.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, CLng(FlatComboBox1.SelectedValue), UsuCodigo, EmpCodigo) = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Set so that the next navigation or VerificarDatos call fetches a fresh key list.
        CargarDatos = True
        ' After an update the edited record stays on screen. After an insert the list is reloaded
        ' and the last row of the new list is shown.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()

            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub
    ''' <summary>
    ''' In update mode it reloads the record by its key to discard the edits. In insert mode it
    ''' clears the fields and reloads the key list at the old position.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    Private Sub Eliminar()
        ' With Tag 0 nothing is loaded, so the confirmation dialog is never shown.
        If Val(TextBox1.Tag) <> 0 Then
            Dim dlg As New frmMensaje
            dlg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            dlg.ShowDialog()
            If dlg.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' After a successful delete the fields are cleared and the list reloaded;
                ' VerificarDatos keeps the old index, so the following row, clamped to the last
                ' one, is shown.
                If SentDepartamento.Eliminar(Val(TextBox1.Tag), Me.TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            dlg.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Stepping back from position 0, or forward past the end in Siguiente, is clamped by the
    ''' currency manager, so the same record is shown again.
    ''' </summary>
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
    ''' The search dialog leaves the chosen key in Campo_clave_tablas, and 0 means nothing was
    ''' picked.
    ''' </summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla("DEPARTAMENTO D INNER JOIN PAIS P ON D.CODPAIS = P.CODPAIS", "D.DESDEPARTAMENTO", "D.CODDEPARTAMENTO", "D.NUMDEPARTAMENTO", "Buscar Departamento", "D.CODEMPRESA = ", "", "", "P.DESPAIS", "Pais", "", "", "", "", "", "", "")
        If Campo_clave_tablas = 0 Then Exit Sub
        ' Setting Tag points later Modificar, Cancelar and Eliminar calls at the found record. The
        ' dtCodigo position does not change, so the next navigation step starts from the record
        ' shown before the search.
        Me.TextBox1.Tag = Campo_clave_tablas
        AsignarDataBindsBuscar(Campo_clave_tablas)
    End Sub
    Private Sub LimpiarDatabinds()

        '---------------TextBox ---------------
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()

        Me.FlatComboBox1.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Binding Tag to dtCodigo copies the current row's key into TextBox1.Tag, and that key then
    ''' selects the detail row. All bindings are cleared at the end, so the controls keep the copied
    ''' values but edits never flow back into the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()

        Me.LimpiarDatabinds()

        '*************COLUMNAS DE LA TABLA PRINCIPAL Y PRIMARIA *****************
        'DEPARTAMENTO
        Me.TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODDEPARTAMENTO"))

        'CARGAR TODOS LOS BINDINGS CON VALORES******************
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentDepartamento.DsRecorrerDescripcion(Val(TextBox1.Tag))
        'DEPARTAMENTO
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDEPARTAMENTO"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESDEPARTAMENTO"))

        'PAIS
        Me.FlatComboBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "PAIS"))
        ' A country Tag of 0 or empty leaves the combo on its current selection. Otherwise
        ' SelectedValue picks the item whose CODIGO matches.
        If Val(Me.FlatComboBox1.Tag) <> 0 Then
            'SELECCIONAR AL TAG DE ITEMS ITEMS, VALUE __DISPLAY
            Me.FlatComboBox1.SelectedValue = Val(Me.FlatComboBox1.Tag)
        End If
        ''************Limpiar Bindings*******************
        Me.LimpiarDatabinds()

    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds, but for an explicit key; it does not touch dtCodigo or rebind
    ''' TextBox1.Tag.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)

        Me.LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentDepartamento.DsRecorrerDescripcion(parametro)
        'DEPARTAMENTO
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDEPARTAMENTO"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESDEPARTAMENTO"))

        'PAIS
        Me.FlatComboBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "PAIS"))
        If Val(Me.FlatComboBox1.Tag) <> 0 Then
            'SELECCIONAR AL TAG DE ITEMS ITEMS, VALUE __DISPLAY
            Me.FlatComboBox1.SelectedValue = Val(Me.FlatComboBox1.Tag)
        End If
        ''************Limpiar Bindings*******************
        Me.LimpiarDatabinds()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character missing from Principal.StringCadena is swallowed. Enter moves focus only
        ' if character 13 is itself in that set.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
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
        Dim KeyAscii As Short
        KeyAscii = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down both move focus to the other box, because the form has only two text fields.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox2.Focus()
            e.Handled = True
        End If
        If e.KeyCode = Keys.Down Then
            TextBox2.Focus()
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox1.Focus()
            e.Handled = True
        End If
        If e.KeyCode = Keys.Down Then
            TextBox1.Focus()
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The message text comes from funcion.crear_validated_codigo, which receives the table,
        ' key and code column names and the company code.
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODDEPARTAMENTO", "DEPARTAMENTO", "NUMDEPARTAMENTO", EmpCodigo))
    End Sub
    Private Sub infDepartamento()
        Ver = New VerInformes
        reporte = New Reportes.infDepartamento
        ' The report data is ordered by tipo, as chosen through the right-click prompt.
        reporte.SetDataSource(informe.infDepartamento(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = Windows.Forms.FormWindowState.Maximized
        Ver.Show()
    End Sub
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim p As String
            p = InputBox("Ingrese el orden del reporte" + vbCrLf + "1 Orden Alfabético" + vbCrLf + "2 Orden Numerico")
            ' Only the input "2" selects order 1. Any other input, including an empty one from a
            ' cancelled prompt, selects 0.
            If p = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
    Private Sub CargarPais()
        If dtCargarPais.Rows.Count > 0 Then dtCargarPais.Rows.Clear()
        ' The combo shows DESCRIPCION, and its SelectedValue is the CODIGO that Grabar converts
        ' with CLng.
        dtCargarPais = SentDepartamento.Pais(EmpCodigo)
        Me.FlatComboBox1.DataSource = dtCargarPais
        Me.FlatComboBox1.ValueMember = "CODIGO"
        Me.FlatComboBox1.DisplayMember = "DESCRIPCION"
    End Sub

End Class
