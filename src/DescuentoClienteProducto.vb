' Maintains customer-and-product discount records in a Windows form, with a diagonal gradient
' background whose two colours and the window state are read from and written back to an XML
' settings file. Records are browsed through the table that SentDescuentoClienteProducto returns:
' the current row's customer and product keys select a second query, and that row's values are
' copied into the text boxes and labels. The CargarDatos flag marks when that table must be
' fetched again, and VerificarDatos runs before each navigation step for that reason. The caption
' of cmdGrabar records whether a save inserts or modifies. The report button sorts by customer or
' product, numerically or by the other order, as set by a right-click prompt.
Option Strict Off
Option Explicit On
Imports LaMarvin.Windows.Forms
Public Class DescuentoClienteProducto
    ''' <summary>
    ''' Data-access object used for every query, insert, update and delete on this form.
    ''' </summary>
    Dim SentDescuentoClienteProducto As New sentDescuentoClienteProducto.SentDescuentoClienteProducto
    ''' <summary>
    ''' Starts True so the first VerificarDatos call during Load fetches the table; set True again
    ''' after any save, cancel or delete to force a new fetch on the next navigation.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' 1 after the right-click prompt is answered "2", otherwise 0; ArmarOrden reads it to choose
    ''' the ORDEN columns or the NUM columns.
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' ORDER BY column list built by ArmarOrden and passed to the report query.
    ''' </summary>
    Private orden As String
    ''' <summary>
    ''' Colour names of the two gradient pickers, refreshed on close and written to the settings
    ''' file.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    ''' <summary>
    ''' Either picker changing triggers a repaint so the gradient shows the new colour at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left picker colour to the
    ''' bottom-right one.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Use to draw a linear gradient with the selected color
        Dim lgBrush As Drawing.Brush
        ' The empty Catch swallows paint errors; for example, a minimized form has a zero-size
        ' client rectangle, and LinearGradientBrush throws on a zero width or height.
        Try
            lgBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                                                        TopLeftColor.Color, _
                                                        BottomRightColor.Color, _
                                                        Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch
        Finally
            ' You must clean up your share 
            If Not lgBrush Is Nothing Then _
                lgBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is stretched across ClientRectangle, so it must be repainted whenever the size
    ''' changes.
    ''' </summary>
    Private Sub DescuentoClienteProducto_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Applies saved settings from ElriVo.xml next to the executable: each "add" node under
    ''' configuration/Usuario has key and value attributes. The key equal to the form name holds "1"
    ''' for maximized and any other value for normal; the keys formed by the name plus "Color1" and
    ''' "Color2" hold the gradient colours, which ColorGuardado turns back into Color values.
    ''' </summary>
    Private Sub Configuraciones()
        Dim fileName As [String] = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim UnDir As [String] = fileName
        UnDir = System.IO.Path.GetDirectoryName(fileName)
        Dim fi As New System.IO.FileInfo(UnDir & "\ElriVo.xml")
        Dim oXml As New Xml.XmlDocument
        ' With no resolver, loading the file does not fetch external entities or DTDs.
        oXml.XmlResolver = Nothing
        oXml.Load(fi.FullName)
        With oXml
            For Each nodHijo As Xml.XmlNode In .Item("configuration").Item("Usuario")
                If nodHijo.Name = "add" Then



                    If nodHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                        If nodHijo.Attributes.GetNamedItem("value").Value = "1" Then
                            Me.WindowState = FormWindowState.Maximized
                        Else
                            Me.WindowState = FormWindowState.Normal

                        End If
                    End If
                    If nodHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then


                        TopLeftColor.Color = ColorGuardado(nodHijo.Attributes.GetNamedItem("value").Value.ToString)
                     
                    End If
                    If nodHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then


                        BottomRightColor.Color = ColorGuardado(nodHijo.Attributes.GetNamedItem("value").Value.ToString)
                     
                    End If
                End If
            Next

        End With
    End Sub

    ''' <summary>
    ''' Writes the current window state and gradient colours back into the same XML file. Only "add"
    ''' nodes that already exist are updated; a key missing from the file is never added, so that
    ''' setting is not kept between sessions.
    ''' </summary>
    Private Sub DescuentoClienteProducto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim fileName As [String] = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim UnDir As [String] = fileName
        UnDir = System.IO.Path.GetDirectoryName(fileName)
        Dim fi As New System.IO.FileInfo(UnDir & "\ElriVo.xml")
        Dim oXml As New Xml.XmlDocument
        oXml.XmlResolver = Nothing
        oXml.Load(fi.FullName)
        ' Colour names are read again here, so the saved values match the pickers even if
        ' ColorChanged was never raised.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        With oXml
            For Each nodHijo As Xml.XmlNode In .Item("configuration").Item("Usuario")
                If nodHijo.Name = "add" Then
                    If nodHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                        If WindowState = FormWindowState.Maximized Then
                            nodHijo.Attributes.GetNamedItem("value").Value = "1"

                        Else
                            nodHijo.Attributes.GetNamedItem("value").Value = "0"
                        End If

                    End If
                    If nodHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then

                        nodHijo.Attributes.GetNamedItem("value").Value = Color1
                    End If
                    If nodHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then

                        nodHijo.Attributes.GetNamedItem("value").Value = Color2
                    End If

                End If

            Next

        End With
        oXml.Save(fi.FullName)
    End Sub


    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character 27 is Escape, which closes the form and
    ''' so also runs the Closing handler that saves settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case 27
                Me.Close()
        End Select

    End Sub
    ''' <summary>
    ''' Browse state: navigation, search, delete and report buttons are enabled and Grabar/Cancelar
    ''' disabled. DeshabilitarBotones sets the exact opposite for edit mode.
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
    ''' Reloads the browse table only when CargarDatos is set. It saves the current row position,
    ''' fetches a fresh table and sets the same position on the new table's currency manager, which
    ''' keeps it within the row range. For example, if row 5 of 5 was deleted, position 4 becomes
    ''' the last row, 3.
    ''' </summary>
    Private Sub VerificarDatos()

        If CargarDatos Then

            ' The position must be read before dtCodigo is replaced, because BindingContext keeps
            ' a separate currency manager for each table object.
            Dim posicion As Integer = BindingContext.Item(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = SentDescuentoClienteProducto.DsRecorrerCodigo(EmpCodigo)
            BindingContext.Item(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False

        End If

    End Sub
    ''' <summary>
    ''' Tag holds the database key behind each text box; setting TextBox1.Tag to 0 is what Eliminar
    ''' checks to refuse deleting an empty form.
    ''' </summary>
    Private Sub Limpiar()

        TextBox1.Tag = 0 : TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = "" : Label4.Text = "" : Label5.Text = "" : Label6.Text = ""
        RadioButton1.Checked = True


    End Sub
    Private Sub Texto()

        ' Both tables are created here, before DescuentoClienteProducto_Load calls VerificarDatos. Without them, the
        ' Rows.Clear calls in VerificarDatos and AsignarDataBinds would hit Nothing.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Cliente"
        Label2.Text = "Producto"
        Label3.Text = "Descuento"
        RadioButton1.Text = "Agrupado por Cliente"
        RadioButton2.Text = "Agrupado por Producto"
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
        ' Escape handling is wired here and not with Handles, so it is active only after Load has
        ' called Texto.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' The order matters: Texto must create the tables before VerificarDatos, and Configuraciones
    ''' sets the colours and window state before the first display.
    ''' </summary>
    Private Sub DescuentoClienteProducto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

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
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        ' ArmarOrden must run first so that orden reflects the current radio button and
        ' right-click choice.
        ArmarOrden()
        infDescuentoClienteProducto()

    End Sub
    Private Sub Nuevo()

        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Customer and product are locked because they identify the record being changed; only the
    ''' discount can be edited. The changed button caption is what tells Grabar to update and not
    ''' insert.
    ''' </summary>
    Private Sub Modificar()

        TextBox1.ReadOnly = True
        TextBox2.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox3.Focus()

    End Sub

    ''' <summary>
    ''' Requires all three fields to be filled. It then inserts or modifies depending on cmdGrabar's
    ''' caption, passing the keys from each Tag and the descriptions from the labels. On failure it
    ''' returns while still in edit mode, so the user can correct and retry. On success it returns
    ''' to browse mode and sets CargarDatos.
    ''' </summary>
    Private Sub Grabar()

        Dim Retorno As Boolean
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un Cliente")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese un Producto")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Trim = "" Then
            Mensaje("Ingrese un Descuento")
            TextBox3.Focus()
            Exit Sub
        End If


        If cmdGrabar.Text = "&Grabar" Then
            ' Val turns an empty or non-numeric Tag into 0 instead of raising an error.
            Retorno = SentDescuentoClienteProducto.Insertar(Val(TextBox1.Tag), Val(TextBox2.Tag), Val(TextBox3.Tag), Label4.Text, Label5.Text, Label6.Text, UsuCodigo, EmpCodigo)
            If Retorno Then

                Mensaje("Registro guardado correctamente")

            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            Retorno = SentDescuentoClienteProducto.Modificar(Val(TextBox1.Tag), Label4.Text, Val(TextBox2.Tag), Label5.Text, Val(TextBox3.Tag), Label6.Text, UsuCodigo, EmpCodigo)
            If Retorno Then

                Mensaje("Registro Modificado")

            Else

                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If

        TextBox1.ReadOnly = False
        TextBox2.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' After a modify, the caption is only restored and the form keeps the edited values. After
        ' an insert, the table is reloaded and the view moves to the last row.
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
    ''' Undoes edit mode the same way as a successful Grabar, without saving. A cancelled insert
    ''' clears the form and refetches at the saved position, while a cancelled modify leaves the
    ''' shown values as they are.
    ''' </summary>
    Private Sub Cancelar()

        TextBox1.ReadOnly = False
        TextBox2.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else

            Limpiar()
            VerificarDatos()

        End If

    End Sub

    Private Sub Eliminar()

        Dim frmMsg As frmMensaje
        Dim Retorno As Boolean

        ' Nothing is deleted while the form is clear (Tag 0); the confirmation dialog must return
        ' Yes before the delete call is made.
        If Val(TextBox1.Tag) <> 0 Then
            frmMsg = New frmMensaje
            frmMsg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frmMsg.ShowDialog()
            If frmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' CLng raises an error if TextBox3.Tag is empty or non-numeric, whereas Val on the
                ' other Tags would give 0.
                Retorno = SentDescuentoClienteProducto.Eliminar(Val(TextBox1.Tag), Label4.Text, Val(TextBox2.Tag), Label5.Text, CLng(TextBox3.Tag), Label6.Text, UsuCodigo, EmpCodigo)
                If Retorno Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            frmMsg.Dispose()

        End If

        cmdNuevo.Focus()

    End Sub
    ''' <summary>
    ''' Each navigation step first reloads the table if CargarDatos is set, then moves, then copies
    ''' the new row into the controls.
    ''' </summary>
    Private Sub Primero()

        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()

    End Sub
    Private Sub Anterior()

        VerificarDatos()
        ' The currency manager keeps the position in range, so moving back from row 0 stays on row
        ' 0, and moving forward from the last row stays there.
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
    Private Sub Buscar()


        ' Searches discounts by product description plus customer name. A key of 0 means nothing
        ' was chosen. The product key comes from Campo_clave_tablas, and the customer number in
        ' Campo1_clave is converted to a CODCLIENTE key with Validar_Tabla before the descriptions
        ' are loaded.
        MdBuscador.Buscar_Tabla("DESCUENTOCLIENTEPRODUCTO DCP,PRODUCTOS P, CLIENTES C ", " RTRIM(P.DESPRODUCTO) + ' ' + RTRIM(C.APELLIDO) + ' ' + RTRIM(C.NOMBRE)", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Descuento de Producto por Cliente", " P.CODPRODUCTO = DCP.CODPRODUCTO  AND C.CODCLIENTE = DCP.CODCLIENTE  AND P.CODEMPRESA = ", "", "", "C.NUMCLIENTE", "Codigo Cliente", "", "", "", "", "", "", "")
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox2.Tag = MdBuscador.Campo_clave_tablas
            Dim CodCliente As String
            CodCliente = MdBuscador.Campo1_clave
            TextBox1.Tag = funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", CodCliente, EmpCodigo)
            AsignarDataBindsBuscar(TextBox1.Tag, CLng(MdBuscador.Campo_clave_tablas))
        End If


    End Sub

    ''' <summary>
    ''' The form itself is cleared as well as each bound control, so no binding from an earlier row
    ''' is left behind.
    ''' </summary>
    Private Sub LimpiarDatabinds()

        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Label4.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label6.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Bindings are used here only to copy values once. Binding the Tags to dtCodigo pushes the
    ''' current row's customer and product keys into them. Those keys then select the description
    ''' row, whose fields fill the text boxes and labels. The final LimpiarDatabinds detaches
    ''' everything, leaving the values in place but letting the user type freely without writing
    ''' back to either table.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPRODUCTO"))

        'Extraer la Descripcion según el codigo
        dtDescripcion.Rows.Clear()
        ' Val(TextBox1.Tag) is read right after the binding was added, so it already holds the
        ' current row's key.
        dtDescripcion = SentDescuentoClienteProducto.DsRecorrerDescripcion(Val(TextBox1.Tag), Val(TextBox2.Tag))

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCLIENTE"))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPRODUCTO"))
        Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODDESCUENTO"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDESCUENTO"))
        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))

        LimpiarDatabinds()

    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, but the customer and product keys come from the search result and
    ''' not from the browse table, so the browse position is left unchanged.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long, ByVal parametro2 As Long)

        LimpiarDatabinds()

        dtDescripcion.Clear()
        dtDescripcion = SentDescuentoClienteProducto.DsRecorrerDescripcion(parametro, parametro2)

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCLIENTE"))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPRODUCTO"))
        Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODDESCUENTO"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDESCUENTO"))
        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))

        LimpiarDatabinds()

    End Sub

    ''' <summary>
    ''' Rejects any character not found in StringCadena by setting e.Handled. Enter moves focus to
    ''' the product box. '*' (42) opens a customer lookup while the box is editable, but only if '*'
    ''' itself is in StringCadena, since a rejected character is zeroed before that check.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If

        ' A chosen customer fills the key, number and name at once; the '*' itself is swallowed so
        ' it does not appear in the box.
        If KeyAscii = 42 And Not TextBox1.ReadOnly Then

            MdBuscador.Buscar_Tabla_Complejo("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas : TextBox1.Text = MdBuscador.Campo_numero_tablas : Label4.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0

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
                TextBox3.Focus()
            End If
        End If

        ' The lookup is guarded by TextBox1.ReadOnly; Modificar and Grabar always set both boxes'
        ' ReadOnly together.
        If KeyAscii = 42 And Not TextBox1.ReadOnly Then

            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas : TextBox2.Text = MdBuscador.Campo_numero_tablas : Label5.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdGrabar.Focus()
            End If
        End If

        ' No ReadOnly check here, so the discount lookup is also available while modifying, which
        ' is when only this field is editable.
        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("DESCUENTOPRODUCTO", "PORCENTAJEDESCUENTO", "CODDESCUENTO", "NUMDESCUENTO", "Buscar Descuento", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas : TextBox3.Text = MdBuscador.Campo_numero_tablas : Label6.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up (38) and Down (40) move focus around the three boxes in a cycle; from the first box, Up
    ''' wraps to the discount box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case 38
                TextBox3.Focus()
                e.Handled = True
            Case 40
                TextBox2.Focus()
                e.Handled = True

        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case 38
                TextBox1.Focus()
                e.Handled = True
            Case 40
                TextBox3.Focus()
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Down from the discount box wraps back to the customer box.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case 38
                TextBox2.Focus()
                e.Handled = True
            Case 40
                TextBox1.Focus()
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Checks the typed customer number against CLIENTES for the current company, passing cmdGrabar
    ''' and Label4 to the helper, and shows the returned text through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label4, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label5, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label6, "CODDESCUENTO", "DESCUENTOPRODUCTO", "PORCENTAJEDESCUENTO", "NUMDESCUENTO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Builds the ORDER BY list: RadioButton1 puts the customer first, otherwise the product comes
    ''' first, and tipo chooses the columns. For example, RadioButton2 checked with tipo 0 gives "
    ''' NUMPRODUCTO, NUMCLIENTE ".
    ''' </summary>
    Public Sub ArmarOrden()

        orden = ""
        If RadioButton1.Checked Then
            If tipo = 1 Then
                orden = " ORDENCLIENTE, ORDENPRODUCTO "
            Else
                orden = " NUMCLIENTE, NUMPRODUCTO "
            End If
        Else
            If tipo = 1 Then
                orden = " ORDENPRODUCTO, ORDENCLIENTE "
            Else
                orden = " NUMPRODUCTO, NUMCLIENTE "
            End If
        End If

    End Sub
    ''' <summary>
    ''' Chooses the report class that matches the grouping radio button, fills it with rows ordered
    ''' by orden, and shows it maximized without the group tree.
    ''' </summary>
    Private Sub infDescuentoClienteProducto()

        ver = New VerInformes

        If RadioButton1.Checked Then
            reporte = New Reportes.infDescuentoClienteProd
        Else
            reporte = New Reportes.infDescuentoClienteProducto
        End If


        reporte.SetDataSource(informe.infDescuentoClienteProducto(orden))

        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()

    End Sub
    ''' <summary>
    ''' Right-click only sets the sort type for the next report; the click itself still runs
    ''' cmdReporte_Click. Any answer other than "2", including a cancelled prompt's empty string,
    ''' resets tipo to 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim pregunta As String = InputBox("Ingrese el orden del reporte" & vbNewLine & _
                    "1 Orden Alfabético" & vbNewLine & _
                    "2 Orden Numerico")
            If pregunta = "2" Then

                tipo = 1
            Else
                tipo = 0

            End If
        End If

    End Sub
End Class
