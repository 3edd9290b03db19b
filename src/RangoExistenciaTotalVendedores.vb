''' <summary>
''' Collects ranges of branch, product, seller and entry date plus a stock-sign filter, checks them
''' in Validaciones, turns them into the SQL fragment held in condicion, and opens the
''' infExistenciaTotalVendedores Crystal report in a maximised VerInformes window. Load runs Texto,
''' Limpiar, AsignarEventos and then Configuraciones, so the window state and gradient colours saved
''' in ElriVo.xml are applied after the defaults. Closing writes them back to the same file. In the
''' input boxes, Enter and the Up/Down arrows move through a fixed field cycle, '*' opens a
''' Buscar_Tabla lookup, and Escape closes the form.
''' </summary>
Public Class RangoExistenciaTotalVendedores
    Dim i As Integer
    ''' <summary>
    ''' Rebuilt from empty by ArmarCondicion on every Mostrar click; each clause it appends starts
    ''' with "AND ".
    ''' </summary>
    Dim condicion As String
    Dim condicionvendedor As String
    Dim orden As String
    ''' <summary>
    ''' 0 when RadioButton1 (alphabetical order) is checked, otherwise 1; set just before the report
    ''' is built.
    ''' </summary>
    Dim tipo As Integer
    Dim canDecimales As Integer
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Refresh repaints the whole form, so OnPaintBackground redraws the gradient with the new
    ''' picker colour at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        ' These strings are what RangoExistenciaTotalVendedores_Closing writes back. They are set only when a picker raises
        ' ColorChanged.
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the client area with a diagonal gradient running from TopLeftColor to
    ''' BottomRightColor instead of the default background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradientBrush As System.Drawing.Brush

        Try
            ' With an empty client rectangle, for example while minimised, the LinearGradientBrush
            ' constructor throws; the empty Catch swallows it and the brush stays Nothing, so
            ' nothing is drawn.
            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(gradientBrush, ClientRectangle)
        Catch
        Finally
            ' The check is needed because the Finally also runs when the constructor threw and no
            ' brush exists.
            If Not gradientBrush Is Nothing Then
                gradientBrush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so any size change needs a full repaint to stretch
    ''' it to the new area.
    ''' </summary>
    Private Sub RangoExistenciaTotalVendedores_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Settings come from ElriVo.xml beside the executing assembly. The key is the form Name for
    ''' the window state ("1" means maximised), and Name plus "Color1" or "Color2" for the gradient
    ''' colours.
    ''' </summary>
    Private Sub Configuraciones()

        Dim sysObj As System.Reflection.Assembly
        Dim MyPath As String
        Dim ArchivoConfiguracion As System.IO.FileInfo
        Dim xmlDocument1 As System.Xml.XmlDocument
        Dim subNodo As System.Xml.XmlNode

        sysObj = System.Reflection.Assembly.GetExecutingAssembly()
        MyPath = sysObj.Location
        MyPath = System.IO.Path.GetDirectoryName(MyPath)
        ' The path is built by concatenation, so the file must sit in the same folder as the
        ' executing assembly.
        ArchivoConfiguracion = New System.IO.FileInfo(MyPath & "\ElriVo.xml")
        xmlDocument1 = New System.Xml.XmlDocument
        ' With no resolver, Load does not fetch external DTDs or entities referenced by the file.
        xmlDocument1.XmlResolver = Nothing
        ' No exception is caught here, so a missing or malformed file makes the Load handler fail
        ' at this call.
        xmlDocument1.Load(ArchivoConfiguracion.FullName)

        ' Walks every child node of the configuration/Usuario element, so both elements must exist
        ' in the file.
        For Each subNodo In xmlDocument1("configuration")("Usuario")

            ' Only "add" elements are considered; comments and other elements under Usuario are
            ' skipped.
            If subNodo.Name = "add" Then
                If subNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any stored value other than "1", including "0" or an empty string, gives the
                    ' Normal state.
                    If subNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If subNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Colours are stored by Color.Name and read back with ColorGuardado.
                    Me.TopLeftColor.Color = ColorGuardado(subNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If subNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(subNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reloads ElriVo.xml and updates only the "add" entries whose keys already exist; a key
    ''' missing from the file is never added, so its setting is not saved.
    ''' </summary>
    Private Sub RangoExistenciaTotalVendedores_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim sysObj As System.Reflection.Assembly
        Dim MyPath As String
        Dim ArchivoConfiguracion As System.IO.FileInfo
        Dim xmlDocument1 As System.Xml.XmlDocument
        Dim subNodo As System.Xml.XmlNode

        sysObj = System.Reflection.Assembly.GetExecutingAssembly()
        MyPath = sysObj.Location
        MyPath = System.IO.Path.GetDirectoryName(MyPath)
        ArchivoConfiguracion = New System.IO.FileInfo(MyPath & "\ElriVo.xml")
        xmlDocument1 = New System.Xml.XmlDocument
        xmlDocument1.XmlResolver = Nothing
        xmlDocument1.Load(ArchivoConfiguracion.FullName)

        For Each subNodo In xmlDocument1("configuration")("Usuario")
            If subNodo.Name = "add" Then
                If subNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimised form is not Maximized, so it is stored as "0" and reopens in the
                    ' Normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        subNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        subNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If subNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    subNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If subNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    subNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The file is overwritten in place on every close, even when no setting changed.
        xmlDocument1.Save(ArchivoConfiguracion.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; code 27 is the Escape key.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim c As Short = Asc(e.KeyChar)
        If c = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Puts every input back to its start state: product, seller and "to" branch empty, "from"
    ''' branch set to SucCodigo, end date today.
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
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' Fecha1 stays empty after ResetText, so by default only the upper date bound goes into
        ' the filter.
        Fecha2.Text = Now.ToShortDateString()
        MdBuscador.Campo_clave_tablas = 0
        ' Tag keeps the branch code while Text shows its number. Through TextBox9_TextChanged and
        ' Label18_TextChanged, these two assignments also copy the number and description into
        ' TextBox10 and Label20.
        TextBox9.Tag = SucCodigo
        TextBox9.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label18.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)

        Try
            ' Index 3 is "CERO" in the order cargarcombobox adds the items, so the default filter
            ' keeps only rows whose quantity is zero. Any exception here is swallowed.
            cargarcombobox()
            FlatComboBox1.SelectedIndex = 3
        Catch ex As Exception
        End Try

        FlatCheckBox1.Checked = True
        RadioButton1.Checked = True
        TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Sets the captions and tooltips and attaches Salir; it runs only from Load, so the handler is
    ''' added once.
    ''' </summary>
    Private Sub Texto()

        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label5.Text = "Desde Vendedor"
        Label7.Text = "Hasta Vendedor"
        Label41.Text = "Desde Ingreso"
        Label43.Text = "Hasta Ingreso"
        Label22.Text = "Existencia"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Texto runs first so captions and the Escape handler are in place. Configuraciones runs last,
    ''' so its window state and colours replace the designer values.
    ''' </summary>
    Private Sub RangoExistenciaTotalVendedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        ' ArmarCondicion must run before the report call, because infRangoProductoPorSucursal
        ' reads condicion as ArmarCondicion leaves it.
        If Validaciones() Then
            ArmarCondicion()
            infRangoProductoPorSucursal()
        End If

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' InStr gives 0 when the typed character is not in StringCadena, and such keys are swallowed.
    ''' '*' (code 42) therefore only opens the product lookup if StringCadena contains it; Enter
    ''' (13) moves on to TextBox2.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim ascii As Short
        ascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ascii)) = 0 Then
            ascii = 0
        Else
            If ascii = 13 Then
                TextBox2.Focus()
            End If

        End If

        If ascii = 42 Then
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            ' A key of 0 after Buscar_Tabla means no row was picked, and the box keeps its
            ' contents.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If

            ' Zeroing ascii marks the key as handled, so the '*' is not typed into the box.
            ascii = 0
        End If

        If ascii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Same filter and lookup as TextBox1, for the upper product bound; Enter moves on to TextBox3.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim ascii As Short
        ascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ascii)) = 0 Then
            ascii = 0
        Else
            If ascii = 13 Then
                TextBox3.Focus()
            End If

        End If

        If ascii = 42 Then
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If

            ascii = 0
        End If

        If ascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Lower seller bound; '*' looks up VENDEDOR and the chosen row fills TextBox3 (key in Tag),
    ''' the number and Label6.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim ascii As Short
        ascii = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(ascii)) = 0 Then
            ascii = 0
        Else
            If ascii = 13 Then
                TextBox4.Focus()
            End If

        End If

        If ascii = 42 Then
            Call Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            ascii = 0
        End If

        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper seller bound; Enter moves on to Fecha1, the first date field.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim ascii As Short
        ascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ascii)) = 0 Then
            ascii = 0
        Else
            If ascii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If ascii = 42 Then
            Call Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If

            ascii = 0
        End If

        If ascii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Here the '*' test sits inside the Else branch, so, as in the other boxes, only a '*' allowed
    ''' by StringCadena opens the branch lookup.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim ascii As Short
        ascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ascii)) = 0 Then
            ascii = 0
        Else
            If ascii = 13 Then
                TextBox10.Focus()
            End If

            If ascii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    ' Filling TextBox9 and Label18 also overwrites TextBox10 and Label20 through
                    ' their TextChanged handlers, so the chosen branch becomes both bounds.
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                ascii = 0

            End If

        End If

        If ascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The upper branch lookup opens only while TextBox10 is not ReadOnly; Enter wraps back to
    ''' TextBox1.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim ascii As Short
        ascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ascii)) = 0 Then
            ascii = 0
        Else
            If ascii = 13 Then
                TextBox1.Focus()
            End If

            If ascii = 42 And TextBox10.ReadOnly = False Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                ascii = 0

            End If

        End If

        If ascii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Here '*' only shows Fecha1.Mensaje and is not marked handled, so the key still reaches the
    ''' date control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim ascii As Short
        ascii = Asc(e.KeyChar)

        If ascii = 13 Then
            Fecha2.Focus()
        End If

        If ascii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Enter jumps to cmdMostrar, so a Mostrar can follow straight from the last date.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim ascii As Short
        ascii = Asc(e.KeyChar)
        If ascii = 13 Then
            cmdMostrar.Focus()
        End If
        If ascii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' The arrow keys follow a closed cycle: TextBox9, TextBox10, TextBox1, TextBox2, TextBox3,
    ''' TextBox4, Fecha1, Fecha2, then back to TextBox9. Enter follows the same order, except that
    ''' from Fecha2 it goes to cmdMostrar.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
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
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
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
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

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
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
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
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Passes the box, its description label, the number column, the table, the description column
    ''' and EmpCodigo to funcion.descripcion_rango, and shows the returned string with Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    ''' <summary>
    ''' Shows whatever message text the date control exposes once its value has been validated.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' The checks run in order and the first failure shows its message, moves focus and returns
    ''' False. A range is checked only when both of its bounds are filled.
    ''' </summary>
    Public Function Validaciones() As Boolean

        ' A branch is required. Limpiar fills it, so this only fires after the user clears
        ' TextBox9.
        If TextBox9.Text = "" Then
            Mensaje("Ingrese una sucursal", Nothing)
            TextBox9.Focus()
            Return False
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' The bounds are compared as strings, character by character, not as numbers.
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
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

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox9.Focus()
                Return False
            End If
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Dates are compared as date values through FechaDate, and only when both FechaCadena
            ' strings are set.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Doubles each single quote so the value stays inside its SQL string literal, for example
    ''' O'Brien becomes O''Brien.
    ''' </summary>
    Private Function Comillas(ByVal texto As String) As String
        Return Replace(texto, "'", "''")
    End Function

    ''' <summary>
    ''' Each range has four cases: both bounds give &gt;= and &lt;=, only the lower bound gives
    ''' &gt;=, only the upper gives &lt;=, and none adds nothing. For example, seller "005" with an
    ''' empty upper bound adds "AND V.NUMVENDEDOR &gt;= '005'". The clauses use the aliases P, V, S
    ''' and PSV.
    ''' </summary>
    Private Sub ArmarCondicion()


        condicion = ""
        condicionvendedor = ""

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
            condicion = condicion & "AND V.NUMVENDEDOR >= '" & Comillas(TextBox3.Text) & "' AND V.NUMVENDEDOR <= '" & Comillas(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR >= '" & Comillas(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR <= '" & Comillas(TextBox4.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & Comillas(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & Comillas(TextBox10.Text) & "' "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Times 00:00:00 and 23:59:59 make both end days count in full. FechaCadena is
            ' inserted unescaped into CAST, so it must be in a format the server can parse as a
            ' date.
            condicion = condicion & "AND P.FECHAINGRESO  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND P.FECHAINGRESO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND P.FECHAINGRESO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND P.FECHAINGRESO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        Select Case Me.FlatComboBox1.Text
            Case "POSITIVO"
                condicion = condicion & "AND PSV.CANTIDAD > 0 "
            Case "NEGATIVO"
                condicion = condicion & "AND PSV.CANTIDAD < 0 "
            Case "CERO"
                condicion = condicion & "AND PSV.CANTIDAD = 0 "
        End Select


    End Sub
    Private Sub infRangoProductoPorSucursal()

        ' This local Byte hides the String field of the same name; 1 asks for the title on every
        ' page.
        Dim orden As Byte

        If FlatCheckBox1.Checked = True Then
            orden = 1
        Else
            orden = 0
        End If
        If RadioButton1.Checked = True Then
            tipo = 0
        Else
            tipo = 1
        End If

        Ver = New VerInformes
        reporte = New Reportes.infExistenciaTotalVendedores

        ' Alongside the condition, the report also receives the label descriptions and the raw
        ' date strings, to print the chosen bounds.
        reporte.SetDataSource(informe.infExistenciaTotalVendedores(Me.Label18.Text, Me.Label20.Text, Me.Label2.Text, _
                                               Me.Label4.Text, Me.Label6.Text, Me.Label8.Text, _
                                               Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, orden, condicion, tipo))

        ' The group tree is hidden. Show is modeless, so this form stays usable while the report
        ' is open.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub


    ''' <summary>
    ''' Items are cleared first so repeated Limpiar calls do not add duplicates; Limpiar picks the
    ''' default item by its position in this list.
    ''' </summary>
    Private Sub cargarcombobox()
        FlatComboBox1.Items.Clear()
        FlatComboBox1.Items.Add("TODOS")
        FlatComboBox1.Items.Add("POSITIVO")
        FlatComboBox1.Items.Add("NEGATIVO")
        FlatComboBox1.Items.Add("CERO")
    End Sub

    ''' <summary>
    ''' Any change to TextBox9, typed or looked up, overwrites TextBox10, so a one-branch range is
    ''' the default.
    ''' </summary>
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        TextBox10.Text = TextBox9.Text
    End Sub

    ''' <summary>
    ''' Keeps the upper branch description matched to the lower one whenever Label18 changes.
    ''' </summary>
    Private Sub Label18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label18.TextChanged
        Label20.Text = Label18.Text
    End Sub
End Class
