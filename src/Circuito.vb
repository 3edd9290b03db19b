' A Windows Forms screen for browsing, adding, modifying, deleting and searching rows of the
' CIRCUITO table, each shown as a number, a description and a linked route. Keys for the company
' are cached in dtCodigo and reloaded only while CargarDatos is set. For the key at the current
' position, the detail row is fetched into dtDescripcion and copied into the text boxes. The
' caption of cmdGrabar holds the edit mode that Modificar, Grabar and Cancelar share. Window state
' and the two gradient colours are read from ElriVo.xml beside the executable on load and written
' back on closing.
Imports System.IO

Public Class Circuito

    ''' <summary>
    ''' Every insert, modify, delete and lookup goes through this one instance.
    ''' </summary>
    Dim sentCircuito As New sentCircuito.sentCircuito
    ''' <summary>
    ''' Starts True so the first VerificarDatos loads the key list. Grabar, Cancelar and Eliminar
    ''' set it again so the next load or navigation refetches instead of using the cached rows.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Key list (column CODCIRCUITO) for the company. Its BindingContext position is the form's
    ''' current record.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Detail columns for a single key, replaced each time a record is shown.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Set only by the right-click prompt on cmdReporte: 1 for an answer of exactly "2", otherwise
    ''' 0.
    ''' </summary>
    Dim tipo As Integer

    Public Sub New()
        MyBase.New()
        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#Region "Colores Estandar"
    ''' <summary>
    ''' Colour names kept in step with the pickers. Circuito_Closing reads the pickers directly
    ''' rather than these fields.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        ' Repaints at once so the gradient in OnPaintBackground uses the new colour.
        Me.Refresh()
        ' Names are stored so Configuraciones can rebuild the colours. A custom colour's name is its hex ARGB value.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim brush As System.Drawing.Brush
        Try
            ' The gradient runs from the top-left to the bottom-right colour across the whole
            ' client area. A client area with zero width or height, as when minimized, makes the
            ' brush constructor throw. The empty Catch then skips painting that frame.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush stays Nothing if its constructor threw, so only a created brush is
            ' disposed.
            If Not (brush Is Nothing) Then
                brush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient depends on the client size, so every resize forces a full repaint.
    ''' </summary>
    Private Sub Circuito_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Only existing add entries under configuration/Usuario are read. A key equal to the form name
    ''' selects maximized for value "1" and normal for anything else. Keys with the suffix Color1
    ''' and Color2 restore the colours through ColorGuardado. Entries that are missing leave the
    ''' designer defaults.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Archivo As IO.FileInfo = New IO.FileInfo(IO.Path.GetDirectoryName(Ensamblado.Location) & "\ElriVo.xml")
        Dim XmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        ' No resolver is set, so loading fetches no external resources such as DTDs.
        XmlDoc.XmlResolver = Nothing
        XmlDoc.Load(Archivo.FullName)
        Dim Nodo As System.Xml.XmlNode
        For Each Nodo In XmlDoc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it updates the same three keys in place and saves the file. Keys
    ''' absent from the file are not created, so their settings are not stored.
    ''' </summary>
    Private Sub Circuito_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Archivo As IO.FileInfo = New IO.FileInfo(IO.Path.GetDirectoryName(Ensamblado.Location) & "\ElriVo.xml")
        Dim XmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        XmlDoc.XmlResolver = Nothing
        XmlDoc.Load(Archivo.FullName)
        Dim Nodo As System.Xml.XmlNode
        For Each Nodo In XmlDoc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' The current colour, also when no ColorChanged has fired.
                    Nodo.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
        XmlDoc.Save(Archivo.FullName)
    End Sub
#End Region
    
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Escape, ASCII 27, closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Browsing state: Grabar and Cancelar are off while every other button is on.
    ''' DeshabilitarBotones is its exact opposite for editing.
    ''' </summary>
    Private Sub HabilitarBotones()

        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
        Me.cmdReporte.Enabled = True
    End Sub
    Private Sub DeshabilitarBotones()

        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
        Me.cmdReporte.Enabled = False
    End Sub
    Private Sub VerificarDatos()
        If CargarDatos Then
            ' Keeps the position so the reloaded table shows the same index. If the list shrank,
            ' for example from 5 rows to 4 after a delete at position 4, the binding manager keeps
            ' the position within range and lands on 3.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentCircuito.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' A Tag of 0 marks that no stored record is loaded. Eliminar tests this.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label6.Text = ""
    End Sub
    ''' <summary>
    ''' Creates the two empty tables first, because VerificarDatos reads the BindingContext of
    ''' dtCodigo and clears its rows before replacing it.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Ruta"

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
    ''' <summary>
    ''' Order matters: Texto must create the tables before VerificarDatos, and Configuraciones sets
    ''' window state and colours before the first record is shown.
    ''' </summary>
    Private Sub Circuito_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Me.Texto()
        Me.Configuraciones()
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

    End Sub
    Private Sub Nuevo()
        Me.DeshabilitarBotones()
        Me.Limpiar()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Keeps the number read-only and relabels cmdGrabar. That caption is what makes Grabar and
    ''' Cancelar treat this as an edit rather than a new record.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        Me.DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    Private Sub Grabar()
        ' All three fields must be non-blank. The first empty one gets the focus and stops the
        ' save.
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

        If TextBox3.Text.Trim = "" Then
            Mensaje("Ingrese una Ruta")
            TextBox3.Focus()
            Exit Sub
        End If

        ' The exact caption "&Grabar" means insert. Any other caption, that is "&Grabar Mod.",
        ' updates the row whose key is in TextBox1.Tag.
        If Me.cmdGrabar.Text = "&Grabar" Then
            ' The route is sent by its key in TextBox3.Tag, set by record binding, the '*' search
            ' or TextBox3_Validated from the number typed in the box.
            If sentCircuito.Insertar(TextBox1.Text, TextBox2.Text, CLng(Val(TextBox3.Tag)), UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            If sentCircuito.Modificar(CLng(Val(TextBox1.Tag)), TextBox1.Text, TextBox2.Text, CLng(Val(TextBox3.Tag)), UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        Me.HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        ' After a modify, the edited values stay on screen and the method stops without reloading.
        ' CargarDatos is already set, so the next navigation refetches.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
            Exit Sub
        End If
        ' After an insert, the form clears, reloads the key list and jumps to its last row before
        ' showing it.
        Me.Limpiar()
        Me.VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        Me.HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        ' Cancelling a modify refetches the stored values for the key being edited, undoing
        ' unsaved typing. Cancelling a new record clears the fields and reloads.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
            Me.AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
            Exit Sub
        End If
        Me.Limpiar()
        Me.VerificarDatos()
    End Sub
    Private Sub Eliminar()
        ' Runs only when a stored record is shown. After Nuevo, Limpiar or Limpiar alone, Tag is 0
        ' and nothing happens.
        If Val(TextBox1.Tag) <> 0 Then
            Dim msgmen As New frmMensaje
            msgmen.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msgmen.ShowDialog()
            If msgmen.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentCircuito.Eliminar(CLng(Val(TextBox1.Tag)), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    Me.Limpiar()
                    CargarDatos = True
                    Me.VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            msgmen.Dispose()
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
        ' The binding manager keeps Position within 0 to Count-1. At the first row, 0 - 1 stays 0,
        ' and Siguiente at the last row likewise stays put.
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
        ' The search dialog reports its choice through Campo_clave_tablas. A value of 0 leaves the
        ' form unchanged.
        MdBuscador.Buscar_Tabla("CIRCUITO", "DESCIRCUITO", "CODCIRCUITO", "NUMCIRCUITO", "Buscar Circuito", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
    ''' <summary>
    ''' Clearing both before and after assigning means no control stays tied to a table. Later
    ''' typing therefore never writes back into dtCodigo or dtDescripcion.
    ''' </summary>
    Private Sub LimpiarDatabinds()

        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Label6.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Adding each binding copies the current value into the control, and the closing
    ''' LimpiarDatabinds leaves those values as plain text. The Tag binding on TextBox1 reads the
    ''' key at the current position. For example, a key of 5 fetches the detail row for 5, and that
    ''' row fills the number, description, route key, route number and route description.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()

        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCIRCUITO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentCircuito.DsRecorrerDescripcion(CLng(Val(TextBox1.Tag)))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCIRCUITO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCIRCUITO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUTA"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUTA"))
        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUTA"))

        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds but for a given key, so the position in dtCodigo is left alone.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()

        dtDescripcion.Clear()
        dtDescripcion = sentCircuito.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCIRCUITO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCIRCUITO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUTA"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUTA"))
        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUTA"))

        LimpiarDatabinds()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Characters not found in StringCadena are zeroed and swallowed. Enter only moves focus if
        ' StringCadena contains it.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then Me.cmdGrabar.Focus()
        ' '*' opens the route search, fills the route key, number and description from the choice,
        ' and is itself swallowed. Like Enter, it only gets here if StringCadena contains it.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CIRCUITORUTA", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down cycle focus through the three boxes in a ring: after TextBox3, Down wraps to
    ''' TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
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
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The returned text is passed straight to Mensaje.
        Mensaje(funcion.crear_validated_codigo(Me.cmdGrabar, TextBox1, TextBox2, "CODCIRCUITO", "CIRCUITO", "NUMCIRCUITO", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' A route number typed by hand is checked here. The call also receives TextBox3 and
        ' Label6, the controls that hold the route key and description.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label6, "CODRUTA", "CIRCUITORUTA", "DESRUTA", "NUMRUTA", EmpCodigo))
    End Sub
    Private Sub infCircuito()

    End Sub
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        ' Only a right click asks for the report order. Cancelling the prompt gives an empty
        ' answer, which selects 0 like any answer other than "2".
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim _tipo As String = InputBox("Ingrese el orden del reporte" & vbNewLine & "1 Orden Alfabético" & vbNewLine & "2 Orden Numerico")
            If _tipo = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

End Class
