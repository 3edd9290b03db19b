''' <summary>
''' A Windows Forms dialog that collects filters for a purchase-amount statistics report and then
''' shows that report in a maximized viewer. The filters are ranges for branch, business line, three
''' product groupings, product and date, plus a currency with its exchange rate and some layout
''' options. On load it sets captions and resets every filter to defaults: the current calendar
''' year, the default currency and that currency's rate. It then restores the window state and
''' gradient colors from ElriVo.xml, and on closing it writes the same entries back. Each code box
''' accepts only characters found in StringCadena, opens a lookup on "*", and moves focus on Enter
''' or the arrow keys along a fixed ring of fields. Clicking Mostrar runs Validaciones, then
''' ArmarCondicion builds the SQL filter text in condicion, and infEstadisticoCompras passes that
''' text, the chosen labels and the options to the report.
''' </summary>
Public Class EstadisticoComprasImporte
    Private i As Integer
    ''' <summary>
    ''' Filter text that ArmarCondicion rebuilds from scratch on each Mostrar click and that only
    ''' infEstadisticoCompras reads. It is either empty or a sequence of fragments that each start
    ''' with "AND".
    ''' </summary>
    Private condicion As String
    Private orden As String
    ''' <summary>
    ''' Decimal places passed to the report. DecimalMoneda sets it from the selected currency's
    ''' DECIMALES column, separately from the decimals shown in TxtMoneda1.
    ''' </summary>
    Private canDecimales As Int32
    ''' <summary>
    ''' Color names last chosen in the pickers. They are assigned in ColorChanged and written to
    ''' ElriVo.xml by EstadisticoComprasImporte_Closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Color1 and Color2 keep the names EstadisticoComprasImporte_Closing writes back to the settings file. Refresh repaints
    ''' the gradient with the new colors.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Refresh can come first because OnPaintBackground reads the pickers' colors directly, so
        ' the repaint does not depend on Color1 and Color2 being updated yet.
        Me.Refresh()
        ' Color.Name gives a known color's name, or the ARGB value as hex text for any other
        ' color, which are the two forms ColorGuardado reads back.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' The base OnPaintBackground is never called, so the plain background color is not drawn under
    ''' it.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradientbrush As Brush
        Try
            ' The brush is built from the current ClientRectangle, so the gradient always runs
            ' corner to corner across the form's present size.
            gradientbrush = New Drawing2D.LinearGradientBrush(MyBase.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientbrush, MyBase.ClientRectangle)
        Catch
        Finally
            ' The empty Catch swallows any failure in creating the brush or filling with it,
            ' leaving that paint without a background. The Finally still disposes a brush that was
            ' created, because GDI+ brushes hold unmanaged resources.
            If gradientbrush IsNot Nothing Then
                gradientbrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Resize forces a full repaint because the gradient depends on the whole client rectangle. If
    ''' only the newly exposed strip were repainted, the rest would keep the old gradient and show
    ''' seams.
    ''' </summary>
    Private Sub EstadisticoComprasImporte_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' This reads ElriVo.xml from the assembly's folder. Entries under configuration/Usuario are
    ''' keyed by the form's Name: the bare name holds "1" for maximized, and the names ending in
    ''' Color1 and Color2 hold color names. There is no handler here, so a missing file or node
    ''' propagates to EstadisticoComprasImporte_Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ArchivoInfo As System.IO.FileInfo
        Dim objDom As Xml.XmlDocument
        Dim objCar As Xml.XmlNode
        Dim objEnum As IEnumerator
        Dim objEle As Xml.XmlNode
        Dim miAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim miRuta As String = miAssembly.Location
        ' The file is looked up in the folder of the executing assembly, not in the working
        ' directory.
        ArchivoInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(miRuta) + "\ElriVo.xml")
        objDom = New Xml.XmlDocument()
        objDom.Load(ArchivoInfo.FullName)
        objCar = objDom.Item("configuration").Item("Usuario")
        objEnum = objCar.GetEnumerator
        While objEnum.MoveNext
            objEle = CType(objEnum.Current, Xml.XmlNode)
            ' Only "add" elements are examined. Comments and other child nodes also come out of
            ' the enumerator and are skipped here.
            If objEle.Name = "add" Then
                ' An entry matches at most one of the three key tests because the keys differ by
                ' suffix. Entries keyed by any other name are left untouched.
                If objEle.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1", including "0", leaves the form in the Normal
                    ' state.
                    If objEle.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If objEle.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' ColorGuardado does not fail on text that is neither a colour name nor hex. It
                    ' returns a color with all-zero ARGB.
                    TopLeftColor.Color = ColorGuardado(objEle.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If objEle.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(objEle.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        End While
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it reloads ElriVo.xml, updates only the existing add entries whose
    ''' keys match this form, and saves the document back to the same path. Keys missing from the
    ''' file are never added. There is no handler, so a missing file or node raises during closing.
    ''' </summary>
    Private Sub EstadisticoComprasImporte_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ArchivoInfo As System.IO.FileInfo
        Dim objDom As Xml.XmlDocument
        Dim objCar As Xml.XmlNode
        Dim objEnum As IEnumerator
        Dim objEle As Xml.XmlNode
        Dim miAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim miRuta As String = miAssembly.Location
        ArchivoInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(miRuta) + "\ElriVo.xml")
        objDom = New Xml.XmlDocument()
        objDom.Load(ArchivoInfo.FullName)
        objCar = objDom.Item("configuration").Item("Usuario")
        objEnum = objCar.GetEnumerator
        While objEnum.MoveNext
            objEle = CType(objEnum.Current, Xml.XmlNode)
            If objEle.Name = "add" Then
                If objEle.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Maximized maps to "1" and every other state, Minimized included, maps to
                    ' "0", which Configuraciones reads back as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        objEle.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        objEle.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If objEle.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    objEle.Attributes.GetNamedItem("value").Value = Color1
                End If
                If objEle.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    objEle.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        End While
        ' Save writes the whole loaded document, so entries for other keys are kept exactly as
        ' they were read.
        objDom.Save(ArchivoInfo.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's own KeyPress in Texto. Escape (ASCII 27) closes the form, which runs
    ''' the Closing handler and saves the settings. Only keys that reach the form's KeyPress event
    ''' get here.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Resets every filter: the code boxes and description labels are emptied, though their Tag
    ''' values are not. The date range becomes the current calendar year, and the options return to
    ''' title on every page, alphabetical order and net amount. Finally the default currency and its
    ''' rate are reloaded.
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
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' Day and month are both 01, so CDate reads this string the same way whether the culture
        ' writes the day or the month first. Because both dates fall in the same year, the
        ' defaults always pass the same-year rule in Validaciones.
        Fecha1.Text = CDate("01/01/" & Now.Year).ToShortDateString
        ' Fecha2 must be filled before MonedaPredeterminada runs below, because the exchange rate
        ' is looked up for Fecha2's date.
        Fecha2.Text = New Date(Now.Year, 12, 31).ToShortDateString
        FlatCheckBox1.Checked = True
        RadioButton1.Checked = True
        RadioButton3.Checked = True
        MonedaPredeterminada()
        ' Focus lands on the lower branch box, the first field of the entry ring.
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips. The three grouping rows take their nouns from PRODUCTO1,
    ''' PRODUCTO2 and PRODUCTO3, so those labels follow whatever text those values hold.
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
        ' The ampersand makes M and L the access keys of the two buttons.
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")
        ' AddHandler adds another subscription each time it runs. In this class Texto is called
        ' only from Load, so Salir is attached once.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Takes the first row that funcion.Predeterminado returns for the MONEDA table and fills the
    ''' currency box. Tag gets CODMONEDA, which DecimalMoneda and MonedaCotizacion use; Text gets
    ''' NUMMONEDA and Label21 gets DESMONEDA.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim Dts As New DataTable
            Dts = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            ' If no row comes back, Rows(0) throws and the empty Catch skips the rest,
            ' DecimalMoneda and MonedaCotizacion included. Both callers enter with TextBox19
            ' empty, so the Finally then shows the warning.
            Me.TextBox19.Tag = Dts.Rows(0).Item("CODMONEDA")
            Me.TextBox19.Text = Dts.Rows(0).Item("NUMMONEDA")
            Me.Label21.Text = Dts.Rows(0).Item("DESMONEDA")
            ' Decimals are set before the rate is fetched, so TxtMoneda1's decimal setting is
            ' already in place when MonedaCotizacion writes the new rate into it.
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
    ''' Fetches COTIZACION1VENTA for the currency in TextBox19.Tag at Fecha2's date and writes it
    ''' into TxtMoneda1 through TextoSQL. Any failure is caught and left to the check in Finally.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim Dts As New DataTable
            ' Writing "0" first means a failed lookup leaves 0 instead of the previous currency's
            ' rate, and the Finally check then reports it.
            Me.TxtMoneda1.Text = "0"
            Dts = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            Me.TxtMoneda1.TextoSQL(Dts.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception
        Finally
            ' OrElse tests the empty text first; comparing "" with the number 0 needs a
            ' String-to-Double conversion that throws. For example, text "0" converts to 0 and
            ' triggers the message.
            If Me.TxtMoneda1.Text = "" OrElse Me.TxtMoneda1.Text = 0 Then
                ' The message names Fecha2's date because that is the date the rate was looked up
                ' for.
                Mensaje("No existe una cotización cargada para la fecha " + Fecha2.FechaCadena + " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two separate precisions, each either zero or CANDECIMALESIMPORTE. TxtMoneda1's display
    ''' decimals follow the company-wide funcion.DecimalPrincipal flag. canDecimales, which goes to
    ''' the report, follows the selected currency's DECIMALES column.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            Me.TxtMoneda1.TxtMonedaDecimales = 0
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' Only an exact "0" from the currency's DECIMALES gives zero decimals; any other returned
        ' text selects CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.TextBox19.Tag, EmpCodigo) = "0" Then
            Me.canDecimales = 0
        Else
            Me.canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Order matters: Texto sets captions and the Escape handler, and Limpiar loads the defaults,
    ''' currency and rate. AsignarEventos then runs on the filled form. Configuraciones comes last
    ''' to apply the saved window state and colors, so any failure there happens after the fields
    ''' are already populated.
    ''' </summary>
    Private Sub EstadisticoComprasImporte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Texto()
        Call Limpiar()
        Call AsignarEventos(Me)
        Call Configuraciones()
    End Sub
    ''' <summary>
    ''' ArmarCondicion runs only after validation passes, and infEstadisticoCompras reads condicion
    ''' right after, so the report always gets a filter built from the current field values.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infEstadisticoCompras()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub
    ''' <summary>
    ''' Key filter for the lower branch box. A character not found in StringCadena is discarded:
    ''' KeyAscii becomes 0 and the event is marked handled. Enter (13) moves to TextBox10. "*" (42)
    ''' opens the branch lookup, and a chosen row fills Tag with its key, Text with its number and
    ''' Label18 with its description.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        ' InStr returns 0 when the character is absent from StringCadena, so this is the
        ' allow-list test.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
            ' Here the "*" test sits inside the Else, so "*" opens the lookup only when
            ' StringCadena contains it. Most other code boxes test "*" after the filter and open
            ' the lookup either way.
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A Campo_clave_tablas of "0" is read as no selection. The two branch boxes
                ' compare it as text, while the other boxes compare CDbl of it with 0.
                If Not Campo_clave_tablas = "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                ' Zeroing KeyAscii keeps the "*" itself from being typed into the box.
                KeyAscii = 0
            End If
        End If
        ' Setting Handled is what actually suppresses the character; KeyAscii is only a local copy
        ' of e.KeyChar.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same scheme as TextBox9 for the upper branch bound, with Enter moving to TextBox11 and the
    ''' description going to Label20.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox11.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = "0" Then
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
    ''' Lower bound of the first grouping, looked up in FAMILIA. The "*" test below runs whether or
    ''' not the filter accepted the character, so "*" always opens the lookup.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
            ' The returned key is converted to a number. Zero is treated as no selection, and the
            ' box keeps its previous contents.
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the second grouping, looked up in LINEA, with its caption taken from
    ''' PRODUCTO2.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the third grouping, looked up in RUBRO, with its caption taken from
    ''' PRODUCTO3.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter from the last grouping box goes to TextBox1, following the field order rather
            ' than the control numbering.
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The product lookup adds two columns, CODIGOORIGINAL and the entry date formatted by
            ' SQL Server's CONVERT style 103 (dd/mm/yyyy). Its number column is CODIGOBARRA, so
            ' Text receives the barcode that TextBox1_Validated and ArmarCondicion also use.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter leaves the code boxes for the first date field.
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' Business-line lookup. Its Enter target, TextBox12, keeps the two business-line boxes
            ' next to each other in the ring.
            Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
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
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter goes to TextBox3, so the order is branch, business line, the three
                ' groupings, then product.
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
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
    ''' <summary>
    ''' The date fields have no character filter and never mark the key handled. Enter moves on, and
    ''' "*" shows the control's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves focus to the Mostrar button, which ends the entry chain.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Up and Down walk the same ring as Enter, in both directions, and mark the key handled after
    ''' moving focus. From TextBox9, Up wraps around to TxtMoneda1, the last field.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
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
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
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
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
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
    ''' Arrow keys on the date fields are taken over here too, so Up and Down move between fields.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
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
    Private Sub Textbox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from the rate wraps back to TextBox9, closing the ring.
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Once the box has validated, descripcion_rango receives the box, its description label, the
    ''' number column, the table and the description column. Whatever text it returns is passed to
    ''' Mensaje. Each range box below repeats this with its own table.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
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
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label24, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label25, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' The date fields report their own Mensaje text once they have validated.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' After the dependent-table check, an emptied currency box falls back to the default currency.
    ''' Otherwise the decimals and the rate are reloaded for TextBox19.Tag, so changing the currency
    ''' always refreshes TxtMoneda1.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub
    ''' <summary>
    ''' Checks each range only when both bounds are filled, comparing the Text strings. The first
    ''' pair whose upper bound sorts before its lower bound shows a message, focuses one of its
    ''' boxes and returns False. After that, the dates must be in order and in the same calendar
    ''' year.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If Not TextBox9.Text.Length = 0 And Not TextBox10.Text.Length = 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If
        If Not TextBox11.Text.Length = 0 And Not TextBox12.Text.Length = 0 Then
            If TextBox12.Text < TextBox11.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                ' Exit Function returns the Boolean default, False, so this pair fails validation
                ' just like the others.
                Exit Function
            End If
        End If
        If Not TextBox3.Text.Length = 0 And Not TextBox4.Text.Length = 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If Not TextBox5.Text.Length = 0 And Not TextBox6.Text.Length = 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        If Not TextBox7.Text.Length = 0 And Not TextBox8.Text.Length = 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If Not TextBox1.Text.Length = 0 And Not TextBox2.Text.Length = 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        ' An empty FechaCadena means no date was entered, and the date checks are skipped.
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            If (Fecha2.FechaDate) < (Fecha1.FechaDate) Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            ' The test is the same calendar year, not a 365-day span. For example, 15 December to
            ' 10 January of the next year is rejected though it is under a month, while 1 January
            ' to 31 December of one year passes.
            If Fecha1.FechaDate.Year <> Fecha2.FechaDate.Year Then
                Mensaje("El rango máximo entre fechas debe ser de un año")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' For each range, two filled bounds add "&gt;= lower AND &lt;= upper", one filled bound adds
    ''' only its own comparison, and two empty boxes add nothing. The bounds are the visible codes,
    ''' quoted as SQL string literals after Comillas. For example, TextBox9 "3" with TextBox10 empty
    ''' adds AND S.NUMSUCURSAL &gt;= '3'.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        ' The product range filters on the barcode column, matching the number column the product
        ' lookup and validation use.
        If Not TextBox1.Text.Length = 0 And Not TextBox2.Text.Length = 0 Then
            condicion = condicion + "AND P.CODIGOBARRA >= '" & Comillas(TextBox1.Text) & "'" & " AND P.CODIGOBARRA <= '" & Comillas(TextBox2.Text) & "' "
        End If
        If Not TextBox1.Text.Length = 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion + "AND P.CODIGOBARRA >= '" & Comillas(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And Not TextBox2.Text.Length = 0 Then
            condicion = condicion + "AND P.CODIGOBARRA <= '" & Comillas(TextBox2.Text) & "' "
        End If
        If Not TextBox11.Text.Length = 0 And Not TextBox12.Text.Length = 0 Then
            condicion = condicion + "AND LN.NUMLINEANEGOCIO >= '" & Comillas(TextBox11.Text) & "'" & " AND LN.NUMLINEANEGOCIO <= '" & Comillas(TextBox12.Text) & "' "
        End If
        If Not TextBox11.Text.Length = 0 And TextBox12.Text.Length = 0 Then
            condicion = condicion + "AND LN.NUMLINEANEGOCIO >= '" & Comillas(TextBox11.Text) & "'"
        End If
        If TextBox11.Text.Length = 0 And Not TextBox12.Text.Length = 0 Then
            condicion = condicion + "AND LN.NUMLINEANEGOCIO <= '" & Comillas(TextBox12.Text) & "' "
        End If
        If Not TextBox3.Text.Length = 0 And Not TextBox4.Text.Length = 0 Then
            condicion = condicion + "AND F.NUMFAMILIA >= '" & Comillas(TextBox3.Text) & "'" & " AND F.NUMFAMILIA <= '" & Comillas(TextBox4.Text) & "' "
        End If
        If Not TextBox3.Text.Length = 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion + "AND F.NUMFAMILIA >= '" & Comillas(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And Not TextBox4.Text.Length = 0 Then
            condicion = condicion + "AND F.NUMFAMILIA <= '" & Comillas(TextBox4.Text) & "' "
        End If
        If Not TextBox5.Text.Length = 0 And Not TextBox6.Text.Length = 0 Then
            condicion = condicion + "AND L.NUMLINEA >= '" & Comillas(TextBox5.Text) & "'" & " AND L.NUMLINEA <= '" & Comillas(TextBox6.Text) & "' "
        End If
        If Not TextBox5.Text.Length = 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion + "AND L.NUMLINEA >= '" & Comillas(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And Not TextBox6.Text.Length = 0 Then
            condicion = condicion + "AND L.NUMLINEA <= '" & Comillas(TextBox6.Text) & "' "
        End If
        If Not TextBox7.Text.Length = 0 And Not TextBox8.Text.Length = 0 Then
            condicion = condicion + "AND R.NUMRUBRO >= '" & Comillas(TextBox7.Text) & "'" & " AND R.NUMRUBRO <= '" & Comillas(TextBox8.Text) & "' "
        End If
        If Not TextBox7.Text.Length = 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion + "AND R.NUMRUBRO >= '" & Comillas(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And Not TextBox8.Text.Length = 0 Then
            condicion = condicion + "AND R.NUMRUBRO <= '" & Comillas(TextBox8.Text) & "' "
        End If
        If Not TextBox9.Text.Length = 0 And Not TextBox10.Text.Length = 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL >= '" & Comillas(TextBox9.Text) & "'" & " AND S.NUMSUCURSAL <= '" & Comillas(TextBox10.Text) & "' "
        End If
        If Not TextBox9.Text.Length = 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL >= '" & Comillas(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And Not TextBox10.Text.Length = 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL <= '" & Comillas(TextBox10.Text) & "' "
        End If
        ' The times 00:00:00 and 23:59:59 make the range cover both end days in full. With Fecha1
        ' and Fecha2 on the same day, every purchase of that day is selected.
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND C.FECHACOMPRA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND C.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If
        If Not Fecha1.FechaCadena = "" And Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND C.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND C.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If
    End Sub
    ''' <summary>
    ''' Doubles each single quote so the text stays inside the literal that ArmarCondicion wraps
    ''' around it; A'B is returned as A''B.
    ''' </summary>
    Private Function Comillas(ByVal texto As String) As String
        Return Replace(texto, "'", "''")
    End Function
    ''' <summary>
    ''' Turns the options into byte flags: ckBox is 1 for a title on every page, RdOrden is 0 for
    ''' alphabetical and 1 otherwise, and RdImporte is 0 for net and 1 for gross.
    ''' </summary>
    Private Sub infEstadisticoCompras()
        Dim ckBox, RdOrden, RdImporte As Byte
        If FlatCheckBox1.Checked = True Then ckBox = 1 Else ckBox = 0
        If RadioButton1.Checked = True Then RdOrden = 0 Else RdOrden = 1
        If RadioButton3.Checked = True Then RdImporte = 0 Else RdImporte = 1
        ' A new viewer and report are created on every click, and Show is not modal. Each Mostrar
        ' therefore opens a separate window while this form stays usable.
        Ver = New VerInformes
        reporte = New Reportes.infEstadisticoComprasImporte
        ' The range bounds reach the report only as label descriptions and inside condicion.
        ' Alongside them go the dates, the currency description, the rate text, canDecimales and
        ' the three flags.
        reporte.SetDataSource(informe.infEstadisticoComprasImporte(Label18.Text, Label20.Text, Label24.Text, Label25.Text, PRODUCTO1, Label6.Text, Label8.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label21.Text, TxtMoneda1.Text, canDecimales, condicion, ckBox, RdOrden, RdImporte))
        ' The viewer's group tree is hidden, so the report fills the maximized window.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
