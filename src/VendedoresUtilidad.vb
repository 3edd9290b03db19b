' Collects from/to ranges for branch, three product categories, product barcode, sale date and
' seller, plus a Top count, a sort direction, a sort criterion and a page-title option, then shows
' a seller profit ranking report. The path is fixed: Validaciones gates the Mostrar button,
' ArmarCondicion turns the boxes into the SQL fragment held in condicion, and
' infVendedoresUtilidad passes that fragment, the description labels and the option flags to
' graficos and binds the result to a report in a maximized viewer. Each code box filters keys
' through StringCadena, opens a Buscar_Tabla lookup on '*', and takes part in an Enter and
' arrow-key focus ring. Load runs Texto, Limpiar, AsignarEventos and Configuraciones in that
' order, and closing the form writes window state and gradient colours back to ElriVo.xml.
Imports System.Xml
Public Class VendedoresUtilidad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Texto gives it the company code and description, and infVendedoresUtilidad asks it for the
    ''' report data, so Texto must run before any report is shown.
    ''' </summary>
    Dim graficos As New ReportesGraficos.Graficos
    Dim i As Integer
    ''' <summary>
    ''' Written only by ArmarCondicion and read only by infVendedoresUtilidad, so it always holds
    ''' the filter from the most recent Mostrar click.
    ''' </summary>
    Dim condicion As String
    Dim orden As String
    ''' <summary>
    ''' Color1 and Color2 hold the gradient colour names that VendedoresUtilidad_Closing saves. Only ColorChanged
    ''' fills them.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Repaints first because the background gradient is drawn from these two pickers. The names
    ''' are kept so they can be saved on close and read back with ColorGuardado.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        ' Color.Name gives the known colour name or, for a colour that has none, its ARGB value as
        ' hex digits, so the saved text depends on how the colour was picked.
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background fill with a diagonal gradient that runs from the top-left
    ''' picker colour to the bottom-right picker colour across the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim backgroundBrush As Drawing.Brush
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as it does
            ' when the form is minimized; the empty Catch swallows that, so nothing is painted in
            ' that case.
            backgroundBrush = New Drawing2D.LinearGradientBrush( _
                                                            Me.ClientRectangle, _
                                                            Me.TopLeftColor.Color, _
                                                            Me.BottomRightColor.Color, _
                                                            Drawing2D.LinearGradientMode.ForwardDiagonal _
                                                           )

            e.Graphics.FillRectangle(backgroundBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is still Nothing when its constructor threw, so it is disposed only if it
            ' was actually created.
            If Not backgroundBrush Is Nothing Then backgroundBrush.Dispose()
        End Try
    End Sub

    Private Sub VendedoresUtilidad_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is sized to ClientRectangle, so every size change must repaint the whole
        ' surface; otherwise the parts that were already visible would keep the gradient drawn for
        ' the old size.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Restores window state and gradient colours from ElriVo.xml beside the running assembly.
    ''' Entries are matched by key against the form Name, so renaming the form loses its saved
    ''' settings.
    ''' </summary>
    Private Sub Configuraciones()

        ' The settings file is looked for in the folder of the running assembly's file, not in the
        ' working directory.
        Dim assembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly

        'Obtengo el path del Archivo de configuracion ElriVo.xml
        Dim stringPathFull As String = assembly.Location
        Dim stringPathFolder As String = stringPathFull
        stringPathFolder = System.IO.Path.GetDirectoryName(stringPathFull)

        ' A missing ElriVo.xml, or a file with no configuration/Usuario node, makes this method
        ' throw.
        Dim XmlFile As System.IO.FileInfo = New System.IO.FileInfo(stringPathFolder + "\" + "ElriVo.xml")

        Dim XmlDoc As New XmlDocument()
        ' With no resolver, external DTDs and entities referenced by the file are not fetched
        ' while it loads.
        XmlDoc.XmlResolver = Nothing

        'Abro el archivo de configuraciones
        XmlDoc.Load(XmlFile.FullName)

        'Obtengo el Nodo de Configuraciones de Usuario
        Dim _Node As XmlNode = XmlDoc("configuration")("Usuario")

        Dim addNode As XmlNode
        ' Each child of Usuario is checked, and any node not named add (a comment, for instance)
        ' is skipped by the Name test below.
        For Each addNode In _Node
            If addNode.Name = "add" Then
                ' Every add element must carry key and value attributes; one without them makes
                ' GetNamedItem return Nothing, and reading Value then throws.
                If addNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only "1" maximizes; "0", an empty value or any other text gives a normal
                    ' window.
                    If addNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                ' For a form whose Name is Ventas, the three keys matched are Ventas, VentasColor1
                ' and VentasColor2; keys are compared case-sensitively.
                If addNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(addNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If addNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(addNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next addNode

    End Sub

    ''' <summary>
    ''' Writes window state and colours back into ElriVo.xml. Only keys already in the file are
    ''' updated and none are added, so a form with no entries saves nothing.
    ''' </summary>
    Private Sub VendedoresUtilidad_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Obtengo el nombre del Assembly (EXE) en ejecución
        Dim assembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly

        'Obtengo el path del Archivo de configuracion ElriVo.xml
        Dim stringPathFull As String = assembly.Location
        Dim stringPathFolder As String = stringPathFull
        stringPathFolder = System.IO.Path.GetDirectoryName(stringPathFull)

        Dim XmlFile As System.IO.FileInfo = New System.IO.FileInfo(stringPathFolder + "\" + "ElriVo.xml")

        Dim XmlDoc As New XmlDocument()
        XmlDoc.XmlResolver = Nothing

        'Abro el archivo de configuraciones
        XmlDoc.Load(XmlFile.FullName)

        'Obtengo el Nodo de Configuraciones de Usuario
        Dim _Node As XmlNode = XmlDoc("configuration")("Usuario")

        Dim addNode As XmlNode
        For Each addNode In _Node
            If addNode.Name = "add" Then
                ' A minimized form is not Maximized, so it is saved as "0" and reopens normal.
                If addNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        addNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        addNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' Whatever Color1 and Color2 hold when the form closes is written, so the saved
                ' colours follow the pickers only as far as ColorChanged has run.
                If addNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    addNode.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If addNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    addNode.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next addNode

        ' Save rewrites the whole file at the same path, so the assembly folder must be writable;
        ' an exception here leaves the Closing handler.
        XmlDoc.Save(XmlFile.FullName)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character 27 is Escape, and closing through
    ''' Me.Close also runs the Closing handler, so settings are saved.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim s As Short
        s = Asc(e.KeyChar)
        If s = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs on load and from the Limpiar button, restoring every filter to its default so that only
    ''' the full current year, Top 10, Mayor and Importe remain set.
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
        TextBox11.Text = ""
        TextBox12.Text = ""
        Label24.Text = ""
        Label25.Text = ""
        ' ResetText clears each date control before the new text is set, so no part of an earlier
        ' entry is left behind.
        Fecha1.ResetText()
        Fecha2.ResetText()

        ' These values are day/month/year. The end date is built from its parts, so it does not
        ' depend on the current culture. The default range is the whole current calendar year, which
        ' Validaciones accepts.
        Fecha1.Text = CDate("01/01/" & Now.Year).ToShortDateString
        Fecha2.Text = New Date(Now.Year, 12, 31).ToShortDateString



        ' Top count; its Value is passed as-is to the report query.
        NumericUpDown1.Value = 10

        ' Checked maps to flag 1 in infVendedoresUtilidad, which prints the title on every page.
        FlatCheckBox1.Checked = True

        ' RadioButton3 is captioned Mayor and RadioButton2 Importe; infVendedoresUtilidad reads
        ' both as 0, so these are the default tipo and criterio.
        RadioButton3.Checked = True
        RadioButton2.Checked = True

        ' TextBox9 is the branch Desde box, the first stop of the Enter and arrow-key ring.
        TextBox9.Focus()

    End Sub

    Private Sub Texto()

        ' PRODUCTO1, PRODUCTO2 and PRODUCTO3 name the categories behind the FAMILIA, LINEA and
        ' RUBRO lookups, so the same names appear in the captions, the search titles and the
        ' report.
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
        Label22.Text = "Desde Vendedor"
        Label23.Text = "Hasta Vendedor"
        GroupBox1.Text = "Utilidad"
        RadioButton3.Text = "Mayor"
        RadioButton4.Text = "Menor"
        GroupBox2.Text = "Criterio"
        RadioButton2.Text = "Importe"
        RadioButton1.Text = "%"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        graficos.empCodigo = EmpCodigo
        graficos.empDescripcion = EmpDescripcion

        ' Added at run time rather than with Handles, so Texto must run only once per form or
        ' Salir would be attached a second time.
        AddHandler KeyPress, New KeyPressEventHandler(AddressOf Salir)

    End Sub

    Private Sub VendedoresUtilidad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        Call AsignarEventos(Me)
        ' Runs last, so a saved window state and saved colours override what the designer and
        ' Limpiar set.
        Configuraciones()

    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion must run between the check and the report, because infVendedoresUtilidad
        ' reads the condicion field it fills; skipping it would report with the previous filter.
        If Validaciones() Then
            ArmarCondicion()
            infVendedoresUtilidad()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim s As Short

        s = Asc(e.KeyChar)
        ' InStr returns 0 when the typed character is not in StringCadena, and s is then set to 0
        ' so the key is swallowed below; Enter and '*' therefore act only if StringCadena contains
        ' them.
        If InStr(StringCadena, Chr(s)) = 0 Then
            s = 0
        ElseIf s = 13 Then
            TextBox10.Focus()
        End If

        ' Character 42 is '*'. Buscar_Tabla receives the table, description column, key column,
        ' number column and window title, and returns its choice in the shared Campo_*_tablas
        ' values.
        If s = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of "0" means the search closed without a choice, and the box keeps its earlier
            ' contents.
            If Not Campo_clave_tablas = "0" Then
                ' Tag holds the key while Text shows the number; ArmarCondicion filters on Text,
                ' and the report caption comes from the label.
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            s = 0
        End If

        ' Marking the key as handled keeps it out of the box, so '*' and characters outside
        ' StringCadena never appear in the text.
        If s = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim s As Short

        s = Asc(e.KeyChar)
        ' Same pattern as TextBox9; Enter moves from the branch Hasta box on to the first
        ' PRODUCTO1 box.
        If InStr(StringCadena, Chr(s)) = 0 Then
            s = 0
        ElseIf s = 13 Then
            TextBox3.Focus()
        End If

        If s = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            s = 0
        End If

        If s = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim s As Short

        s = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(s)) = 0 Then
            s = 0
        ElseIf s = 13 Then
            TextBox4.Focus()
        End If

        If s = 42 Then
            ' PRODUCTO1 ranges look up FAMILIA, and the chosen number later filters F.NUMFAMILIA.
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            s = 0
        End If

        If s = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim s As Short

        s = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(s)) = 0 Then
            s = 0
        ElseIf s = 13 Then
            TextBox5.Focus()
        End If

        If s = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            s = 0
        End If

        If s = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim s As Short

        s = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(s)) = 0 Then
            s = 0
        ElseIf s = 13 Then
            TextBox6.Focus()
        End If

        If s = 42 Then
            ' PRODUCTO2 ranges look up LINEA and filter L.NUMLINEA.
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            s = 0
        End If

        If s = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim s As Short

        s = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(s)) = 0 Then
            s = 0
        ElseIf s = 13 Then
            TextBox7.Focus()
        End If

        If s = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            s = 0
        End If

        If s = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim s As Short

        s = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(s)) = 0 Then
            s = 0
        ElseIf s = 13 Then
            TextBox8.Focus()
        End If

        If s = 42 Then
            ' PRODUCTO3 ranges look up RUBRO and filter R.NUMRUBRO.
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            s = 0
        End If

        If s = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim s As Short

        s = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(s)) = 0 Then
            s = 0
        ElseIf s = 13 Then
            ' Enter from the last PRODUCTO3 box continues to the product barcode range.
            TextBox1.Focus()
        End If

        If s = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            s = 0
        End If

        If s = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim s As Short

        s = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(s)) = 0 Then
            s = 0
        ElseIf s = 13 Then
            TextBox2.Focus()
        End If

        If s = 42 Then
            ' The product search shows two more columns: CODIGOORIGINAL captioned Código Original
            ' and FECHAINGRESO converted with SQL Server style 103, day/month/year, captioned
            ' Ingreso. The number column is CODIGOBARRA, so the box gets the barcode.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            s = 0
        End If


        If s = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim s As Short

        s = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(s)) = 0 Then
            s = 0
        ElseIf s = 13 Then
            Fecha1.Focus()
        End If

        If s = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            s = 0
        End If


        If s = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' The date boxes have no StringCadena filter, so every character reaches the control; only
    ''' Enter and '*' get extra handling.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim s As Short

        s = Asc(e.KeyChar)

        If s = 13 Then
            Fecha2.Focus()
        End If

        ' '*' shows whatever message the date control reports for its current text.
        If s = 42 Then Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim s As Short
        s = Asc(e.KeyChar)

        If s = 13 Then
            ' Enter from the end date continues to the seller range.
            TextBox11.Focus()
        End If

        If s = 42 Then Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim s As Short
        s = Asc(e.KeyChar)

        If s = 13 Then
            ' Focus lands on the Mostrar button, so a further Enter presses it.
            cmdMostrar.Focus()
        End If

        If s = 42 Then Mensaje(Fecha2.Mensaje, Nothing)

    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress

        Dim s As Short

        s = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(s)) = 0 Then
            s = 0
        ElseIf s = 13 Then
            TextBox12.Focus()
        End If

        If s = 42 Then
            ' Seller ranges look up VENDEDOR; the chosen number later filters VE.NUMVENDEDOR.
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            s = 0
        End If

        If s = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        Dim s As Short

        s = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(s)) = 0 Then
            s = 0
        ElseIf s = 13 Then
            ' Enter from the seller Hasta box goes to the Top count, the last field before the
            ' button.
            NumericUpDown1.Focus()
        End If

        If s = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            s = 0
        End If

        If s = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down move around the same ring as Enter but in both directions, with wrap-around: Up
    ''' from TextBox9 goes to TextBox12 and Down from TextBox12 back to TextBox9. Handled keeps the
    ''' arrow from also reaching the box.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True

        End Select
    End Sub


    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True

            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' The date controls join the arrow ring, so arrows move focus here instead of being passed on
    ''' to the date control.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True

            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Validated fires after focus leaves a box that passed validation, so typed codes get the same
    ''' description lookup as codes picked with '*'; the result is shown through Mensaje.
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

    ''' <summary>
    ''' Shows the date control's own message once focus leaves it.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label24, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label25, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Checks each pair in turn (branch, PRODUCTO1, PRODUCTO2, PRODUCTO3, product, dates, seller);
    ''' a pair is checked only when both ends are filled, and the first failure shows a message,
    ''' moves focus and returns False.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' This is a string comparison done character by character, so with Desde "9" and Hasta
            ' "10" the Hasta counts as smaller and the check fails.
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox9.Focus()
                Return False
            End If
        End If

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
                Return False
            End If
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If

        ' An empty FechaCadena means the date box is blank, and a blank end skips both date
        ' checks.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The limit is the same calendar year, not a length of time: December of one year to
            ' January of the next is rejected, while the default full year is accepted.
            If Fecha1.FechaDate.Year <> Fecha2.FechaDate.Year Then
                Mensaje("El rango máximo entre fechas debe ser de un año", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If

        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            If TextBox12.Text < TextBox11.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox12.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Doubles each single quote so a typed value can sit inside a SQL string literal; for example
    ''' O'Hara becomes O''Hara.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' For each range a filled pair adds a &gt;= and a &lt;= clause, one filled end adds a single
    ''' bound, and two blanks add nothing. Every clause starts with AND, so condicion is either
    ''' empty or begins with AND.
    ''' </summary>
    Private Sub ArmarCondicion()

        condicion = ""

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' ISNULL substitutes the bound itself for a NULL column, so rows with no barcode pass:
            ' with bounds 100 and 200, a NULL becomes '100' >= '100' and '200' <= '200', both
            ' true.
            condicion = condicion & "AND ISNULL(P.CODIGOBARRA, '" & Comillas(TextBox1.Text) & "') >= '" & Comillas(TextBox1.Text) & "' AND ISNULL(P.CODIGOBARRA, '" & Comillas(TextBox2.Text) & "') <= '" & Comillas(TextBox2.Text) & "' "
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND ISNULL(P.CODIGOBARRA, '" & Comillas(TextBox1.Text) & "')  >= '" & Comillas(TextBox1.Text) & "'"
        End If

        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND ISNULL(P.CODIGOBARRA, '" & Comillas(TextBox2.Text) & "') <= '" & Comillas(TextBox2.Text) & "' "
        End If

        'Familia

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND ISNULL(F.NUMFAMILIA, '" & Comillas(TextBox3.Text) & "') >= '" & Comillas(TextBox3.Text) & "' AND ISNULL(F.NUMFAMILIA, '" & Comillas(TextBox4.Text) & "') <= '" & Comillas(TextBox4.Text) & "' "
        End If

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND ISNULL(F.NUMFAMILIA, '" & Comillas(TextBox3.Text) & "') >= '" & Comillas(TextBox3.Text) & "'"
        End If

        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND ISNULL(F.NUMFAMILIA, '" & Comillas(TextBox4.Text) & "') <= '" & Comillas(TextBox4.Text) & "' "
        End If
        'Linea

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND ISNULL(L.NUMLINEA, '" & Comillas(TextBox5.Text) & "') >= '" & Comillas(TextBox5.Text) & "' AND ISNULL(L.NUMLINEA, '" & Comillas(TextBox6.Text) & "') <= '" & Comillas(TextBox6.Text) & "' "
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND ISNULL(L.NUMLINEA, '" & Comillas(TextBox5.Text) & "') >= '" & Comillas(TextBox5.Text) & "'"
        End If

        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND ISNULL(L.NUMLINEA, '" & Comillas(TextBox6.Text) & "') <= '" & Comillas(TextBox6.Text) & "' "
        End If

        'Rubro
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND ISNULL(R.NUMRUBRO, '" & Comillas(TextBox7.Text) & "') >= '" & Comillas(TextBox7.Text) & "' AND ISNULL(R.NUMRUBRO, '" & Comillas(TextBox8.Text) & "') <= '" & Comillas(TextBox8.Text) & "' "
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND ISNULL(R.NUMRUBRO, '" & Comillas(TextBox7.Text) & "') >= '" & Comillas(TextBox7.Text) & "'"
        End If

        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND ISNULL(R.NUMRUBRO, '" & Comillas(TextBox8.Text) & "') <= '" & Comillas(TextBox8.Text) & "' "
        End If


        'SUCURSAL
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND ISNULL(S.NUMSUCURSAL, '" & Comillas(TextBox9.Text) & "') >= '" & Comillas(TextBox9.Text) & "' AND ISNULL(S.NUMSUCURSAL, '" & Comillas(TextBox10.Text) & "') <= '" & Comillas(TextBox10.Text) & "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND ISNULL(S.NUMSUCURSAL, '" & Comillas(TextBox9.Text) & "') >= '" & Comillas(TextBox9.Text) & "'"
        End If

        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND ISNULL(S.NUMSUCURSAL, '" & Comillas(TextBox10.Text) & "') <= '" & Comillas(TextBox10.Text) & "' "
        End If

        'FECHA
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' A NULL sale date becomes the start date and is kept. The range runs from the start
            ' of the first day to 23:59:59 of the last day, so sales made during the end day are
            ' included.
            condicion = condicion & "AND ISNULL(V.FECHAVENTA, CAST('" & Fecha1.FechaCadena & "' AS DATETIME))  BETWEEN CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND ISNULL(V.FECHAVENTA, CAST('" & Fecha1.FechaCadena & "' AS DATETIME)) >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND ISNULL(V.FECHAVENTA, CAST('" & Fecha2.FechaCadena & "' AS DATETIME)) <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If


        'vendedor
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            ' These clauses have no ISNULL, so once any seller bound is set, rows with a NULL
            ' NUMVENDEDOR compare as unknown and are dropped.
            condicion = condicion & "AND VE.NUMVENDEDOR >= '" & Comillas(TextBox11.Text) & "' AND VE.NUMVENDEDOR <= '" & Comillas(TextBox12.Text) & "' "
        End If

        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            condicion = condicion & "AND VE.NUMVENDEDOR >= '" & Comillas(TextBox11.Text) & "'"
        End If

        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            condicion = condicion & "AND VE.NUMVENDEDOR <= '" & Comillas(TextBox12.Text) & "' "
        End If

    End Sub

    ''' <summary>
    ''' Converts the form options to bytes: flag 1 prints the title on every page, tipo 0 is Mayor
    ''' and 1 Menor, and criterio 0 is Importe and 1 is %.
    ''' </summary>
    Private Sub infVendedoresUtilidad()

        Dim flag As Byte
        Dim tipo As Byte
        Dim criterio As Byte

        If FlatCheckBox1.Checked = True Then
            flag = 1
        Else
            flag = 0
        End If

        If RadioButton3.Checked = True Then
            tipo = 0
        Else
            tipo = 1
        End If

        If RadioButton2.Checked = True Then
            criterio = 0
        Else
            criterio = 1
        End If

        ' Each click creates a new viewer and report, so several report windows can be open at
        ' once.
        Ver = New VerInformes
        reporte = New ReportesGraficos.infVendedorUtilidad

        ' The report captions come from the description labels, not the codes, so a range typed
        ' with no matching description prints blank even though condicion still filters on it.
        reporte.SetDataSource(graficos.infRankingVendedoresUtilidad(Label18.Text, Label20.Text, PRODUCTO1, _
        Label6.Text, Label8.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, Label14.Text, Label16.Text, _
        Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label24.Text, Label25.Text, _
        0, condicion, flag, NumericUpDown1.Value, tipo, criterio))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ' The data source is set before the report is given to the viewer, so the viewer renders
        ' the data just fetched.
        Ver.MyCrystalReportViewer1.ReportSource = reporte

        Ver.WindowState = FormWindowState.Maximized
        ' Show is modeless, so the filter form stays usable and another report can be requested
        ' while this one is open.
        Ver.Show()


    End Sub

End Class
