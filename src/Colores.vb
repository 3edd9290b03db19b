' Maintains a list of colour records (code NUMCOLOR, description DESCOLOR) for the current
' company, with browse, insert, modify, delete, search and report actions. On load the form clears
' the boxes, sets captions, creates the two tables, restores window state and gradient colours
' from ElriVo.xml, and loads the code list; on closing it writes the same settings back. dtCodigo
' is reloaded only while CargarDatos is set, which every save, cancel and delete does. Each
' navigation reloads first if needed, moves the binding position and copies the current code and
' its description into the boxes. Which save runs depends on cmdGrabar's caption, which Modificar
' changes and saving or cancelling restores.
#Region "Imports"

Imports SentColores.Colores
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Stock.Principal
Imports System.IO

#End Region

Public Class Colores

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

    'VARIABLES GLOBALES
#Region " Variables "

    ''' <summary>
    ''' Data access object for the colour table; every read, insert, update and delete in this form
    ''' goes through it.
    ''' </summary>
    Private sentcolor As New sentColores.Colores
    ''' <summary>
    ''' Starts True so the first VerificarDatos call loads the code list; it is set True again
    ''' whenever the stored rows may have changed.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds the codes for the current company, and its binding position drives all navigation.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Report order passed to informe.infColor: 0 unless the last right-click on the report button
    ''' answered "2", which sets 1.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Holds the description rows for the code shown in TextBox1, fetched again on each move.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Colour names from the last colour change; they hold values only once ColorChanged has run.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

#End Region

#Region " PROCESOS "

#Region "Procedimientos de llenado y resize "

    ''' <summary>
    ''' Fires for either colour control, and the refresh repaints the whole gradient background with
    ''' the new colour.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()
        ' These names are what Colores_Closing stores under the Color1 and Color2 keys. Configuraciones
        ' reads them back by name, or as ARGB hex for colours without a known name.
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Paints the client area as one diagonal gradient from the top-left colour to the bottom-right
    ''' colour instead of a plain fill. Errors are swallowed: for example, a zero-size client area
    ''' when minimised makes the brush constructor throw, and the background is then left unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim br As Brush
        Try
            br = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then br.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is stretched over the whole client rectangle, so a size change needs a full
    ''' repaint rather than only the newly exposed strip.
    ''' </summary>
    Private Sub Colores_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. Under configuration/Usuario, the entry
    ''' whose key is the form name holds "1" for maximised, and the keys Name &amp; "Color1" and
    ''' "Color2" hold the colours. If the file or those elements are missing, an exception leaves
    ''' this method.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ASSEMBLY As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = ASSEMBLY.Location
        Dim dirViewer As String = Ruta
        dirViewer = Path.GetDirectoryName(Ruta)
        Dim filevi As New IO.FileInfo(dirViewer & "\ElriVo.xml")
        Dim xmlCon As New Xml.XmlDocument
        xmlCon.XmlResolver = Nothing
        xmlCon.Load(filevi.FullName)

        ' Each matching add entry is applied as it is met. An entry whose key matches none of the
        ' three names is ignored, and if a key appears twice the later one wins.
        For Each xNode As Xml.XmlNode In xmlCon.Item("configuration").Item("Usuario")
            If xNode.Name = "add" Then

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    ' Any value other than "1", including "0", gives a normal window.
                    If xNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes window state and colours back into ElriVo.xml as the form closes. Only existing add
    ''' entries are updated; a key absent from the file is not created, so that setting is not kept.
    ''' The file is loaded and saved on every close, so a missing file or section raises an
    ''' exception from this handler.
    ''' </summary>
    Private Sub Colores_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ASSEMBLY As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = ASSEMBLY.Location
        Dim dirViewer As String = Ruta
        dirViewer = Path.GetDirectoryName(Ruta)
        Dim filevi As New IO.FileInfo(dirViewer & "\ElriVo.xml")
        Dim xmlCon As New Xml.XmlDocument
        xmlCon.XmlResolver = Nothing
        xmlCon.Load(filevi.FullName)
        For Each xNode As Xml.XmlNode In xmlCon.Item("configuration").Item("Usuario")
            If xNode.Name = "add" Then

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stored as "1" for maximised and "0" otherwise, the two cases Configuraciones
                    ' tells apart.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next
        xmlCon.Save(filevi.FullName)
    End Sub

    ''' <summary>
    ''' Hooked to the form's KeyPress in Texto. Character code 27 is Escape and closes the form,
    ''' which in turn runs Colores_Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 27 Then Me.Close()

    End Sub

#End Region

#Region "Procedimientos Limpiar Deshabilitar Habilitar"

    ''' <summary>
    ''' Browsing state: record actions are on, while Grabar and Cancelar are off.
    ''' DeshabilitarBotones is its exact opposite for editing, so the user must save or cancel
    ''' before moving to another record.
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
    ''' Reloads dtCodigo from the data layer only when CargarDatos is True, then shows the row at
    ''' the restored position. Example: at position 3 of 5 rows, a reload returns to position 3; if
    ''' the list shrank to 3 rows, the binding manager clamps it to the last row, 2.
    ''' </summary>
    Private Sub VerificarDatos()
        'cargar datos solo cuando sea necesario
        If CargarDatos = True Then
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentcolor.DsRecorrerCodigo(EmpCodigo)
            ' A fresh dtCodigo gets a new binding manager starting at position 0, so the earlier
            ' position is carried over to it.
            BindingContext(dtCodigo).Position = posicion
            Call AsignarDataBinds()
            CargarDatos = False
        End If

    End Sub

    ''' <summary>
    ''' A Tag of 0 and empty boxes mark a blank record ready for a new entry.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

#End Region

#Region "Procedimientos Asigar Texto"

    ''' <summary>
    ''' Besides setting captions, this creates the empty CODIGO and DESCRIPCION tables, so it must
    ''' run before VerificarDatos and AsignarDataBinds, which clear them.
    ''' </summary>
    Private Sub Texto()

        Me.Text = PRODUCTO4
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripción"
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
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

#End Region


#End Region

#Region " LOAD "

    ''' <summary>
    ''' Order matters: Texto creates the tables that VerificarDatos uses, and Configuraciones sets
    ''' the colours before the form is shown. Since CargarDatos starts True, VerificarDatos here
    ''' performs the initial load and shows the first code.
    ''' </summary>
    Private Sub Colores_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Limpiar()
        AsignarEventos(Me)
        Me.Texto()
        Call Configuraciones()
        Call HabilitarBotones()
        Call VerificarDatos()
    End Sub

#End Region

#Region " CONTROLES DE TECLADO Y MOUSE "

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

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        Call infColor()
    End Sub

#End Region

#Region " PROCEDIMIENTOS DE LOS BOTONES "

    ''' <summary>
    ''' Leaves cmdGrabar captioned "&amp;Grabar", so the next save inserts.
    ''' </summary>
    Private Sub Nuevo()
        Call DeshabilitarBotones()
        Call Limpiar()
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Switches the save to update mode by renaming cmdGrabar. Grabar and Cancelar compare against
    ''' "&amp;Grabar Mod." to tell the modes apart, so these captions must stay in step.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True 'para que no modifique la PK
        Call DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()

    End Sub

    ''' <summary>
    ''' Requires both boxes to be non-blank after trimming; otherwise it only asks for the missing
    ''' one and stays in edit mode. On a failed insert or update it also returns early, leaving the
    ''' buttons in edit state so the user can retry or cancel.
    ''' </summary>
    Private Sub Grabar()
        Dim respuesta As Boolean

        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
        Else
            If cmdGrabar.Text = "&Grabar" Then
                respuesta = sentcolor.Insertar(TextBox1.Text, _
                                       TextBox2.Text, _
                                       PRODUCTO4, _
                                       UsuCodigo, _
                                       EmpCodigo)
                If respuesta = True Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    Exit Sub
                End If
            Else
                respuesta = sentcolor.Modificar(TextBox1.Text, _
                                         TextBox2.Text, _
                                         PRODUCTO4, _
                                         UsuCodigo, _
                                         EmpCodigo)

                If respuesta = True Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If
            TextBox1.ReadOnly = False
            Call HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True

            ' After an update the edited record is already on screen, so only the caption is
            ' restored. After an insert the boxes are cleared, the list is reloaded and its last
            ' row is shown.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Call Limpiar()
                Call VerificarDatos()
                BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
                Call AsignarDataBinds()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. For a cancelled new entry, the blank boxes are refilled
    ''' from the reloaded list at the kept position.
    ''' </summary>
    Private Sub Cancelar()

        TextBox1.ReadOnly = False
        Call HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            Call VerificarDatos()
        End If

    End Sub

    ''' <summary>
    ''' Only refocuses when no code is shown. Otherwise it asks for confirmation through frmMensaje
    ''' and deletes only on Yes.
    ''' </summary>
    Private Sub Eliminar()

        If TextBox1.Text <> "" Then

            Dim result As New frmMensaje
            result.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            result.ShowDialog()

            If result.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentcolor.Eliminar(TextBox1.Text, _
                                       TextBox2.Text, _
                                       PRODUCTO4, _
                                       UsuCodigo, _
                                       EmpCodigo) Then

                    ' The reload that follows keeps the earlier position in the updated list.
                    Call Limpiar()
                    CargarDatos = True
                    Call VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            result.Dispose()

        End If

        cmdNuevo.Focus()

    End Sub

    Private Sub Primero()

        Call VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        Call AsignarDataBinds()

    End Sub

    ''' <summary>
    ''' The binding manager clamps positions, so Anterior on the first row and Siguiente on the last
    ''' stay where they are rather than failing.
    ''' </summary>
    Private Sub Anterior()

        Call VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position - 1
        Call AsignarDataBinds()

    End Sub

    Private Sub Siguiente()

        Call VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position + 1
        Call AsignarDataBinds()

    End Sub

    Private Sub Ultimo()

        Call VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        Call AsignarDataBinds()

    End Sub

    ''' <summary>
    ''' Buscar_Tabla reports the choice through Campo_clave_tablas and Campo_numero_tablas, and a
    ''' key of "0" is treated as nothing chosen. The dtCodigo position is not moved, so later
    ''' navigation continues from the row shown before the search.
    ''' </summary>
    Private Sub Buscar()

        Buscar_Tabla("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR", "Buscar " + PRODUCTO4, "", "", "", "", "", "", "", "", "", "", "", "")

        If Campo_clave_tablas <> "0" Then
            TextBox1.Text = Campo_numero_tablas
            AsignarDataBindsBuscar(Campo_numero_tablas)
        End If

    End Sub

#End Region

#Region " OTROS PROCEDIMIENTOS "

    'Limpia los databind creados al buscar
    Private Sub LimpiarDatabinds()

        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' Adds each binding only long enough to copy the current value into its box, then removes all
    ''' bindings, so the boxes hold plain copies and typing in them does not write back into the
    ''' tables. TextBox1 must be filled by the first binding before its text is used to fetch the
    ''' description.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "NUMCOLOR"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentcolor.DsRecorrerDescripcion(TextBox1.Text, EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOLOR"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Uses the same copy-and-unbind pattern as AsignarDataBinds, but takes the code from the
    ''' search result and fills only the description.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As String)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentcolor.DsRecorrerDescripcion(parametro, EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOLOR"))
        LimpiarDatabinds()
    End Sub

#End Region

#Region " TEXTBOX "

    ''' <summary>
    ''' Characters not found in StringCadena are discarded by setting Handled. Enter moves on to the
    ''' description only if Chr(13) is in StringCadena, since otherwise it is discarded first.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else

            If Keyascii = 13 Then
                TextBox2.Focus()
            End If
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Applies the same filter as TextBox1; here Enter moves focus to the save button.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                Me.cmdGrabar.Focus()
            End If
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Up and Down toggle focus between the two boxes, and Handled stops the key from going on to
    ''' the box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up, Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up, Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Runs the shared code check whenever focus leaves the code box and shows whatever message it
    ''' returns.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "NUMCOLOR", "COLOR", "NUMCOLOR", EmpCodigo))
    End Sub

#End Region

#Region " BOTON REPORTE "

    ''' <summary>
    ''' Each click opens a new non-modal, maximised viewer, with the data ordered by tipo as last
    ''' chosen by right-click.
    ''' </summary>
    Private Sub infColor()
        Ver = New VerInformes
        reporte = New Stock.Reportes.infColor
        reporte.SetDataSource(informe.infColor(tipo, PRODUCTO4))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Right-click only chooses the order and does not open the report. Entering "2" selects 1; any
    ''' other answer, including a cancelled prompt, which returns an empty string, selects 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim estado As String = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If estado = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If

    End Sub

#End Region

End Class
