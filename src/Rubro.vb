''' <summary>
''' Maintains the rows of one table, each with an internal key (CODRUBRO), a visible code (NUMRUBRO)
''' and a description (DESRUBRO), through a form with navigation, edit and report buttons. On load
''' it sets captions and tooltips, restores window state and gradient colours from an XML file in
''' the assembly folder, and loads the list of keys into dtCodigo; on closing it writes those
''' settings back. Navigation moves the BindingContext position over dtCodigo, then AsignarDataBinds
''' fetches the matching row into dtDescripcion and copies its fields into the two text boxes. The
''' CargarDatos flag marks when dtCodigo must be reloaded, and the caption of cmdGrabar decides
''' whether Grabar inserts or updates.
''' </summary>
Public Class Rubro
    ''' <summary>
    ''' Every insert, update, delete and row lookup on this form goes through this object.
    ''' </summary>
    Dim sentRubro As New sentRubro.Rubro
    ''' <summary>
    ''' True means dtCodigo is stale: VerificarDatos reloads only while it is set and then clears
    ''' it, and each successful save, delete or any cancel sets it again. It starts True so the
    ''' first VerificarDatos in Rubro_Load fills the list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' The binding position over this table is the current record; it holds the keys used to fetch
    ''' each record.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report order handed to informe.infRubro: 1 after the user types "2" on a right-click of the
    ''' report button, otherwise 0.
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' Written to the XML file only on closing, holding whatever ColorChanged last stored.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Colours are stored by name so that ColorGuardado can restore them on load.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repainting straight away makes OnPaintBackground draw with the new colour.
        Me.Refresh()
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient between the two colour pickers instead
    ''' of the plain background. A LinearGradientBrush cannot be built on a zero-size rectangle, as
    ''' when the form is minimized, so construction errors are swallowed and that paint is skipped.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush = Nothing
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' brush is still Nothing when its constructor threw, so it is only disposed if it was
            ' created.
            If (Not (brush) Is Nothing) Then
                brush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient spans the whole client rectangle, so every pixel changes with the size and the
    ''' whole form is repainted.
    ''' </summary>
    Private Sub Rubro_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly folder. Keys under configuration/Usuario are the form
    ''' name ("Rubro") for the window state, where "1" means maximized, and the form name plus
    ''' "Color1" or "Color2" for the gradient colours, stored as colour names.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As Reflection.Assembly
        Dim fic As IO.FileInfo
        Dim str As String

        asm = System.Reflection.Assembly.GetExecutingAssembly
        str = asm.Location
        str = IO.Path.GetDirectoryName(str) 'obtiene solo el directorio
        ' The settings file is always looked up beside the running assembly, not in the working
        ' directory.
        fic = New IO.FileInfo(str & "\ElriVo.xml")

        Dim documento As New Xml.XmlDocument
        documento.Load(fic.FullName)

        ' Only child nodes named add are read; anything else under Usuario is passed over by the
        ' Name check.
        For Each item As Xml.XmlNode In documento("configuration")("Usuario") 'usa la coleccion "adds" que se creo en el archivo xml

            If item.Name = "add" Then
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any stored value other than "1" gives a normal window.
                    If item.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(item.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(item.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next item 'hacemos esto para cada nodo que contenta el tag add


    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones over the same keys, overwriting values in place and saving the whole
    ''' file. Only add entries already present are changed; keys missing from the file are not
    ''' created. Window state is saved as "1" for maximized and "0" for anything else, including
    ''' minimized, which the read side restores as normal.
    ''' </summary>
    Private Sub Rubro_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asm As Reflection.Assembly
        Dim fic As IO.FileInfo
        Dim str As String

        asm = System.Reflection.Assembly.GetExecutingAssembly
        str = asm.Location
        str = IO.Path.GetDirectoryName(str) 'obtiene solo el directorio
        fic = New IO.FileInfo(str & "\ElriVo.xml")

        Dim documento As New Xml.XmlDocument
        documento.Load(fic.FullName)

        For Each item As Xml.XmlNode In documento("configuration")("Usuario") 'usa la coleccion "adds" que se creo en el archivo xml

            If item.Name = "add" Then
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        item.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        item.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    item.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    item.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next item 'hacemos esto para cada nodo que contenta el tag add

        ' Saving rewrites the whole document, so entries for other forms are kept as loaded.
        documento.Save(fic.FullName)

    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto rather than through Handles; Escape (27) closes the
    ''' form, which runs Rubro_Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse mode: every button except save and cancel is on. DeshabilitarBotones sets the same
    ''' eleven buttons to the exact opposite states.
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
    ''' Edit mode: only save and cancel stay on, so the user cannot navigate away from unsaved
    ''' input.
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
    Private Sub VerificarDatos()
        ' dtCodigo is replaced by a new table, which gets its own binding manager starting at 0,
        ' so the old position is read first and set again. The Position setter clamps to the row
        ' range: if a delete shrinks 5 rows to 4 while at position 4, the restore lands on 3, the
        ' new last row.
        If CargarDatos = True Then
            ' dtCodigo must already exist, which is why Texto runs before VerificarDatos in Rubro_Load.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentRubro.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    Private Sub Limpiar()
            ' A Tag of 0 means no stored record is shown; Eliminar refuses to run while it is 0.
            TextBox1.Tag = 0
            TextBox1.Text = ""
            TextBox2.Text = ""
    End Sub
    ''' <summary>
    ''' Besides captions and tooltips, this creates the two empty tables that VerificarDatos and
    ''' AsignarDataBinds clear before the first real load.
    ''' </summary>
    Private Sub Texto()
        Me.Text = PRODUCTO3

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
    Private Sub Rubro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Limpiar runs first so Tag is 0 until the first record is shown, and HabilitarBotones
        ' sets browse mode before VerificarDatos loads and shows position 0.
        Limpiar()
        AsignarEventos(Me)
        Texto()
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
        infRubro()
    End Sub

    ''' <summary>
    ''' cmdGrabar keeps its "&amp;Grabar" caption here, which is what makes Grabar insert.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub
    Private Sub Modificar()
        ' The code box is locked because the update is keyed on the Tag of the shown record, and
        ' the changed caption is the mode flag Grabar and Cancelar test.
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    Private Sub Grabar()
      ' Both fields must be non-blank after trimming; on a blank field the form stays in edit mode
      ' with focus on that field.
      If TextBox1.Text.Trim = "" Then
         Mensaje("Ingrese un código", Nothing)
         TextBox1.Focus()
      ElseIf TextBox2.Text.Trim = "" Then
         Mensaje("Ingrese una Descripción", Nothing)
         TextBox2.Focus()
      Else
         ' The mode is read from the exact caption text, so a caption changed anywhere else would
         ' turn every save into an update.
         If cmdGrabar.Text = "&Grabar" Then
            If sentRubro.Insertar(TextBox1.Text, TextBox2.Text, PRODUCTO3, UsuCodigo, EmpCodigo) Then
               Mensaje("Registro guardado correctamente", Nothing)
            Else
               Mensaje("El registro no se ha guardado", Nothing)
               ' Exit Sub on failure keeps the buttons in edit mode and the input on screen so the
               ' user can retry or cancel.
               Exit Sub
            End If
         Else
            If sentRubro.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, PRODUCTO3, UsuCodigo, EmpCodigo) Then
               Mensaje("Registro Modificado", Nothing)
            Else
               Mensaje("Registro No se Modifico", Nothing)
               Exit Sub
            End If
         End If
         TextBox1.ReadOnly = False
         HabilitarBotones()
         cmdNuevo.Focus()
         CargarDatos = True
         ' After an update the edited record stays on screen; after an insert the list is reloaded
         ' and the last position shown, for example position 9 of a 10-row list.
         If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
         Else
            Limpiar()
            VerificarDatos()
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
         End If
      End If
   End Sub
   ''' <summary>
   ''' Leaving modify mode re-fetches the record by its Tag to discard the edits; leaving insert
   ''' mode clears the boxes and reloads, which brings back the record at the saved position.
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
    Private Sub Eliminar()
        ' Only a shown stored record can be deleted; the confirmation dialog must return Yes.
        If Val(TextBox1.Tag) <> 0 Then
            Dim msg As New frmMensaje()
            msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentRubro.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, PRODUCTO3, UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado", Nothing)
                Else
                    Mensaje("Registro no fue Eliminado", Nothing)
                End If
            End If
            ' A dialog shown with ShowDialog is not disposed when it closes, so it is released
            ' here.
            msg.Dispose()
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
        ' The Position setter clamps at 0 and at the last row, so Anterior on the first record and
        ' Siguiente on the last leave it in place.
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
    Private Sub Buscar()
        ' Passes the table and its description, key and code columns; a nonzero Campo_clave_tablas
        ' afterwards is taken as the chosen key.
        Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " + PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Binding Tag to dtCodigo copies the CODRUBRO of the current position into Tag; that key
    ''' fetches dtDescripcion, whose fields are then bound into the text boxes. Clearing the
    ''' bindings at the end leaves the copied values in the controls but detaches them, so typing
    ''' never writes back into either table.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODRUBRO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentRubro.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUBRO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUBRO"))
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Shows the record for a known key without touching dtCodigo or Tag; callers set Tag
    ''' themselves.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentRubro.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUBRO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUBRO"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Any character not found in StringCadena is swallowed; Enter moves to the description only if
    ''' StringCadena contains character 13.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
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
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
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
    ''' Up and Down both just switch focus to the other box, since there are only two fields.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus() : e.Handled = True
            Case Keys.Down : TextBox2.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus() : e.Handled = True
            Case Keys.Down : TextBox1.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Hands the save button, both boxes and the table and column names to
        ' funcion.crear_validated_codigo, showing whatever text it returns through Mensaje.
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODRUBRO", "RUBRO", "NUMRUBRO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Builds the report in the order chosen in tipo and shows its viewer maximized without
    ''' blocking this form.
    ''' </summary>
    Private Sub infRubro()
        Ver = New VerInformes
        reporte = New Reportes.infRubro
        reporte.SetDataSource(informe.infRubro(tipo, PRODUCTO3))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        Dim Ingrese As String
        ' Only a right-click asks for the order; the choice stays in tipo for later reports, and
        ' any answer other than "2", including cancelling the input box, gives 0.
        If e.Button = MouseButtons.Right Then
            Ingrese = InputBox("Ingrese el orden del reporte" + vbCrLf + "1 Orden Alfabético" + vbCrLf + "2 Orden Numerico")
            If Ingrese = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
