''' <summary>
''' Windows form that collects optional from–to ranges for branch, business line, product barcode,
''' client, seller and supplier, plus a date range, a currency and an exchange rate, and opens a
''' report built from them. Load clears the fields, sets the fixed captions, then restores window
''' state and gradient colours from ElriVo.xml, and Closing writes those back. Each code field
''' filters keys through StringCadena, opens a table lookup on '*', and moves focus on Enter or the
''' arrow keys around one fixed cycle. The Mostrar button runs Validaciones, then ArmarCondicion
''' fills the condiciones field, which MostrarInforme hands to informe.InfMovimientoVenta together
''' with the raw field texts.
''' </summary>
Public Class MovimientoVenta
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' SQL filter text that ArmarCondicion rebuilds on each Mostrar click and MostrarInforme passes
    ''' on. Empty means no filter; otherwise every clause starts with "AND " and ends with a space,
    ''' so the text only fits after an existing condition.
    ''' </summary>
    Private condiciones As String = "" 'V.2.0 Tipos de condiciones del stock
    ''' <summary>
    ''' Decimal count passed to the report. DecimalMoneda sets it to 0 when the chosen currency's
    ''' DECIMALES column is "0", otherwise to CANDECIMALESIMPORTE. As an Integer field it is 0 until
    ''' DecimalMoneda first runs.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Gradient colour names, written to ElriVo.xml in MovimientoVenta_Closing.
    ''' </summary>
    Dim Color1, Color2 As String

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' The base method is not called, so when brush creation or filling fails, nothing paints the
    ''' background here.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim lgBrush As System.Drawing.Brush
        Try
            ' If this constructor throws, lgBrush stays Nothing, and the Finally check skips
            ' Dispose instead of failing on a null reference.
            lgBrush = New Drawing2D.LinearGradientBrush( _
               Me.ClientRectangle, Me.TopLeftColor.Color, _
               Me.BottomRightColor.Color, _
               Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch
            'los Controles diseñadores los gestiona la clase base
        Finally
            'asegurarse de que el Brush se libera ; en caso contrario, sucedera una perdida de memoria.
            If Not lgBrush Is Nothing Then lgBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Handles both colour pickers. It repaints the form, then records both colours as names for
    ''' MovimientoVenta_Closing. Color1 and Color2 hold whatever was captured most recently and stay
    ''' Nothing until this handler has run once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        'Repintar el formulario si cambian los colores
        Me.Refresh()

        ' Color.Name gives a known colour's name, such as "Moccasin", or the ARGB value in hex for
        ' any other colour. ColorGuardado in Configuraciones maps back both.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' The gradient brush is sized to ClientRectangle, so the whole background is redrawn at the
    ''' new size rather than only the newly exposed strip.
    ''' </summary>
    Private Sub MovimientoVenta_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. Under configuration/Usuario, the
    ''' "add" entry keyed by the form name sets the window state: "1" means maximised, anything else
    ''' normal. The keys with "Color1" and "Color2" appended give the gradient colours. The file and
    ''' the configuration/Usuario elements must exist, and each add entry needs key and value
    ''' attributes, or this throws out of Load.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is looked up beside the running assembly, not in the current working
        ' directory.
        Dim path As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim strPath As String, strDirectory As String
        Dim fiArchivoXml As System.IO.FileInfo

        strPath = path.Location
        strDirectory = strPath
        strDirectory = System.IO.Path.GetDirectoryName(strPath)

        fiArchivoXml = New System.IO.FileInfo(strDirectory & "\ElriVo.xml")
        Dim arbDoc As New Xml.XmlDocument
        ' With no resolver, external DTDs and entities that the file refers to are not fetched
        ' during Load.
        arbDoc.XmlResolver = Nothing
        arbDoc.Load(fiArchivoXml.FullName)

        'Tamaño del Formulario
        For Each Seccion As Xml.XmlNode In arbDoc.Item("configuration").Item("Usuario")
            ' Only "add" elements are read, and other child nodes of Usuario are skipped. Keys
            ' that match none of the three names are ignored. If a key appears twice, the later
            ' entry wins because each match overwrites the earlier one.
            If Seccion.Name = "add" Then
                ' Keys are built from the form's Name. With the Name "MovimientoVenta", the keys
                ' are "MovimientoVenta", "MovimientoVentaColor1" and "MovimientoVentaColor2".
                ' Renaming the form therefore leaves its saved entries unmatched.
                If Seccion.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Seccion.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Seccion.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Runs after Limpiar and Texto in MovimientoVenta_Load, so saved colours replace the designer
                    ' defaults.
                    Me.TopLeftColor.Color = ColorGuardado(Seccion.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Seccion.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(Seccion.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Works like Configuraciones in reverse: it reloads ElriVo.xml, rewrites the value of each
    ''' matching add entry for this form, then saves. Entries are only updated, never created, so a
    ''' key missing from the file is never stored. A missing file or element throws out of the
    ''' Closing event.
    ''' </summary>
    Private Sub MovimientoVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim path As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim strPath As String, strDirectory As String
        Dim fiArchivoXml As System.IO.FileInfo
        strPath = path.Location
        strDirectory = strPath
        strDirectory = System.IO.Path.GetDirectoryName(strPath)
        fiArchivoXml = New System.IO.FileInfo(strDirectory & "\ElriVo.xml")
        Dim arbDoc As New Xml.XmlDocument
        arbDoc.XmlResolver = Nothing
        arbDoc.Load(fiArchivoXml.FullName)

        For Each Seccion As Xml.XmlNode In arbDoc.Item("configuration").Item("Usuario")
            If Seccion.Name = "add" Then
                If Seccion.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimised and normal both store "0", so a form closed while minimised opens
                    ' normal next time.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Seccion.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Seccion.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Seccion.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Writes the names captured in ColorChanged, not the pickers' current colours.
                    Seccion.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Seccion.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Seccion.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Rewrites the whole file in place. Entries for other forms pass through unchanged because
        ' only this form's keys were touched.
        arbDoc.Save(fiArchivoXml.FullName)

    End Sub
    ''' <summary>
    ''' Attached in Texto. KeyPreview lets the form see the key before the focused field does. Esc
    ''' (27) closes the form, which runs MovimientoVenta_Closing and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Resets every filter field and its description label, puts today's date in both date fields,
    ''' ticks the title-on-every-page option, reloads the default currency and its rate, and focuses
    ''' the first field. Called from MovimientoVenta_Load and cmdLimpiar_Click.
    ''' </summary>
    Public Sub Limpiar()

        TextBox1.Text = "" 'Sucursa Desdsde
        TextBox2.Text = "" 'Sucursal Hasta
        TextBox7.Text = "" 'Cod Barra Desde
        TextBox8.Text = "" 'Cod Barra Hasta
        TextBox3.Text = "" 'Cliente Desdsde
        TextBox4.Text = "" 'Cliente Hasta
        TextBox5.Text = "" 'Vendedor Desdsde
        TextBox6.Text = "" 'Vendedor Hasta
        TextBox9.Text = "" 'Linea Desdsde
        TextBox10.Text = "" 'Linea Hasta
        TextBox11.Text = "" 'Proveedor Desde
        TextBox12.Text = "" 'Proveedor Hasta
        Fecha1.Text = "" 'Fecha Desdsde
        Fecha2.Text = "" 'Fecha Hasta

        Label18.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label30.Text = ""
        Label33.Text = ""
        Label5.Text = ""
        Label7.Text = ""
        Label15.Text = ""
        Label14.Text = ""
        Label25.Text = ""
        Label24.Text = ""
        
        ' After the empty assignment and ResetText, the next two lines set today's short date, so
        ' both dates start filled. ArmarCondicion therefore adds a date clause unless the user
        ' empties a date.
        Fecha1.ResetText()
        Fecha2.ResetText()

        FlatCheckBox1.Checked = True 'Titulo en todas las hojas
        Fecha1.Text = Now.ToShortDateString
        ' Fecha2 must hold a date before MonedaPredeterminada runs, because MonedaCotizacion asks
        ' for the rate on Fecha2.FechaCadena.
        Fecha2.Text = Now.ToShortDateString
        ' Stored as the string "0". The lookup handlers below treat Campo_clave_tablas = 0 after
        ' Buscar_Tabla as "nothing picked".
        MdBuscador.Campo_clave_tablas = "0"

        'Cotizacion Moneda
        MonedaPredeterminada()
        'Foco
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Called once from MovimientoVenta_Load; a second call would attach Salir again, and Esc would call Close
    ''' twice.
    ''' </summary>
    Public Sub Texto()
        '*********************** Textos fijos del Sistema *************************

        Label1.Text = "Desde Sucursal"
        Label6.Text = "Hasta Sucursal"
        Label16.Text = "Desde Línea Negocio"
        Label17.Text = "Hasta Línea Negocio"
        Label4.Text = "Desde Producto"
        Label10.Text = "Hasta Producto"
        Label3.Text = "Desde Cliente"
        Label2.Text = "Hasta Cliente"
        Label13.Text = "Desde Vendedor"
        Label9.Text = "Hasta Vendedor"
        Label23.Text = "Desde Proveedor"
        Label22.Text = "Hasta Proveedor"
        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"
        Label38.Text = "Moneda"
        Label39.Text = "Cotización"
        FlatCheckBox1.Text = "Título en Todas las Páginas"


        ' The ampersand makes M and L the access keys, so Alt+M and Alt+L press these buttons.
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

        'Funcion para salir con la tecla ESC
        AddHandler Me.KeyPress, AddressOf Salir



    End Sub

    ''' <summary>
    ''' Limpiar calls MonedaPredeterminada, so opening the form already queries the default currency
    ''' and its rate for today's date. Mensaje is called during Load if either one is missing.
    ''' </summary>
    Private Sub MovimientoVenta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Pattern shared by the code fields. A character not found in StringCadena is swallowed, and
    ''' Enter moves to the next field. '*' (42) opens the branch lookup; when Campo_clave_tablas
    ''' comes back non-zero, the key goes to Tag, the number to Text and the description to Label18.
    ''' Because the filter runs first, Enter and '*' only act if StringCadena contains them.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            ' Enter arrives in KeyPress as character 13, which equals Keys.Enter, so comparing the
            ' character code with the Keys value matches.
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox2.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            ' Zeroing marks the '*' as consumed, so it is not typed into the field after the
            ' lookup.
            KeyAscii = 0
        End If
        ' Handled = True is what discards the character. Changing KeyAscii alone never alters
        ' e.KeyChar.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Upper branch bound: same pattern, with the lookup description going to Label30 and Enter
    ''' going on to the business-line range.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox9.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Lower business-line bound. Enter moves to TextBox10, and a lookup fills Label19.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox10.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Upper business-line bound. Enter jumps to the product range in TextBox7, matching the
    ''' Down-arrow order.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox7.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Lower product bound. ArmarCondicion and TextBox7_Validated both use CODIGOBARRA, so this
    ''' field holds barcodes, and the lookup passes the same column.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox8.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Upper product bound, with the lookup description in Label33 and Enter going on to the client
    ''' range.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox3.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Lower client bound. The client lookup is passed APELLIDO as its description column, while
    ''' TextBox3_Validated uses surname plus name.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox4.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Upper client bound, with the description in Label5 and Enter going on to the seller range.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox5.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub
    ''' <summary>
    ''' Lower seller bound. The table argument carries an alias that the column expressions reuse.
    ''' The extra column is a correlated subquery that ISNULL turns into an empty string when no
    ''' user matches.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox6.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Upper seller bound, with the description in Label14 and Enter going on to the supplier range
    ''' in TextBox11.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox11.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Date fields skip the StringCadena filter and never set Handled. Every key, Enter and '*'
    ''' included, still reaches the date control after the focus change or the Fecha1.Mensaje call.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            Fecha2.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Enter on the upper date moves to the currency field, as Down does.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            TextBox19.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Currency field. A pick stores the currency key in Tag, which DecimalMoneda, MonedaCotizacion
    ''' and MostrarInforme read, and its name in Label12. The rate is refreshed only later, in
    ''' TextBox19_Validated, when focus leaves the field.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress


        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TxtMoneda1.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", _
                                    "", "", "", "", "", "", "")


            If Not Campo_clave_tablas = 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The rate field has no lookup. It only filters through StringCadena, and Enter sends focus to
    ''' cmdMostrar so the next Enter can run the report.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                cmdMostrar.Focus()
            End If
        End If

        If KeyAscii = 0 Then

            e.Handled = True

        End If
    End Sub


    ''' <summary>
    ''' Arrow keys walk the same cycle as Enter in both directions: TextBox1, 2, 9, 10, 7, 8, 3, 4,
    ''' 5, 6, 11, 12, Fecha1, Fecha2, TextBox19, TxtMoneda1, then back. Up on this first field wraps
    ''' to the rate field.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            
            Case Keys.Up
                TxtMoneda1.Focus()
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

                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down

                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down

                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down

                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down

                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down

                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down

                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down

                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down

                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up on the first date returns to the upper supplier field, which sits before the dates in the
    ''' cycle.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            
            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True
            Case Keys.Down

                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down

                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Currency field arrows: Up goes back to the upper date and Down goes to the rate.
    ''' </summary>
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down

                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down

                ' Down on the last field wraps to TextBox1 and closes the cycle. Enter here goes
                ' to cmdMostrar instead.
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' The order matters. Validaciones stops at the first bad input and focuses it, and
    ''' ArmarCondicion must fill condiciones before MostrarInforme reads it.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            MostrarInforme()
        End If

    End Sub

    ''' <summary>
    ''' Each click creates a new viewer and report and shows the viewer non-modally, so several
    ''' reports can be open at once. The data call receives the currency key, name, rate and
    ''' canDecimales, each from/to text with its label, both date strings, condiciones, and the
    ''' title flag as 1 or 0.
    ''' </summary>
    Private Sub MostrarInforme()
        Dim mostrar As Byte

        If FlatCheckBox1.Checked = True Then
            mostrar = 1
        Else
            mostrar = 0
        End If


        Ver = New VerInformes
        reporte = New Reportes.infMovimientoVenta
        reporte.SetDataSource(informe.InfMovimientoVenta(TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, TextBox3.Text, Label7.Text, TextBox4.Text, Label5.Text, TextBox5.Text, Label15.Text, TextBox6.Text, Label14.Text, TextBox9.Text, Label19.Text, TextBox10.Text, Label20.Text, TextBox7.Text, Label21.Text, TextBox8.Text, Label33.Text, TextBox11.Text, Label25.Text, TextBox12.Text, Label24.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, mostrar))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a SQL string literal, for example
    ''' O'Hara becomes O''Hara. Nothing else is changed, so the caller still has to wrap the result
    ''' in quotes, as ArmarCondicion does.
    ''' </summary>
    Private Function EscaparSql(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' For each from/to pair, at most one of three clauses is added. Both filled gives &gt;= and
    ''' &lt;=, only the lower gives &gt;=, only the upper gives &lt;=, and neither adds nothing. For
    ''' example, TextBox1 "001" with TextBox2 empty yields "AND S.NUMSUCURSAL &gt;= '001' ".
    ''' </summary>
    Private Sub ArmarCondicion() 'V.2
        ' Cleared first so clauses from an earlier click do not pile up.
        condiciones = ""

        'Condiciones Gral.

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & EscaparSql(Me.TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & EscaparSql(Me.TextBox2.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & EscaparSql(Me.TextBox1.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & EscaparSql(Me.TextBox2.Text.Trim) & "' "
        End If

        'Línea de Negocio
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND LN.NUMLINEANEGOCIO >= '" & EscaparSql(Me.TextBox9.Text.Trim) & "' AND LN.NUMLINEANEGOCIO <= '" & EscaparSql(Me.TextBox10.Text.Trim) & "' "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND LN.NUMLINEANEGOCIO >= '" & EscaparSql(Me.TextBox9.Text.Trim) & "' "
        End If
        If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND LN.NUMLINEANEGOCIO <= '" & EscaparSql(Me.TextBox10.Text.Trim) & "' "
        End If

        'Productos
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & EscaparSql(Me.TextBox7.Text.Trim) & "' AND P.CODIGOBARRA <= '" & EscaparSql(Me.TextBox8.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & EscaparSql(Me.TextBox7.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA <= '" & EscaparSql(Me.TextBox8.Text.Trim) & "' "
        End If

        'Cliente
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND CL.NUMCLIENTE >= '" & EscaparSql(Me.TextBox3.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & EscaparSql(Me.TextBox4.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND CL.NUMCLIENTE >= '" & EscaparSql(Me.TextBox3.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND CL.NUMCLIENTE <= '" & EscaparSql(Me.TextBox4.Text.Trim) & "' "
        End If

        'Vendedor
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR >= '" & EscaparSql(Me.TextBox5.Text.Trim) & "' AND VE.NUMVENDEDOR <= '" & EscaparSql(Me.TextBox6.Text.Trim) & "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR >= '" & EscaparSql(Me.TextBox5.Text.Trim) & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR <= '" & EscaparSql(Me.TextBox6.Text.Trim) & "' "
        End If

        'Fecha Movimiento
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length <> 0 Then
            ' The 00:00:00 and 23:59:59 times make both end days fully included, so equal dates
            ' cover one whole day. FechaCadena goes in without EscaparSql and must be in a form
            ' the server's CAST accepts. vbCrLf only splits the text.
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00' AS DATETIME) " & vbCrLf & " AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59' AS DATETIME) "
        End If

        'Proveedores
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            ' Supplier range, placed last in the filter text but built the same way as the other
            ' code pairs.
            condiciones = condiciones & "AND PR.NUMPROVEEDOR >= '" & EscaparSql(Me.TextBox11.Text.Trim) & "' AND PR.NUMPROVEEDOR <= '" & EscaparSql(Me.TextBox12.Text.Trim) & "' "
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND PR.NUMPROVEEDOR >= '" & EscaparSql(Me.TextBox11.Text.Trim) & "' "
        End If
        If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND PR.NUMPROVEEDOR <= '" & EscaparSql(Me.TextBox12.Text.Trim) & "' "
        End If

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, with a message and focus on the
    ''' offending field. The order is the branch, line, product, client and seller ranges, then
    ''' currency and rate present, then dates, then the supplier range. Text ranges use VB string
    ''' comparison on the untrimmed text, and equal bounds pass.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox10.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If

        If TextBox19.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe", Nothing)
            TextBox19.Focus()
            Return False
        End If

        If TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion", Nothing)
            TxtMoneda1.Focus()
            Return False
        End If

        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            ' Runs only when both date strings are non-empty. Equal dates pass; only an upper date
            ' strictly earlier than the lower one fails.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If

        'Validar rango entre Proveedores
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If TextBox11.Text > TextBox12.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox12.Focus()
                Return False
            End If
        End If

        Return True

    End Function
    ''' <summary>
    ''' On leaving a field, descripcion_rango receives the field, its label, the number column, the
    ''' table, the description expression and EmpCodigo. Whatever text it returns goes to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label19, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label21, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label33, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The client description joins surname and name, trimmed, with two spaces between them.
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label5, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label15, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' An emptied currency field falls back to the default currency. Any other text recalculates
    ''' decimals and the rate from TextBox19.Tag as it stands after the validation call.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))

        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub
    ''' <summary>
    ''' Takes the first row returned by funcion.Predeterminado. An empty result or any error is
    ''' swallowed by the bare Catch. The Finally then prompts only if TextBox19 is still empty, so a
    ''' currency already in the field suppresses the message.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dt As New DataTable

            dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = dt.Rows(0)("CODMONEDA")
            TextBox19.Text = dt.Rows(0)("NUMMONEDA")
            Label12.Text = dt.Rows(0)("DESMONEDA")
            DecimalMoneda()
            MonedaCotizacion()

        Catch
        Finally
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads the selling rate for the currency in TextBox19.Tag on the Fecha2 date. Changing Fecha2
    ''' alone does not refresh it; only MonedaPredeterminada and TextBox19_Validated call this.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dt As New DataTable
            dt = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dt.Rows(0)("COTIZACION1VENTA"))
        Catch ex As Exception
        Finally
            ' An empty or zero rate prompts the user. OrElse skips the numeric test when the text
            ' is empty.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets two independent values. TxtMoneda1's decimals follow
    ''' funcion.DecimalPrincipal(EmpCodigo), while canDecimales follows the chosen currency's
    ''' DECIMALES column, compared as the string "0". A currency with DECIMALES "0" gives the report
    ''' 0 decimals even when the rate field shows CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down

                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Lower supplier bound. Enter moves to TextBox12, and a lookup fills Label25. The lookup's
    ''' description joins name then surname.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox12.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(NOMBRE) + ' ' + RTRIM(APELLIDO)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "RUC", "NROTIMBRADO", "Numero Timbrado", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    ''' <summary>
    ''' On leaving the field, Label25 gets the supplier as surname then name, replacing the lookup's
    ''' name-then-surname text.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label25, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Down on the upper supplier goes to the first date, as Enter does.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down

                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Upper supplier bound, with the description in Label24. Enter moves to Fecha1, where the
    ''' StringCadena filter no longer applies.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                Fecha1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(NOMBRE) + ' ' + RTRIM(APELLIDO)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "RUC", "NROTIMBRADO", "Numero Timbrado", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    ''' <summary>
    ''' Same description lookup as TextBox11_Validated, written to Label24 for the upper bound.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label24, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub


End Class
