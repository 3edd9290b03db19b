' Product maintenance form that browses, creates and edits product records, with a diagonal
' gradient background and a set of panels that group the product fields. Producto_Load runs the
' setup steps in a fixed order, and then either jumps to the last record or loads the record
' table. Configuraciones reads per-form settings from ElriVo.xml, and Producto_Closing writes the
' same keys back. HabilitarBotones and DeshabilitarBotones switch the command buttons between a
' browse state and an edit state; Nuevo and Modificar enter the edit state. The field
' direccionTemporal is shared: Modificar writes it, and VerificarDatos, Limpiar and
' Producto_Closing use it to delete the temporary image file.
Imports BD
Imports System.Xml
Imports System.IO
Imports System.Reflection


Partial Public Class Producto
    Inherits System.Windows.Forms.Form

#Region "Codigo generado autoamticamente por el diseñador"


    ''' <summary>
    ''' The names stored in Color1/Color2 are written to ElriVo.xml on closing and read back with
    ''' ColorGuardado.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' cause form to be redrawn, thus redrawing background
        Me.Refresh()
        ' save the new color selections
        Color1 = TopLeftColor.Color.Name.ToString
        ' Color.Name gives the color's name for a known color and a hex ARGB string for any other
        ' color, so either form can end up stored in the settings file.
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a gradient that runs from the top-left color to the
    ''' bottom-right color across the whole client area. Any exception is swallowed, which leaves
    ''' the background unpainted for that pass. One such case is a client area with zero width or
    ''' height, where the brush constructor throws.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' paint the background based on the BackgroundColorGradient component values
        Dim gradientBrush As System.Drawing.Brush

        Try
            ' create the brush using a LinearGradientBrush
            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' paint the form
            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
        Catch
            ' if there was an error creating the brush, ignore it (the color pickers will throw errors for invalid colors)
        Finally
            ' clean up the mess
            If gradientBrush IsNot Nothing Then
                ' A new brush is created on every paint, so it is disposed on every paint to
                ' release its GDI+ handle.
                gradientBrush.Dispose()
            End If
        End Try
    End Sub



#End Region

    Private Sub Producto_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The gradient is computed from ClientRectangle. Without a full repaint on resize, only
        ' newly exposed strips would be redrawn, and the gradient would not match the new size.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Settings come from ElriVo.xml beside the executing assembly, as add elements under
    ''' configuration/Usuario. Keys are built from the form Name, so a form named Producto uses
    ''' Producto, ProductoColor1, ProductoColor2 and ProductoUltimo. A missing key leaves that
    ''' setting at its default, while a missing file or a missing key/value attribute throws out of
    ''' Producto_Load.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is located next to the executing assembly, not in the working
        ' directory.
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim fi As New FileInfo(Path.GetDirectoryName(asm.Location) + "\ElriVo.xml")
        ' Hemos definido una nueva instancia de la clase fileinfo Creamos un documento XML
        Dim objXml As New XmlDocument
        ' With no resolver, external DTDs or entities referenced by the file are not fetched while
        ' it loads.
        objXml.XmlResolver = Nothing
        objXml.Load(fi.FullName)
        'Carga el fichero XML en un documento XML utilizando la ruta del mismo
        For Each xnode As XmlNode In objXml.Item("configuration").Item("Usuario") 'coge todos los items tipo XmlNode almacenados en configuration/Usuario y los recorre
            If xnode.Name = "add" Then ' Si el nombre del nodo es add 
                ' Every add node is tested against all four keys. If a key appears twice, the
                ' later node wins because it is applied last.
                If xnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A value of "1" maximizes the form; any other value gives the normal state.
                    If xnode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(xnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(xnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Ultimo" Then
                    ' Val reads the leading number of the text. "0" or non-numeric text gives 0
                    ' and leaves the box unchecked, while "2" or "1" checks it.
                    Me.CheckBox2.Checked = IIf(Val(xnode.Attributes.GetNamedItem("value").Value) = 0, False, True)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Only add nodes already in the file are updated, and no new ones are created. A setting whose
    ''' key is absent from ElriVo.xml is therefore never saved.
    ''' </summary>
    Private Sub Producto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The same file and node walk are used as in Configuraciones, so the keys written here are
        ' exactly those read at load time.
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim fi As New FileInfo(Path.GetDirectoryName(asm.Location) + "\ElriVo.xml")
        ' Creamos un documento XML
        Dim objXml As New XmlDocument
        objXml.XmlResolver = Nothing
        objXml.Load(fi.FullName)
        'Carga el fichero XML en un documento XML utilizando la ruta del mismo
        For Each xnode As XmlNode In objXml.Item("configuration").Item("Usuario") 'coge todos los items tipo XmlNode almacenados en configuration/Usuario y los recorre
            If xnode.Name = "add" Then ' Si el nombre del nodo es add 
                ' Mirrors the load rule: "1" when maximized and "0" otherwise, so a minimized form
                ' is saved as normal.
                If xnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xnode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color1 and Color2 are assigned in ColorChanged, so the values written here
                    ' are the names captured there.
                    xnode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xnode.Attributes.GetNamedItem("value").Value = Color2
                End If
                If xnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Ultimo" Then
                    If Me.CheckBox2.Checked Then
                        xnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xnode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
            End If
        Next
        ' The whole document is rewritten in place, including nodes that belong to other forms,
        ' which are saved unchanged.
        objXml.Save(fi.FullName)

        ' If no image is shown, Dispose throws, the catch swallows it, and the delete is skipped.
        ' The Finally still clears the PictureBox so it never keeps a disposed image.
        Try
            Me.PictureBox1.Image.Dispose()

            File.Delete(direccionTemporal)
        Catch Ex As Exception
        Finally
            Me.PictureBox1.Image = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Asc gives 27 for the Escape key, so Escape closes
    ''' the form and every other key is ignored.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim numero As Int16
        numero = Asc(e.KeyChar)
        If numero = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Browse state: every navigation and record command is enabled, and save and cancel are
    ''' disabled.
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
    End Sub

    ''' <summary>
    ''' Edit state is the exact inverse of HabilitarBotones, so save or cancel must end the edit
    ''' before navigation is possible again.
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
    End Sub

    ''' <summary>
    ''' The table is fetched again only while CargarDatos is set, and the flag is cleared
    ''' afterwards, so repeated calls do not query the database twice. The filter is the combo's
    ''' selected index, taken in the order built by CargarFiltro.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentProducto.DsRecorrerCodigo(EmpCodigo, CType(FlatComboBox1.SelectedIndex, Byte), filtro)
            AsignarDataBinds()
            CargarDatos = False
        End If

        Try
            ' Any failure deleting the temporary image is ignored, so a missing or locked file
            ' does not stop the reload.
            File.Delete(direccionTemporal)
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Returns every field to its empty state and shows the image panel again. It leaves the
    ''' buttons alone, so callers set the browse or edit state themselves.
    ''' </summary>
    Private Sub Limpiar()

        direccionImagen = ""
        direccionTemporal = ""


        ' The Tag of TextBox1 and of TextBox7 to TextBox10 is reset to 0 together with the text,
        ' so Tag and Text are cleared as a pair.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox11.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox7.Tag = 0
        TextBox7.Text = ""
        TextBox8.Tag = 0
        TextBox8.Text = ""
        TextBox9.Tag = 0
        TextBox9.Text = ""
        TextBox10.Tag = 0
        TextBox10.Text = ""
        TextBox12.Text = ""
        TextBox17.Text = ""
        TextBox19.Text = ""
        TextBox25.Text = ""
        TextBox22.Text = ""
        TextBox23.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox18.Text = ""
        TextBox20.Text = ""
        TextBox21.Text = ""
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtConta1.Reset = True
        TxtConta2.Reset = True
        TxtConta3.Reset = True
        TxtConta4.Reset = True
        Fecha1.ResetText()
        PrecioNeto.Text = ""
        PrecioBruto.Text = ""
        Label8.Text = ""
        Label10.Text = ""
        Label12.Text = ""
        Label14.Text = ""
        Label19.Text = ""
        Label21.Text = ""
        Label24.Text = ""
        Label25.Text = ""
        Label31.Text = ""
        Label34.Text = ""
        Label36.Text = ""
        Label40.Text = ""
        Label51.Text = ""
        Label53.Text = ""
        Label55.Text = ""
        Label57.Text = ""
        Label59.Text = ""
        Label61.Text = ""
        Label63.Text = ""
        Label65.Text = ""
        Label67.Text = ""
        Label69.Text = ""
        Label71.Text = ""
        Label75.Text = ""
        Label31.Text = ""
        Label36.Text = ""
        Label40.Text = ""
        Label74.Text = ""
        Label47.Text = ""
        Label48.Text = ""
        Label76.Text = ""
        Label84.Text = ""
        Label86.Text = ""
        Label85.Text = ""
        Label88.Text = ""
        Label90.Text = ""
        Label92.Text = ""
        Label94.Text = ""
        Label97.Text = ""
        Label99.Text = ""
        Label102.Text = ""
        FlatComboBox1.ResetText()
        ' Panel0 is shown and Panel1 to Panel6 are hidden, so a cleared record always opens on the
        ' image view.
        Panel0.Visible = True
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
        Panel6.Visible = False
        CheckBox1.Checked = False
        ' A cleared record defaults to stock updating on (FlatCheckBox1, captioned in Texto) and
        ' warranty off.
        FlatCheckBox1.Checked = True
        FlatCheckBox2.Checked = False


        ' The PictureBox is cleared in Finally, so the image goes away even when the delete fails.
        Try
            File.Delete(direccionTemporal)
        Catch ex As Exception
        Finally
            PictureBox1.Image = Nothing
        End Try
        ' Locked by default here; Texto and Modificar unlock it again for UsuNivel 1.
        TxtMoneda6.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Creates the DataTables that VerificarDatos later fills. This is why Producto_Load must call
    ''' Texto before VerificarDatos: calling Rows.Clear on a table that was never created would
    ''' throw.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtListaPrecio = New DataTable("LISTAPRECIO")
        MakeTableListaPrecio()
        Label1.Text = "Código de Barra"
        Label2.Text = "Descripción"
        Label3.Text = "Código Original"

        ' An asterisk marks a required field. The captions reuse PRODUCTO1 to PRODUCTO5, so they
        ' match the filter entries built in CargarFiltro.
        Label4.Text = PRODUCTO1 + "*"
        Label5.Text = PRODUCTO2 + "*"
        Label6.Text = PRODUCTO3 + "*"
        Label7.Text = PRODUCTO5 + "*"
        Label72.Text = "Categoria*"
        Label73.Text = "SubCategoria*"
        Label77.Text = "Marca*"
        Label9.Text = "Unidad*"
        Label11.Text = "Estado*"
        Label13.Text = "IVA*"
        Label15.Text = "Activo"
        Label20.Text = "Moneda*"
        Label22.Text = "Costo Anterior"
        Label26.Text = "Stock Mínimo"
        Label27.Text = "Stock Máximo"
        Label78.Text = "Stock por Paquete"
        Label41.Text = "Peso"
        Label42.Text = "Volumen"
        Label28.Text = "Último Costo"
        Label83.Text = "Último Costo + Iva"
        Label30.Text = "Fecha de Ingreso"
        Label33.Text = "% Descuento*"
        Label35.Text = "% Comisión"
        Label37.Text = "Proveedor*"
        Label39.Text = "Costo Promedio"
        Label49.Text = PRODUCTO4 + "*"
        Label16.Text = "Cuenta Mercadería*"
        Label23.Text = "Cuenta Venta Pública*"
        Label100.Text = "Cuenta Venta Privada*"
        Label29.Text = "Cuenta Costo*"

        Label50.Text = PRODUCTO1
        Label52.Text = PRODUCTO2
        Label54.Text = PRODUCTO3
        Label56.Text = "Unidad de Medida"
        Label58.Text = "Estado"
        Label60.Text = "Activo"
        Label62.Text = "Iva"
        Label64.Text = "Moneda"
        Label66.Text = "Ultimo Costo"
        Label68.Text = "Costo Promedio"
        Label70.Text = "Fecha de Ingreso"
        Label45.Text = "Cantidad Mayorista"
        FlatCheckBox1.Text = "Actualizar Stock"
        FlatCheckBox2.Text = "Garantía"
        FlatCheckBox3.Text = "Maneja Vencimiento"
        FlatCheckBox8.Text = ""

        Label79.Text = "Cantidad en Unidades"
        Label81.Text = "Aplicar"

        Label80.Text = "% de Descuento"
        Label82.Text = "Observación"
        Label98.Text = "Línea de Negocio"
        Label101.Text = "Centro de Costo"


        CheckBox2.Text = "Último"


        ' Quantity fields take CANDECIMALESCANTIDAD. The amount fields TxtMoneda4, TxtMoneda5 and
        ' TxtMoneda6 are set per currency in DecimalMoneda instead.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda7.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda8.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda9.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda10.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda11.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda12.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda13.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda14.TxtMonedaDecimales = CANDECIMALESCANTIDAD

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
        ' Users with UsuNivel 1 can edit TxtMoneda6; everyone else sees it read-only.
        If UsuNivel = 1 Then
            TxtMoneda6.ReadOnly = False
        Else
            TxtMoneda6.ReadOnly = True
        End If

        ' The handlers are attached here, not with Handles. Texto runs once from Load, so each
        ' handler is attached once; a second call would attach duplicates and close or act twice
        ' per key.
        AddHandler KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)
        AddHandler KeyDown, New System.Windows.Forms.KeyEventHandler(AddressOf Opciones)

    End Sub

    ''' <summary>
    ''' The item order fixes the index that VerificarDatos passes to DsRecorrerCodigo: 0 is the
    ''' blank entry, 1 to 3 are PRODUCTO1 to PRODUCTO3, 4 is category, 5 is subcategory and 6 is
    ''' brand. Reordering these items changes the filters.
    ''' </summary>
    Private Sub CargarFiltro()
        FlatComboBox1.Items.Add("")
        FlatComboBox1.Items.Add("Filtro por " + PRODUCTO1)
        FlatComboBox1.Items.Add("Filtro por " + PRODUCTO2)
        FlatComboBox1.Items.Add("Filtro por " + PRODUCTO3)
        FlatComboBox1.Items.Add("Filtro por Categoría")
        FlatComboBox1.Items.Add("Filtro por Sub Categoría ")
        FlatComboBox1.Items.Add("Filtro por Marca")
        FlatComboBox1.SelectedIndex = 0

    End Sub

    Private Sub DecimalMoneda()
        ' The DECIMALES column is looked up for the currency number typed in TextBox12. For
        ' example, a currency with 0 decimals shows whole numbers in TxtMoneda4 and TxtMoneda5,
        ' while any non-zero value gives CANDECIMALESIMPORTE.
        Dim decimales As Integer = CInt(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox12.Text, EmpCodigo))
        If decimales = 0 Then
            TxtMoneda4.TxtMonedaDecimales = 0
            TxtMoneda5.TxtMonedaDecimales = 0
        Else
            TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda5.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' TxtMoneda6 always shows 5 decimals, whatever the currency.
        TxtMoneda6.TxtMonedaDecimales = 5
    End Sub

    ''' <summary>
    ''' Same rule as DecimalMoneda, but the lookup is by currency code. The result is also kept in
    ''' canDecimalesLista so price list code can round with it.
    ''' </summary>
    Private Sub DecimalMonedaLista(ByVal codMoneda As Long)
        Dim decimales As Integer = CInt(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", codMoneda, EmpCodigo))
        If decimales = 0 Then
            PrecioNeto.TxtMonedaDecimales = 0
            PrecioBruto.TxtMonedaDecimales = 0
            canDecimalesLista = 0
        Else
            PrecioNeto.TxtMonedaDecimales = CANDECIMALESIMPORTE
            PrecioBruto.TxtMonedaDecimales = CANDECIMALESIMPORTE
            canDecimalesLista = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' The order matters. Limpiar locks TxtMoneda6 before Texto applies the user-level rule, and
    ''' Texto builds dtCodigo before VerificarDatos uses it. Configuraciones restores CheckBox2
    ''' before it is tested below.
    ''' </summary>
    Private Sub Producto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(Panel0)
        AsignarEventos(Panel1)
        AsignarEventos(Panel2)
        AsignarEventos(Panel3)
        AsignarEventos(Panel4)
        AsignarEventos(Panel5)
        AsignarEventos(Panel6)
        Limpiar()
        Texto()
        Configuraciones()
        HabilitarBotones()
        CargarFiltro()
        ' The restored "Último" setting decides whether the form opens on the last record or on
        ' the normal data load.
        If CheckBox2.Checked Then
            Ultimo()
        Else
            VerificarDatos()
        End If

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

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Each panel button shows one of Panel0 to Panel5 and hides the other five; Panel6 is left as
    ''' it is.
    ''' </summary>
    Private Sub cmdImagen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVistaPrevia.Click
        Panel0.Visible = True
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
    End Sub

    Private Sub cmdGenerales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerales.Click
        Panel0.Visible = False
        Panel1.Visible = True
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
    End Sub

    Private Sub cmdContables_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContables.Click
        Panel0.Visible = False
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = True
        Panel5.Visible = False
    End Sub

    Private Sub cmdStock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStock.Click
        Panel0.Visible = False
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = True
        Panel4.Visible = False
        Panel5.Visible = False
    End Sub

    Private Sub cmdEmpresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCostos.Click
        Panel0.Visible = False
        Panel1.Visible = False
        Panel2.Visible = True
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
    End Sub

    Private Sub cmdListaPrecio_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdListaPrecio.Click
        Panel0.Visible = False
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = True
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The right mouse button asks for the report type. An answer of "2" sets tipo to 1, and
        ' any other answer, including cancelling, sets it to 0.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim p = InputBox("Ingrese el tipo de reporte" & vbNewLine & _
                             "1 Datos principales" & vbNewLine & _
                             "2 Todos los datos")
            If p = "2" Then tipo = 1 Else tipo = 0
        End If

    End Sub

    ''' <summary>
    ''' Enters edit state before clearing, then opens the code box. The code can be typed for a new
    ''' record, while Modificar keeps it locked.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        Panel6.Visible = False
        ' A new record starts with CheckBox1 checked, while Limpiar leaves it unchecked for the
        ' browse view.
        CheckBox1.Checked = True
        TextBox1.ReadOnly = False
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' The code box is locked because the record being changed keeps its existing code. The save
    ''' button caption is changed to show that a modification is in progress.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True

        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."

        TextBox2.Focus()
        ' A failed save of the image is ignored, but by then direccionImagen and direccionTemporal
        ' already hold the path, so later cleanup still tries to delete that file.
        Try
            If PictureBox1.Image IsNot Nothing Then
                ' The temp file is named after the product code, so code A100 gives
                ' A100.jpg in the user's temp folder. Recording it in direccionTemporal lets Producto_Closing,
                ' VerificarDatos and Limpiar delete it later.
                direccionImagen = Path.Combine(Path.GetTempPath(), TextBox1.Text & ".jpg")
                direccionTemporal = direccionImagen
                PictureBox1.Image.Save(direccionImagen)
            End If
        Catch ex As Exception
        End Try
        ' The user-level rule is applied again because Limpiar may have locked TxtMoneda6 since
        ' the form loaded.
        If UsuNivel = 1 Then
            TxtMoneda6.ReadOnly = False
        Else
            TxtMoneda6.ReadOnly = True
        End If

    End Sub
End Class
