' Maintains a code-and-description catalog through a Windows form whose buttons drive new, modify,
' save, cancel, delete, navigation and search against an ATRIBUTO2PRO data object. Navigation
' moves through a table of codes (dtCodigo); the current row's code fetches one description row,
' which temporary bindings copy into the two text boxes before being removed. The CargarDatos flag
' links writes and reads: saving, cancelling and deleting set it, and the next VerificarDatos
' reloads the code table once. The caption of cmdGrabar doubles as the edit mode. Window state and
' gradient colors are read from ElriVo.xml on load and written back on close.
Imports Funcion.Sistema
Imports Funcion.Cadena
Imports Funcion.Fecha
Imports SentInformes.Informes
Imports vbWindowsUI.VerInformes
Imports vbWindowsUI.Funcion
Imports LaMarvin.Windows.Forms
Imports vbWindowsUI.SentTipoAtributo2.ATRIBUTO2PRO
Imports vbWindowsUI.Principal
Imports System.Xml
Imports System.IO

Partial Public Class TipoAtributo2
    ''' <summary>
    ''' Data-access object used for every read and write in this form: the code list, the single
    ''' description row, and insert, modify and delete.
    ''' </summary>
    Dim sentTipoAtributo2 As New SentTipoAtributo2.ATRIBUTO2PRO
    Dim CargarDatos As Boolean = True 'Si es True actualiza los DT
    Dim dtCodigo As DataTable 'Tabla para buscar el último Codigo
    Dim dtDescripcion As DataTable ' Tabla para almacenar el registro
    ''' <summary>
    ''' Report order chosen by right-clicking cmdReporte: 1 for numeric, 0 for alphabetical or any
    ''' other answer.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Filled in Configuraciones and ColorChanged and written to the settings file on closing.
    ''' </summary>
    Dim Color1 As String
    ''' <summary>
    ''' Counterpart of Color1 for BottomRightColor, following the same fill-and-save path.
    ''' </summary>
    Dim Color2 As String

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub TipoAtributo2_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Repaints the whole client area so the diagonal gradient is redrawn to the new size
        ' rather than only over the newly exposed strip.
        Me.Refresh()
    End Sub
#End Region

#Region "COLORES"
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints with the new colors, then caches their names so TipoAtributo2_Closing can write
        ' them to the settings file.
        Refresh()
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the background as a diagonal gradient from TopLeftColor to BottomRightColor instead
    ''' of a flat fill.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush
        ' The empty Catch swallows brush creation failures, such as the exception
        ' LinearGradientBrush raises for an empty rectangle when the client area has zero size.
        ' brush then stays Nothing, which the Finally check handles.
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Scans the add entries under configuration/Usuario. Keys are matched against the form's Name:
    ''' the bare name holds the window state ("1" maximizes, any other value gives Normal), and the
    ''' name plus "Color1" or "Color2" holds a saved color.
    ''' </summary>
    Private Sub Configuraciones()
        Dim applicationDirectory As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim file As String = applicationDirectory
        file = System.IO.Path.GetDirectoryName(applicationDirectory)
        Dim ArchivoXML As New FileInfo(file + "\ElriVo.xml")
        ' Create the XmlDocument.
        Dim doc As XmlDocument = New XmlDocument()
        doc.XmlResolver = Nothing
        doc.Load(ArchivoXML.FullName)
        Dim node As XmlNode
        For Each node In doc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                    ' Caching the name even when the user never changes the color ensures the
                    ' closing handler writes back the loaded value rather than an empty string.
                    Me.Color1 = Me.TopLeftColor.Color.Name.ToString
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                    Me.Color2 = Me.BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones, using the same file and keys. Only entries that already exist are
    ''' updated, so a key missing from the file is neither saved nor created.
    ''' </summary>
    Private Sub TipoAtributo2_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim applicationDirectory As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim file As String = applicationDirectory
        file = System.IO.Path.GetDirectoryName(applicationDirectory)
        Dim ArchivoXML As New FileInfo(file + "\ElriVo.xml")
        ' Create the XmlDocument.
        Dim doc As XmlDocument = New XmlDocument()
        doc.XmlResolver = Nothing
        doc.Load(ArchivoXML.FullName)
        Dim node As XmlNode
        For Each node In doc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimized is stored as "0", the same as Normal, so the next load restores
                    ' such a window in Normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        doc.Save(ArchivoXML.FullName)
    End Sub
#End Region

#Region "SUBRUTINAS DE ACCION"

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Attached to the form's KeyPress in Texto. Character 27 is Esc, which closes the form and
        ' so triggers the settings save in TipoAtributo2_Closing.
        Dim n As Short = Asc(e.KeyChar)
        If n = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Browse mode: everything except Grabar and Cancelar is enabled. DeshabilitarBotones is the
    ''' exact inverse, used while a record is being edited.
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
    ''' Reloads the code list only when CargarDatos is set, so repeated navigation does not query
    ''' again. The position is saved and reapplied because BindingContext is keyed by table
    ''' instance, and the new table would otherwise start at its own default position.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentTipoAtributo2.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    Private Sub Limpiar()
        ' Tag 0 means no record is loaded. Eliminar tests for this before it asks for
        ' confirmation.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""

    End Sub

    Private Sub Texto()
        ' The tables must exist before VerificarDatos and AsignarDataBinds run, because both call
        ' Rows.Clear on them before replacing them with the query results.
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

        'TOOLTIPS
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

        ' Attached once per Load, since Texto runs only from TipoAtributo2_Load.
        AddHandler KeyPress, AddressOf Salir
    End Sub


#End Region

#Region "RUTINAS DE EVENTOS DEL FORMULARIO"

    ''' <summary>
    ''' Texto must run before VerificarDatos so that the tables exist. Because CargarDatos starts
    ''' True, the final VerificarDatos loads the code list and shows the row at the current
    ''' position.
    ''' </summary>
    Private Sub TipoAtributo2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Principal.AsignarEventos(Me) ' Asigna los eventos Enter y Leave
        Texto()
        ' Requires ElriVo.xml beside the assembly with a configuration/Usuario element. Otherwise
        ' Load or the loop throws and the form does not finish loading.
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
    End Sub

#End Region

#Region "RUTINAS DE CONTROL DE DATOS"

    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The changed Grabar caption is what later tells Grabar and Cancelar that this is an edit of
    ''' an existing record rather than a new one.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True 'No quiero que se modifique el número de código
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Both fields are required. An insert passes the typed code; a modify identifies the record by
    ''' TextBox1.Tag. On a failed write the method exits with the buttons still in edit mode, so the
    ''' user can correct the data and retry.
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
        If cmdGrabar.Text = "&Grabar" Then

            If sentTipoAtributo2.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo, "", "", "") Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            If sentTipoAtributo2.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Marks the list as stale. After an edit the reload waits for the next navigation. After
        ' an insert, the VerificarDatos call below reloads immediately and jumps to the last row.
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub

    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            ' Re-reads the stored row by its key, discarding unsaved text typed during the edit.
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    Private Sub Eliminar()
        ' With no loaded record (Tag 0) nothing is deleted; only the focus moves.
        If Val(TextBox1.Tag) = 0 Then
        Else
            ' Pedir Conformiación 
            Dim MiMensaje As New frmMensaje
            MiMensaje.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            MiMensaje.ShowDialog()
            If MiMensaje.DialogResult = DialogResult.Yes Then
                If sentTipoAtributo2.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            MiMensaje.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' CurrencyManager clamps Position to the table's bounds. At row 0, for example, Anterior
        ' requests -1 and stays on row 0; Siguiente on the last row likewise stays put.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Private Sub Buscar()
        ' The chosen key is read back from Campo_clave_tablas. A value of 0 means nothing was
        ' selected, and the current record then stays on screen.
        Call MdBuscador.Buscar_Tabla("ATRIBUTO2PRO", "DESATRIBUTO2PRO", "CODATRIBUTO2PRO", "NUMATRIBUTO2PRO", "Buscar Tipo de Atributo 2", "", "", "", "", "", "", "", "", "", "", "", "")
        If CDbl(Campo_clave_tablas) <> 0 Then
            TextBox1.Tag = Campo_clave_tablas 'Asignar valor buscado
            AsignarDataBindsBuscar(CLng(Campo_clave_tablas))
        End If
    End Sub

#End Region

#Region " DATABINDS "

    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Binding Tag first copies the current code from dtCodigo, and that Tag is then used to fetch
    ''' the matching description row. The final clear removes every binding, leaving the copied
    ''' values in the text boxes without tying them to the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds() ' Elimina todos los DataBinds
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODATRIBUTO2PRO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentTipoAtributo2.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMATRIBUTO2PRO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESATRIBUTO2PRO"))

        LimpiarDatabinds() ' Elimina todos los DataBinds
    End Sub

    ''' <summary>
    ''' Same one-time copy as AsignarDataBinds, but the key comes from the caller and TextBox1.Tag
    ''' is not rebound, so callers set Tag themselves when needed.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)

        LimpiarDatabinds() ' Elimina todos los DataBinds
        dtDescripcion.Clear()

        dtDescripcion = sentTipoAtributo2.DsRecorrerDescripcion(parametro)
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMATRIBUTO2PRO"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESATRIBUTO2PRO"))

        LimpiarDatabinds() ' Elimina todos los DataBinds
    End Sub

#End Region

#Region "RUTINAS DE CONTROL DE CAJAS DE TEXTO"


    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim n As Short = Asc(e.KeyChar)
        ' Any character not found in StringCadena is swallowed. Enter (13) moves focus only if
        ' StringCadena contains it; otherwise it is discarded by the first branch.
        If InStr(StringCadena, Chr(n)) = 0 Then
            n = 0
        ElseIf n = 13 Then
            TextBox2.Focus()
        End If
        If n = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim n As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(n)) = 0 Then
            n = 0
        ElseIf n = 13 Then
            cmdGrabar.Focus()
        End If
        If n = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            ' With only two fields, both Up and Down simply switch to the other box.
            Case Windows.Forms.Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub


    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Runs each time TextBox1 passes validation, including when focus leaves it during
        ' navigation or editing.
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODATRIBUTO2PRO", "ATRIBUTO2PRO", "NUMATRIBUTO2PRO", EmpCodigo))
    End Sub

    Private Sub infTipoCliente()
        Dim ruta As String
        Dim mireporte As SentInformes.Informes
        Dim MiInforme As VerInformes
        Dim miruta As Funcion.Sistema
        miruta = New Funcion.Sistema
        mireporte = New SentInformes.Informes
        MiInforme = New VerInformes
        'Direccion de la ruta en donde se encuentra el informe
        ruta = miruta.AppPath(False)
        Dim cad As String
        Try
            ' Strips a trailing "bin" folder so the path points at its parent. For example,
            ' "X\bin" loses its last four characters, separator included, and becomes "X". A path
            ' shorter than three characters makes Substring throw, and the empty Finally does not
            ' stop the exception.
            cad = ruta.Substring(ruta.Length - 3, 3)
            If cad = "bin" Then
                ruta = ruta.Substring(0, ruta.Length - 4)
            End If
        Finally
        End Try
        ruta += "\DsBalance.xsd"
        Dim formReporte As New VerInformes
        ' Opens the viewer maximized on whatever report object reporte currently holds.
        formReporte.MyCrystalReportViewer1.ReportSource = reporte
        formReporte.WindowState = System.Windows.Forms.FormWindowState.Maximized
        formReporte.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        Dim input As String
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Only a right click prompts. An answer of exactly "2" selects numeric order; any
            ' other text, including an empty answer from Cancel, selects alphabetical order.
            input = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If input = CStr(2) Then 'numerico
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
#End Region
End Class
