' Sets up and resets the purchase-return form: background painting, saved gradient colours, field
' clearing, currency and decimal setup, and the style of the detail grid. On Load, Limpiar empties
' the form first and Texto then sets captions, decimals and hidden fields, and every resize
' rebuilds all grid styles and repaints. The two gradient colours are read from and written back
' to an XML file beside the assembly, under keys built from the form's Name. Currency setup runs
' as a chain: MonedaPredeterminada binds TextBox6's Tag to the default currency, and DecimalMoneda
' and MonedaCotizacion then read that Tag together with Fecha1's date.
Imports System.Data.SqlClient

Partial Public Class DevolucionCompra
    Inherits System.Windows.Forms.Form

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' DevolucionCompra_Closing writes these strings to the settings file. What is kept is Color.Name, which
        ' Configuraciones reads back with ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        ' Refresh makes OnPaintBackground redraw the gradient right away with the newly picked
        ' colours.
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient that runs from TopLeftColor at the
    ''' top-left corner to BottomRightColor at the bottom-right corner. The base class is not
    ''' called, so this gradient is the only background drawn.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush
        Try
            ' A new brush is built on each paint because ClientRectangle changes with the form
            ' size. Any drawing error is swallowed and leaves that paint without a background.
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is released on every paint, whether drawing succeeded or not, so GDI
            ' handles do not pile up over repeated paints.
            If Not (b Is Nothing) Then
                b.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each resize rebuilds the table styles of all six grids so their layout is set again at the
    ''' new size. The first exception stops the remaining Make calls, and its full text is shown in
    ''' a message box.
    ''' </summary>
    Private Sub DevolucionCompra_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
            MakeStyleTarjetas()
            MakeStyleRangosGenerados()
            MakeStyleRangos()
            MakeStyleDSN()
            MakeStyleSimcard()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        ' The gradient depends on ClientRectangle, so the whole form is repainted after its size
        ' changes.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Loads this form's two gradient colours from the settings XML. Nothing here catches errors,
    ''' so a missing or malformed file makes Dom.Load throw to the caller.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Dom As Xml.XmlDocument
        Dim Archivo As IO.FileInfo
        Dim Assem As System.Reflection.Assembly
        Dim Ruta As String

        ' //cargo nombre y ubicacion del archivo
        Assem = System.Reflection.Assembly.GetExecutingAssembly
        Ruta = Assem.Location
        Dim RutaApp As String = Ruta
        RutaApp = System.IO.Path.GetDirectoryName(Ruta)
        ' The settings file sits beside the running assembly. DevolucionCompra_Closing must build the same path,
        ' and saving needs write access to that folder.
        Archivo = New System.IO.FileInfo(RutaApp & "\ElriVo.xml")
        Dom = New Xml.XmlDocument

        ' //leo el archivo
        Dom.Load(Archivo.FullName)

        '//recorro nodo por nodo

        Dim node As Xml.XmlNode
        ' Walks the children of configuration/Usuario. If either element is absent, the indexer
        ' returns Nothing and the loop fails. An add element without a key attribute also fails
        ' when its Value is read.
        For Each node In Dom("configuration")("Usuario")
            ' Only add elements are examined. Keys combine the form's Name with a suffix, e.g. a
            ' form named DevolucionCompra reads DevolucionCompraColor1 and DevolucionCompraColor2.
            If node.Name = "add" Then
                ' //cuando encuentro el elemento reviso el atributo key, y si es la variable que busco cargo el color
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' ColorGuardado reads a predefined colour name or hex ARGB. Any other text gives
                    ' a colour whose ARGB value is 0.
                    TopLeftColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString())
                End If

                ' The key is checked on its own rather than with ElseIf, so each add element is
                ' tested against both suffixes.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString())
                End If

            End If
        Next


    End Sub

    ''' <summary>
    ''' Writes Color1 and Color2 back into the same file that Configuraciones reads, then saves the
    ''' whole document. Only add entries whose keys already exist are updated; missing keys are not
    ''' created, so those colours are never stored.
    ''' </summary>
    Private Sub DevolucionCompra_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Dom As Xml.XmlDocument
        Dim Archivo As IO.FileInfo
        Dim Assem As System.Reflection.Assembly
        Dim Ruta As String

        '//cargo nombre y ubicacion del archivo
        Assem = System.Reflection.Assembly.GetExecutingAssembly
        Ruta = Assem.Location
        Dim RutaApp As String = Ruta
        RutaApp = System.IO.Path.GetDirectoryName(Ruta)
        ' The path must match the one Configuraciones builds, or the colours would be saved to a
        ' file that is never read.
        Archivo = New System.IO.FileInfo(RutaApp & "\ElriVo.xml")
        Dom = New Xml.XmlDocument

        '//leo el archivo
        Dom.Load(Archivo.FullName)

        '//recorro nodo por nodo
        Dim node As Xml.XmlNode

        ' An exception in this loop or in Save escapes the Closing handler, and the colours are
        ' not saved.
        For Each node In Dom("configuration")("Usuario")
            If node.Name = "add" Then
                ' //cuando encuentro el elemento reviso el atributo key, y si es la variable que busco guardo el color
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 only changes in ColorChanged, so whatever it holds when the form
                    ' closes is written, even if the user never picked a colour.
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' Saving overwrites the file in place, and every other form's entries in it are written
        ' back unchanged.
        Dom.Save(Archivo.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form when Escape is pressed. Asc of the Escape character is 27, which equals
    ''' Keys.Escape. Closing raises the Closing event, which saves the colours.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim c As Short = Asc(e.KeyChar)
        If c = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to the empty state for a new return: header and total fields cleared,
    ''' detail grid and counters reset, and the four auxiliary detail tables emptied and rebuilt.
    ''' </summary>
    Public Sub Limpiar()
        TextBox2.ReadOnly = False
        TextBox8.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox7.ReadOnly = False
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox6.Text = ""
        TextBox7.Text = ""
        ' The Tag holds the selected code, so it is reset to 0 together with the visible text to
        ' avoid keeping a stale code behind a blank box.
        TextBox7.Tag = 0
        TextBox8.Text = ""
        TextBox8.Tag = 0
        TextBox11.Text = ""
        TextBox14.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        detDevolucion.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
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
        TxtMoneda15.Text = ""
        ' Quantity fields start at "0" rather than empty, unlike the amount fields above.
        TxtMoneda17.Text = "0"
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = "0"
        TxtMoneda20.Text = "0"
        TxtMoneda21.Text = "0"
        TxtMoneda22.Text = "0"
        TxtMoneda23.Text = "0"
        Label19.Text = ""
        Label20.Text = ""
        Label23.Text = ""
        Label30.Text = ""
        Label7.Text = ""
        TextBox12.Text = ""
        cmdGrabar.Text = ""
        TxtMoneda4.ReadOnly = False
        CargarFormaPago = 3

        ' The detail-state flags and cached figures of the current purchase line go back to 0, so
        ' the next line entry starts with no state carried over.
        estadoDetalle = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0
        canCompra = 0
        cantidadDevuelta = 0
        prebruCompra = 0
        prenetCompra = 0
        cosCompra = 0
        ivaCompra = 0
        descCompra = 0
        costopromedio = 0
        CantidadAux = 0
        LimpiarDetalle()

        ' Panels 4 to 9 are hidden again, so a new document opens with none of the auxiliary
        ' panels showing.
        Panel4.Visible = False
        Panel5.Visible = False
        Panel6.Visible = False
        Panel7.Visible = False
        Panel8.Visible = False
        Panel9.Visible = False
        ' Each auxiliary table is emptied before its grid is unbound, and the MakeTable calls
        ' below then set the tables up again.
        detSimcard.Rows.Clear()
        dgSimcard.DataSource = Nothing

        detDsn.Rows.Clear()
        dgDsn.DataSource = Nothing

        detTarjeta.Rows.Clear()
        dgtarjetas.DataSource = Nothing

        detTpy.Rows.Clear()
        dgTpy.DataSource = Nothing

        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox20.Text = ""
        TextBox5.Text = ""
        MakeTableSimcard()
        MakeTableDsn()
        MakeTableTarjetas()

    End Sub

    ''' <summary>
    ''' Removes every binding from the currency boxes. A new data load must run this first, because
    ''' WinForms rejects a second binding to the same property of a control.
    ''' </summary>
    Public Sub LimpiarDatabindsMoneda()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda17.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda20.DataBindings.Clear()
        TxtMoneda21.DataBindings.Clear()
        TxtMoneda22.DataBindings.Clear()
        TxtMoneda23.DataBindings.Clear()
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda14.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' Removes the bindings of the header text boxes, labels and date picker so a new record can be
    ''' bound. It is the same need as in LimpiarDatabindsMoneda.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox20.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label23.DataBindings.Clear()
        Label30.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label7.DataBindings.Clear()
        CodigoLinea.DataBindings.Clear()
        Label19.DataBindings.Clear()


    End Sub

    ''' <summary>
    ''' Creates the lookup and purchase tables and sets the fixed captions, fonts, decimal places,
    ''' hidden helper fields and tooltips. It runs after Limpiar on Load, so the tables exist only
    ''' once the form is shown. A later call replaces them with new empty tables.
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New System.Data.DataTable("CODIGO")
        dtDescripcion = New System.Data.DataTable("DESCRIPCION")
        dtCompra = New System.Data.DataTable("Compra")


        Label1.Text = "Proveedor*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Número"
        Label4.Text = "Fecha"
        Label5.Text = "Moneda*"
        Label6.Text = "Cotización"
        Label8.Text = "Producto*"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        Label14.Text = "Sub Total"
        Label15.Text = "Total"
        Label16.Text = "Descuento"
        Label17.Text = "Total Iva"
        Label18.Text = "Total Devolución"
        Label24.Text = "Comprobante*"
        Label22.Text = "Compra Número*"
        Label31.Text = "Sucursal*"

        Label9.Text = "Timbrado: "
        Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.6!, FontStyle.Bold)
        Label9.ForeColor = Color.Black

        cmdModificar.Enabled = False

        ' TxtMoneda3 is fixed at 5 decimals. The quantity fields use CANDECIMALESCANTIDAD, while
        ' totals get their decimals from the currency in DecimalMoneda.
        TxtMoneda3.TxtMonedaDecimales = 5
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        ' These boxes still hold codes, cotizaciones and Tags used in calculations, but the user
        ' never sees them.
        TextBox1.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda17.Visible = False

        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda23.Visible = False
        TxtMoneda24.Visible = False
        TxtMoneda14.Visible = False

        cmdModificar.Enabled = False

        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        TxtMoneda8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        TxtMoneda11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        TxtMoneda10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Label7.ForeColor = Color.IndianRed
        Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(Me.cmdBuscar, "Busca registros")
    End Sub
    ''' <summary>
    ''' Sets browse mode: navigation, new, modify, delete and search are on, save and cancel are
    ''' off, and the Volcar and Borrar controls are hidden. DeshabilitarBotones sets the exact
    ''' opposite, so the form is always in one mode or the other.
    ''' </summary>
    Public Sub HabilitarBotones()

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
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub
    ''' <summary>
    ''' Sets edit mode while a record is entered: only save and cancel stay enabled, and the Volcar
    ''' and Borrar controls are shown.
    ''' </summary>
    Public Sub DeshabilitarBotones()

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
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True

    End Sub

    ''' <summary>
    ''' Limpiar runs before Texto, so the fields are cleared before their decimals are set, and the
    ''' focus then rests on the New button.
    ''' </summary>
    Private Sub DevolucionCompra_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Texto()
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' txtFocus works as a command slot: other code puts a word in its Text and then gives it
    ''' focus. "linea" runs AgregarDetalle and changes the text to "agregarNuevoDetalle()", so the
    ''' second If also runs, and that line is cleared as well. The text stays at
    ''' "agregarNuevoDetalle()", so a later focus clears the line entry again. "nolimpiar" only
    ''' moves the focus to TextBox9.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            AgregarDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Binds TextBox6's Text and Tag to the first row of the default currency, and then derives its
    ''' decimals and cotizacion. The Tag must be bound first, because the three calls that follow
    ''' read it.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dts As New DataSet
            dts = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", dts, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dts, "Table.CODMONEDA"))
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        Catch
        Finally
            ' Any exception is swallowed, and an empty TextBox6 after it (for example when no
            ' currency row came back) is the only sign shown to the user.
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the two purchase cotizaciones of the currency in TextBox6.Tag for the date in Fecha1.
    ''' It must run again whenever either of them changes.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dts As New DataSet
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            dts = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dts, "Table.Cotizacion1Compra"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dts, "Table.Cotizacion2Compra"))
            ' The bindings have just filled the Text properties from the first row, and that text
            ' is passed back to TextoSQL.
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New Binding("Tag", dts, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dts, "Table.MONEDA2"))
        Catch
        Finally
            ' The message appears when either cotizacion is empty, including when the query failed
            ' and the error was swallowed.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as MonedaCotizacion, but for the product's currency in TextBox10.Tag, and only
    ''' the first cotizacion is kept, in TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        TxtMoneda15.Text = ""

        Dim dts As New DataSet

        dts = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)

        TxtMoneda15.DataBindings.Clear()

        TxtMoneda15.DataBindings.Add(New Binding("Text", dts, "Table.Cotizacion1Compra"))

        ' Adding the binding fills Text from the first row. Clearing it right away keeps that
        ' value without leaving a live link to the DataSet.
        TxtMoneda15.DataBindings.Clear()

        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

    ''' <summary>
    ''' Chooses the decimals for total fields from the currency's DECIMALES column: "0" gives 0
    ''' decimals, and any other value, e.g. "2", gives CANDECIMALESIMPORTE, not that number. Fields
    ''' 4 to 6 always keep 5 decimals.
    ''' </summary>
    Private Sub DecimalMoneda()
        Dim dec As String

        dec = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)


        If dec = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda4.TxtMonedaDecimales = 5
        TxtMoneda5.TxtMonedaDecimales = 5
        TxtMoneda6.TxtMonedaDecimales = 5
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        ' DecimalCotizacionProducto sets TxtMoneda14 to 5, so the decimals it ends up with depend
        ' on which of the two methods ran last.
        TxtMoneda14.TxtMonedaDecimales = canDecimales

    End Sub

    ''' <summary>
    ''' The company setting from DecimalPrincipal switches all three cotizacion fields between
    ''' CANDECIMALESIMPORTE and 0 decimals at once.
    ''' </summary>
    Public Sub DecimalCotizacion()

        If funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
            TxtMoneda15.TxtMonedaDecimales = 0
        End If

    End Sub

    Public Sub DecimalCotizacionProducto()

        TxtMoneda15.TxtMonedaDecimales = 5
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda14.TxtMonedaDecimales = 5

    End Sub

    ''' <summary>
    ''' Clears only the line-entry fields, and leaves the header and the lines already added in the
    ''' grid untouched.
    ''' </summary>
    Private Sub LimpiarDetalle()

        ' Volcar1 is put in front of Volcar2, which sit in the same place, so a fresh line entry
        ' starts with Volcar1 showing.
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        Fecha3.ResetText()
        TextBox45.Text = ""
    End Sub


    ''' <summary>
    ''' Builds the column layout of dgDetalle. The style's MappingName must equal the TableName of
    ''' the table bound to the grid, and each column's MappingName must equal a column name in it,
    ''' or the grid falls back to default columns.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim myDataTable As New DataGridTableStyle()
        Dim cmLIN As DataGridTextBoxColumn
        Dim cmCODIGO As DataGridTextBoxColumn
        Dim cmDESCRIPCION As DataGridTextBoxColumn
        Dim cmFECHAVCTO As DataGridTextBoxColumn
        Dim cmLOTE As DataGridTextBoxColumn
        Dim cmCANTIDAD As DataGridTextBoxColumn
        Dim cmCOSTOBRUTO As DataGridTextBoxColumn
        Dim cmEXENTA As DataGridTextBoxColumn
        Dim cmGRAVADA As DataGridTextBoxColumn


        myDataTable.MappingName = "detDevolucion"
        myDataTable.AlternatingBackColor = Color.LightGray
        myDataTable.AllowSorting = False

        cmLIN = New DataGridTextBoxColumn
        cmLIN.MappingName = "LIN"
        cmLIN.HeaderText = "N°"
        ' The widths are fixed pixel values, so rebuilding the style on resize restores them but
        ' does not scale them.
        cmLIN.Width = 28
        myDataTable.GridColumnStyles.Add(cmLIN)

        cmCODIGO = New DataGridTextBoxColumn
        cmCODIGO.MappingName = "CODIGO"
        cmCODIGO.HeaderText = "Producto"
        cmCODIGO.Width = 150
        myDataTable.GridColumnStyles.Add(cmCODIGO)

        cmDESCRIPCION = New DataGridTextBoxColumn
        cmDESCRIPCION.MappingName = "DESCRIPCION"
        cmDESCRIPCION.HeaderText = ""
        cmDESCRIPCION.Width = 335
        myDataTable.GridColumnStyles.Add(cmDESCRIPCION)

        cmFECHAVCTO = New DataGridTextBoxColumn
        cmFECHAVCTO.MappingName = "FECHAVCTO"
        cmFECHAVCTO.HeaderText = "Fecha Vcto"
        cmFECHAVCTO.Width = 90
        cmFECHAVCTO.Alignment = HorizontalAlignment.Right
        myDataTable.GridColumnStyles.Add(cmFECHAVCTO)

        cmLOTE = New DataGridTextBoxColumn
        cmLOTE.MappingName = "LOTE"
        cmLOTE.HeaderText = "Lote"
        cmLOTE.Width = 90
        cmLOTE.Alignment = HorizontalAlignment.Right
        myDataTable.GridColumnStyles.Add(cmLOTE)

        cmCANTIDAD = New DataGridTextBoxColumn
        cmCANTIDAD.MappingName = "CANTIDAD"
        cmCANTIDAD.HeaderText = "Cantidad"
        cmCANTIDAD.Width = 105
        cmCANTIDAD.Alignment = HorizontalAlignment.Right
        myDataTable.GridColumnStyles.Add(cmCANTIDAD)

        cmCOSTOBRUTO = New DataGridTextBoxColumn
        cmCOSTOBRUTO.MappingName = "COSTOBRUTO"
        cmCOSTOBRUTO.HeaderText = "Costo"
        cmCOSTOBRUTO.Width = 105
        cmCOSTOBRUTO.Alignment = HorizontalAlignment.Right
        myDataTable.GridColumnStyles.Add(cmCOSTOBRUTO)

        cmEXENTA = New DataGridTextBoxColumn
        cmEXENTA.MappingName = "EXENTA"
        cmEXENTA.HeaderText = "Exenta"
        cmEXENTA.Width = 105
        cmEXENTA.Alignment = HorizontalAlignment.Right
        myDataTable.GridColumnStyles.Add(cmEXENTA)

        cmGRAVADA = New DataGridTextBoxColumn
        cmGRAVADA.MappingName = "GRAVADA"
        cmGRAVADA.HeaderText = "Gravada"
        cmGRAVADA.Width = 105
        cmGRAVADA.Alignment = HorizontalAlignment.Right
        myDataTable.GridColumnStyles.Add(cmGRAVADA)


        myDataTable.SelectionBackColor = Color.LightCoral
        dgDetalle.ReadOnly = True


        ' The old style is removed first because the grid's style collection rejects a second
        ' style with the same mapping name.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myDataTable)
    End Sub

    ''' <summary>
    ''' Starts a new detail line: linea and estadoDetalle go back to 0, the entry fields are
    ''' cleared, and the cursor moves to the product code box.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        linea = 0
        estadoDetalle = 0
        LimpiarDetalle()
        TextBox9.Focus()
    End Sub

End Class
