' Edits one sales configuration record for the current company (EmpCodigo) and keeps per-user
' window settings in ElriVo.xml. On load it reads the window state and gradient colours from that
' file. VerificarDatos then fetches the codes into dtCodigo, and AsignarDataBinds copies the
' current row into the controls through bindings it removes again right away. Nuevo and Modificar
' switch the buttons to edit mode. The caption of cmdGrabar tells Grabar whether to insert or
' update through t, and saving, cancelling or deleting sets CargarDatos so the data reloads.
' Closing writes the settings back.
Option Strict Off
Option Explicit On
Public Class VentasConfig
    ''' <summary>
    ''' Data-access object for this form: DsRecorrerCodigo and DsRecorrerDescripcion supply the rows
    ''' shown, and Insertar, Modificar and Eliminar persist changes, with their results tested as
    ''' Boolean by Grabar and Eliminar.
    ''' </summary>
    Private t As New SentVentasConfig.SentVentasConfig
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Reload gate for VerificarDatos: True means dtCodigo must be fetched again and rebound. It
    ''' starts True so the first load fetches, VerificarDatos clears it, and Grabar, Cancelar and
    ''' Eliminar set it again so stored data is shown afterwards.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' dtCodigo holds the configuration codes, and its binding position picks the current record;
    ''' dtDescripcion holds that record's detail columns. Both are created in Texto, so Texto must
    ''' run before VerificarDatos or AsignarDataBinds touch them.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As DataTable
    Dim dtCargarCiudad As DataTable

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Handles both colour pickers; Refresh repaints the whole background so the gradient shows the
    ''' new colour at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Color1 and Color2 keep the colour names that VentasConfig_Closing writes back to ElriVo.xml.
        Me.Refresh()
        ' Color.Name gives a known colour's name, or the ARGB value as hexadecimal text for an
        ' unnamed colour; ColorGuardado turns the stored text back into a Color on load.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Private Color1 As String
    Private Color2 As String

    ''' <summary>
    ''' Paints the background as a diagonal gradient across the client area, from the top-left
    ''' picker's colour to the bottom-right picker's colour, instead of the default solid fill.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradient As System.Drawing.Brush
        Try
            ' LinearGradientBrush rejects a rectangle with zero width or height, as the client
            ' area has when the form is minimised; the empty Catch lets such a paint pass draw
            ' nothing.
            gradient = New System.Drawing.Drawing2D.LinearGradientBrush( _
                    Me.ClientRectangle, _
                   TopLeftColor.Color, _
            BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradient, Me.ClientRectangle)

        Catch
        Finally
            ' gradient is still Nothing when the constructor threw, so only a brush that was
            ' really created is disposed.
            If (Not (gradient Is Nothing)) Then
                gradient.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so a size change has to repaint the whole
    ''' surface, not just the newly exposed strip.
    ''' </summary>
    Private Sub VentasConfig_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Applies saved view settings. ElriVo.xml must sit in the same folder as the running assembly
    ''' and contain a configuration element whose Usuario child holds add elements with key and
    ''' value attributes.
    ''' </summary>
    Private Sub Configuraciones()

        Dim assembly As System.Reflection.Assembly
        Dim file As System.IO.FileInfo
        Dim contador As Integer
        Dim path As String
        Dim xDoc As System.Xml.XmlDocument
        Dim xNode As System.Xml.XmlNode

        'Get a reference to the current assembly.
        assembly = System.Reflection.Assembly.GetExecutingAssembly

        path = assembly.Location
        path = System.IO.Path.GetDirectoryName(path)
        file = New System.IO.FileInfo(path & "\ElriVo.xml")

        'Create a new XmlDocument.
        xDoc = New System.Xml.XmlDocument
        ' With no resolver, loading fetches no external resource the file may reference, such as a
        ' DTD.
        xDoc.XmlResolver = Nothing

        'Load an XML file into the XmlDocument.
        xDoc.Load(file.FullName)

        'Iterate through the collection of child XmlNode objects.
        For Each xNode In xDoc.Item("configuration").Item("Usuario")
            'If the XmlNode has a Name of "add", read its contents.
            If xNode.Name = "add" Then

                ' A key equal to the form's Name stores the window state: value 1 maximises the
                ' form, and any other value restores Normal.
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal

                    End If

                End If
                ' Keys made of the form's Name plus Color1 or Color2 hold the picker colours; for
                ' a form named X they are XColor1 and XColor2.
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
    ''' Writes the window state and colours back into the add elements that Configuraciones reads,
    ''' then saves the whole file. Only keys already present are updated; no add element is created.
    ''' </summary>
    Private Sub VentasConfig_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing


        Dim assembly As System.Reflection.Assembly
        Dim file As System.IO.FileInfo
        Dim contador As Integer
        Dim path As String
        Dim xDoc As System.Xml.XmlDocument
        Dim xNode As System.Xml.XmlNode

        'Get a reference to the current assembly.
        assembly = System.Reflection.Assembly.GetExecutingAssembly
        path = assembly.Location
        path = System.IO.Path.GetDirectoryName(path)

        file = New System.IO.FileInfo(path & "\ElriVo.xml")

        'Create a new XmlDocument.
        xDoc = New System.Xml.XmlDocument
        xDoc.XmlResolver = Nothing

        'Load an XML file into the XmlDocument.
        xDoc.Load(file.FullName)

        'Iterate through the collection of child XmlNode objects.
        For Each xNode In xDoc.Item("configuration").Item("Usuario")
            'If the XmlNode has a Name of "add", update its contents.
            If xNode.Name = "add" Then
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized is stored as 1. Normal and Minimized both store 0, so a form
                    ' closed while minimised reopens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNode.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xNode.Attributes.GetNamedItem("value").Value = Me.Color1

                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xNode.Attributes.GetNamedItem("value").Value = Me.Color2

                End If
            End If

        Next
        'Save the document to a file.
        xDoc.Save(file.FullName)

    End Sub
    ''' <summary>
    ''' Attached to the form's own KeyPress in Texto. Escape closes the form, which runs the closing
    ''' handler and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = System.Windows.Forms.Keys.Escape Then
            Me.Close()

        End If
    End Sub
    ''' <summary>
    ''' Browse mode: editing, deleting and the report are allowed, while saving and cancelling are
    ''' not. Nuevo is offered only while the form's Tag, bound to the current CodConfig, is 0, that
    ''' is, when no configuration record is loaded.
    ''' </summary>
    Private Sub HabilitarBotones()

        If Me.Tag <> 0 Then
            Me.cmdNuevo.Enabled = False
        Else
            Me.cmdNuevo.Enabled = True

        End If

        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdReporte.Enabled = True
    End Sub
    ''' <summary>
    ''' Edit mode used by Nuevo and Modificar: only Grabar and Cancelar stay active until one of
    ''' them returns the form to browse mode.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdReporte.Enabled = False
    End Sub

    ''' <summary>
    ''' Reloads only when CargarDatos is set: it fetches the company's codes into dtCodigo, binds
    ''' the controls to the current row and clears the flag. Further calls do nothing until a save,
    ''' cancel or delete sets the flag again.
    ''' </summary>
    Private Sub VerificarDatos()

        If CargarDatos Then
            ' The old table's rows are cleared before the variable points at the new table from
            ' DsRecorrerCodigo. dtCodigo must already exist here, which the load order guarantees
            ' through Texto.
            dtCodigo.Rows.Clear()
            dtCodigo = t.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        Else
        End If
    End Sub
    ''' <summary>
    ''' Blanks every entry field, description label and date, and hides the helper boxes TextBox6,
    ''' TextBox7 and TextBox8. It also resets the discount's decimal places to CANDECIMALESIMPORTE
    ''' and rebuilds the price-change combo.
    ''' </summary>
    Private Sub Limpiar()

        Me.Label2.Text = ""
        Me.Label4.Text = ""
        Me.Label6.Text = ""
        Me.Label10.Text = ""
        Me.Label13.Text = ""
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox11.Text = ""
        Me.TextBox12.Text = ""
        Me.TextBox13.Text = ""
        Me.Fecha1.Text = ""
        Me.Fecha1.Refresh()
        Me.Fecha2.Text = ""
        Me.Fecha2.Refresh()
        Me.Fecha3.Text = ""
        Me.Fecha3.Refresh()
        Me.Label15.Text = ""
        Me.Label16.Text = ""
        Me.Label18.Text = ""
        Me.FlatComboBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox6.Visible = False
        Me.TxtMoneda1.Text = ""
        Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TextBox7.Visible = False
        Me.TextBox8.Visible = False
        ' Unchecking CheckBox1 raises CheckedChanged, which disables the combo. The combo is
        ' disabled again below for the case where the box was already unchecked.
        Me.CheckBox1.Checked = False
        Me.CheckBox2.Checked = False
        ' Clearing first keeps a repeated Limpiar from adding the two choices a second time.
        Me.FlatComboBox1.Items.Clear()
        CargarComboBox1()
        Me.FlatComboBox1.Enabled = False
        ' After sorting, index 0 is "Aumentar o disminuir precio"; the Try swallows any exception
        ' raised while selecting it.
        Try
            Me.FlatComboBox1.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' One-time setup run by the load handler. It creates the two tables that AsignarDataBinds and
    ''' VerificarDatos rely on, sets captions, button texts and tooltips, and attaches Salir to the
    ''' form's KeyPress.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Me.Label1.Text = "SIMCARD"
        Me.Label3.Text = "TARJETAS"
        Me.Label5.Text = "ESN"
        Me.Label12.Text = "CARGA EXPRES"
        Me.Label7.Text = "Vencimiento Factura"
        Me.Label9.Text = "Porcentaje Descuento"
        Me.Label8.Text = "Control Limite"
        Me.Label11.Text = "Clientes Generales"
        Me.Label14.Text = "Facturación Mano de Obra"
        Me.Label17.Text = "Rango de Comprobantes"
        Me.Label19.Text = "Rango de Ticket"
        Me.Label20.Text = "Timbrado Válidez Hasta"
        Me.Label21.Text = "Nro. Timbrado"
        Me.Label22.Text = "Fecha Desde"
        Me.Label23.Text = "Fecha Hasta"

        Me.RadioButton1.Text = "Si"
        Me.RadioButton2.Text = "No"
        Me.CheckBox1.Text = "Modificar Precio"
        Me.CheckBox2.Text = "Stock Negativo"
        Me.CheckBox1.Visible = True
        Me.CheckBox2.Visible = True

        ' The ampersand makes the next letter the button's access key, so Alt+N, Alt+M, Alt+G,
        ' Alt+C and Alt+E press them. Grabar and Cancelar compare cmdGrabar.Text with "&Grabar" to
        ' tell an insert from an update, so this caption must match those literals exactly.
        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdEliminar.Text = "&Eliminar"

        Me.Tool1.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Me.Tool1.SetToolTip(Me.cmdModificar, "Modifica un registro")
        Me.Tool1.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Me.Tool1.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Me.Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Sorted reorders the two entries alphabetically, so "Aumentar o disminuir precio" lands at
    ''' index 0 and "Solo aumentar precio" at index 1. Grabar maps index 0 to modificarprecio 1 and
    ''' index 1 to 2.
    ''' </summary>
    Private Sub CargarComboBox1()
        Me.FlatComboBox1.Items.Add("Solo aumentar precio")
        Me.FlatComboBox1.Items.Add("Aumentar o disminuir precio")
        Me.FlatComboBox1.Sorted = True

    End Sub
    ''' <summary>
    ''' Starts a new record with edit-mode buttons, blank fields and the cursor on the due value.
    ''' cmdGrabar keeps the caption "&amp;Grabar", and that caption is what makes Grabar insert.
    ''' </summary>
    Public Sub Nuevo()
        Try

            DeshabilitarBotones()
            Limpiar()
            Me.TextBox4.Focus()

        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Edits the loaded record in place without clearing any field. The caption "&amp;Grabar Mod."
    ''' is the mode flag that sends Grabar to t.Modificar and keeps Cancelar from clearing the form.
    ''' </summary>
    Public Sub Modificar()
        Try

            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
            Me.TextBox4.Focus()

        Catch
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Checks the inputs in a fixed order and stops at the first problem, showing a message and
    ''' focusing that field. It then inserts or updates through t according to cmdGrabar's caption
    ''' and refreshes the form. Codes for lines, products, client and vouchers come from each box's
    ''' Tag, not its text.
    ''' </summary>
    Public Sub Grabar()
        Dim modificarprecio As Integer
        Dim stocknegativo As Integer
        ' Price-change mode: checked with index 0 gives 1, checked with index 1 gives 2, and
        ' unchecked gives 0 whatever the combo shows. Checked with no selection (index -1, as
        ' AsignarDataBinds leaves it for a stored 0) falls to Else and aborts the save.
        If Me.CheckBox1.Checked = True And Me.FlatComboBox1.SelectedIndex = 0 Then
            modificarprecio = 1
        ElseIf Me.CheckBox1.Checked = True And Me.FlatComboBox1.SelectedIndex = 1 Then
            modificarprecio = 2
        ElseIf Me.CheckBox1.Checked = False Then
            modificarprecio = 0
        Else
            Mensaje("Seleccione un modificador de precio")
            Me.FlatComboBox1.Focus()
            Exit Sub
        End If
        ' CheckBox2 is stored as 1 when checked and 0 otherwise.
        stocknegativo = IIf(Me.CheckBox2.Checked, 1, 0)
        If Me.TextBox1.Text.Trim() = "" Then
            Mensaje("Ingrese SIMCARD")
            Me.TextBox1.Focus()

        ElseIf Me.TextBox2.Text.Trim() = "" Then
            Mensaje("Ingrese TARJETAS")
            Me.TextBox2.Focus()

        ElseIf Me.TextBox3.Text.Trim() = "" Then
            Mensaje("Ingrese ESN")
            Me.TextBox3.Focus()

        ElseIf Me.TextBox9.Text.Trim() = "" Then
            Mensaje("Ingrese Carga Express")
            Me.TextBox9.Focus()

        ElseIf Me.TextBox4.Text.Trim() = "" Then
            Mensaje("Ingrese un Vencimiento")
            Me.TextBox4.Focus()
        ElseIf Me.TxtMoneda1.Text.Trim() = "" Then
            Mensaje("Ingrese un Porcentaje de Descuento")
            Me.TxtMoneda1.Focus()
        Else
            ' TextBox7 carries the credit-limit flag that gets saved: 1 when RadioButton1 ("Si")
            ' is checked, otherwise 0.
            If Me.RadioButton1.Checked Then
                Me.TextBox7.Text = 1

            Else
                Me.TextBox7.Text = 0

            End If

            ' An empty client number means no client. Tag 0 makes Val(TextBox5.Tag) pass 0 instead
            ' of a code left over from an earlier selection.
            If Me.TextBox5.Text.Trim = "" Then
                Me.TextBox5.Tag = 0
            Else
            End If

            ' The second round of checks covers the labour product, the receipt and ticket types,
            ' the stamp number and its validity date. The form is left unchanged while any of them
            ' is missing.
            If Me.TextBox10.Text.Trim().Length = 0 Then
                Mensaje("Especifique Codigo para la Mano de Obra en la Facturación..")
                Me.TextBox10.Focus()
            ElseIf Me.TextBox11.Text.Trim().Length = 0 Then
                Mensaje("Especifique Codigo para el rango de comprobantes")
                Me.TextBox11.Focus()
            ElseIf Me.TextBox12.Text.Trim().Length = 0 Then
                Mensaje("Especifique Codigo para el rango de Ticket")
                Me.TextBox12.Focus()
            ElseIf Me.TextBox13.Text.Trim().Length = 0 Then
                Mensaje("Especifique Nro de Timbrado")
                Me.TextBox13.Focus()
            ElseIf Me.Fecha1.FechaCadena = "" Then
                Mensaje("Ingrese una fecha de Validez para el Timbrado")
                Me.Fecha1.Focus()
            Else
                Dim Grabar As Boolean

                ' The caption "&Grabar" means a new record. Any other caption, in practice
                ' "&Grabar Mod." set by Modificar, updates the record whose CodConfig sits in the
                ' form's Tag.
                If (Me.cmdGrabar.Text = "&Grabar") Then


                    Grabar = t.Insertar(Me.TextBox4.Text, Me.TxtMoneda1.TxtMonedaBase, Me.TextBox7.Text, modificarprecio, stocknegativo, Val(Me.TextBox1.Tag), Val(Me.TextBox2.Tag), Val(Me.TextBox3.Tag), Val(Me.TextBox9.Tag), Val(Me.TextBox5.Tag), UsuCodigo, EmpCodigo, CType(Me.TextBox10.Tag, Long), CType(Me.TextBox11.Tag, Long), CType(Me.TextBox12.Tag, Long), Me.TextBox13.Text, Me.Fecha1.FechaCadena, UsuCodigo, _
                    Me.Fecha2.Text, Me.Fecha3.Text)

                    If Grabar = True Then
                        Mensaje("Registro guardado correctamente")
                        Me.cmdNuevo.Enabled = False
                    Else
                        Mensaje("Registro no se ha guardado")
                        ' A failed insert returns here and leaves the form in edit mode with the
                        ' entered data, so the user can correct it and save again.
                        Exit Sub
                    End If

                Else

                    ' The update is keyed by Val(Me.Tag), the CodConfig bound in AsignarDataBinds.
                    ' Its argument order differs from Insertar, with stocknegativo placed after
                    ' the line and product codes, so each call must follow its own signature.
                    Grabar = t.Modificar(Val(Me.Tag), Me.TextBox4.Text, Me.TxtMoneda1.TxtMonedaBase, Me.TextBox7.Text, modificarprecio, Val(Me.TextBox1.Tag), Val(Me.TextBox2.Tag), Val(Me.TextBox3.Tag), Val(Me.TextBox9.Tag), stocknegativo, Val(Me.TextBox5.Tag), UsuCodigo, EmpCodigo, CType(Me.TextBox10.Tag, Long), CType(Me.TextBox11.Tag, Long), CType(Me.TextBox12.Tag, Long), Me.TextBox13.Text, Me.Fecha1.FechaCadena, UsuCodigo, _
                    Me.Fecha2.Text, Me.Fecha3.Text)

                    If Grabar = True Then
                        Mensaje("Registro Modificado")
                        Me.cmdNuevo.Enabled = False
                    Else
                        Mensaje("Registro No se Modifico")
                        ' As with the insert, a failed update keeps edit mode and the typed
                        ' values.
                        Exit Sub

                    End If


                End If
                ' Returns to browse mode and flags a reload for the next VerificarDatos.
                HabilitarBotones()
                CargarDatos = True
                ' After an update only the caption is restored, since the edited values are
                ' already on screen. After an insert the form is cleared, reloaded, moved to the
                ' last code row and rebound.
                If (Me.cmdGrabar.Text = "&Grabar Mod.") Then
                    Me.cmdGrabar.Text = "&Grabar"
                Else
                    Limpiar()
                    VerificarDatos()

                    ' Count - 1 selects the last row; with three codes that is position 2.
                    ' Rebinding then reads Tag from that row.
                    Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                    AsignarDataBinds()
                End If
                CargarVentasConfig()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Leaves edit mode. In update mode it only restores the caption and keeps any edited values on
    ''' screen. Otherwise it clears the form and reloads the stored record through VerificarDatos,
    ''' which works because CargarDatos has just been set.
    ''' </summary>
    Public Sub Cancelar()

        TextBox2.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True

        If (Me.cmdGrabar.Text = "&Grabar Mod.") Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()

        End If
    End Sub

    ''' <summary>
    ''' Deletes the loaded record after a Yes in the confirmation dialog. Nothing happens when
    ''' TextBox4 evaluates to 0, which is also the state of a cleared form.
    ''' </summary>
    Public Sub Eliminar()
        Dim msg As frmMensaje
        If Not Val(Me.TextBox4.Text) = 0 Then
            msg = New frmMensaje
            msg.lblMensaje.Text = "Esta seguro de eliminar este registro?"
            msg.ShowDialog()

            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' The CodConfig from Tag is passed as text. On success Tag is reset to 0 so
                ' HabilitarBotones offers Nuevo again, and the form is cleared and reloaded.
                If t.Eliminar(CType(Val(Me.Tag), String)) = True Then
                    Me.Tag = 0
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                    HabilitarBotones()
                Else
                    Mensaje("Registro no fue Eliminado")

                End If

            End If
            ' The dialog is released after ShowDialog returns, whether or not the user confirmed.
            msg.Dispose()

        End If

    End Sub
    ''' <summary>
    ''' Copies the current record into the controls. It binds the form's Tag to CodConfig at the
    ''' current dtCodigo position, uses that code to fetch the detail row and binds each control. It
    ''' then derives descriptions and flags and removes every binding, so later edits stay in the
    ''' controls only.
    ''' </summary>
    Private Sub AsignarDataBinds()
        ' Earlier bindings are removed first, because adding a second binding for the same
        ' property of a control throws.
        LimpiarDatabinds()
        Me.DataBindings.Add(New Binding("Tag", dtCodigo, "CodConfig"))
        dtDescripcion.Rows.Clear()

        ' Me.Tag now holds the CodConfig of the current dtCodigo row, and Val converts it to the
        ' key used for the detail query.
        dtDescripcion = t.DsRecorrerDescripcion(CType(Val(Me.Tag), Long), EmpCodigo)

        ' Line, product and voucher codes are bound to Tag so the code stays out of sight; the
        ' number and description the user sees are looked up below.
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "SIMCARD"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "TARJETAS"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "ESN"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "VencimientoFactura"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "PorcientoDescuento"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "Controllimite"))
        ' TextBox6 and TextBox8 are hidden carriers for the price-change and negative-stock flags.
        ' Their values are read at the end of this method to set the combo and the check boxes.
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "Modificaprecio"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "Stocknegativo"))
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox10.DataBindings.Add(New Binding("Tag", dtDescripcion, "MANOOBRA"))
        TextBox9.DataBindings.Add(New Binding("Tag", dtDescripcion, "CARGA"))
        TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        TextBox12.DataBindings.Add(New Binding("Tag", dtDescripcion, "TICKET"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTIMBRADO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVALIDEZ"))
        Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCRIPCIONCLIENTE"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHADESDE"))
        Fecha3.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAHASTA"))

        ' With a record loaded, each code in a Tag is turned into its visible number (NUMLINEA,
        ' CODIGOBARRA or NUMTIPOCOMPRO) and its description, filtered by the company code.
        ' TextBox5 and Label10 need no lookup because they are bound directly.
        If Me.Tag <> 0 Then
            Me.TextBox1.Text = Principal.funcion.Descripcion_Tabla("NUMLINEA", "LINEA", "CODLINEA", Me.TextBox1.Tag, CStr(EmpCodigo))
            Me.TextBox2.Text = Principal.funcion.Descripcion_Tabla("NUMLINEA", "LINEA", "CODLINEA", Me.TextBox2.Tag, CStr(EmpCodigo))
            Me.TextBox3.Text = Principal.funcion.Descripcion_Tabla("NUMLINEA", "LINEA", "CODLINEA", Me.TextBox3.Tag, CStr(EmpCodigo))
            Me.TextBox9.Text = Principal.funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Me.TextBox9.Tag, CStr(EmpCodigo))
            Me.TextBox10.Text = Principal.funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Me.TextBox10.Tag, CStr(EmpCodigo))
            Me.TextBox11.Text = Principal.funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Me.TextBox11.Tag, CStr(EmpCodigo))
            Me.TextBox12.Text = Principal.funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Me.TextBox12.Tag, CStr(EmpCodigo))

            Me.Label2.Text = Principal.funcion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", Me.TextBox1.Tag, CStr(EmpCodigo))
            Me.Label4.Text = Principal.funcion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", Me.TextBox2.Tag, CStr(EmpCodigo))
            Me.Label6.Text = Principal.funcion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", Me.TextBox3.Tag, CStr(EmpCodigo))
            Me.Label13.Text = Principal.funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox9.Tag, CStr(EmpCodigo))
            Me.Label15.Text = Principal.funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox10.Tag, CStr(EmpCodigo))
            Me.Label16.Text = Principal.funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Me.TextBox11.Tag, CStr(EmpCodigo))
            Me.Label18.Text = Principal.funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Me.TextBox12.Tag, CStr(EmpCodigo))
        End If
        If (Me.Tag <> 0) Then
            Me.cmdNuevo.Enabled = False

        Else
            Me.cmdNuevo.Enabled = True

        End If
        ' Puts the stored price-change mode back into the UI: 1 selects index 0, 2 selects index
        ' 1, and 0 clears the selection and unchecks the box. Any other value leaves both as they
        ' were.
        If Val(TextBox6.Text.Trim) = 1 Then
            FlatComboBox1.SelectedIndex = 0
            Me.CheckBox1.Checked = True

        ElseIf Val(TextBox6.Text.Trim) = 2 Then
            FlatComboBox1.SelectedIndex = 1
            Me.CheckBox1.Checked = True
        ElseIf Val(TextBox6.Text.Trim) = 0 Then
            FlatComboBox1.SelectedIndex = -1
            Me.CheckBox1.Checked = False

        End If
        ' Negative stock is checked only for a stored 1.
        Me.CheckBox2.Checked = (Val(TextBox8.Text.Trim) = 1)

        ' Bindings are dropped as soon as the values have been copied, so every control stays
        ' unbound until the next call.
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Removes the bindings that AsignarDataBinds adds, from the form and from each bound control,
    ''' so the next call can add them again without a clash.
    ''' </summary>
    Private Sub LimpiarDatabinds()

        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label10.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        ' TxtMoneda1.TextoSQL receives the discount text while that control's binding is being
        ' removed.
        TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        TextBox13.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        Fecha3.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' Order matters here. Texto creates the tables, Limpiar fills the combo, Configuraciones
    ''' restores the window state and colours, and VerificarDatos runs last because it needs the
    ''' tables and CargarDatos starts True.
    ''' </summary>
    Private Sub VentasConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Texto()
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

    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        ' Opens the configuration report in its own maximised viewer.
        Me.infVentasConfig()
    End Sub
    ''' <summary>
    ''' Key filter and lookup. A character not found in StringCadena is zeroed and swallowed, Enter
    ''' moves to the next field, and character code 42 opens a search over LINEA instead of being
    ''' typed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is absent. This filter runs before the Enter and 42
        ' tests, so either key acts only if StringCadena contains it.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = System.Windows.Forms.Keys.Enter Then
            Me.TextBox2.Focus()

        ElseIf Tecla = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")

            ' A zero key from the search means nothing was chosen, so the box keeps its current
            ' code, number and description.
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox1.Tag = Campo_clave_tablas
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label2.Text = Campo_descripcion_tablas
            End If
            ' Zeroing Tecla keeps the search key itself out of the text.
            Tecla = 0
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Same pattern as TextBox1 for the second line code, with Enter moving on to TextBox3.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = System.Windows.Forms.Keys.Enter Then
            Me.TextBox3.Focus()

        ElseIf Tecla = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                Me.TextBox2.Tag = Campo_clave_tablas
                Me.TextBox2.Text = Campo_numero_tablas
                Me.Label4.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Third line code; Enter continues to TextBox9.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = System.Windows.Forms.Keys.Enter Then
            Me.TextBox9.Focus()

        ElseIf Tecla = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                Me.TextBox3.Tag = Campo_clave_tablas
                Me.TextBox3.Text = Campo_numero_tablas
                Me.Label6.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Express-load product lookup over PRODUCTOS, matched by CODIGOBARRA; Enter moves to the
    ''' client box.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = System.Windows.Forms.Keys.Enter Then
            Me.TextBox5.Focus()

        ElseIf Tecla = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar ", "", "", "", "", "", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                Me.TextBox9.Tag = Campo_clave_tablas
                Me.TextBox9.Text = Campo_numero_tablas
                Me.Label13.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Due value box: filtered like the others but with no lookup; Enter goes to the discount.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = System.Windows.Forms.Keys.Enter Then
            Me.TxtMoneda1.Focus()
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Client box. Enter and the search key are tested in separate Ifs, and the search also shows
    ''' RUC and Cédula columns. The name label is filled by a fresh query on CLIENTES with the
    ''' chosen code, not from the search's description.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = System.Windows.Forms.Keys.Enter Then
            Me.TextBox10.Focus()
        End If

        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla_Complejo("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                Me.TextBox5.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox5.Text = MdBuscador.Campo_numero_tablas
                Me.Label10.Text = Principal.funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, CStr(EmpCodigo))
            End If
            Tecla = 0
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Labour product lookup over PRODUCTOS, same pattern as TextBox9.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = System.Windows.Forms.Keys.Enter Then
            Me.TextBox11.Focus()
        End If

        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                Me.TextBox10.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox10.Text = MdBuscador.Campo_numero_tablas
                Me.Label15.Text = MdBuscador.Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' TextBox11 and TextBox12 both search TIPOCOMPROBANTE: one stores the receipt type and the
    ''' other the ticket type.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = Keys.Enter Then
            Me.TextBox12.Focus()
        End If

        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                Me.TextBox11.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox11.Text = MdBuscador.Campo_numero_tablas
                Me.Label16.Text = MdBuscador.Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = Keys.Enter Then
            Me.TextBox13.Focus()
        End If

        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                Me.TextBox12.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox12.Text = MdBuscador.Campo_numero_tablas
                Me.Label18.Text = MdBuscador.Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Stamp number: typed directly with no lookup; Enter goes to the validity date.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = System.Windows.Forms.Keys.Enter Then
            Me.Fecha1.Focus()
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the validity date moves on to Fecha2.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = System.Windows.Forms.Keys.Enter Then
            Me.Fecha2.Focus()
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the discount goes to the first line code, continuing the chain TextBox4,
    ''' TxtMoneda1, TextBox1.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = System.Windows.Forms.Keys.Enter Then
            Me.TextBox1.Focus()
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter from either check box leaves the price area: CheckBox1 returns to TextBox1, and
    ''' CheckBox2 goes to Grabar when it is enabled and to Nuevo otherwise.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = System.Windows.Forms.Keys.Enter Then
            Me.TextBox1.Focus()
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If
    End Sub
    Private Sub CheckBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = System.Windows.Forms.Keys.Enter Then
            If Me.cmdGrabar.Enabled = True Then
                Me.cmdGrabar.Focus()
            Else
                Me.cmdNuevo.Focus()
            End If
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Uses its own allow-list instead of StringCadena: letters including ñ and accented vowels,
    ''' digits, a few symbols, Backspace, Enter and space. Enter moves to CheckBox1.
    ''' </summary>
    Private Sub RadioButton1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim Letras As Object
        Letras = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " "

        If InStr(Letras, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = System.Windows.Forms.Keys.Enter Then
            Me.CheckBox1.Focus()
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If
    End Sub
    Private Sub RadioButton2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
    End Sub
    ''' <summary>
    ''' Arrow keys mirror the Enter chain: Up goes to the previous field and Down to the next, and
    ''' Handled stops the default processing. Return has an empty case, so Enter is left to the
    ''' KeyPress handler.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TxtMoneda1.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Return
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Return
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Return
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox3.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                Me.TextBox5.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Return
        End Select
    End Sub
    ''' <summary>
    ''' TextBox4 both starts and closes the arrow loop: Up wraps to Fecha3, whose Down leads back
    ''' here.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha3.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TxtMoneda1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Return
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox9.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox10.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Return
        End Select

    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox11.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Return
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox12.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Return
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox11.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox13.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Return
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox12.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Return
        End Select

    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox13.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Return
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox4.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Return
        End Select
    End Sub

    ''' <summary>
    ''' When a line box loses focus, the box, its label, cmdGrabar and the LINEA column names go to
    ''' the shared validator, and the text it returns is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox1, Me.Label2, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", CStr(EmpCodigo)))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox2, Me.Label4, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", CStr(EmpCodigo)))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label6, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", CStr(EmpCodigo)))

    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        ' The same validator call for the express-load product, against PRODUCTOS by CODIGOBARRA.
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox9, Me.Label13, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", CStr(EmpCodigo)))
    End Sub

    ''' <summary>
    ''' The client description is the SQL expression joining the trimmed surname and first name, the
    ''' same one used by the client search.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox5, Me.Label10, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", CStr(EmpCodigo)))

    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox10, Me.Label15, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", CStr(EmpCodigo)))

    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated

        ' Receipt and ticket types are validated against TIPOCOMPROBANTE by NUMTIPOCOMPRO.
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox11, Me.Label16, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", CStr(EmpCodigo)))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated

        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox12, Me.Label18, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", CStr(EmpCodigo)))

    End Sub

    ''' <summary>
    ''' The price-change combo can be used only while CheckBox1 is checked.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If (Me.CheckBox1.Checked) Then
            Me.FlatComboBox1.Enabled = True
        Else
            Me.FlatComboBox1.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' When TextBox6 changes, a stored 1 checks CheckBox1 and anything else unchecks it.
    ''' AsignarDataBinds also checks the box for a stored 2, so the final state comes from that
    ''' method.
    ''' </summary>
    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        Try
            If Val(Me.TextBox6.Text) = 1 Then
                Me.CheckBox1.Checked = True
            Else
                Me.CheckBox1.Checked = False
            End If
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the Si/No radio buttons in step with the credit-limit flag: 0 selects No, 1 selects
    ''' Si, and other values change nothing.
    ''' </summary>
    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        If Val(Me.TextBox7.Text) = 0 Then
            Me.RadioButton2.Checked = True
        End If
        If Val(Me.TextBox7.Text) = 1 Then
            Me.RadioButton1.Checked = True

        End If

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    ''' <summary>
    ''' Ver, reporte and informe are shared variables. The viewer is shown non-modally, so this form
    ''' stays usable while the report is open.
    ''' </summary>
    Private Sub infVentasConfig()
        Ver = New VerInformes
        reporte = New Reportes.infVentasConfig
        reporte.SetDataSource(informe.infVentasConfig())
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged


    End Sub

    ''' <summary>
    ''' Rejects a date that is still the blank mask or shorter than ten characters. For example,
    ''' "1/5/2024" has eight characters and is refused, while "01/05/2024" passes; focus returns to
    ''' the field.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Dim longitud As Integer
        Dim Fecha As String
        Fecha = ""
        Fecha = Me.Fecha2.Text

        longitud = Fecha.Length
        If Fecha = "  /  /    " Or longitud < 10 Then
            Mensajes("Ingrese la Fecha (DD/MM/AAAA)")
            Me.Fecha2.Focus()
            Exit Sub
        Else


        End If


    End Sub


    ''' <summary>
    ''' Shows a popup titled ElriVo that hides itself; the text "0" is skipped and nothing is shown.
    ''' </summary>
    Private Sub Mensajes(ByVal Mensajes_desplegar As String)

        If Not Mensajes_desplegar = "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = Mensajes_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If

    End Sub

    ''' <summary>
    ''' Same length check for the end date.
    ''' </summary>
    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Dim longitud As Integer
        Dim Fecha As String
        Fecha = ""
        Fecha = Me.Fecha3.Text

        longitud = Fecha.Length
        If Fecha = "  /  /    " Or longitud < 10 Then
            Mensajes("Ingrese la Fecha (DD/MM/AAAA)")
            Me.Fecha3.Focus()
            Exit Sub
        Else


        End If
    End Sub

    ''' <summary>
    ''' In the arrow chain Fecha2 sits between Fecha1 and Fecha3.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.Fecha3.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Return
        End Select
    End Sub

    ''' <summary>
    ''' Enter on the start date moves on to the end date.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = System.Windows.Forms.Keys.Enter Then
            Me.Fecha3.Focus()
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox4.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Return
        End Select
    End Sub

    ''' <summary>
    ''' Enter on the last date goes to Grabar when it is enabled and to Modificar otherwise.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0

        End If
        If Tecla = System.Windows.Forms.Keys.Enter Then
            If Me.cmdGrabar.Enabled = True Then
                Me.cmdGrabar.Focus()
            Else
                Me.cmdModificar.Focus()
            End If
        End If
        If (Tecla = 0) Then
            e.Handled = True
        End If
    End Sub

End Class
