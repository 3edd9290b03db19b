''' <summary>
''' Windows Forms maintenance screen for price-priority records, each a code, a description and an
''' order number edited in three text boxes and stored through the sentPrecioPrioridad object. Load
''' clears the boxes, sets captions and tooltips, restores window state and gradient colours from
''' ElriVo.xml, and fills dtCodigo, while Closing writes those settings back. Navigation moves the
''' binding position over dtCodigo, then AsignarDataBinds takes that row's CODPRIORIDAD and fetches
''' the single matching record into dtDescripcion to fill the boxes. Nuevo and Modificar switch to
''' the edit button set and mark the mode in cmdGrabar's caption, which Grabar, Cancelar and
''' TextBox3_Validated read to tell insert from update. The CargarDatos flag makes VerificarDatos
''' reload dtCodigo only after a save, cancel or delete.
''' </summary>
Public Class PrecioPrioridad
    ''' <summary>
    ''' Record loads, inserts, updates and deletes all go through this instance.
    ''' </summary>
    Dim sentPrecioPrioridad As New sentPrecioPrioridad.sentPrecioPrioridad
    ''' <summary>
    ''' True means dtCodigo must be reloaded on the next VerificarDatos call; it starts True so the
    ''' first Load fills the list, and Grabar, Cancelar and Eliminar set it again.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds only the list of record keys (CODPRIORIDAD) that the navigation position moves over;
    ''' dtDescripcion below holds the one record shown for the current key.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Report sort choice handed to informe.infPrecioPrioridad: 1 after the right-click prompt gets
    ''' "2", otherwise 0.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Upper bound for the order number in TextBox3_Validated; Nuevo sets it to NuevoRegistro + 1
    ''' and Modificar to NuevoRegistro itself.
    ''' </summary>
    Dim prioridad As Integer = 0
    ''' <summary>
    ''' Keep the Color.Name of both gradient pickers, updated on every colour change.
    ''' </summary>
    Private Color1 As String, Color2 As String

    ''' <summary>
    ''' Both pickers share this handler; Refresh repaints through OnPaintBackground so the new
    ''' colour shows at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Call Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from TopLeftColor at the upper left to
    ''' BottomRightColor at the lower right; painting errors are swallowed and the Finally releases
    ''' the brush either way.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim linearBrush As Brush
        Try
            ' Create the linear gradient brush fill the rectangle.
            linearBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' Fill the rectangle, with a gradient color.
            e.Graphics.FillRectangle(linearBrush, ClientRectangle)
        Catch
        Finally
            ' Dispose the brush.
            If Not (linearBrush Is Nothing) Then
                linearBrush.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' The gradient is built from ClientRectangle, so a full repaint is needed to stretch it over
    ''' the new size.
    ''' </summary>
    Private Sub PrecioPrioridad_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Call Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. Under configuration/Usuario, "add" entries
    ''' keyed by the form name restore the maximized state ("1") and, with "Color1"/"Color2"
    ''' suffixes, the two gradient colours. Keys that are absent leave the designer defaults.
    ''' </summary>
    Private Sub Configuraciones()
        Dim i As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Archivo As IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(i.Location) & "\ElriVo.xml")
        Dim Documento As Xml.XmlDocument = New Xml.XmlDocument()
        ' With no resolver, loading does not fetch external resources the file might reference.
        Documento.XmlResolver = Nothing
        Documento.Load(Archivo.FullName)
        Dim Nodo As Xml.XmlNode
        ' The file and both elements must exist; Load calls this without a Try, so a missing file
        ' or section raises out of the Load handler.
        For Each Nodo In Documento("configuration")("Usuario")
            ' Only add elements carry settings, and each needs both key and value attributes
            ' because GetNamedItem results are used without a check.
            If Nodo.Name = "add" Then
                ' For a form whose Name is PrecioPrioridad, key "PrecioPrioridad" holds the window
                ' state and "PrecioPrioridadColor1" and "PrecioPrioridadColor2" hold the two
                ' colours.
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next Nodo
    End Sub


    ''' <summary>
    ''' Mirror of Configuraciones: only keys already present in the file are rewritten and none are
    ''' added, so a form without entries keeps none; state is stored as "1" or "0" and colours as
    ''' Color.Name, the forms Configuraciones reads back.
    ''' </summary>
    Private Sub PrecioPrioridad_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim i As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Archivo As IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(i.Location) & "\ElriVo.xml")
        Dim Documento As Xml.XmlDocument = New Xml.XmlDocument()
        Documento.XmlResolver = Nothing
        Documento.Load(Archivo.FullName)

        Dim Nodo As Xml.XmlNode
        For Each Nodo In Documento("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Me.TopLeftColor.Color.Name.ToString
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Me.BottomRightColor.Color.Name.ToString
                End If
            End If
        Next Nodo
        ' Writes the whole document back to the same path, keeping every other section as it was
        ' loaded.
        Documento.Save(Archivo.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; Keys.Escape is 27, the same number as the Esc
    ''' character's code, so the comparison matches that key.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar) ' Código de la Tecla.
        If KeyAscii = System.Windows.Forms.Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Browse mode: everything enabled except Grabar and Cancelar.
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

    ''' <summary>
    ''' Edit mode, the exact inverse of HabilitarBotones: only Grabar and Cancelar work, so the user
    ''' must save or cancel before navigating, searching or deleting.
    ''' </summary>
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
        If CargarDatos = True Then
            ' The row index is kept across the reload so browsing resumes where it was, e.g. index
            ' 3 before and after.
            Dim posicion As Integer = Me.BindingContext.Item(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentPrecioPrioridad.DsRecorrerCodigo(EmpCodigo)
            ' BindingContext is keyed by the table object, so the index must be set on the manager
            ' of the newly loaded table, not the old one.
            Me.BindingContext.Item(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub Limpiar()
        ' Tag 0 on the code box means no record is loaded; Eliminar checks it and it is the key
        ' sent to the update and delete calls.
        Me.TextBox1.Tag = 0
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
    End Sub

    Private Sub Texto()
        ' Both tables are created here, so Texto must run before VerificarDatos and
        ' AsignarDataBinds, which read them.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Me.Label1.Text = "Código"
        Me.Label2.Text = "Descripción"
        Me.Label3.Text = "Orden"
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

        ' Attached in code rather than with Handles, so each call to Texto adds one more
        ' subscription; Load calls it once.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: Texto creates the tables before VerificarDatos uses them, and VerificarDatos
    ''' loads the list only because CargarDatos starts True.
    ''' </summary>
    Private Sub PrecioPrioridad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Limpiar()

        Call AsignarEventos(Me)

        Call Texto()
        Call Configuraciones()
        Call HabilitarBotones()
        Call VerificarDatos()
    End Sub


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
        Call infPrecioPrioridad()
    End Sub

    Private Sub Nuevo()
        Call DeshabilitarBotones()
        Call Limpiar()
        Try
            ' Unbinding first keeps what the user types from flowing into the bound tables.
            Me.TextBox1.DataBindings.Clear()
            Me.TextBox2.DataBindings.Clear()
            Me.TextBox3.DataBindings.Clear()

            Call Limpiar()
            Call DeshabilitarBotones()

            ' Proposes the next order: if NuevoRegistro returns 7, the box shows 8, and Tag and
            ' prioridad also become 8.
            Me.TextBox3.Text = sentPrecioPrioridad.NuevoRegistro(EmpCodigo) + 1
            ' Tag keeps the proposed order; Grabar sends it to Insertar beside the typed order.
            Me.TextBox3.Tag = Me.TextBox3.Text
            prioridad = Me.TextBox3.Tag

            Me.TextBox1.Focus()
        Catch
            ' Para que no salga el error en el evento closing si se produce escape
        Finally
        End Try
    End Sub

    Private Sub Modificar()
        Try
            ' The code cannot change while editing, so the key in TextBox1.Tag still matches the
            ' displayed code.
            Me.TextBox1.ReadOnly = True
            Call DeshabilitarBotones()
            ' This caption is the update-mode marker read by Grabar, Cancelar and
            ' TextBox3_Validated.
            Me.cmdGrabar.Text = "&Grabar Mod."
            Me.TextBox2.Focus()
            ' No + 1 here: with NuevoRegistro at 7, an edited order may go up to 7, while a new
            ' record may take 8.
            prioridad = sentPrecioPrioridad.NuevoRegistro(EmpCodigo)
        Catch
            ' Para que no salga el error en el evento closing si se produce escape
        Finally
        End Try
    End Sub

    Private Sub Grabar()
        ' Checks run in order code, description, order; the first failure shows a message, focuses
        ' that box and saves nothing, and Val gives 0 for empty or non-numeric text, so such an
        ' order is refused too.
        If Me.TextBox1.Text.Trim = "" Then
            Call Mensaje("Ingrese un código")
            Me.TextBox1.Focus()
        ElseIf Me.TextBox2.Text.Trim = "" Then
            Call Mensaje("Ingrese una descripción")
            Me.TextBox2.Focus()
        ElseIf Val(Me.TextBox3.Text) = 0 Then
            Call Mensaje("Ingrese un orden mayor a cero")
            Me.TextBox3.Focus()
        Else
            Dim Valor As Boolean

            ' Only the exact "&Grabar" caption inserts; any other caption, in practice "&Grabar
            ' Mod.", updates.
            If Me.cmdGrabar.Text = "&Grabar" Then
                Valor = sentPrecioPrioridad.Insertar(Me.TextBox1.Text, Me.TextBox2.Text, CLng(Me.TextBox3.Text), CLng(Me.TextBox3.Tag), UsuCodigo, EmpCodigo)
                If Valor = True Then
                    Call Mensaje("Registro guardado correctamente")
                Else
                    Call Mensaje("El registro no se ha guardado")
                    ' Leaving here keeps the edit button set, so the user can correct and retry or
                    ' cancel.
                    Exit Sub
                End If
            Else
                ' The key comes from TextBox1.Tag, filled by binding or by a search, not from the
                ' visible code.
                Valor = sentPrecioPrioridad.Modificar(Val(Me.TextBox1.Tag), Me.TextBox1.Text, Me.TextBox2.Text, CLng(Me.TextBox3.Text), CLng(Me.TextBox3.Tag), UsuCodigo, EmpCodigo)
                If Valor = True Then
                    Call Mensaje("Registro Modificado")
                Else
                    Call Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If
            Me.TextBox1.ReadOnly = False
            Call HabilitarBotones()
            Me.cmdNuevo.Focus()

            CargarDatos = True
            ' After an update the boxes already show the saved values, so only the caption is
            ' restored; after an insert the list is reloaded and the last row is shown.
            Valor = (Me.cmdGrabar.Text = "&Grabar Mod.")
            If Valor Then
                Me.cmdGrabar.Text = "&Grabar"
            Else
                Call Limpiar()
                Call VerificarDatos()
                Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
                Call AsignarDataBinds()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaves edit mode: after Modificar, AsignarDataBinds refetches the current record and
    ''' discards the edits; after Nuevo, VerificarDatos reloads the list and shows the row at the
    ''' kept index.
    ''' </summary>
    Private Sub Cancelar()
        Me.TextBox1.ReadOnly = False
        Call HabilitarBotones()
        Me.cmdNuevo.Focus()

        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
            Call AsignarDataBinds()
        Else
            Call Limpiar()
            Call VerificarDatos()
        End If
    End Sub

    Private Sub Eliminar()
        ' Deleting needs a loaded record, marked by a nonzero key in the Tag.
        If Val(Me.TextBox1.Tag) <> 0 Then
            ' This local named Mensaje hides the Mensaje routine, which is why the messages below
            ' use Principal.Mensaje.
            Dim Mensaje As New frmMensaje
            Mensaje.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            Mensaje.ShowDialog()
            If Mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim Valor As Boolean
                ' All current field values travel with the key, including the original order kept
                ' in TextBox3.Tag.
                Valor = sentPrecioPrioridad.Eliminar(Val(Me.TextBox1.Tag), Me.TextBox1.Text, Me.TextBox2.Text, CLng(Me.TextBox3.Text), CLng(Me.TextBox3.Tag), UsuCodigo, EmpCodigo)
                If Valor = True Then
                    Call Limpiar()
                    CargarDatos = True
                    Call VerificarDatos()
                    Call Principal.Mensaje("Registro Eliminado")
                Else
                    Call Principal.Mensaje("Registro no fue Eliminado")
                End If
            End If
            ' The dialog is released whatever the answer.
            Mensaje.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation step runs VerificarDatos first so a pending reload happens before moving;
    ''' CurrencyManager keeps Position inside the rows, so Anterior on the first row or Siguiente on
    ''' the last stays put.
    ''' </summary>
    Private Sub Primero()
        Call VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        Call VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position -= 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        Call VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position += 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        Call VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Buscar()
        Call Buscar_Tabla("PRECIOPRIORIDAD", "DESPRIORIDAD", "CODPRIORIDAD", "NUMPRIORIDAD", "Buscar Prioridad de Precio", "", "", "", "", "", "", "", "", "", "", "", "")

        ' A nonzero Campo_clave_tablas after the call is taken as the chosen CODPRIORIDAD; storing
        ' it in the Tag lets Modificar and Eliminar act on that record.
        If Campo_clave_tablas <> 0 Then
            Me.TextBox1.Tag = Campo_clave_tablas
            Call AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    Private Sub LimpiarDatabinds()
        ' Removes the form's own bindings as well as those of the three boxes.
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
    End Sub

    Private Sub AsignarDataBinds()
        Call LimpiarDatabinds()
        ' This binding copies the current dtCodigo row's CODPRIORIDAD into the Tag, which the next
        ' step uses to pick the record to fetch.
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtCodigo, "CODPRIORIDAD"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentPrecioPrioridad.DsRecorrerDescripcion(Val(Me.TextBox1.Tag))
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPRIORIDAD"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPRIORIDAD"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "ORDEN"))
        ' The order also goes into the Tag as the original value later sent with updates and
        ' deletes.
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "ORDEN"))
        ' Removing the bindings right after they push their values leaves the Text and Tag
        ' contents in place but detaches the boxes, so later typing does not write back into the
        ' tables.
        Call LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same fill as AsignarDataBinds, but the record comes from the searched key instead of the
    ''' navigation position.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        Call LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentPrecioPrioridad.DsRecorrerDescripcion(parametro)
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPRIORIDAD"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPRIORIDAD"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "ORDEN"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "ORDEN"))
        Call LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Any character absent from StringCadena is zeroed and swallowed; Enter moves focus only if
    ''' StringCadena contains it, since otherwise it was already zeroed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = System.Windows.Forms.Keys.Enter Then Me.TextBox2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = System.Windows.Forms.Keys.Enter Then Me.TextBox3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = System.Windows.Forms.Keys.Enter Then Me.cmdGrabar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down cycle through the three boxes with wraparound: Up from the first goes to the
    ''' third.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox3.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                ' Down from the last box wraps back to the first.
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Whatever text crear_validated_codigo returns is shown through Mensaje.
        Call Mensaje(funcion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Opens the report in a separate, non-modal maximized viewer with the group tree hidden,
    ''' sorted by the current tipo.
    ''' </summary>
    Private Sub infPrecioPrioridad()
        ver = New VerInformes
        reporte = New Reportes.infPrecioPrioridad
        reporte.SetDataSource(informe.infPrecioPrioridad(tipo))
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        ' A right-click only sets the order; the report opens on the next left click.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim op As String
            op = InputBox("Ingrese el orden del reporte" + vbCrLf + "1 Orden Alfabético" + vbCrLf + "2 Orden Numerico")
            ' Only "2" picks 1; any other answer, including the empty string InputBox returns on
            ' cancel, picks 0.
            If op = CStr(2) Then
                tipo = 1
            Else : tipo = 0
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' Runs only while editing, when Grabar is enabled.
        If Me.cmdGrabar.Enabled Then
            If Val(Me.TextBox3.Text) = 0 Then
                Call Mensaje("Debe ingresar un orden mayor a 0 ")
                Me.TextBox3.Focus()
            Else
                If Me.cmdGrabar.Text = "&Grabar" Then
                    ' Insert mode: with prioridad 8, typing 9 shows the message and puts 8 back in
                    ' the box.
                    If CDbl(Me.TextBox3.Text) > Val(prioridad) Then
                        Call Mensaje("Orden fuera de rango!")
                        Me.TextBox3.Text = prioridad
                        Me.TextBox3.Text = prioridad
                        Me.TextBox3.Focus()
                    End If

                Else
                    ' Update mode: the value is not reset, only focus is returned, and Grabar does
                    ' not repeat this range check.
                    If CDbl(Me.TextBox3.Text) > prioridad Then
                        Call Mensaje("Orden fuera de rango!")
                        Me.TextBox3.Focus()
                    End If
                End If
            End If
        End If
    End Sub


End Class
