' Collects from/to ranges for branch, product, provider, business line and three product
' groupings, plus entry dates and a stock condition, and turns them into a SQL filter fragment and
' a sort suffix for informe.infRangoExistenciaDetallado2. Mostrar shows the returned DataSet as a
' report in a new VerInformes window, and the Excel button writes selected columns of it into a
' new workbook. Both buttons run Validaciones, then ArmarCondicion and ArmarOrden, whose results
' are kept in the condicion, orden and tipo fields, so the report builders must run after them.
' Window state and gradient colors are read from an XML settings file beside the assembly on load
' and written back on close.
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports Excel = Microsoft.Office.Interop.Excel
''' <summary>
''' Every report filter is read straight from this form's controls at the moment a button is
''' pressed, so nothing is cached between presses except condicion, orden, tipo and ds.
''' </summary>
Public Class RangoExistenciaProductosDetallado2
    Inherits System.Windows.Forms.Form
    Private i As Integer
    ''' <summary>
    ''' condicion holds the SQL fragment built by ArmarCondicion and orden the sort suffix built by
    ''' ArmarOrden; infRangoExistenciaDetallado and InformeExcel read them, so they reflect the last
    ''' button press rather than the fields' current contents.
    ''' </summary>
    Private condicion, orden As String
    ''' <summary>
    ''' tipo is set by ArmarOrden: 1 when RadioButton2 (numeric order) is checked, 0 otherwise.
    ''' </summary>
    Private tipo, canDecimales As Integer

    ''' <summary>
    ''' Text color names that RangoExistenciaProductosDetallado2_Closing writes under the keys form
    ''' Name plus Color1 and form Name plus Color2.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    ''' <summary>
    ''' Receives the DataSet built for the Excel export just before CreaObjetoExcel writes it out.
    ''' </summary>
    Private ds As New DataSet

    ''' <summary>
    ''' Handles a change to either gradient end; the repaint comes first so OnPaintBackground draws
    ''' the new colors at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' The names are kept as text so that RangoExistenciaProductosDetallado2_Closing can save them and Configuraciones can read
        ' them back with ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient running from TopLeftColor at the
    ''' top-left corner to BottomRightColor at the bottom-right, filling the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = Nothing

        ' LinearGradientBrush throws when the rectangle has zero width or height, as when the form
        ' is minimized; the empty Catch lets that paint pass without a gradient instead of
        ' failing.
        Try
            ' Create a brush and resize rectangle
            brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' Applying gradient background
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch ex As Exception
        Finally
            ' Dispose brush
            If Not (brush Is Nothing) Then
                ' Disposing in Finally releases the brush on both the normal and the exception
                ' path; the Nothing check covers a constructor that threw before assigning it.
                brush.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so after a resize the whole form must
    ''' repaint, not just the newly exposed strip.
    ''' </summary>
    Private Sub RangoExistenciaProductosDetallado2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads the Usuario section of the XML settings file and applies this form's saved window
    ''' state and gradient colors. Entries are matched by key: the form's Name for window state,
    ''' Name plus Color1 and Name plus Color2 for the colors. When no key matches, the designer
    ''' values stay in place.
    ''' </summary>
    Private Sub Configuraciones()
        Dim _Assembly As Assembly = Assembly.GetExecutingAssembly()
        Dim Direccion As String = _Assembly.Location
        Dim RutaCarpeta As String
        RutaCarpeta = System.IO.Path.GetDirectoryName(Direccion)
        ' The path is built from the running assembly's folder, so the settings file is found next
        ' to the executable regardless of the current working directory; Load throws if the file
        ' is absent.
        Dim file As New IO.FileInfo(RutaCarpeta & "\ElriVo.xml")
        'cargamos el archivo
        Dim _document As New XmlDocument
        ' With no resolver, loading does not fetch DTDs or other external resources referenced by
        ' the file.
        _document.XmlResolver = Nothing
        _document.Load(file.FullName)
        'recorremos todos los nodos
        For Each _node As XmlNode In _document("configuration")("Usuario")
            If _node.Name = "add" Then
                ' GetNamedItem returns Nothing for an absent attribute, so every add entry must
                ' carry both key and value or reading Value throws.
                If _node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' The value "1" means maximized; any other value, including "0", sets the
                    ' normal state.
                    If _node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If _node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2, which RangoExistenciaProductosDetallado2_Closing saves, are filled only in ColorChanged,
                    ' not here.
                    Me.TopLeftColor.Color = ColorGuardado(_node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If _node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(_node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: reloads the same file, overwrites only the values of keys that
    ''' already exist, and saves it. No add entries are created, so a form whose keys are absent
    ''' from the file never has its state stored.
    ''' </summary>
    Private Sub RangoExistenciaProductosDetallado2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim _Assembly As Assembly = Assembly.GetExecutingAssembly()
        Dim Direccion As String = _Assembly.Location
        Dim RutaCarpeta As String
        RutaCarpeta = System.IO.Path.GetDirectoryName(Direccion)
        Dim file As New IO.FileInfo(RutaCarpeta & "\ElriVo.xml")
        'cargamos el archivo
        Dim _document As New XmlDocument
        _document.XmlResolver = Nothing
        _document.Load(file.FullName)
        'recorremos todos los nodos
        For Each _node As XmlNode In _document("configuration")("Usuario")
            If _node.Name = "add" Then
                If _node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized is written as "1"; Normal and Minimized are both written as
                    ' "0", so a minimized form reopens at normal size.
                    If Me.WindowState = FormWindowState.Maximized Then
                        _node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        _node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If _node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    _node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If _node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    _node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the entire document, so entries for other forms that were loaded above are
        ' written back unchanged.
        _document.Save(file.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character code 27 is Escape, and closing the form
    ''' runs the Closing handler that saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Codigo As Short = Asc(e.KeyChar)
        If Codigo = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Returns the form to its start state: blank codes and description labels, an empty from-date
    ''' with today as to-date, refilled combo boxes, every cut checkbox on and alphabetical order.
    ''' Load calls it once and the Limpiar button calls it again.
    ''' </summary>
    Private Sub Limpiar()
        ' TextBoxs
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        TextBox12.Text = ""
        Label28.Text = ""
        TextBox13.Text = ""
        Label29.Text = ""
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
        TextBox14.Text = ""
        Label24.Text = ""
        Label25.Text = ""
        'fechas
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha2.Text = Now.ToShortDateString
        'ComboBox
        Campo_clave_tablas = 0
        Try

            ' cargarcombobox has to run before the indexes are set. After it, index 0 of
            ' FlatComboBox3 is CODIGO and index 3 of FlatComboBox1 is CERO, so by default the
            ' stock filter keeps only products whose summed quantity is zero. Any error here is
            ' swallowed and the remaining resets still run.
            cargarcombobox()
            FlatComboBox3.SelectedIndex = 0
            FlatComboBox1.SelectedIndex = 3

        Catch ex As Exception
        End Try

        'CheckBoxes
        FlatCheckBox1.Checked = True
        FlatCheckBox2.Checked = True
        FlatCheckBox3.Checked = True
        FlatCheckBox4.Checked = True
        FlatCheckBox5.Checked = False
        'RadioButon
        RadioButton1.Checked = True
        'foco
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions, tooltips and the Escape handler. The grouping captions come from
    ''' Principal.PRODUCTO1 to PRODUCTO3, so labels, checkboxes and the '*' search titles all show
    ''' the same configured names.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label5.Text = "Desde " & Principal.PRODUCTO1
        Label7.Text = "Hasta " & Principal.PRODUCTO1
        Label9.Text = "Desde " & Principal.PRODUCTO2
        Label11.Text = "Hasta " & Principal.PRODUCTO2
        Label13.Text = "Desde " & Principal.PRODUCTO3
        Label15.Text = "Hasta " & Principal.PRODUCTO3
        Label41.Text = "Desde Ingreso"
        Label43.Text = "Hasta Ingreso"
        Label45.Text = "Orden"
        Label22.Text = "Existencia"
        Label21.Text = "Desde Línea Negocio"
        Label23.Text = "Hasta Línea Negocio"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        GroupBox2.Text = "Corte por"
        FlatCheckBox2.Text = Principal.PRODUCTO1
        FlatCheckBox3.Text = Principal.PRODUCTO2
        FlatCheckBox4.Text = Principal.PRODUCTO3
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' AddHandler attaches Salir each time Texto runs; Load is the only caller, so it is
        ' attached once.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Order matters: captions first, then Limpiar fills the combos and defaults,
    ''' Principal.AsignarEventos receives the form, and Configuraciones runs last so the saved
    ''' window state and colors override the designer values.
    ''' </summary>
    Private Sub RangoExistenciaProductosDetallado2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub
    ''' <summary>
    ''' The filter and order are rebuilt from the current fields only after Validaciones passes; on
    ''' failure nothing is queried and focus is left on the field it chose.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            infRangoExistenciaDetallado()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Product from-field. Enter moves to TextBox2; '*' (code 42) opens the product search and,
    ''' when it returns a non-zero key, stores the key in Tag, the number in Text and the
    ''' description in Label2. The '*' itself never reaches the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the typed character is absent from Principal.StringCadena; the code
        ' is then set to 0 and the key is discarded at the end, so Enter and '*' act only if that
        ' string contains them.
        If InStr(Principal.StringCadena, Chr(Codigo)) = 0 Then Codigo = 0
        If Codigo = Keys.Enter Then
            TextBox2.Focus()
        End If
        If Codigo = 42 Then
            ' Besides the product table, description, key and number columns, this search also
            ' passes the original code and the entry date converted with CONVERT style 103, each
            ' followed by a caption text.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox1.Tag = campo_clave_tablas
                TextBox1.Text = campo_numero_tablas
                Label2.Text = campo_descripcion_tablas
            End If
            Codigo = 0
        End If
        ' Setting Handled drops the keystroke, which is how filtered characters and the '*' are
        ' kept out of the text box.
        If Codigo = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Product to-field with the same filtering and search as TextBox1; Enter continues to the
    ''' provider from-field TextBox13.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Codigo)) = 0 Then Codigo = 0
        If Codigo = Keys.Enter Then
            TextBox13.Focus()
        End If
        If Codigo = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox2.Tag = campo_clave_tablas
                TextBox2.Text = campo_numero_tablas
                Label4.Text = campo_descripcion_tablas
            End If
            Codigo = 0
        End If
        If Codigo = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Grouping 1 from-field: the search runs over FAMILIA by NUMFAMILIA, titled with
    ''' Principal.PRODUCTO1, and the chosen number is what ArmarCondicion compares with
    ''' F.NUMFAMILIA.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Codigo)) = 0 Then Codigo = 0
        If Codigo = Keys.Enter Then
            TextBox4.Focus()
        End If
        If Codigo = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & Principal.PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox3.Tag = campo_clave_tablas
                TextBox3.Text = campo_numero_tablas
                Label6.Text = campo_descripcion_tablas
            End If
            Codigo = 0
        End If
        If Codigo = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Grouping 1 to-field, paired with TextBox3; Enter moves on to the grouping 2 range.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Codigo)) = 0 Then Codigo = 0
        If Codigo = Keys.Enter Then
            TextBox5.Focus()
        End If
        If Codigo = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & Principal.PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox4.Tag = campo_clave_tablas
                TextBox4.Text = campo_numero_tablas
                Label8.Text = campo_descripcion_tablas
            End If
            Codigo = 0
        End If
        If Codigo = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Grouping 2 from-field: searches LINEA, and its number is compared with L.NUMLINEA in the
    ''' filter.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Codigo)) = 0 Then Codigo = 0
        If Codigo = Keys.Enter Then
            TextBox6.Focus()
        End If
        If Codigo = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & Principal.PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox5.Tag = campo_clave_tablas
                TextBox5.Text = campo_numero_tablas
                Label10.Text = campo_descripcion_tablas
            End If
            Codigo = 0
        End If
        If Codigo = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Grouping 2 to-field; Enter moves on to the grouping 3 range.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Codigo)) = 0 Then Codigo = 0
        If Codigo = Keys.Enter Then
            TextBox7.Focus()
        End If
        If Codigo = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & Principal.PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox6.Tag = campo_clave_tablas
                TextBox6.Text = campo_numero_tablas
                Label12.Text = campo_descripcion_tablas
            End If
            Codigo = 0
        End If
        If Codigo = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Grouping 3 from-field: searches RUBRO, and its number is compared with R.NUMRUBRO in the
    ''' filter.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Codigo)) = 0 Then Codigo = 0
        If Codigo = Keys.Enter Then
            TextBox8.Focus()
        End If
        If Codigo = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & Principal.PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox7.Tag = campo_clave_tablas
                TextBox7.Text = campo_numero_tablas
                Label14.Text = campo_descripcion_tablas
            End If
            Codigo = 0
        End If
        If Codigo = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Grouping 3 to-field; Enter leaves the text boxes for the from-date.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Codigo)) = 0 Then Codigo = 0
        If Codigo = Keys.Enter Then
            Fecha1.Focus()
        End If
        If Codigo = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & Principal.PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox8.Tag = campo_clave_tablas
                TextBox8.Text = campo_numero_tablas
                Label16.Text = campo_descripcion_tablas
            End If
            Codigo = 0
        End If
        If Codigo = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Branch from-field, where Limpiar puts the focus and the Enter chain begins. The search
    ''' passes a condition so only branches with no CODSUCURSALPERTENECE are listed, the same
    ''' restriction TextBox9_Validated uses.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Codigo)) = 0 Then Codigo = 0
        If Codigo = Keys.Enter Then TextBox10.Focus()
        If Codigo = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", " CODSUCURSALPERTENECE IS NULL AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> "0" Then
                TextBox9.Tag = campo_clave_tablas
                TextBox9.Text = campo_numero_tablas
                Label18.Text = campo_descripcion_tablas
            End If
            Codigo = 0
        End If
        If Codigo = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Branch to-field; Enter moves on to the product range.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Codigo)) = 0 Then Codigo = 0
        If Codigo = Keys.Enter Then TextBox1.Focus()
        If Codigo = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", " CODSUCURSALPERTENECE IS NULL AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> "0" Then
                TextBox10.Tag = campo_clave_tablas
                TextBox10.Text = campo_numero_tablas
                Label20.Text = campo_descripcion_tablas
            End If
            Codigo = 0
        End If
        If Codigo = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Business line from-field: searches LINEANEGOCIO, and its number is compared with
    ''' LN.NUMLINEANEGOCIO.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Codigo)) = 0 Then Codigo = 0
        If Codigo = Keys.Enter Then
            TextBox14.Focus()
        End If
        If Codigo = 42 Then
            Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Linea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox11.Tag = campo_clave_tablas
                TextBox11.Text = campo_numero_tablas
                Label24.Text = campo_descripcion_tablas
            End If
            Codigo = 0
        End If
        If Codigo = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Business line to-field; Enter moves on to the grouping 1 range in TextBox3.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Codigo)) = 0 Then Codigo = 0
        If Codigo = Keys.Enter Then
            TextBox3.Focus()
        End If
        If Codigo = 42 Then
            Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Linea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox14.Tag = campo_clave_tablas
                TextBox14.Text = campo_numero_tablas
                Label25.Text = campo_descripcion_tablas
            End If
            Codigo = 0
        End If
        If Codigo = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Codigo As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Codigo)) = 0 Then Codigo = 0
        If Codigo = Keys.Enter Then
            FlatComboBox3.Focus()
        End If
        If Codigo = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Date fields skip the StringCadena filter, so every character reaches the control; '*' shows
    ''' the control's own Mensaje text instead of opening a search.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If Codigo = Keys.Enter Then
            Fecha2.Focus()
        End If
        If Codigo = 42 Then
            Principal.Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If Codigo = Keys.Enter Then
            cmdMostrar.Focus()
        End If
        If Codigo = 42 Then
            Principal.Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Enter jumps to Mostrar; '*' resets the sort to its first item, CODIGO.
    ''' </summary>
    Private Sub FlatComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox3.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If Codigo = Keys.Enter Then
            cmdMostrar.Focus()
        End If
        If Codigo = 42 Then
            FlatComboBox3.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' The KeyDown handlers walk the same field ring as Enter: Down follows the Enter order and
    ''' wraps from Fecha2 back to TextBox9, while Up generally moves the other way. Setting Handled
    ''' keeps the arrow from also acting inside the text box.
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
                TextBox13.Focus()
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
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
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
    ''' On leaving the product from-field, descripcion_rango receives the box, its label, the
    ''' PRODUCTOS columns and EmpCodigo, and the string it returns is shown through
    ''' Principal.Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Branch codes add the CODSUCURSALPERTENECE IS NULL clause after EmpCodigo, matching the
    ''' filter of the '*' branch search.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo & " AND CODSUCURSALPERTENECE IS NULL "))
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo & " AND CODSUCURSALPERTENECE IS NULL "))
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox11, Label24, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox14, Label25, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Validating a date only surfaces the control's Mensaje text.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Principal.Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' Checks each from/to pair that has both ends filled; the first inverted pair shows a message,
    ''' focuses a field and returns False. Codes are compared as strings, so "9" counts as greater
    ''' than "10" and a range 9 to 10 is rejected. A pair with only one end filled always passes.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox11.Text.Length <> 0 And TextBox14.Text.Length <> 0 Then
            If TextBox14.Text < TextBox11.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox14.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If
        ' In the provider pair TextBox13 is the from-code and TextBox12 the to-code, the reverse
        ' of their numbering.
        If TextBox13.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            If TextBox12.Text < TextBox13.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If
        ' Dates are compared through FechaDate, not as text, and only when both FechaCadena values
        ' are non-empty.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Principal.Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Builds condicion as a chain of SQL fragments that each start with AND, over the aliases P,
    ''' F, LN, L, R, S and PR. For each range, both ends give a &gt;= and a &lt;= bound, one end
    ''' gives a one-sided bound, and no ends add nothing, so an all-blank form leaves condicion
    ''' empty. Single quotes are doubled so typed text stays inside the SQL literal.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' Example: TextBox1 "A1" and TextBox2 "B9" give AND P.CODIGOBARRA >= 'A1' AND
            ' P.CODIGOBARRA <= 'B9'; an entry of O'K would be written as 'O''K'.
            condicion = condicion & "AND P.CODIGOBARRA >= '" & TextBox1.Text.Replace("'", "''") & "' AND P.CODIGOBARRA <= '" & TextBox2.Text.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & TextBox1.Text.Replace("'", "''") & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & TextBox2.Text.Replace("'", "''") & "' "
        End If

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & TextBox3.Text.Replace("'", "''") & "' AND F.NUMFAMILIA <= '" & TextBox4.Text.Replace("'", "''") & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & TextBox3.Text.Replace("'", "''") & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & TextBox4.Text.Replace("'", "''") & "' "
        End If

        If TextBox11.Text.Length <> 0 And TextBox14.Text.Length <> 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & TextBox11.Text.Replace("'", "''") & "' AND LN.NUMLINEANEGOCIO <= '" & TextBox14.Text.Replace("'", "''") & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox14.Text.Length = 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & TextBox11.Text.Replace("'", "''") & "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox14.Text.Length <> 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO <= '" & TextBox14.Text.Replace("'", "''") & "' "
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & TextBox5.Text.Replace("'", "''") & "' AND L.NUMLINEA <= '" & TextBox6.Text.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & TextBox5.Text.Replace("'", "''") & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & TextBox6.Text.Replace("'", "''") & "' "
        End If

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

        ' Dates are widened to whole days: the from-date starts at 00:00:00 and the to-date ends
        ' at 23:59:59, so products entered at any time on the to-date are included. FechaCadena
        ' goes into CAST AS DATETIME as typed, so its format must be one the server parses.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND P.FECHAINGRESO  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) " & "AND P.FECHAINGRESO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND P.FECHAINGRESO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND P.FECHAINGRESO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        Select Case FlatComboBox1.Text
            Case "POSITIVO"
                condicion &= " AND ISNULL( " & _
                                " (SELECT SUM(PSS.CANTIDAD) " & _
                                " FROM PRODUCTOSUCURSAL PSS " & _
                                " INNER JOIN SUCURSAL SUC ON SUC.CODSUCURSAL = PSS.CODSUCURSAL  WHERE" & _
                                "(SUC.CODSUCURSALPERTENECE = S.CODSUCURSAL And SUC.ESTADO2 = 1) " & _
                                " AND PSS.CODPRODUCTO = P.CODPRODUCTO) ,0 )> 0 "
            Case "NEGATIVO"
                condicion &= " AND ISNULL( " & _
                                " (SELECT SUM(PSS.CANTIDAD) " & _
                                " FROM PRODUCTOSUCURSAL PSS " & _
                                " INNER JOIN SUCURSAL SUC ON SUC.CODSUCURSAL = PSS.CODSUCURSAL  WHERE" & _
                                "(SUC.CODSUCURSALPERTENECE = S.CODSUCURSAL And SUC.ESTADO2 = 1) " & _
                                " AND PSS.CODPRODUCTO = P.CODPRODUCTO) ,0 )< 0 "
            Case "CERO"
                condicion &= " AND ISNULL( " & _
                                " (SELECT SUM(PSS.CANTIDAD) " & _
                                " FROM PRODUCTOSUCURSAL PSS " & _
                                " INNER JOIN SUCURSAL SUC ON SUC.CODSUCURSAL = PSS.CODSUCURSAL  WHERE" & _
                                "(SUC.CODSUCURSALPERTENECE = S.CODSUCURSAL And SUC.ESTADO2 = 1) " & _
                                " AND PSS.CODPRODUCTO = P.CODPRODUCTO) ,0 )= 0 "
        End Select
        ' Provider bounds use the trimmed text, while the other ranges use the box contents as
        ' typed.
        If TextBox13.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND PR.NUMPROVEEDOR >= '" & TextBox13.Text.Trim.Replace("'", "''") & "' AND PR.NUMPROVEEDOR <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox13.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
            condicion = condicion & "AND PR.NUMPROVEEDOR >= '" & TextBox13.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox13.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND PR.NUMPROVEEDOR <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
        End If
    End Sub
    ''' <summary>
    ''' orden starts with a comma so it can follow other sort columns; a selection not listed here
    ''' leaves it empty. FECHA DE INGRESO maps to ORDENFECHAINGRESO, not to a raw date column.
    ''' </summary>
    Private Sub ArmarOrden()
        orden = ""
        Select Case FlatComboBox3.SelectedItem
            Case "CODIGO" : orden = ", CODIGO"
            Case "DESCRIPCION" : orden = ", DESCRIPCION"
            Case "FECHA DE INGRESO" : orden = ", ORDENFECHAINGRESO"
        End Select
        If RadioButton2.Checked Then tipo = 1 Else tipo = 0
    End Sub
    ''' <summary>
    ''' Converts the checkboxes to 0/1 bytes and asks informe.infRangoExistenciaDetallado2 for the
    ''' data, passing the description labels as display text for each range along with condicion,
    ''' orden and tipo. The result is shown in a new maximized VerInformes window with the group
    ''' tree hidden. ArmarCondicion and ArmarOrden must have run just before.
    ''' </summary>
    Private Sub infRangoExistenciaDetallado()
        ' cant carries the title-on-every-page choice; c2 to c4 carry the cuts by the three
        ' groupings.
        Dim cant, c2, c3, c4 As Byte

        If FlatCheckBox1.Checked = True Then
            cant = 1
        Else
            cant = 0
        End If

        If FlatCheckBox2.Checked = True Then
            c2 = 1
        Else
            c2 = 0
        End If
        If FlatCheckBox3.Checked = True Then
            c3 = 1
        Else
            c3 = 0
        End If
        If FlatCheckBox4.Checked = True Then
            c4 = 1
        Else
            c4 = 0
        End If

        ' Each click creates a fresh viewer and report object and shows the viewer modelessly.
        Ver = New VerInformes
        reporte = New Reportes.infExistenciaDetallado2
        reporte.SetDataSource(informe.infRangoExistenciaDetallado2( _
        Label18.Text, Label20.Text, _
        Label29.Text, Label28.Text, _
        Label2.Text, Label4.Text, _
        PRODUCTO1, Label6.Text, Label8.Text, _
        Label24.Text, Label25.Text, _
        PRODUCTO2, Label10.Text, Label12.Text, _
        PRODUCTO3, Label14.Text, Label16.Text, _
        Fecha1.FechaCadena, Fecha2.FechaCadena, _
        cant, condicion, orden, tipo, c2, c3, c4, _
        FlatCheckBox5.Checked))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    Private Sub cargarcombobox()
        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CODIGO")
        FlatComboBox3.Items.Add("DESCRIPCION")
        FlatComboBox3.Items.Add("FECHA DE INGRESO")

        FlatComboBox1.Items.Clear()
        FlatComboBox1.Items.Add("TODOS")
        FlatComboBox1.Items.Add("POSITIVO")
        FlatComboBox1.Items.Add("NEGATIVO")
        FlatComboBox1.Items.Add("CERO")
    End Sub
    Private Sub FlatComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox3.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Makes the same data request as the on-screen report, keeps the result in ds and hands it to
    ''' CreaObjetoExcel. The file name comes from dlExportar, and nothing is queried until one has
    ''' been chosen.
    ''' </summary>
    Private Sub InformeExcel()
        Dim c2, c3, c4, c1 As Byte

        If FlatCheckBox1.Checked = True Then
            c1 = 1
        Else
            c1 = 0
        End If

        If FlatCheckBox2.Checked = True Then
            c2 = 1
        Else
            c2 = 0
        End If
        If FlatCheckBox3.Checked = True Then
            c3 = 1
        Else
            c3 = 0
        End If
        If FlatCheckBox4.Checked = True Then
            c4 = 1
        Else
            c4 = 0
        End If

        Dim fileName As String = ""

        If dlExportar.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            fileName = dlExportar.FileName
        End If
        ' fileName stays empty when the dialog is cancelled, so this one check stops both a cancel
        ' and a blank name.
        If fileName Is Nothing Or fileName = "" Then
            Principal.Mensaje("No ha Seleccionado directorio para exportar")
            Exit Sub
        End If
        ' condicion, orden and tipo here are the values cmdExcel_Click set immediately before this
        ' call.
        ds = informe.infRangoExistenciaDetallado2(Label18.Text, Label20.Text, _
        Label29.Text, Label28.Text, _
        Label2.Text, Label4.Text, _
        PRODUCTO1, Label6.Text, Label8.Text, _
        Label24.Text, Label25.Text, _
        PRODUCTO2, Label10.Text, Label12.Text, _
        PRODUCTO3, Label14.Text, Label16.Text, _
        Fecha1.FechaCadena, Fecha2.FechaCadena, _
        c1, condicion, orden, tipo, c2, c3, c4, _
        FlatCheckBox5.Checked)
        CreaObjetoExcel(ds, fileName)
    End Sub

    ''' <summary>
    ''' Starts Excel through COM, writes a header row and one row per Detalle record, then shows
    ''' Excel and saves the workbook to fileName. Rows are read through the DefaultView sorted by
    ''' campo15, campo9 and campo1, so the DataSet must provide a Detalle table with those columns
    ''' plus Campo10, Campo2, campo16 and Numero1.
    ''' </summary>
    Public Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        'creamos una instancia de Excel
        Dim objApp As Excel.Application = CreateObject("Excel.Application")
        Dim libro As Excel.Workbook = objApp.Workbooks.Add
        Dim hoja As Excel.Worksheet = libro.Worksheets(1)
        Dim i As Long

        ' fila is the sheet row: row 1 holds the headers and the loop raises fila before writing,
        ' so record i lands on row i + 2.
        Dim fila As Long = 1
        hoja.Cells(fila, 1) = "Deposito Nº"
        hoja.Cells(fila, 2) = "Nombre Deposito"
        hoja.Cells(fila, 3) = "Sucursal"
        hoja.Cells(fila, 4) = "Articulo"
        hoja.Cells(fila, 5) = "Descripcion"
        hoja.Cells(fila, 6) = "SERIE"
        hoja.Cells(fila, 7) = "Cantidad"

        ' Setting Sort reorders only the view, so the loop must read through DefaultView.Item(i)
        ' for the order to take effect.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo15,campo9,campo1"
        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            fila = fila + 1
            hoja.Cells(fila, 1) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo9")
            hoja.Cells(fila, 2) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo10")
            hoja.Cells(fila, 3) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo15")
            hoja.Cells(fila, 4) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo1")
            hoja.Cells(fila, 5) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo2")
            ' Column 6 is given the text format before its value is written, so series values keep
            ' leading zeros and are not converted to numbers.
            hoja.Columns(6).NumberFormat = "@"
            hoja.Cells(fila, 6) = dsEx.Tables("detalle").DefaultView.Item(i).Item("campo16")
            hoja.Cells(fila, 7) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Numero1")
        Next i

        'esto muestra el libro en exel pero aun no tenemos el resultado
        'necesitamos guardar el libro
        hoja.Application.Visible = True

        ' Excel is made visible before saving, and SaveAs is called on the worksheet with the
        ' chosen path; the application is left open for the user afterwards.
        hoja.SaveAs(fileName)
    End Sub
    ''' <summary>
    ''' Runs the same validate, build filter and build order sequence as Mostrar before exporting.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            InformeExcel()
        End If

    End Sub
    ''' <summary>
    ''' Provider descriptions are built from the trimmed surname and first name joined by a space.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox13, Label29, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox12, Label28, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    ''' <summary>
    ''' The provider fields sit between the product range and the business line range in both the
    ''' arrow and the Enter chains.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Provider from-field: '*' searches PROVEEDOR by NUMPROVEEDOR and shows surname and name as
    ''' the description in Label29.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Codigo)) = 0 Then Codigo = 0
        If Codigo = Keys.Enter Then
            TextBox12.Focus()
        End If
        If Codigo = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> "0" Then
                TextBox13.Tag = campo_clave_tablas
                TextBox13.Text = campo_numero_tablas
                Label29.Text = campo_descripcion_tablas
            End If
            Codigo = 0
        End If
        If Codigo = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Provider to-field; Enter moves on to the business line range in TextBox11.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Codigo)) = 0 Then Codigo = 0
        If Codigo = Keys.Enter Then
            TextBox11.Focus()
        End If
        If Codigo = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> "0" Then
                TextBox12.Tag = campo_clave_tablas
                TextBox12.Text = campo_numero_tablas
                Label28.Text = campo_descripcion_tablas
            End If
            Codigo = 0
        End If
        If Codigo = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub
End Class
