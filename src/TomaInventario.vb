' Collects optional Desde/Hasta ranges for product barcode, business line, three product
' categories and entry date, plus sort, order and grouping choices, and opens an inventory-count
' report built from them. When Mostrar is pressed, Validaciones checks the ranges, ArmarCondicion
' and ArmarOrden store SQL filter and sort text in the condicion, orden and tipo fields, and
' infRangoProducto passes those fields with the captions and check box flags to
' informe.infTomaInventario and shows the result in a new viewer. Each code box accepts only
' characters found in StringCadena: Enter moves to the next field, '*' opens a table search, and
' leaving the box looks up its description. On load, window state and the two background gradient
' colours are read from ElriVo.xml beside the assembly, and on closing they are written back.
Imports System.IO
Imports System.Xml
Imports WinPopup
Partial Public Class TomaInventario
    Private i As Integer
    ''' <summary>
    ''' Filter text built by ArmarCondicion and read by infRangoProducto: empty when no range is
    ''' filled, otherwise a chain of fragments that each begin with AND.
    ''' </summary>
    Private condicion As String
    ''' <summary>
    ''' Sort text built by ArmarOrden: empty, one column name after a space, or one column name
    ''' after a comma when a grouping box is checked.
    ''' </summary>
    Private orden As String
    ''' <summary>
    ''' 0 when alphabetical order is chosen and 1 when numeric; infRangoProducto passes it on as a
    ''' Byte.
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' Names of the two gradient colours as last set by ColorChanged; TomaInventario_Closing writes
    ''' them into the settings file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' TomaInventario_Closing saves these two fields, not the pickers, so they must be refreshed on every colour
    ''' change. Color names are stored because Configuraciones reads them back with ColorGuardado.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Refresh's the form
        Me.Refresh()

        ' Set the Custom Control Colors
        Color1 = TopLeftColor.Color.Name.ToString
        ' Color.Name gives the known name for a named colour and a hexadecimal ARGB string for a
        ' custom one, and that text is what gets saved.
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background fill with a gradient sized to the current client area,
    ''' running from TopLeftColor at the upper left to BottomRightColor at the lower right.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim LinearGradientBrush As System.Drawing.Brush = Nothing
        ' GDI+ will not build a LinearGradientBrush over a rectangle with zero width or height,
        ' which is what the client area becomes when the form is minimized. The empty Catch
        ' swallows that error and any other painting error, so the form simply skips the fill.
        Try
            ' Create the Gradient Brush
            ' you can change the LinearGradientMode value
            ' for other gradient directions (upward diagonal,
            ' downward diagonal, vertical and horizontal
            LinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush( _
               Me.ClientRectangle, Me.TopLeftColor.Color, _
               Me.BottomRightColor.Color, _
               System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' Draw in the Background of the Form
            e.Graphics.FillRectangle(LinearGradientBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ resource, so it is released here whether or not the fill
            ' succeeded; it is still Nothing if the constructor threw.
            If Not LinearGradientBrush Is Nothing Then
                LinearGradientBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient spans the whole client area, so a size change alters every pixel. Refresh
    ''' repaints all of it, not only the newly exposed strips, which would otherwise show pieces of
    ''' the old gradient.
    ''' </summary>
    Private Sub TomaInventario_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Settings are read from ElriVo.xml beside the executing assembly, under
    ''' configuration/Usuario. The key equal to the form Name holds "1" for maximized and anything
    ''' else for normal. Name+"Color1" and Name+"Color2" hold the picker colours. A missing file or
    ''' element throws. A missing key leaves the designer values in place.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ruta As String
        ' Location is the full path of the assembly file and only its folder is kept, so the
        ' settings file has to sit next to the executable.
        ruta = Path.GetDirectoryName(asm.Location)
        Dim fi As New FileInfo(ruta + "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(fi.FullName)
        ' Only the direct children of Usuario are walked; comment nodes and any other elements are
        ' skipped by the Name test below.
        For Each nodo As XmlNode In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                ' Each add node needs both key and value attributes. If either is absent,
                ' GetNamedItem returns Nothing and reading Value throws, which stops the load.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Example: a value of "1" maximizes the window, while "0", "" or "true" all
                    ' give a normal window.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                ElseIf nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Keys are matched exactly, so for a form named X the entries must be X,
                    ' XColor1 and XColor2; entries for other forms in the same section are left
                    ' alone.
                    TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                ElseIf nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the current window state and colours into the same ElriVo.xml entries that
    ''' Configuraciones reads, then saves the whole document back to that file.
    ''' </summary>
    Private Sub TomaInventario_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ruta As String
        ruta = Path.GetDirectoryName(asm.Location)
        Dim fi As New FileInfo(ruta + "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(fi.FullName)
        ' Only existing add entries are updated. When a key for this form is absent nothing is
        ' created, so that setting is not saved and the next load keeps the designer value.
        For Each nodo As XmlNode In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized gives "1". A form closed while minimized stores "0" and so
                    ' reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                ElseIf nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color1 and Color2 are filled only by ColorChanged, so the value written is
                    ' whatever the last colour change left there.
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                ElseIf nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next
        ' Save writes the entire document, including entries that belong to other forms, back over
        ' the same path.
        doc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form when Escape (character code 27) is typed. The handler is attached to the
    ''' form's own KeyPress, so it sees keys typed in child controls only when the form's KeyPreview
    ''' is on.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim i As Short
        i = Asc(e.KeyChar)
        If i = 27 Then

            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns every filter field to its starting state: range codes and description labels empty,
    ''' dates reset, sort list reloaded with its first entry selected, all four check boxes ticked,
    ''' alphabetical order chosen, and the cursor in the first code box.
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
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label14.Text = ""
        Label16.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' cargarcombobox rebuilds the list on every call, so it never holds duplicates, and index
        ' 0 selects "CODIGO". Any error here is ignored so that the rest of the reset still runs.
        Try
            Call cargarcombobox()
            FlatComboBox3.SelectedIndex = 0
        Catch ex As Exception

        End Try

        ' FlatCheckBox1 is the title-on-every-page option and FlatCheckBox2 to 4 are the grouping
        ' breaks. With the break boxes ticked, ArmarOrden produces a comma-prefixed sort column.
        FlatCheckBox1.Checked = True
        FlatCheckBox2.Checked = True
        FlatCheckBox3.Checked = True
        FlatCheckBox4.Checked = True

        RadioButton1.Checked = True
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions and tool tips at run time. The category labels and check boxes take their
    ''' wording from PRODUCTO1, PRODUCTO2 and PRODUCTO3, the same names used in the search titles of
    ''' the KeyPress handlers.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label17.Text = "Desde Línea Negocio"
        Label18.Text = "Hasta Línea Negocio"
        Label5.Text = "Desde " & PRODUCTO1
        Label7.Text = "Hasta " & PRODUCTO1
        Label9.Text = "Desde " & PRODUCTO2
        Label11.Text = "Hasta " & PRODUCTO2
        Label13.Text = "Desde " & PRODUCTO3
        Label15.Text = "Hasta " & PRODUCTO3
        Label41.Text = "Desde Fecha Ingreso"
        Label43.Text = "Hasta Fecha Ingreso"
        Label45.Text = "Orden"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        GroupBox1.Text = "Corte por"
        FlatCheckBox2.Text = PRODUCTO1
        FlatCheckBox3.Text = PRODUCTO2
        FlatCheckBox4.Text = PRODUCTO3
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' Texto runs once, from TomaInventario_Load. Calling it again would attach Salir a second time.
        AddHandler KeyPress, AddressOf Me.Salir
    End Sub
    ''' <summary>
    ''' The order matters. Captions and the Escape handler come first, then Limpiar fills the sort
    ''' list and defaults, then AsignarEventos runs, and Configuraciones comes last so that saved
    ''' window state and colours override the designer values.
    ''' </summary>
    Private Sub TomaInventario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Call Configuraciones()
    End Sub
    ''' <summary>
    ''' Nothing is built unless every range passes Validaciones. ArmarCondicion and ArmarOrden fill
    ''' the condicion, orden and tipo fields that infRangoProducto reads, so these calls must stay
    ''' in this order.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            Call ArmarCondicion()
            Call ArmarOrden()
            Call infRangoProducto()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Filters keys for the Desde product code. A character missing from StringCadena becomes 0 and
    ''' is discarded, so even Enter and '*' act only when StringCadena contains them.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim l As Short
        l = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(l)) = 0 Then
            l = 0
        End If
        ' Enter (13) moves to the Hasta product box; the key itself is not marked handled.
        If l = 13 Then
            TextBox2.Focus()
        End If
        ' '*' (42) opens the search over PRODUCTOS. A non-zero Campo_clave_tablas afterwards means
        ' a row was picked: its key goes to Tag, its number to the text and its description to
        ' Label2. The '*' itself is always swallowed.
        If l = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            l = 0
        End If

        ' Zero marks a key that was rejected or already consumed, and marking it handled stops it
        ' from reaching the text box.
        If l = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Works like TextBox1_KeyPress for the Hasta product code, except that Enter moves on to the
    ''' first business-line box and the description goes to Label4.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim l As Short
        l = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(l)) = 0 Then
            l = 0
        End If
        If l = 13 Then
            TextBox9.Focus()
        End If
        If l = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            l = 0
        End If

        If l = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter and lookup pattern for the Desde box of the first category, searching FAMILIA
    ''' under the PRODUCTO1 title; Enter moves to its Hasta box.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim l As Short
        l = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(l)) = 0 Then
            l = 0
        End If
        If l = 13 Then
            TextBox4.Focus()
        End If
        If l = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            l = 0
        End If

        If l = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Hasta box for FAMILIA; Enter moves on to the PRODUCTO2 range.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim l As Short
        l = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(l)) = 0 Then
            l = 0
        End If
        If l = 13 Then
            TextBox5.Focus()
        End If
        If l = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            l = 0
        End If

        If l = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Desde box for the second category, searching LINEA under the PRODUCTO2 title.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim l As Short
        l = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(l)) = 0 Then
            l = 0
        End If
        If l = 13 Then
            TextBox6.Focus()
        End If
        If l = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            l = 0
        End If

        If l = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Hasta box for LINEA; Enter moves on to the PRODUCTO3 range.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim l As Short
        l = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(l)) = 0 Then
            l = 0
        End If
        If l = 13 Then
            TextBox7.Focus()
        End If
        If l = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            l = 0
        End If

        If l = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Desde box for the third category, searching RUBRO under the PRODUCTO3 title.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim l As Short
        l = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(l)) = 0 Then
            l = 0
        End If
        If l = 13 Then
            TextBox8.Focus()
        End If
        If l = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            l = 0
        End If

        If l = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Hasta box for RUBRO; Enter leaves the code boxes for the first date.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim l As Short
        l = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(l)) = 0 Then
            l = 0
        End If
        If l = 13 Then
            Fecha1.Focus()
        End If
        If l = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            l = 0
        End If

        If l = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Desde box for business line, searching LINEANEGOCIO; it follows the product range in the
    ''' Enter order.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim l As Short
        l = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(l)) = 0 Then
            l = 0
        End If
        If l = 13 Then
            TextBox10.Focus()
        End If
        If l = 42 Then
            Call Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            l = 0
        End If
        If l = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Hasta box for business line. Enter jumps to TextBox3, so the Enter chain runs product range,
    ''' business-line range, then the three category ranges.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim l As Short
        l = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(l)) = 0 Then
            l = 0
        End If
        If l = 13 Then
            TextBox3.Focus()
        End If
        If l = 42 Then
            Call Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            l = 0
        End If
        If l = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The date boxes are not filtered by StringCadena and never mark keys handled. Enter moves on,
    ''' and '*' shows whatever text the control's Mensaje property holds.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim l As Short
        l = Asc(e.KeyChar)
        If l = 13 Then
            Fecha2.Focus()
        End If
        If l = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)

        End If
    End Sub
    ''' <summary>
    ''' Enter here leaves the date range for the sort list.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim l As Short
        l = Asc(e.KeyChar)
        If l = 13 Then
            FlatComboBox3.Focus()
        End If
        If l = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Enter jumps to the Mostrar button, and '*' resets the sort choice to its first entry,
    ''' "CODIGO".
    ''' </summary>
    Private Sub FlatComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox3.KeyPress
        Dim l As Short
        l = Asc(e.KeyChar)
        If l = 13 Then
            cmdMostrar.Focus()
        End If
        If l = 42 Then
            FlatComboBox3.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' The Up and Down arrows follow the same order as Enter but form a closed ring: Up from
    ''' TextBox1 goes to Fecha2, and Down from Fecha2 returns to TextBox1. The sort list and buttons
    ''' are outside this ring.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down : TextBox2.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down : TextBox9.Focus() : e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up from the first family box goes back to the last business-line box, matching the Enter
    ''' step from TextBox10 to TextBox3.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down : TextBox4.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down : TextBox5.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down : TextBox6.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down : TextBox7.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down : TextBox8.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down : Fecha1.Focus() : e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Business-line boxes sit between the product range and the family range in both the arrow
    ''' order and the Enter order.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down : TextBox10.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down : TextBox3.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down : Fecha2.Focus() : e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down from the last date wraps to TextBox1 and closes the arrow ring.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down : TextBox1.Focus() : e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' After focus leaves a code box, descripcion_rango receives the box, its description label,
    ''' the code column, the table, the description column and EmpCodigo, and whatever it returns is
    ''' shown through Mensaje. The handlers below differ only in control, label and table.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label19, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo), Nothing)
    End Sub


    ''' <summary>
    ''' Checks a Desde/Hasta pair only when both ends are filled, so a one-sided range always
    ''' passes. The first bad pair shows a message, takes focus and ends the check, so later pairs
    ''' are not examined.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' Codes are compared as strings, character by character, not as numbers. For example,
            ' Desde "0100" with Hasta "0099" fails because the second characters are '1' and '0'.
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox10.Focus()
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
        ' Dates are compared through FechaDate rather than their text, and only when both
        ' FechaCadena values are non-empty.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Doubles each single quote so that a typed value stays inside its SQL string literal: AB'C
    ''' becomes AB''C.
    ''' </summary>
    Private Function SinComillas(ByVal texto As String) As String
        Return Replace(texto, "'", "''")
    End Function
    ''' <summary>
    ''' Rebuilds condicion from scratch on each call. For each range, a filled pair adds &gt;= and
    ''' &lt;=, a lone Desde adds only &gt;=, a lone Hasta adds only &lt;=, and an empty pair adds
    ''' nothing. Because every fragment starts with AND, condicion is never a complete WHERE clause
    ''' on its own.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' Example: TextBox1 "100" and TextBox2 "200" add AND P.CODIGOBARRA >= '100' AND
            ' P.CODIGOBARRA <= '200', with both bounds inclusive.
            condicion = condicion & "AND P.CODIGOBARRA >= '" & SinComillas(TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & SinComillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & SinComillas(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & SinComillas(TextBox2.Text) & "' "
        End If
        ' Business lines are filtered on NUMLINEANEGOCIO, the same column that descripcion_rango
        ' looks up for TextBox9 and TextBox10.
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & SinComillas(TextBox9.Text) & "' AND LN.NUMLINEANEGOCIO <= '" & SinComillas(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & SinComillas(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO <= '" & SinComillas(TextBox10.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & SinComillas(TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & SinComillas(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & SinComillas(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & SinComillas(TextBox4.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & SinComillas(TextBox5.Text) & "' AND L.NUMLINEA <= '" & SinComillas(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & SinComillas(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & SinComillas(TextBox6.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & SinComillas(TextBox7.Text) & "' AND R.NUMRUBRO <= '" & SinComillas(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & SinComillas(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & SinComillas(TextBox8.Text) & "' "
        End If
        ' Whole days are covered: the start date counts from 00:00:00 and the end date up to
        ' 23:59:59, so a Desde and Hasta on the same day select that entire day.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND P.FECHAINGRESO  >= CAST('" & SinComillas(Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) AND P.FECHAINGRESO <= CAST('" & SinComillas(Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND P.FECHAINGRESO >= CAST('" & SinComillas(Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND P.FECHAINGRESO <= CAST('" & SinComillas(Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "
        End If
    End Sub
    ''' <summary>
    ''' Turns the sort list and the order radio buttons into orden and tipo. If no grouping box
    ''' (FlatCheckBox2 to 4) is checked, orden is one column name after a space; otherwise it starts
    ''' with a comma. An item that is not listed, or no selection, leaves orden empty.
    ''' </summary>
    Private Sub ArmarOrden()
        orden = ""
        If RadioButton1.Checked = True Then
            If Not FlatCheckBox2.Checked And Not FlatCheckBox3.Checked And Not FlatCheckBox4.Checked Then
                Select Case FlatComboBox3.SelectedItem
                    Case "CODIGO"
                        orden = " CODIGO"
                    Case "DESCRIPCION"
                        orden = " DESCRIPCION"
                    Case "FECHA DE INGRESO"
                        orden = " ORDENFECHAINGRESO"
                End Select
            Else
                Select Case FlatComboBox3.SelectedItem
                    Case "CODIGO"
                        orden = ", CODIGO"
                    Case "DESCRIPCION"
                        orden = ", DESCRIPCION"
                    Case "FECHA DE INGRESO"
                        orden = ", ORDENFECHAINGRESO"
                End Select
            End If
            ' tipo 0 goes with alphabetical order. Numeric order, below, sorts codes by
            ' ORDENCODIGO instead of CODIGO.
            tipo = 0
        Else
            ' Example: numeric order with FlatCheckBox3 checked and "CODIGO" selected gives orden
            ' ", ORDENCODIGO" and tipo 1. DESCRIPCION and ORDENFECHAINGRESO are the same under
            ' both orders.
            If Not FlatCheckBox2.Checked And Not FlatCheckBox3.Checked And Not FlatCheckBox4.Checked Then
                Select Case FlatComboBox3.SelectedItem
                    Case "CODIGO"
                        orden = " ORDENCODIGO"
                    Case "DESCRIPCION"
                        orden = " DESCRIPCION"
                    Case "FECHA DE INGRESO"
                        orden = " ORDENFECHAINGRESO"
                End Select
            Else
                Select Case FlatComboBox3.SelectedItem
                    Case "CODIGO"
                        orden = ", ORDENCODIGO"
                    Case "DESCRIPCION"
                        orden = ", DESCRIPCION"
                    Case "FECHA DE INGRESO"
                        orden = ", ORDENFECHAINGRESO"
                End Select
            End If
            tipo = 1
        End If

    End Sub
    ''' <summary>
    ''' Builds and shows the report. Each check box becomes a 0 or 1 byte, and the description
    ''' labels, not the codes, are passed with the dates, filter and sort text to
    ''' informe.infTomaInventario, whose result becomes the report's data source.
    ''' </summary>
    Private Sub infRangoProducto()
        Dim ifecha As Byte
        ' These locals hide the field i within this method.
        Dim i, k, g As Byte
        If FlatCheckBox1.Checked = True Then
            ifecha = 1
        Else
            ifecha = 0
        End If

        If FlatCheckBox2.Checked = True Then
            i = 1
        Else
            i = 0
        End If

        If FlatCheckBox3.Checked = True Then
            k = 1
        Else
            k = 0
        End If

        If FlatCheckBox4.Checked = True Then
            g = 1
        Else
            g = 0
        End If
        ' A new viewer and a new report are created on every click and shown non-modally, so
        ' earlier report windows stay open while Ver refers only to the latest one.
        Ver = New VerInformes
        reporte = New Reportes.infTomaInventario
        ' Casting to Object makes SetDataSource a late-bound call that is resolved at run time on
        ' the report object. The parentheses around orden pass a copy, so the field stays
        ' unchanged even if that parameter is ByRef.
        DirectCast(reporte, Object).SetDataSource(informe.infTomaInventario(Label2.Text, Label4.Text, Label19.Text, Label20.Text, PRODUCTO1, Label6.Text, Label8.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, Label14.Text, Label16.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, ifecha, condicion, (orden), CByte(tipo), i, k, g))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False 'mostrar o no mostrar el margen izquierdo
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Clearing before adding keeps exactly three items across repeated calls from Limpiar. These
    ''' texts must match the Case labels in ArmarOrden, which compares SelectedItem against them.
    ''' </summary>
    Private Sub cargarcombobox()
        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CODIGO")
        FlatComboBox3.Items.Add("DESCRIPCION")
        FlatComboBox3.Items.Add("FECHA DE INGRESO")
    End Sub
End Class
