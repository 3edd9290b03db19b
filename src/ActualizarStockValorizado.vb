''' <summary>
''' Lets the user pick ranges of branch, three product groupings and product, plus a cutoff date,
''' currency and exchange rate, and then runs a stock-and-cost update for every product that falls
''' inside those ranges. On load, the form sets its captions, fills in the default currency and its
''' rate, and restores its window state and gradient colours from ElriVo.xml, which it writes back
''' on closing. Each range box accepts typed codes or a lookup opened with '*'. Leaving a box fills
''' its description label. Enter and the arrow keys move focus in a fixed cycle. Pressing Mostrar
''' validates the ranges, turns them into SQL condition fragments held in fields, and hands them
''' with the label texts to objProducto.ActualizarCostoStock.
''' </summary>
Public Class ActualizarStockValorizado

    Private i As Integer
    ''' <summary>
    ''' Product, family, line and rubro filter built by ArmarCondicion and read only by
    ''' infStockValorizado, so it always reflects the boxes as they were at the last Mostrar click.
    ''' </summary>
    Private condicion As String
    ''' <summary>
    ''' Branch filter kept apart from condicion. ArmarCondicion always ends it with the exclusion of
    ''' the "Bienes de uso" branch, so it is never empty once built.
    ''' </summary>
    Private condicionSucursal As String
    Private orden As String
    ''' <summary>
    ''' Decimal places for amounts in the selected currency: 0 when the currency row says DECIMALES
    ''' = "0", otherwise CANDECIMALESIMPORTE. Set by DecimalMoneda and passed to
    ''' ActualizarCostoStock.
    ''' </summary>
    Private canDecimales As Integer
    Private ds As DataSet = New DataSet
    ''' <summary>
    ''' Performs the stock and cost update in infStockValorizado. The form only supplies its
    ''' parameters.
    ''' </summary>
    Private objProducto As New SentProducto.Producto
    ''' <summary>
    ''' Colour names recorded by ColorChanged and written to the configuration file on Closing under
    ''' the keys form name &amp; "Color1" and form name &amp; "Color2".
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints first so the new gradient is visible at once, then records the names that
        ' Closing will persist.
        Me.Refresh()

        ' Color.Name is what gets stored; Configuraciones turns it back into a colour with
        ' ColorGuardado.
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString()
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat background colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As System.Drawing.Brush = Nothing

        ' LinearGradientBrush throws when the rectangle has zero width or height, for example
        ' while the form is minimized. The empty Catch then skips painting for that pass.
        Try
            ' Create the LinearGradientBrush.
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                TopLeftColor.Color, _
                BottomRightColor.Color, _
                Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' Draw the specified section of the background with the brush.
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ handle, so it is released here whether or not construction or
            ' drawing failed.
            If (Not b Is Nothing) Then
                b.Dispose()
            End If
        End Try

    End Sub

    Private Sub ActualizarStockValorizado_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is stretched over ClientRectangle, so a size change needs a full repaint or
        ' the old gradient would stay in the uncovered area.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and applies the entries under
    ''' configuration/Usuario whose key matches this form's Name: the plain key gives the window
    ''' state ("1" is maximized, any other value normal), and the Color1/Color2 keys give the
    ''' gradient colours.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        'se carga el archivo de la configuracion
        Dim file As System.IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(assembly.Location) & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        ' With no resolver, Load does not fetch external DTDs or entities that the file might
        ' reference.
        doc.XmlResolver = Nothing
        doc.Load(file.FullName)
        Dim configElement As System.Xml.XmlNode
        ' Every "add" element is checked against all three keys, so the element order in the file
        ' does not matter. A key that is missing leaves the corresponding setting at its designer
        ' value.
        For Each configElement In doc("configuration")("Usuario")
            If configElement.Name = "add" Then
                If configElement.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If configElement.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If configElement.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(CStr(configElement.Attributes.GetNamedItem("value").Value.ToString))
                End If
                If configElement.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(CStr(configElement.Attributes.GetNamedItem("value").Value.ToString))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones. It rewrites only the values of entries that already exist for
    ''' this form, then saves the file. Keys missing from the file are not created, so those
    ''' settings are never persisted.
    ''' </summary>
    Private Sub ActualizarStockValorizado_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        'se carga el archivo de la configuracion
        Dim file As System.IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(assembly.Location) & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        doc.XmlResolver = Nothing
        doc.Load(file.FullName)
        Dim configElement As System.Xml.XmlNode
        For Each configElement In doc("configuration")("Usuario")
            If configElement.Name = "add" Then
                If configElement.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any state other than maximized, including minimized, is stored as "0", so
                    ' the next load opens the form in normal state.
                    If WindowState = FormWindowState.Maximized Then
                        configElement.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        configElement.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If configElement.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    configElement.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If configElement.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    configElement.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        doc.Save(file.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Escape (27) closes the form, which also triggers
    ''' the settings save in Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'captura la tecla escape para salir de la ventana
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every range box and its description label, sets the date to today, reloads the
    ''' default currency and rate, and leaves focus on the first field, TextBox9.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label6.Text = ""
        Label8.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label10.Text = ""
        Label12.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label14.Text = ""
        Label16.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        TextBox19.Text = ""
        Label21.Text = ""
        ' ResetText clears whatever the date control held before today's short date string is
        ' assigned.
        Fecha1.ResetText()
        Fecha1.Text = Now.ToShortDateString
        ' Must come after TextBox19 is cleared: MonedaPredeterminada decides whether to warn by
        ' checking whether TextBox19 is still empty after its lookup.
        MonedaPredeterminada()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Sets labels and button captions; the three grouping captions come from PRODUCTO1..PRODUCTO3.
    ''' Called once from Load, since each call adds another Salir handler.
    ''' </summary>
    Private Sub Texto()

        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label5.Text = "Desde " & PRODUCTO1
        Label7.Text = "Hasta " & PRODUCTO1
        Label9.Text = "Desde " & PRODUCTO2
        Label11.Text = "Hasta " & PRODUCTO2
        Label13.Text = "Desde " & PRODUCTO3
        Label15.Text = "Hasta " & PRODUCTO3
        Label41.Text = "Hasta Fecha"
        Label38.Text = "Moneda"
        Label39.Text = "Cotización"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Me.Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")

        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Loads the first row of the company's MONEDA table as ordered by PRIORIDAD into TextBox19
    ''' (code in Tag, number in Text) and Label21, then refreshes decimals and the exchange rate for
    ''' it.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            Dim dtMoneda As New DataTable

            ' When the table has no rows, Rows(0) throws. The empty Catch skips DecimalMoneda and
            ' MonedaCotizacion, and Finally reports the missing default.
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")

            TextBox19.Tag = dtMoneda.Rows(0)("CODMONEDA")
            TextBox19.Text = dtMoneda.Rows(0)("NUMMONEDA")
            Label21.Text = dtMoneda.Rows(0)("DESMONEDA")

            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            ' Runs on success and failure alike; the warning appears only when no currency number
            ' ended up in the box.
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fetches the COTIZACION1VENTA rate for the currency in TextBox19.Tag on the date in Fecha1
    ''' and shows it in TxtMoneda1. It must run again whenever either of those changes, which
    ''' Fecha1_Validated and TextBox19_Validated do.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim dtCotizacion As New DataTable

            dtCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox19.Tag), Me.Fecha1.FechaCadena).Tables("Table")

            TxtMoneda1.TextoSQL(dtCotizacion.Rows(0)("COTIZACION1VENTA"))

        Catch ex As Exception
            ' Any failure, including a query with no rows, leaves the rate empty, so the Finally
            ' check and Validaciones both treat it as missing.
            TxtMoneda1.Text = ""
        Finally
            ' OrElse keeps CDbl from running on an empty string. A rate that parses to 0 also
            ' triggers the warning.
            If TxtMoneda1.Text = "" OrElse CDbl(TxtMoneda1.Text) = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Me.Fecha1.FechaCadena & " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sets two separate precisions: TxtMoneda1's display decimals follow the company-wide
    ''' DecimalPrincipal flag, while canDecimales follows the selected currency's DECIMALES column.
    ''' </summary>
    Private Sub DecimalMoneda()

        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = CStr(0)
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' Only the exact text "0" gives zero decimals; any other value, such as "2", uses
        ' CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

    End Sub

    Private Sub ActualizarStockValorizado_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Cargamos los controles del formulario con las tradicionales clases del proyecto .
        Texto()
        ' Limpiar runs after Texto so the captions exist, and it already queries the default
        ' currency and rate before the saved window settings are applied by Configuraciones.
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()

    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The order matters: ArmarCondicion rebuilds the condicion fields from the current boxes,
        ' and infStockValorizado reads those fields, so skipping either step would run the update
        ' with stale or empty filters.
        If Validaciones() = True Then
            ArmarCondicion()
            infStockValorizado()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Same pattern in every range box: characters missing from StringCadena are swallowed via
    ''' KeyAscii = 0 and e.Handled, Enter moves to the next field, and '*' (42) opens the lookup,
    ''' which only happens when '*' itself is listed in StringCadena.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        'si presiono enter
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox10.Focus()

        End If
        ' On a confirmed choice, the lookup returns key, number and description. The key goes to
        ' Tag and the number to Text, the same shape used by descripcion_rango and ArmarCondicion.
        ' A key of "0" means nothing was chosen, and the box keeps its content.
        If KeyAscii = 42 Then
            'si presiona esta tecla se activa el buscar 
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox9.Tag = MdBuscador.Campo_clave_tablas
                TextBox9.Text = MdBuscador.Campo_numero_tablas
                Label18.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' The '*' itself is never inserted into the box, whether or not a choice was made.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        'si presiono enter
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            ' Enter order runs branch → family → line → rubro → product → date → currency → rate →
            ' Mostrar button, matching the arrow-key cycle below.
            TextBox3.Focus()

        End If
        If KeyAscii = 42 Then
            'si presiona esta tecla se activa el buscar 
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox10.Tag = MdBuscador.Campo_clave_tablas
                TextBox10.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        'si presiono enter
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            'si presiona esta tecla se activa el buscar 
            MdBuscador.Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1)
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label6.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        'si presiono enter
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            'si presiona esta tecla se activa el buscar 
            MdBuscador.Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1)
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label8.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        'si presiono enter
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            'si presiona esta tecla se activa el buscar 
            MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2)
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas
                TextBox5.Text = MdBuscador.Campo_numero_tablas
                Label10.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        'si presiono enter
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            'si presiona esta tecla se activa el buscar 
            MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2)
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label12.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        'si presiono enter
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            'si presiona esta tecla se activa el buscar 
            MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3)
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label14.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        'si presiono enter
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox1.Focus()
        End If
        If KeyAscii = 42 Then
            'si presiona esta tecla se activa el buscar 
            MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3)
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox8.Tag = MdBuscador.Campo_clave_tablas
                TextBox8.Text = MdBuscador.Campo_numero_tablas
                Label16.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        'si presiono enter
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            'si presiona esta tecla se activa el buscar 
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", , , , "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Label2.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        'si presiono enter
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            Me.Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            'si presiona esta tecla se activa el buscar 
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", , , , "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label4.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the code boxes, the date field applies no StringCadena filter. '*' shows Fecha1's own
    ''' message and is still passed to the control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        'si presiono enter
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        'si presiono enter
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            Me.TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            ' Choosing a currency here only fills the boxes; decimals and rate are refreshed when
            ' TextBox19 is validated on leaving it.
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox19.Tag = MdBuscador.Campo_clave_tablas
                TextBox19.Text = MdBuscador.Campo_numero_tablas
                Label21.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The rate box has no character filter of its own; Enter just moves to Mostrar.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        'si presiono enter
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up and Down walk the same field order as Enter, but the cycle wraps: Up from TextBox9 goes
    ''' to the rate box and Down from the rate box goes back to TextBox9. e.Handled stops the text
    ''' box from also processing the arrow.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        'si presiono flecha hacia abajo lo mando al siguiente 
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            ' si presiono flecha hacia arriba lo mando al lugar anterior
            Me.TxtMoneda1.Focus()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            Me.TextBox10.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        'si presiono flecha hacia abajo lo mando al siguiente 
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            ' si presiono flecha hacia arriba lo mando al lugar anterior
            Me.TextBox9.Focus()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            Me.TextBox3.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        'si presiono flecha hacia abajo lo mando al siguiente 
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            ' si presiono flecha hacia arriba lo mando al lugar anterior
            Me.TextBox10.Focus()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            Me.TextBox4.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        'si presiono flecha hacia abajo lo mando al siguiente 
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            ' si presiono flecha hacia arriba lo mando al lugar anterior
            Me.TextBox3.Focus()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            Me.TextBox5.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        'si presiono flecha hacia abajo lo mando al siguiente 
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            ' si presiono flecha hacia arriba lo mando al lugar anterior
            Me.TextBox4.Focus()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            Me.TextBox6.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        'si presiono flecha hacia abajo lo mando al siguiente 
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            ' si presiono flecha hacia arriba lo mando al lugar anterior
            Me.TextBox5.Focus()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            Me.TextBox7.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        'si presiono flecha hacia abajo lo mando al siguiente 
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            ' si presiono flecha hacia arriba lo mando al lugar anterior
            Me.TextBox6.Focus()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            Me.TextBox8.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        'si presiono flecha hacia abajo lo mando al siguiente 
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            ' si presiono flecha hacia arriba lo mando al lugar anterior
            Me.TextBox7.Focus()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            Me.TextBox1.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        'si presiono flecha hacia abajo lo mando al siguiente 
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            ' si presiono flecha hacia arriba lo mando al lugar anterior
            Me.TextBox8.Focus()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            Me.TextBox2.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        'si presiono flecha hacia abajo lo mando al siguiente 
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            ' si presiono flecha hacia arriba lo mando al lugar anterior
            Me.TextBox1.Focus()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            Me.Fecha1.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        'si presiono flecha hacia abajo lo mando al siguiente 
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            ' si presiono flecha hacia arriba lo mando al lugar anterior
            Me.TextBox2.Focus()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            Me.TextBox19.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub Textbox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        'si presiono flecha hacia abajo lo mando al siguiente 
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            ' si presiono flecha hacia arriba lo mando al lugar anterior
            Me.Fecha1.Focus()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            Me.TxtMoneda1.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        'si presiono flecha hacia abajo lo mando al siguiente 
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            ' si presiono flecha hacia arriba lo mando al lugar anterior
            Me.TextBox19.Focus()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            Me.TextBox9.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' descripcion_rango fills the paired label with the description for the typed code and
        ' returns a message for Mensaje. The label texts are what infStockValorizado later passes
        ' as the range captions.
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' A new date can have a different rate, so the rate is reloaded every time the date field is
    ''' left.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
        MonedaCotizacion()

    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        ' Validates the typed currency number and fills Label21. An emptied box falls back to the
        ' default currency; otherwise decimals and rate are recomputed for the new code in Tag.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If

    End Sub

    ''' <summary>
    ''' Returns False at the first bad pair and puts focus on one of its boxes; True means every
    ''' filled pair is ordered and a rate is present. A pair with only one side filled is always
    ''' accepted.
    ''' </summary>
    Public Function Validaciones() As Boolean
        'validando los Rangos
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' The comparison is on the text, so with Desde "9" and Hasta "10" the check sees "10"
            ' < "9" as true and rejects the pair. This matches the quoted string literals that
            ' ArmarCondicion builds.
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        ' Only an empty rate blocks the run; a rate of 0 passes here and reaches CDec in
        ' infStockValorizado.
        If TxtMoneda1.Text = "" Then
            Mensaje("No existe una cotización cargada para la fecha " & Me.Fecha1.FechaCadena & " , por favor ingrese una")
            TxtMoneda1.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Example: Comillas("O'Hara") gives "O''Hara", which stays a single SQL literal inside the
    ''' quotes that ArmarCondicion adds.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        'duplica las comillas simples para usar el valor dentro de la condicion
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Each Desde/Hasta pair adds a closed range when both are filled, a single bound when only one
    ''' is, and nothing when both are empty. Every fragment begins with "AND", so the result is
    ''' built to follow an existing condition. Example: TextBox3 = "10" with TextBox4 empty gives
    ''' "AND F.NUMFAMILIA &gt;= '10'".
    ''' </summary>
    Private Sub ArmarCondicion()
        ' Both strings are reset on every call, so filters from an earlier run never accumulate.
        condicion = ""
        condicionSucursal = ""

        ' The three product cases are mutually exclusive, so at most one fragment per pair is
        ' appended. The same holds for family, line, rubro and branch.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & Comillas(TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & Comillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & Comillas(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & Comillas(TextBox2.Text) & "' "
        End If

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & Comillas(TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & Comillas(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & Comillas(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & Comillas(TextBox4.Text) & "' "
        End If


        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & Comillas(TextBox5.Text) & "' AND L.NUMLINEA <= '" & Comillas(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & Comillas(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & Comillas(TextBox6.Text) & "' "
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & Comillas(TextBox7.Text) & "' AND R.NUMRUBRO <= '" & Comillas(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & Comillas(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & Comillas(TextBox8.Text) & "' "
        End If

        ' Branch bounds go into condicionSucursal rather than condicion, so the update receives
        ' them as a separate filter.
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicionSucursal = condicionSucursal & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & Comillas(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicionSucursal = condicionSucursal & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicionSucursal = condicionSucursal & "AND S.NUMSUCURSAL <= '" & Comillas(TextBox10.Text) & "' "
        End If

        'no debe aparecer la sucursal de bienes de uso
        condicionSucursal = condicionSucursal & "AND S.DESSUCURSAL NOT LIKE '%Bienes de uso%'"

    End Sub

    ''' <summary>
    ''' Passes the date, all description labels, the currency description, code, rate (as text and
    ''' as Decimal) and decimals, the grouping captions and both condition strings to
    ''' ActualizarCostoStock. Its Boolean result only chooses which closing message is shown.
    ''' </summary>
    Private Sub infStockValorizado()
        'funcion que actualiza los stock y costos desde una fecha
        If objProducto.ActualizarCostoStock(Fecha1.FechaCadena, Label18.Text, Label20.Text, Label6.Text, Label8.Text, _
                    Label10.Text, Label12.Text, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Label21.Text, TxtMoneda1.Text, CLng(TextBox19.Tag), canDecimales, False, True, _
                    CDec(TxtMoneda1.Text), PRODUCTO1, PRODUCTO2, PRODUCTO3, condicion, condicionSucursal, "", False, True, 2, EmpCodigo) Then
            MsgBox("El proceso de actualización de Stock y Costos ha concluido satisfactoriamente...")
        Else
            MsgBox("Ha ocurrido un error en el proceso de actualización!!!...")
        End If

    End Sub

    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        InformeExcel()
    End Sub

    ''' <summary>
    ''' Asks for a target file; a cancelled dialog leaves archivo empty and shows the message.
    ''' </summary>
    Private Sub InformeExcel()
        Dim archivo As String = ""
        If dlExportar.ShowDialog = DialogResult.OK Then
            archivo = dlExportar.FileName
        End If
        If archivo = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
        Else
        End If
    End Sub

    ''' <summary>
    ''' Opens Excel through late-bound COM, writes a header in row 1 and one row per Detalle record
    ''' from row 2 on, then shows Excel and saves the workbook to fileName.
    ''' </summary>
    Public Sub CreaObjetoExcel(ByVal dsEx As System.Data.DataSet, ByVal fileName As String)
        'creamos un objeto excel
        Dim dtDetalle As New DataTable
        Dim objetoExcel As Excel.Application = CreateObject("Excel.Application")
        Dim libroExcel As Excel.Workbook
        Dim paginaExcel As Excel.Worksheet
        Dim i As Long
        Dim Linea As String

        libroExcel = objetoExcel.Workbooks.Add()
        paginaExcel = libroExcel.Worksheets(1)
        i = 1
        paginaExcel.Cells(i, 1) = "Deposito Nº"
        paginaExcel.Cells(i, 2) = "Nombre Deposito"
        paginaExcel.Cells(i, 3) = "Sucursal"
        paginaExcel.Cells(i, 4) = "Articulo"
        paginaExcel.Cells(i, 5) = "Familia"
        paginaExcel.Cells(i, 6) = "Linea"
        paginaExcel.Cells(i, 7) = "Rubro"
        paginaExcel.Cells(i, 8) = "Cantidad"
        paginaExcel.Cells(i, 9) = "Costo"
        paginaExcel.Cells(i, 10) = "Total"

        ' Rows come out grouped by branch (campo15), then deposit number (campo12), then article
        ' (campo7), because the loop reads DefaultView rather than the table.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo15,campo12,campo7"


        Dim iTemp As Long

        For iTemp = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            i = i + 1

            ' Column map: Campo12 deposit number, Campo13 deposit name, Campo15 branch, Campo7
            ' article, Campo4/5/6 the three groupings, Numero1 quantity, Numero4 cost, Numero2
            ' total, matching the header cells above.
            paginaExcel.Cells(i, 1) = dsEx.Tables("detalle").DefaultView.Item(iTemp)("Campo12")
            paginaExcel.Cells(i, 2) = dsEx.Tables("detalle").DefaultView.Item(iTemp)("Campo13")
            paginaExcel.Cells(i, 3) = dsEx.Tables("detalle").DefaultView.Item(iTemp)("Campo15")
            paginaExcel.Cells(i, 4) = dsEx.Tables("detalle").DefaultView.Item(iTemp)("Campo7")
            paginaExcel.Cells(i, 5) = dsEx.Tables("detalle").DefaultView.Item(iTemp)("Campo4")
            paginaExcel.Cells(i, 6) = dsEx.Tables("detalle").DefaultView.Item(iTemp)("campo5")
            paginaExcel.Cells(i, 7) = dsEx.Tables("detalle").DefaultView.Item(iTemp)("campo6")
            paginaExcel.Cells(i, 8) = dsEx.Tables("detalle").DefaultView.Item(iTemp)("Numero1")
            paginaExcel.Cells(i, 9) = dsEx.Tables("detalle").DefaultView.Item(iTemp)("Numero4")
            paginaExcel.Cells(i, 10) = dsEx.Tables("detalle").DefaultView.Item(iTemp)("Numero2")
        Next

        ' Excel becomes visible before SaveAs, so the workbook stays open to the user after
        ' saving.
        paginaExcel.Application.Visible = True
        paginaExcel.SaveAs(fileName)

    End Sub
End Class
