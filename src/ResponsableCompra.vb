' A Windows Forms screen that browses and maintains records made of a code and a description. All
' database access goes through SentResponsable. Load sets the captions, restores the window state
' and gradient colours from ElriVo.xml and loads the list of codes into dtCodigo. The navigation
' buttons move the BindingContext position over that list, and AsignarDataBinds copies the current
' row into the text boxes. The CargarDatos flag tells VerificarDatos when to refetch the list, the
' caption of cmdGrabar chooses between insert and modify, and Closing writes the window state and
' colours back to the XML file.
Imports System.io
Imports System.data.oledb


Public Class ResponsableCompra

    ''' <summary>
    ''' Every database call on this form goes through this object: the code list, one code's
    ''' description, insert, modify and delete.
    ''' </summary>
    Dim SentResponsable As New SentResponsableCompra.Responsable
    ''' <summary>
    ''' Starts True so the first VerificarDatos loads the list. Save, cancel and delete set it back
    ''' to True so the next navigation refetches the list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' The list of codes that navigation walks through. dtDescripcion holds only the description
    ''' rows fetched for one code.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infResponsableCompra: 0 by default, 1 after the user types 2
    ''' on a right-click of cmdReporte.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Set only by ColorChanged and read only by ResponsableCompra_Closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "cambio de color"

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        ' Repaints with the new colours and keeps their names so ResponsableCompra_Closing can write them to the
        ' settings file.
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the plain background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor. If building the brush or filling the rectangle fails, the error is ignored
    ''' and the background is left unpainted. The Finally block disposes the brush whether or not
    ''' painting succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim br As System.Drawing.Brush = Nothing
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
        Finally
            If Not (br Is Nothing) Then
                br.Dispose()
            End If
        End Try

    End Sub

#End Region

#Region "funciones del lector de la cfg"

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so each resize repaints it.
    ''' </summary>
    Private Sub ResponsableCompra_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Refresh()
    End Sub

    ''' <summary>
    ''' Requires ElriVo.xml next to the assembly with configuration/Usuario "add" nodes keyed by
    ''' the form name, for example "ResponsableCompra", "ResponsableCompraColor1" and
    ''' "ResponsableCompraColor2".
    ''' </summary>
    Private Sub Configuraciones()

        ' The settings file is looked up in the folder of the executing assembly.
        Dim asm As System.Reflection.Assembly
        asm = System.Reflection.Assembly.GetExecutingAssembly()
        Dim I As IO.FileInfo
        Dim strAppPath As String = asm.Location
        Dim strParent = strAppPath
        strParent = IO.Path.GetDirectoryName(strAppPath)
        I = New IO.FileInfo(strParent & "\ElriVo.xml")
        Dim ArchivoXML As New Xml.XmlDocument
        ArchivoXML.Load(I.FullName)
        ' Only "add" nodes count. The key equal to the form name sets the window state: "1"
        ' maximizes and any other value restores Normal. The keys with suffix Color1 and Color2
        ' are passed to ColorGuardado.
        For Each nodo As Xml.XmlNode In ArchivoXML("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

#End Region

#Region "FUNCIONES NUEVAS"

    ''' <summary>
    ''' Reloads the same file and overwrites only the values of "add" nodes whose keys already
    ''' match; no new nodes are created. The whole document is then saved. For example, a maximized
    ''' form writes "1" under its own name.
    ''' </summary>
    Private Sub ResponsableCompra_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As System.Reflection.Assembly
        asm = System.Reflection.Assembly.GetExecutingAssembly()
        Dim I As IO.FileInfo
        Dim strAppPath As String = asm.Location
        Dim strParent = strAppPath
        strParent = IO.Path.GetDirectoryName(strAppPath)
        I = New IO.FileInfo(strParent & "\ElriVo.xml")
        Dim ArchivoXML As New Xml.XmlDocument
        ArchivoXML.Load(I.FullName)
        For Each nodo As Xml.XmlNode In ArchivoXML("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ArchivoXML.Save(I.FullName)
    End Sub

    ''' <summary>
    ''' Hooked to the form's KeyPress in Texto; the Esc character (27) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim elKeyAscii As Short = Asc(e.KeyChar)
        If elKeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse state, the exact inverse of DeshabilitarBotones: every command is on except Grabar
    ''' and Cancelar.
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
    ''' Refetches the list while keeping the same index. The new table is a different object with
    ''' its own CurrencyManager starting at 0, which is why the old position is copied over.
    ''' CurrencyManager clamps positions past the end, so after deleting the last of 5 rows,
    ''' position 4 lands on the new last row, 3.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            ' dtCodigo must already exist, which is why ResponsableCompra_Load calls Texto before VerificarDatos.
            Dim posicion As Integer = BindingContext.Item(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = SentResponsable.DsRecorrerCodigo(EmpCodigo)
            BindingContext.Item(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Clears both fields and resets TextBox1.Tag to 0.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    ''' <summary>
    ''' Creates the empty tables that the first Rows.Clear calls need. Sets the "&amp;Grabar"
    ''' caption that Grabar compares against to choose insert.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripción"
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
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' The order matters: Texto creates the tables and captions, Configuraciones restores the
    ''' window, HabilitarBotones sets browse state, then VerificarDatos loads and shows the current
    ''' record.
    ''' </summary>
    Private Sub ResponsableCompra_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Call AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub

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

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infResponsable()
    End Sub

    ''' <summary>
    ''' Edit state with empty fields. The cmdGrabar caption stays "&amp;Grabar", so Grabar inserts.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Locks the code so only the description can change. The caption change makes Grabar call
    ''' Modificar and makes Grabar and Cancelar restore the caption afterwards.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Both fields must be non-blank. On a failed insert or modify, the form stays in edit state
    ''' with the user's input intact.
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

        Dim retorno As Boolean
        If cmdGrabar.Text = "&Grabar" Then
            retorno = SentResponsable.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo)
            If retorno = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            retorno = SentResponsable.Modificar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo)
            If retorno = True Then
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
        ' The caption still tells which path ran, because this is the only place it is reset after
        ' a save.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            VerificarDatos()
            ' After an insert, jumps to the last row of the reloaded list.
            BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub

    ''' <summary>
    ''' Returns to browse state without saving. A modify re-reads the stored description for the
    ''' code, discarding the edit. A new record clears the fields, reloads the list and shows the
    ''' row at the previous position.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscar(TextBox1.Text)
        Else
            Call Limpiar()
            VerificarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Acts only when a code is showing and the confirmation dialog returns Yes. A successful
    ''' delete reloads the list at the same index, which shows the following record, or the new last
    ''' one.
    ''' </summary>
    Private Sub Eliminar()
        If TextBox1.Text <> "" Then
            Dim preg As New frmMensaje
            preg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            preg.ShowDialog()
            If preg.DialogResult = DialogResult.Yes Then
                If SentResponsable.Eliminar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            preg.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation step first refreshes the list if a change flagged it.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' At position 0 the CurrencyManager clamps -1 back to 0, so the first record stays shown.
        BindingContext.Item(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        ' Past the end, the position is clamped to the last row.
        BindingContext.Item(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' The search result arrives in Campo_numero_tablas, and "0" is treated as no selection. The
    ''' found code is shown without moving the navigation position in dtCodigo.
    ''' </summary>
    Private Sub Buscar()
        Call Buscar_Tabla("RESPONSABLE", "DESRESPONSABLE", "NUMRESPONSABLE", "NUMRESPONSABLE", "Buscar Responsable de Compra", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_numero_tablas <> "0" Then
            TextBox1.Text = Campo_numero_tablas
            AsignarDataBindsBuscar(Campo_numero_tablas)
        End If
    End Sub

    ''' <summary>
    ''' Removes bindings from the form and both boxes so the next binding starts fresh.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Adding the binding pushes the current row's code into TextBox1, and that text is used to
    ''' fetch the description. Clearing the bindings at the end leaves the values as plain text, so
    ''' typing in the boxes never writes back into the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "NUMRESPONSABLE"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentResponsable.DsRecorrerDescripcion(TextBox1.Text, EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRESPONSABLE"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, but for a given code, and TextBox1 is left untouched.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As String)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentResponsable.DsRecorrerDescripcion(parametro, EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRESPONSABLE"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Any character absent from StringCadena is swallowed. Enter reaches the focus branch only if
    ''' StringCadena contains Chr(13).
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim elKeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(elKeyAscii)) = 0 Then
            elKeyAscii = 0
        ElseIf elKeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If elKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim elKeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(elKeyAscii)) = 0 Then
            elKeyAscii = 0
        ElseIf elKeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If elKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' With two fields, Up and Down both simply jump to the other box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox2.Focus()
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
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Shows whatever message funcion.crear_validated_codigo returns for the entered code.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "NUMRESPONSABLE", "RESPONSABLE", "DESRESPONSABLE", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Builds the report from informe.infResponsableCompra using the current tipo and opens it in a
    ''' maximized, non-modal viewer without the group tree.
    ''' </summary>
    Private Sub infResponsable()
        Ver = New VerInformes
        reporte = New Reportes.infResponsableCompra
        reporte.SetDataSource(informe.infResponsableCompra(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

#End Region

    ''' <summary>
    ''' A right button press does not raise Click, so it only sets the order for the next report.
    ''' Only the exact answer "2" selects tipo 1; any other answer, including an empty one from
    ''' Cancel, selects 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim y As String = InputBox("Ingrese el orden del reporte" + Chr(13) + Chr(10) + "1 Orden Alfabético" + Chr(13) + Chr(10) + "2 Orden Numerico")
            If y = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

End Class
