''' <summary>
''' Collects from/to ranges for branch, business line, three product groupings and product, plus a
''' date span, a currency and its quote, then opens a sales-by-amount report in a new viewer window.
''' On Load, Texto sets the captions, Limpiar fills in defaults and the default currency through
''' MonedaPredeterminada, DecimalMoneda and MonedaCotizacion, and Configuraciones restores the
''' window state and gradient colours from ElriVo.xml. The Closing handler writes those settings
''' back. The Mostrar button runs Validaciones, then ArmarCondicion, which builds the SQL filter in
''' the shared condicion field, then infEstadisticoVentas, which reads that field, so the last two
''' must run in that order. Each code box shares the same KeyPress filtering, '*' lookup, Enter
''' chain and arrow-key navigation.
''' </summary>
Public Class EstadisticoVentasImporte
    Dim i As Integer
    Dim condicion As String
    Dim orden As String
    Dim canDecimales As Integer
    Dim Color1, Color2 As String

    ''' <summary>
    ''' Repaints the whole form so the background gradient shows the new colour at once, then keeps
    ''' each colour's Color.Name in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
                    Handles TopLeftColor.ColorChanged, _
                            BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient running from TopLeftColor at the top-left
    ''' corner to BottomRightColor at the bottom-right, in place of the default solid background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        ' brush starts as Nothing, so if the constructor throws, the Finally block finds Nothing
        ' and has nothing to dispose.
        Dim brush As Brush
        Try
            ' A LinearGradientBrush cannot be built over an empty rectangle, such as the client
            ' area of a minimized form. That exception is caught, and the background is simply not
            ' painted on that pass.
            brush = New Drawing2D.LinearGradientBrush _
                        (ClientRectangle, _
                         TopLeftColor.Color, _
                         BottomRightColor.Color, _
                         Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            ' Disposes the GDI+ brush on every pass, painted or not, because OnPaintBackground
            ' runs on each repaint.
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient spans the whole client rectangle, so its shape depends on the form's size.
    ''' Refresh repaints everything, not just the newly exposed strip, so the rest of the form does
    ''' not keep the old gradient.
    ''' </summary>
    Private Sub EstadisticoVentasImporte_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Restores this form's saved layout from ElriVo.xml in the executing assembly's folder. Only
    ''' add elements under configuration/Usuario are read, matched by key against the form's Name.
    ''' The plain Name holds the window state, and Name plus Color1 or Color2 holds each gradient
    ''' colour.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim AssemblyFolder As String = System.IO.Path.GetDirectoryName(assem.Location)
        Dim fi2 As System.IO.FileInfo = New System.IO.FileInfo(AssemblyFolder + "\ElriVo.xml")
        Dim configXmlDocument As New System.Xml.XmlDocument()
        ' With no XmlResolver, Load does not fetch any external DTD or entity that the file refers
        ' to.
        configXmlDocument.XmlResolver = Nothing
        configXmlDocument.Load(fi2.FullName)

        Dim element As System.Xml.XmlNode
        ' If the file, the configuration element or the Usuario element is missing, the exception
        ' is not caught here and reaches the Load handler. A Usuario element with no matching add
        ' entries leaves the defaults in place.
        For Each element In configXmlDocument.Item("configuration").Item("Usuario")
            If element.Name = "add" Then
                ' An add element with no key or value attribute raises a NullReferenceException
                ' here. Only the exact value 1 maximizes the form; any other value gives a normal
                ' window.
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If element.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' For a form whose Name is EstadisticoVentasImporte, the key
                ' EstadisticoVentasImporteColor1 sets the top-left colour, with the stored text
                ' turned into a Color by ColorGuardado.
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(element.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(element.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones in reverse: reloads ElriVo.xml, overwrites the value of each
    ''' matching add entry with the current state, and saves the file. Entries are only updated,
    ''' never created, so a key that is missing from the file is never stored.
    ''' </summary>
    Private Sub EstadisticoVentasImporte_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim AssemblyFolder As String = System.IO.Path.GetDirectoryName(assem.Location)
        Dim fi2 As System.IO.FileInfo = New System.IO.FileInfo(AssemblyFolder + "\ElriVo.xml")
        Dim configXmlDocument As New System.Xml.XmlDocument()
        configXmlDocument.XmlResolver = Nothing
        configXmlDocument.Load(fi2.FullName)

        Dim element As System.Xml.XmlNode
        For Each element In configXmlDocument.Item("configuration").Item("Usuario")
            If element.Name = "add" Then
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimized form is stored as 0, the same as a normal one, so it reopens in
                    ' the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        element.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        element.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color.Name gives a known colour's name such as Red, or eight hex ARGB digits
                    ' such as ff102030 for any other colour. This text is what Configuraciones
                    ' later hands to ColorGuardado.
                    element.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If element.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    element.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next

        ' Writes the whole loaded document back, so entries for other forms in the same file are
        ' kept as they were read.
        configXmlDocument.Save(fi2.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form on Escape (character 27). Texto attaches this handler to the form's own
    ''' KeyPress event rather than through a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Close()
    End Sub
    ''' <summary>
    ''' Empties every range, both the typed code and the description label beside it. Then it
    ''' restores the default period, report options and currency, and puts focus on the first branch
    ''' box.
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
        TextBox11.Text = ""
        Label24.Text = ""
        TextBox12.Text = ""
        Label25.Text = ""

        ' The default period is the whole current calendar year, so it also passes the same-year
        ' check in Validaciones. The string 01/01 reads the same whether the culture puts the day
        ' or the month first.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = CDate("01/01/" & Now.Year).ToShortDateString
        Fecha2.Text = New Date(Now.Year, 12, 31).ToShortDateString
        FlatCheckBox1.Checked = True
        RadioButton1.Checked = True
        RadioButton3.Checked = True
        ' Called only after Fecha2 has its default, because MonedaCotizacion looks up the quote
        ' for the date in Fecha2.
        MonedaPredeterminada()
        TextBox9.Focus()
        ' Index 2 is the entry for which ArmarCondicion adds no NUMVENTA filter. Setting
        ' SelectedIndex raises SelectedIndexChanged, which leaves index 2 as the only checked
        ' item.
        CheckedListBox2.SetItemChecked(2, True)
        CheckedListBox2.SelectedIndex = 2
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips. The three middle range rows take their noun from PRODUCTO1,
    ''' PRODUCTO2 and PRODUCTO3, and the ampersand in the button text gives each button its Alt-key
    ''' accelerator.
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

        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"
        Label38.Text = "Moneda"
        Label39.Text = "Cotización"
        Label22.Text = "Desde Línea Negocio"
        Label23.Text = "Hasta Línea Negocio"

        FlatCheckBox1.Text = "Título en Todas las Páginas"

        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        GroupBox1.Text = "Importe"
        RadioButton3.Text = "Neto"
        RadioButton4.Text = "Bruto"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")


        ' Texto runs once per Load; calling it again would attach Salir a second time, and Escape
        ' would then call Close twice.
        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Loads the first row that funcion.Predeterminado returns for MONEDA into the currency box.
    ''' CODMONEDA goes to Tag as the key the later calls use, NUMMONEDA to the text and DESMONEDA to
    ''' the label. Decimals and the quote are refreshed only when that row was read.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim DTMoneda As New DataTable
            DTMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = DTMoneda.Rows(0).Item("CODMONEDA")
            TextBox19.Text = DTMoneda.Rows(0).Item("NUMMONEDA")
            Label21.Text = DTMoneda.Rows(0).Item("DESMONEDA")
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            ' An empty table or a failed call throws before TextBox19 is filled, and the exception
            ' is dropped. This Finally check then shows a message because the box is still empty.
            If TextBox19.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try
    End Sub
    ''' <summary>
    ''' Gets the sale quote COTIZACION1VENTA for the currency key in TextBox19.Tag on the date in
    ''' Fecha2, the end of the report period, and loads it into TxtMoneda1 through TextoSQL.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim DTCotizacion As New DataTable
            ' Cleared first so that a failed lookup leaves the box empty and the Finally check
            ' reports it, rather than keeping the previous currency's quote.
            TxtMoneda1.Text = ""
            DTCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(DTCotizacion.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception
        Finally
            ' OrElse matters here. The comparison with 0 runs only when the text is not empty, so
            ' a missing quote shows the message instead of failing to convert the text to a
            ' number.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two decimal counts. TxtMoneda1 uses 0 or CANDECIMALESIMPORTE, depending on
    ''' funcion.DecimalPrincipal for the company. canDecimales, which goes to the report, is 0 when
    ''' the currency's DECIMALES column reads 0, and CANDECIMALESIMPORTE otherwise.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then canDecimales = 0 Else canDecimales = CANDECIMALESIMPORTE
    End Sub
    ''' <summary>
    ''' Order matters: captions first, then Limpiar fills the defaults and the currency,
    ''' AsignarEventos runs on the filled form, and Configuraciones applies the stored window state
    ''' and colours last.
    ''' </summary>
    Private Sub EstadisticoVentasImporte_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Texto()
        Call Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub
    ''' <summary>
    ''' condicion is a field shared by the two calls, so ArmarCondicion must run right before
    ''' infEstadisticoVentas. When validation fails, neither call runs.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infEstadisticoVentas()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Pattern shared by the code boxes. A character not found in StringCadena is swallowed. Enter
    ''' moves to the next field. '*' runs Buscar_Tabla, and when Campo_clave_tablas is not 0 it
    ''' copies the key, number and description into Tag, Text and the label. Enter and '*' only act
    ''' if StringCadena contains them, because any other key is dropped first.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox10.Focus()
            If KeyAscii = 42 Then
                ' Lookup over SUCURSAL using DESSUCURSAL, CODSUCURSAL and NUMSUCURSAL. The
                ' trailing arguments are empty here; only the product lookups fill some of them.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", _
                             "Buscar Sucursal", _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                ' Setting KeyAscii to 0 marks the key as consumed, so the '*' itself never lands
                ' in the box.
                KeyAscii = 0
            End If
        End If
        ' Setting Handled is what actually stops the character; changing the local KeyAscii alone
        ' has no effect on the TextBox.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper branch bound, working the same way as TextBox9. Enter continues to TextBox3 and skips
    ''' the business-line pair.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox3.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", _
                             "Buscar Sucursal", _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower business-line bound, with Enter going to TextBox12. The '*' test sits outside the
    ''' StringCadena check, but the result is the same: a '*' missing from StringCadena has already
    ''' become 0 and is swallowed.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox12.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", _
                         "Buscar Línea Negocio", _
                         "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper business-line bound. Enter jumps to Fecha1, so this pair forms its own short chain
    ''' instead of leading into the product groupings.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha1.focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", _
                         "Buscar Línea Negocio", _
                         "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    '----------------
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Lower FAMILIA bound. The lookup caption uses PRODUCTO1, matching the label Texto gives
        ' this row.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox4.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", _
                             "Buscar " & PRODUCTO1, _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label6.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper FAMILIA bound; Enter continues to the LINEA pair.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox5.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", _
                             "Buscar " & PRODUCTO1, _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = Campo_numero_tablas
                    Label8.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower LINEA bound, captioned with PRODUCTO2. TextBox5 and TextBox6 mirror the FAMILIA pair.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox6.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", _
                             "Buscar " & PRODUCTO2, _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = Campo_numero_tablas
                    Label10.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper LINEA bound; Enter continues to the RUBRO pair.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox7.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", _
                             "Buscar " & PRODUCTO2, _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox6.Tag = Campo_clave_tablas
                    TextBox6.Text = Campo_numero_tablas
                    Label12.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower RUBRO bound, captioned with PRODUCTO3. From the upper box, Enter moves on to the
    ''' product range.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox8.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", _
                             "Buscar " & PRODUCTO3, _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox7.Tag = Campo_clave_tablas
                    TextBox7.Text = Campo_numero_tablas
                    Label14.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox1.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", _
                             "Buscar " & PRODUCTO3, _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = Campo_numero_tablas
                    Label16.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Product lookup over PRODUCTOS, keyed by CODIGOBARRA. Unlike the other lookups, it also
    ''' passes CODIGOORIGINAL and the entry date formatted with SQL Server CONVERT style 103
    ''' (dd/mm/yyyy), each with its caption.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", _
                             "Buscar Productos", _
                             "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", _
                             "Ingreso", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper product bound; Enter leaves the code ranges and goes to Fecha1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha1.focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", _
                             "Buscar Productos", _
                             "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", _
                             "Ingreso", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label4.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    '*****************************************
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        ' The date boxes have no character filter in this form. Enter steps forward, and '*' shows
        ' the box's own Mensaje text.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then Fecha2.focus()
        If KeyAscii = 42 Then Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox19.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' Currency code box. A '*' lookup only fills the code and description; DecimalMoneda and
    ''' MonedaCotizacion run later, when TextBox19_Validated fires.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda1.focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", _
                             "Buscar Moneda", _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox19.Tag = Campo_clave_tablas
                    TextBox19.Text = Campo_numero_tablas
                    Label21.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter from the quote goes straight to the Mostrar button, which ends the Enter chain.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then cmdMostrar.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Arrow keys form a loop: TxtMoneda1, TextBox9, TextBox10, TextBox3 through TextBox8,
    ''' TextBox1, TextBox2, Fecha1, Fecha2, TextBox19 and back to TxtMoneda1. Up here wraps to the
    ''' last field. Handled keeps the control from acting on the arrow itself.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.focus()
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
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' TextBox11 and TextBox12 sit beside the loop. They step out to TextBox10 and TextBox3, but no
    ''' field outside the pair leads into them by arrow keys.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up returns to TextBox10, not TextBox12, which keeps the business-line pair out of the loop.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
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
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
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
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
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
                Fecha1.focus()
                e.Handled = True
        End Select
    End Sub
    '*********************************************
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.focus()
                e.Handled = True
            Case Keys.Down
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Textbox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down wraps to the first branch box, closing the arrow loop.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Each Validated handler hands funcion.descripcion_rango the range box, its label, and the
    ''' table's number and description columns, then passes the returned text to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Validated

        Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label24, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label25, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub
    '*********************************************
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' Checks the typed currency number through funcion.validacion_codigo_tabla_dependiente, which
    ''' also receives cmdMostrar and Label21. If the box is empty afterwards, the default currency
    ''' is reloaded. Otherwise the decimal count is set on TxtMoneda1 before the new quote is loaded
    ''' into it.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox19.Text = "" Then
            Call MonedaPredeterminada()
        Else
            Call DecimalMoneda()
            Call MonedaCotizacion()
        End If
    End Sub
    ''' <summary>
    ''' Returns False at the first reversed range, after showing a message and focusing the
    ''' offending box. The order is branch, business line, FAMILIA, LINEA, RUBRO, product, then
    ''' dates. Bounds are compared as strings, so 10 sorts before 9 and a range from 9 to 10 is
    ''' rejected. A range with only one bound filled is never checked.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            If TextBox12.Text < TextBox11.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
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
        ' Both date checks apply only when both boxes yield a date string.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' This is a same-calendar-year rule, not a 365-day limit. A period from 15 December to
            ' 10 January of the next year is rejected, while 1 January to 31 December passes.
            If Fecha1.FechaDate.Year <> Fecha2.FechaDate.Year Then
                Mensaje("El rango máximo entre fechas debe ser de un año")
                Fecha2.focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Rebuilds condicion from scratch. For each range, two bounds give a &gt;= and a &lt;=
    ''' comparison, one bound gives a single comparison, and no bound adds nothing. Every fragment
    ''' begins with AND, so the result can only extend a condition that already exists; with no
    ''' filters it stays empty.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' Single quotes are doubled inside the SQL literal, so a code typed as AB'1 is sent as
            ' 'AB''1'. With TextBox1 set to 100 and TextBox2 empty, only the next branch applies
            ' and adds AND P.CODIGOBARRA >= '100'.
            condicion = condicion & "AND P.CODIGOBARRA >= '" & TextBox1.Text.Replace("'", "''") & "' AND P.CODIGOBARRA <= '" & TextBox2.Text.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & TextBox1.Text.Replace("'", "''") & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & TextBox2.Text.Replace("'", "''") & "' "
        End If
        '***************************
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & TextBox11.Text.Replace("'", "''") & "' AND LN.NUMLINEANEGOCIO <= '" & TextBox12.Text.Replace("'", "''") & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & TextBox11.Text.Replace("'", "''") & "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO <= '" & TextBox12.Text.Replace("'", "''") & "' "
        End If
        '---------------------------------
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & TextBox3.Text.Replace("'", "''") & "' AND F.NUMFAMILIA <= '" & TextBox4.Text.Replace("'", "''") & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & TextBox3.Text.Replace("'", "''") & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & TextBox4.Text.Replace("'", "''") & "' "
        End If
        '-----------------------
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & TextBox5.Text.Replace("'", "''") & "' AND L.NUMLINEA <= '" & TextBox6.Text.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & TextBox5.Text.Replace("'", "''") & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & TextBox6.Text.Replace("'", "''") & "' "
        End If
        '---------------------
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & TextBox7.Text.Replace("'", "''") & "' AND R.NUMRUBRO <= '" & TextBox8.Text.Replace("'", "''") & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & TextBox7.Text.Replace("'", "''") & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & TextBox8.Text.Replace("'", "''") & "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & TextBox9.Text.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox10.Text.Replace("'", "''") & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & TextBox9.Text.Replace("'", "''") & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & TextBox10.Text.Replace("'", "''") & "' "
        End If
        '-------------------------
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Whole days are included: the start date from 00:00:00 and the end date up to
            ' 23:59:59. The FechaCadena text is placed inside the CAST as it is.
            condicion = condicion & "AND V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        ' Entry 0 keeps rows whose NUMVENTA has 002 in characters 4 to 6 (for 0010020000123 that
        ' slice is 002). Entry 1 keeps 001 there, or NUMTIPOCOMPRO 9. Any other index, including
        ' the default 2, adds no filter.
        If CheckedListBox2.SelectedIndex = 0 Then
            condicion = condicion & " AND SUBSTRING(V.NUMVENTA,4,3) = '002' "
        ElseIf CheckedListBox2.SelectedIndex = 1 Then
            condicion = condicion & " AND (SUBSTRING(V.NUMVENTA,4,3) = '001' OR TC.NUMTIPOCOMPRO = '9') "
        End If

    End Sub
    Private Sub infEstadisticoVentas()
        Dim todo As Byte
        Dim orden As Byte
        Dim decimales As Byte

        If FlatCheckBox1.Checked Then
            todo = 1
        Else
            todo = 0
        End If

        If RadioButton1.Checked Then
            orden = 0
        Else
            orden = 1
        End If

        If RadioButton3.Checked Then
            decimales = 0
        Else
            decimales = 1
        End If

        ' A new viewer and a new report are created on every click, so repeated runs open separate
        ' windows.
        Ver = New VerInformes

        reporte = New Reportes.infEstadisticoVentasImporte

        ' The report receives each range's descriptions rather than its codes, PRODUCTO1 to
        ' PRODUCTO3 as captions, the date strings, the currency description, the quote text,
        ' canDecimales from DecimalMoneda, the filter in condicion and the three flags.
        reporte.SetDataSource(informe.infEstadisticoVentasImporte(Label18.Text, Label20.Text, PRODUCTO1, Label6.Text, Label8.Text, Label24.Text, Label25.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label21.Text, TxtMoneda1.Text, canDecimales, condicion, todo, orden, decimales))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False

        Ver.MyCrystalReportViewer1.ReportSource = reporte

        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Makes the checked list behave as a single choice: every item is unchecked, then only the
    ''' selected one is checked again. SetItemChecked does not change SelectedIndex, so this handler
    ''' does not call itself. It needs an item to be selected, because SetItemChecked rejects index
    ''' -1.
    ''' </summary>
    Private Sub CheckedListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox2.SelectedIndexChanged
        Dim old As Integer = CheckedListBox2.SelectedIndex
        For i As Integer = 0 To CheckedListBox2.Items.Count - 1
            CheckedListBox2.SetItemChecked(i, False)
        Next
        CheckedListBox2.SetItemChecked(old, True)
    End Sub
End Class
