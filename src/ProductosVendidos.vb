' Drives a filter form for a ranking report of products sold. The user enters from/to ranges for
' branch, family, line, rubro and product code, a date range and a Top count, and Mostrar turns
' these into a SQL condition string and a report shown in a VerInformes window. Each range box
' filters keystrokes against StringCadena and moves focus through a fixed chain on Enter and on
' the arrow keys. On '*' it opens MdBuscador.Buscar_Tabla and copies the pick back from the shared
' Campo_*_tablas values. Load runs Texto, Limpiar, AsignarEventos and Configuraciones in that
' order, and closing writes the window state and the gradient colours back to ElriVo.xml.
' cmdMostrar_Click must run Validaciones, then ArmarCondicion, then infProductosVendidos, because
' the last one reads the condicion field that the second one builds.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports System.Windows.Forms
Imports System.Reflection
Public Class ProductosVendidos
#Region "Variables Generales"
    ''' <summary>
    ''' Report data builder for this form. Texto copies EmpCodigo and EmpDescripcion into it once at
    ''' load, and infProductosVendidos asks it for the report's data source.
    ''' </summary>
    Dim Graficos As New ReportesGraficos.Graficos
    Dim i As Integer
    ''' <summary>
    ''' ArmarCondicion rebuilds condicion on every Mostrar click. It is empty when no field is
    ''' filled and otherwise starts with "AND ", and infProductosVendidos passes it on unchanged.
    ''' </summary>
    Dim condicion, orden As String
    Dim Color1, Color2 As String
#End Region
#Region "COLOR - InitializeComponent"
    ''' <summary>
    ''' Both colour pickers share this handler. Refresh redraws the gradient at once with the new
    ''' colour, because OnPaintBackground reads the pickers directly.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Records the colour names that ProductosVendidos_Closing writes back. Color1 and Color2 are set nowhere
        ' else, so they stay Nothing until a picker raises ColorChanged.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the client area with a diagonal gradient from TopLeftColor's colour at the top-left
    ''' corner to BottomRightColor's at the bottom-right, in place of the default solid background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim ColorFondo As System.Drawing.Brush
        Try
            ' An empty client rectangle, as when the form is minimized, makes the
            ' LinearGradientBrush constructor throw. The empty Catch then skips painting instead
            ' of failing the paint cycle.
            ColorFondo = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(ColorFondo, Me.ClientRectangle)
        Catch
        Finally
            ' ColorFondo stays Nothing if the constructor threw, so this check keeps Dispose from
            ' being called on no brush.
            If ColorFondo IsNot Nothing Then
                ColorFondo.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so any size change must repaint the whole
    ''' surface, not only the newly exposed strip.
    ''' </summary>
    Private Sub ProductosVendidos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. Under configuration/Usuario, the add entry
    ''' keyed by the form Name holds "1" for maximized. Entries keyed Name+"Color1" and
    ''' Name+"Color2" hold colour names. Absent keys are ignored, not created.
    ''' </summary>
    Private Sub Configuraciones()
        Dim miThisAssembly As System.Reflection.Assembly = [Assembly].GetExecutingAssembly()
        ' The path is built from the folder of the executing assembly, not the current directory,
        ' so the same file is found however the program is started.
        Dim myXmlFile As IO.FileInfo = New IO.FileInfo(IO.Path.GetDirectoryName(miThisAssembly.Location) & "\ElriVo.xml")
        Dim myXmlDocument As XmlDocument = New XmlDocument
        myXmlDocument.Load(myXmlFile.FullName)
        ' Item returns Nothing when configuration or Usuario is missing, and the loop then throws.
        ' Only add children are read, so other nodes such as comments pass through.
        For Each myXmlNode As XmlNode In myXmlDocument.Item("configuration").Item("Usuario")
            If myXmlNode.Name = "add" Then
                ' An add element lacking a key or value attribute fails here, because GetNamedItem
                ' returns Nothing and .Value is then read from it.
                If myXmlNode.Attributes.GetNamedItem("key").Value = Name.ToString() Then
                    ' Any value other than "1", such as "0", restores the Normal state.
                    If myXmlNode.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If myXmlNode.Attributes.GetNamedItem("key").Value = Name.ToString() + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(myXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If myXmlNode.Attributes.GetNamedItem("key").Value = Name.ToString() + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(myXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next myXmlNode
    End Sub
    ''' <summary>
    ''' Rewrites ElriVo.xml on every close using the same three key tests as Configuraciones, but
    ''' writing instead of reading. Only entries already in the file are updated and none are added.
    ''' The file is loaded again here rather than kept from startup, so entries for other keys keep
    ''' whatever the file holds at close time.
    ''' </summary>
    Private Sub ProductosVendidos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim miThisAssembly As System.Reflection.Assembly = [Assembly].GetExecutingAssembly()
        Dim myXmlFile As IO.FileInfo = New IO.FileInfo(IO.Path.GetDirectoryName(miThisAssembly.Location) & "\ElriVo.xml")
        Dim myXmlDocument As XmlDocument = New XmlDocument
        myXmlDocument.Load(myXmlFile.FullName)
        For Each myXmlNode As XmlNode In myXmlDocument.Item("configuration").Item("Usuario")
            If myXmlNode.Name = "add" Then
                If myXmlNode.Attributes.GetNamedItem("key").Value = Name.ToString() Then
                    ' Minimized counts as not maximized, so it is stored as "0" and the form
                    ' reopens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        myXmlNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        myXmlNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If myXmlNode.Attributes.GetNamedItem("key").Value = Name.ToString() + "Color1" Then
                    myXmlNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If myXmlNode.Attributes.GetNamedItem("key").Value = Name.ToString() + "Color2" Then
                    myXmlNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next myXmlNode
        ' Writes the whole document back over the same path it was read from.
        myXmlDocument.Save(myXmlFile.FullName)
    End Sub
#End Region
#Region "Carga"
    ''' <summary>
    ''' Closes the form when the typed character is Escape (code 27). Texto attaches it to the
    ''' form's own KeyPress with AddHandler rather than with a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Called at load and by the Limpiar button. It empties every range box and its description
    ''' label, sets the dates to the whole current year, Top to 10, both check boxes on and Mayor
    ''' and Barra selected, then puts focus on the first box of the Enter chain.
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

        Fecha1.ResetText()
        Fecha2.ResetText()

        ' The date text is built day first and converted with CType, which reads it under the
        ' current culture, then written back in that culture's short date format. With a
        ' day/month/year culture, "31/12/" plus the year parses to the last day of the year.
        Fecha1.Text = CType("01/01/" & Now.Year.ToString, Date).ToShortDateString
        Fecha2.Text = CType("31/12/" & Now.Year.ToString, Date).ToShortDateString

        ' Value is set before FlatCheckBox2 is checked. NumericUpDown1_ValueChanged clears and
        ' disables the chart box outside 2 to 10, so returning to 10 first re-enables it and the
        ' Checked = True below takes effect.
        NumericUpDown1.Value = 10
        FlatCheckBox1.Checked = True
        FlatCheckBox2.Checked = True
        RadioButton3.Checked = True
        RadioButton1.Checked = True
        ' TextBox9, the lower branch bound, is the start of both the Enter chain and the arrow-key
        ' chain.
        TextBox9.Focus()
    End Sub
#End Region
#Region "InitializeComponent"
    ''' <summary>
    ''' Sets all captions and tooltips at run time. The family, line and rubro captions are built
    ''' from PRODUCTO1, PRODUCTO2 and PRODUCTO3, so their wording follows those values. It also
    ''' hands the company code and description to Graficos and hooks Salir.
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

        Label21.Text = "Top"
        GroupBox1.Text = "Venta"
        RadioButton3.Text = "Mayor"
        RadioButton4.Text = "Menor"
        GroupBox2.Text = "Gráfico"
        RadioButton1.Text = "Barra"
        RadioButton2.Text = "Línea"
        RadioButton5.Text = "Torta"

        FlatCheckBox1.Text = "Título en Todas las Páginas"
        FlatCheckBox2.Text = "Gráfico"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        Graficos.empCodigo = EmpCodigo
        Graficos.empDescripcion = EmpDescripcion
        ' Texto must run only once per form instance, because each call attaches another copy of
        ' Salir to KeyPress.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Order matters here. Limpiar fills defaults after Texto has set captions, and Configuraciones
    ''' runs last so the stored window state and colours apply on top of the designer values.
    ''' </summary>
    Private Sub ProductosVendidos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Validaciones must pass before ArmarCondicion rebuilds condicion, and infProductosVendidos
    ''' reads that field, so the three calls keep this order.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            infProductosVendidos()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
#End Region
#Region "KeyPress"
    ''' <summary>
    ''' Pattern shared by all range boxes. A character not found in StringCadena is swallowed by
    ''' setting e.Handled, Enter moves to the next box in the chain (TextBox10 here), and '*' opens
    ''' the branch lookup and is itself swallowed.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the character is absent. KeyAscii is then set to 0, so the '*' test
        ' can succeed only if StringCadena contains '*'.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
            If KeyAscii = 42 Then
                ' Results come back through the shared values Campo_clave_tablas,
                ' Campo_numero_tablas and Campo_descripcion_tablas rather than through a return
                ' value, so they are read right after the call.
                Call MdBuscador.Buscar_Tabla("SUCURSAL", _
                                             "DESSUCURSAL", _
                                             "CODSUCURSAL", _
                                             "NUMSUCURSAL", _
                                             "Buscar Sucursal", _
                                             "", "", "", _
                                             "", "", "", "", "", "", "", "", "")
                ' A key of "0" is treated as no pick, and the box, its Tag and the label keep
                ' their previous contents.
                If Campo_clave_tablas <> "0" Then
                    ' The key goes to Tag, the visible number to Text and the description to the
                    ' label. ArmarCondicion filters on Text, and the report headings come from the
                    ' label.
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox9_KeyPress for the upper branch bound. Enter moves on to TextBox3, the first
    ''' family box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                Call MdBuscador.Buscar_Tabla("SUCURSAL", _
                                             "DESSUCURSAL", _
                                             "CODSUCURSAL", _
                                             "NUMSUCURSAL", _
                                             "Buscar Sucursal", _
                                             "", "", "", _
                                             "", "", "", "", "", "", "", "", "")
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
    ''' Lower family bound, looked up in FAMILIA. Here the '*' test sits outside the Else but
    ''' behaves the same, because a filtered character has already been set to 0.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("FAMILIA", _
                                        "DESFAMILIA", _
                                        "CODFAMILIA", _
                                        "NUMFAMILIA", _
                                        "Buscar " & PRODUCTO1 & "", _
                                        "", "", "", "", "", "", "", _
                                        "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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
    ''' <summary>
    ''' Upper family bound. Enter goes to TextBox5, the first line box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("FAMILIA", _
                                        "DESFAMILIA", _
                                        "CODFAMILIA", _
                                        "NUMFAMILIA", _
                                        "Buscar " & PRODUCTO1 & "", _
                                        "", "", "", "", "", "", "", _
                                        "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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
    ''' Lower line bound, looked up in LINEA. The search title uses PRODUCTO2, like the caption set
    ''' in Texto.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("LINEA", _
                                        "DESLINEA", _
                                        "CODLINEA", _
                                        "NUMLINEA", _
                                        "Buscar " & PRODUCTO2 & "", _
                                        "", "", "", "", "", "", "", _
                                         "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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

    ''' <summary>
    ''' Upper line bound. Enter moves to TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("LINEA", _
                                        "DESLINEA", _
                                        "CODLINEA", _
                                        "NUMLINEA", _
                                        "Buscar " & PRODUCTO2 & "", _
                                        "", "", "", "", "", "", "", _
                                         "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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
    ''' Lower rubro bound, looked up in RUBRO and titled with PRODUCTO3.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("RUBRO", _
                                        "DESRUBRO", _
                                        "CODRUBRO", _
                                        "NUMRUBRO", _
                                        "Buscar " & PRODUCTO3 & "", _
                                        "", "", "", "", "", "", "", _
                                         "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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

    ''' <summary>
    ''' Upper rubro bound. Enter jumps to TextBox1, because the product code range follows the
    ''' classification boxes in the chain.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("RUBRO", _
                                        "DESRUBRO", _
                                        "CODRUBRO", _
                                        "NUMRUBRO", _
                                        "Buscar " & PRODUCTO3 & "", _
                                        "", "", "", "", "", "", "", _
                                         "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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
    ''' <summary>
    ''' Lower product bound by barcode. The lookup shows two extra columns, the original code and
    ''' the entry date converted with SQL Server style 103 (day/month/year). The picked number
    ''' becomes the text that ArmarCondicion compares with P.CODIGOBARRA.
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

        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("PRODUCTOS", _
                                         "DESPRODUCTO", _
                                         "CODPRODUCTO", _
                                         "CODIGOBARRA", _
                                         "Buscar Productos", _
                                         "", "", "", "CODIGOORIGINAL", "Código Original", _
                                         "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", _
                                         "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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

    ''' <summary>
    ''' Upper product bound. Enter leaves the text boxes for Fecha1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("PRODUCTOS", _
                                         "DESPRODUCTO", _
                                         "CODPRODUCTO", _
                                         "CODIGOBARRA", _
                                         "Buscar Productos", _
                                         "", "", "", "CODIGOORIGINAL", "Código Original", _
                                         "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", _
                                         "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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

    ''' <summary>
    ''' Date keys are not filtered against StringCadena. Enter moves on, and '*' passes the
    ''' control's own Mensaje text to Mensaje without marking the key handled.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Call Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Enter moves from the end date to the Top count.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            NumericUpDown1.Focus()
        End If
        If KeyAscii = 42 Then
            Call Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Enter ends the chain at the Mostrar button.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Call Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub
#End Region
#Region "KeyDown"
    ''' <summary>
    ''' The Up and Down arrows walk the same chain as Enter, in both directions. Up from this first
    ''' box wraps to Fecha2, and each handled arrow is marked handled.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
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
    ''' <summary>
    ''' Down from the last rubro box continues to TextBox1, matching the Enter order.
    ''' </summary>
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
    ''' <summary>
    ''' Down ends at NumericUpDown1, which has no KeyDown handler here, so the arrows there keep the
    ''' control's default behaviour of stepping its value.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                NumericUpDown1.Focus()
                e.Handled = True
        End Select
    End Sub
#End Region
#Region "Validated"
    ''' <summary>
    ''' Each Validated handler passes the box, its description label, the column to match, the
    ''' table, the description column and EmpCodigo to funcion.descripcion_rango, and sends whatever
    ''' it returns to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub
    ''' <summary>
    ''' The branch boxes check NUMSUCURSAL in SUCURSAL, the same columns their '*' lookup uses.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    ''' <summary>
    ''' The date boxes report through the control's own Mensaje property instead of through a table
    ''' lookup.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Call Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Call Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
#End Region
#Region "Reporte"
    ''' <summary>
    ''' Checks each from/to pair in the order branch, family, line, rubro, product, then dates. A
    ''' pair is checked only when both ends are filled. The first failure shows a message, moves
    ''' focus and returns False, so no condition or report is built.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' The comparison is on text, like the quoted values in ArmarCondicion, so "B" to "A"
            ' is rejected and one-sided ranges always pass. Focus goes to the lower box for this
            ' pair but to the upper box for the other pairs.
            If TextBox10.Text < TextBox9.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox9.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Compares the parsed dates, so an end date earlier than the start date is rejected
            ' even when both fall in the same year.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Call Mensaje("La fecha debe ser mayor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Both dates must fall in the same calendar year, which is stricter than a
            ' twelve-month span: a range from mid-December to early January of the next year is
            ' rejected.
            If Fecha1.FechaDate.Year <> Fecha2.FechaDate.Year Then
                Call Mensaje("El rango máximo entre fechas debe ser de un año", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Doubles every single quote, so a'b becomes a''b, which the SQL literal reads back as a'b
    ''' instead of ending at the quote.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function
    ''' <summary>
    ''' Builds condicion from scratch on each call. Each filter adds one fragment when both ends are
    ''' filled, when only the lower bound is filled, or when only the upper bound is filled, and
    ''' nothing when both ends are empty. Every fragment begins with "AND ", so the result is either
    ''' empty or starts with AND.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then ' DESDE HASTA
            ' Example: TextBox1 "100" and TextBox2 "200" give "AND P.CODIGOBARRA >= '100' AND
            ' P.CODIGOBARRA <= '200' ". Both bounds are inclusive and compared as quoted strings.
            Me.condicion = condicion & "AND P.CODIGOBARRA >= '" & SinComillas(TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & SinComillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then ' SOLO DESDE
            condicion = condicion & "AND P.CODIGOBARRA >= '" & SinComillas(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then ' DESDE MENOR HASTA
            condicion = condicion & "AND P.CODIGOBARRA <= '" & SinComillas(TextBox2.Text) & "' "
        End If

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then 'FAMILIA
            Me.condicion = condicion & "AND F.NUMFAMILIA >= '" & SinComillas(TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & SinComillas(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then ' FAMILIA
            condicion = condicion & "AND F.NUMFAMILIA >= '" & SinComillas(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then ' FAMILIA
            condicion = condicion & "AND F.NUMFAMILIA <= '" & SinComillas(TextBox4.Text) & "' "
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then 'LINEA
            Me.condicion = condicion & "AND L.NUMLINEA >= '" & SinComillas(TextBox5.Text) & "' AND L.NUMLINEA <= '" & SinComillas(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then ' LINEA
            condicion = condicion & "AND L.NUMLINEA >= '" & SinComillas(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then ' LINEA
            condicion = condicion & "AND L.NUMLINEA <= '" & SinComillas(TextBox6.Text) & "' "
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then 'RUBRO
            Me.condicion = condicion & "AND R.NUMRUBRO >= '" & SinComillas(TextBox7.Text) & "' AND R.NUMRUBRO <= '" & SinComillas(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then ' RUBRO
            condicion = condicion & "AND R.NUMRUBRO >= '" & SinComillas(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then ' RUBRO
            condicion = condicion & "AND R.NUMRUBRO <= '" & SinComillas(TextBox8.Text) & "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then 'SUCURSAL
            Me.condicion = condicion & "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & SinComillas(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then ' SUCURSAL
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then ' SUCURSAL
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & SinComillas(TextBox10.Text) & "' "
        End If

        ' Date bounds are widened to whole days, with the start at 00:00:00 and the end at
        ' 23:59:59, so a sale at any time on the end date is included. FechaCadena is inserted
        ' unchanged, and CAST reads it under the server session's date format settings.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then 'FECHA VENTA
            Me.condicion = condicion & "AND V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then ' FECHA VENTA
            condicion = condicion & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then ' FECHA VENTA
            condicion = condicion & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
    End Sub
    ''' <summary>
    ''' Turns the form's choices into byte flags and passes them, with condicion, the Top count and
    ''' the description labels, to Graficos.infRankingProductosVendidos. Its result becomes the data
    ''' source of a new report shown maximized in a new VerInformes window, so each Mostrar click
    ''' opens a separate viewer.
    ''' </summary>
    Private Sub infProductosVendidos()
        Dim PaginaNro As Byte
        Dim SinMov As Byte
        Dim Tipo As Byte
        Dim Grafico As Byte

        If FlatCheckBox1.Checked = True Then
            PaginaNro = 1
        Else
            PaginaNro = 0
        End If
        ' SinMov is 0 when Mayor (RadioButton3) is selected and 1 when Menor is.
        If RadioButton3.Checked = True Then
            SinMov = 0
        Else
            SinMov = 1
        End If
        If FlatCheckBox2.Checked = True Then
            Grafico = 1
        Else
            Grafico = 0
        End If
        ' Tipo maps Barra, Línea and Torta to 0, 1 and 2. If none were checked it would keep the
        ' Byte default of 0.
        If RadioButton1.Checked = True Then
            Tipo = 0
        ElseIf RadioButton2.Checked = True Then
            Tipo = 1
        ElseIf RadioButton5.Checked = True Then
            Tipo = 2
        End If
        Ver = New VerInformes
        reporte = New ReportesGraficos.infProductosVendidos
        ' Labels, not the code boxes, supply the from/to texts here, and the codes reach the query
        ' only through condicion. The literal 0 and the flags are positional, so their order must
        ' match the method's parameters.
        reporte.SetDataSource(Graficos.infRankingProductosVendidos(Label18.Text, Label20.Text, _
                                                              PRODUCTO1, Label6.Text, Label8.Text, _
                                                              PRODUCTO2, Label10.Text, Label12.Text, _
                                                              PRODUCTO3, Label14.Text, Label16.Text, _
                                                              Label2.Text, Label4.Text, _
                                                              Fecha1.FechaCadena, Fecha2.FechaCadena, _
                                                              0, condicion, PaginaNro, _
                                                              CInt(NumericUpDown1.Value), SinMov, Grafico, Tipo))
        ' The group tree is hidden, so the viewer shows only the report pages.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

#End Region

    ''' <summary>
    ''' Keeps the chart option available only for a Top count from 2 to 10. At 1 or less, or above
    ''' 10, the box is cleared and disabled, so infProductosVendidos then sends Grafico = 0.
    ''' Example: moving from 10 to 11 unchecks the chart, and moving back to 10 enables it again but
    ''' leaves it unchecked.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If NumericUpDown1.Value > 1 And NumericUpDown1.Value < 11 Then
            FlatCheckBox2.Enabled = True
        Else
            FlatCheckBox2.Checked = False
            FlatCheckBox2.Enabled = False
        End If
    End Sub
End Class
