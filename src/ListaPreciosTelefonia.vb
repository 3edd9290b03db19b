' Collects code ranges, turns them into an SQL condition and a sort suffix, and passes them with
' the description captions to a price-list report. The report opens in a viewer window. On load
' the form sets its captions, clears the fields and wires events through AsignarEventos, then
' restores the saved window state and gradient colours; closing writes them back. Each code box
' filters keys, moves on with Enter and the arrow keys, opens a lookup on '*', and fills its label
' when validated. Mostrar runs Validaciones, then ArmarCondicion and ArmarOrden fill the
' condicion, orden and tipo fields, and infListaPrecio reads those fields, so the three calls
' depend on their order.
Imports LaMarvin.Windows.Forms
Imports System.Drawing.Color
Imports BD.Datos
Imports System.Data.SqlClient
''' <summary>
''' Price list report screen. The user types or looks up code ranges for branch, product, three
''' product groupings, customer type and currency. The codes become the SQL filter, and their
''' description labels become the report captions. Window state and gradient colours are kept in
''' ElriVo.xml under keys built from Me.Name. The designer sets that name to "ListaPrecios", not to
''' the class name.
''' </summary>
Public Class ListaPreciosTelefonia : Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Helper instance whose descripcion_rango the Validated handlers use to turn a typed code into
    ''' its description label.
    ''' </summary>
    Dim Funcion As New Funcion.Funcion
    Dim i As Integer
    ''' <summary>
    ''' SQL filter text built by ArmarCondicion and read by infListaPrecio. It is rebuilt from empty
    ''' on every Mostrar, so ranges from an earlier run never carry over.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Sort suffix from ArmarOrden. It is either empty or starts with a comma, for example ",
    ''' DESCRIPCION".
    ''' </summary>
    Dim orden As String
    Dim canDecimales As Integer
    ''' <summary>
    ''' Sort mode handed to the report. ArmarOrden sets it to 0 when RadioButton1 (alphabetical) is
    ''' checked and to 1 otherwise.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Colour names that ListaPreciosTelefonia_Closing writes to the settings file. They are
    ''' assigned only inside ColorChanged, so they hold whatever the most recent colour change
    ''' produced.
    ''' </summary>
    Dim Color1, Color2 As String

    ''' <summary>
    ''' Keeps the colour names that ListaPreciosTelefonia_Closing saves, and repaints so the gradient shows the new
    ''' colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        '
        ' redraw form on color changed.
        '
        Me.Refresh()
        ' Color.Name gives the known colour name, such as "Red", or an ARGB hex string for a
        ' colour without a name. That text is what gets stored under the Color1 and Color2 keys.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left colour to the
    ''' bottom-right colour. It replaces the plain BackColor fill, so the base method is not called.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim backBrush As Brush = Nothing
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, which
            ' happens while the form is minimized. The empty Catch lets that paint pass without an
            ' error.
            backBrush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                Me.ClientRectangle, _
                Me.TopLeftColor.Color, _
                Me.BottomRightColor.Color, _
                Drawing2D.LinearGradientMode.ForwardDiagonal _
              )
            e.Graphics.FillRectangle(backBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ resource, so Finally releases it whether or not the fill
            ' succeeded. It is only disposed if the constructor got far enough to create it.
            If Not backBrush Is Nothing Then backBrush.Dispose()
        End Try
    End Sub

    Private Sub ListaPreciosTelefonia_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is stretched over ClientRectangle, so a resize changes every pixel.
        ' Repainting the whole form avoids leftover bands drawn for the old size.
        Me.Refresh()
    End Sub 'Resize

    ''' <summary>
    ''' Applies the settings that ListaPreciosTelefonia_Closing saved. ElriVo.xml must sit in the assembly's folder and
    ''' contain configuration/Usuario. Load throws if the file is missing, and the loop fails if
    ''' either element is absent. Every "add" element needs both a key and a value attribute, since
    ''' their Value is read without a null check.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is found next to the running assembly, not in the working directory.
        ' Moving the executable therefore means moving ElriVo.xml with it.
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Xmldoc As System.Xml.XmlDocument
        Dim Fichero As System.IO.FileInfo
        Dim Directorio As String
        Dim str As String
        str = Asm.Location
        Directorio = str
        Directorio = System.IO.Path.GetDirectoryName(str)
        Fichero = New System.IO.FileInfo(Directorio & "\ElriVo.xml")
        Xmldoc = New System.Xml.XmlDocument
        Xmldoc.Load(Fichero.FullName)
        ' The indexers return the first child element with each name. The loop walks every child
        ' of Usuario, and nodes other than "add", such as comments, are skipped by the Name check.
        For Each Xn As System.Xml.XmlNode In Xmldoc("configuration")("Usuario")
            If Xn.Name = "add" Then
                ' Example: for key "ListaPrecios" with value "1" the form opens maximized; "0" or
                ' any other value gives the normal state. Only an exact match on Me.Name counts.
                If Xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Xn.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Colour names are read back through ColorGuardado, so they must be names that
                ' Color.Name produced.
                If Xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(Xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(Xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Writes the window state and colours back to ElriVo.xml. Only keys already present in the
    ''' file are updated; nothing is added, so a key missing from the file is never saved. The whole
    ''' document is saved on every close, including a close by Escape.
    ''' </summary>
    Private Sub ListaPreciosTelefonia_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Xmldoc As System.Xml.XmlDocument
        Dim Fichero As System.IO.FileInfo
        Dim Directorio As String
        Dim str As String
        str = Asm.Location
        Directorio = str
        Directorio = System.IO.Path.GetDirectoryName(str)
        Fichero = New System.IO.FileInfo(Directorio & "\ElriVo.xml")
        Xmldoc = New System.Xml.XmlDocument
        Xmldoc.Load(Fichero.FullName)
        ' Same lookup as in Configuraciones. Here each matching value attribute is overwritten in
        ' memory, and the document is written once by the single Save below.
        For Each Xn As System.Xml.XmlNode In Xmldoc("configuration")("Usuario")
            If Xn.Name = "add" Then
                If Xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimized form counts as not maximized and is stored as "0", so
                    ' Configuraciones reopens it in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Xn.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Xn.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 are written exactly as ColorChanged captured them.
                    ' Configuraciones reads them back through ColorGuardado.
                    Xn.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Xn.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the file in place. If it cannot be written, the exception comes out of the
        ' Closing handler.
        Xmldoc.Save(Fichero.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form on Escape (ASCII 27). Texto attaches it to the form's KeyPress, and a
    ''' form-level KeyPress sees keys typed in child controls only when KeyPreview is true.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets all seven ranges, clearing both code boxes and both description labels of each pair.
    ''' It then resets the sort list, the title check box and the sort mode, and puts the caret in
    ''' the first box.
    ''' </summary>
    Private Sub Limpiar()

        TextBox1.Text = "" : TextBox2.Text = "" : Label2.Text = "" : Label4.Text = ""
        TextBox3.Text = "" : TextBox4.Text = "" : Label6.Text = "" : Label8.Text = ""
        TextBox5.Text = "" : TextBox6.Text = "" : Label10.Text = "" : Label12.Text = ""
        TextBox7.Text = "" : TextBox8.Text = "" : Label14.Text = "" : Label16.Text = ""
        TextBox15.Text = "" : TextBox16.Text = "" : Label30.Text = "" : Label32.Text = ""
        TextBox17.Text = "" : TextBox18.Text = "" : Label34.Text = "" : Label36.Text = ""
        TextBox19.Text = "" : TextBox20.Text = "" : Label38.Text = "" : Label40.Text = ""
        ' The combo is refilled before index 0 is chosen, so the default sort column is "CODIGO".
        ' Any error here is swallowed, so the check box, radio button and focus are still reset.
        Try
            cargarcombobox()
            FlatComboBox3.SelectedIndex = 0
        Catch ex As Exception
        End Try
        FlatCheckBox1.Checked = True
        RadioButton1.Checked = True
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Sets captions in code. The three product grouping captions are built from PRODUCTO1 to
    ''' PRODUCTO3, so their wording follows those values rather than fixed text.
    ''' </summary>
    Private Sub Texto()

        Label1.Text = "Desde Sucursal"
        Label3.Text = "Hasta Sucursal"
        Label33.Text = "Desde Producto"
        Label35.Text = "Hasta Producto"
        Label5.Text = "Desde " & PRODUCTO1
        Label7.Text = "Hasta " & PRODUCTO1
        Label9.Text = "Desde " & PRODUCTO2
        Label11.Text = "Hasta " & PRODUCTO2
        Label13.Text = "Desde " & PRODUCTO3
        Label15.Text = "Hasta " & PRODUCTO3
        Label37.Text = "Desde Tipo Cliente"
        Label39.Text = "Hasta Tipo Cliente"
        Label29.Text = "Desde Moneda"
        Label31.Text = "Hasta Moneda"
        Label45.Text = "Orden"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        ' Texto runs once per load, from ListaPreciosTelefonia_Load. Calling it again would attach
        ' Salir a second time and run it twice per key.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub ListaPreciosTelefonia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Limpiar fills the sort list that ArmarOrden reads. Configuraciones runs last, so if it
        ' throws on a missing ElriVo.xml, the captions, cleared fields and events are already in
        ' place.
        Texto()

        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub 'OnLoad

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        ' Nothing is built unless every filled pair is in order. ArmarCondicion and ArmarOrden
        ' then store condicion, orden and tipo, which infListaPrecio reads, so these three calls
        ' must stay in this order.
        If Validaciones() Then
            ArmarCondicion()
            ArmarOrden()
            infListaPrecio()
        End If

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Characters missing from StringCadena are dropped, Enter moves to the next box, and '*'
    ''' (ASCII 42) opens a branch lookup. Because a rejected character zeroes KeyAscii first, the
    ''' lookup opens only if StringCadena contains '*'.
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

            ' Buscar_Tabla gets the table and column names, a caption, and empty slots for extra
            ' columns. It reports the chosen row through the Campo_clave_tablas,
            ' Campo_numero_tablas and Campo_descripcion_tablas values read below.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of zero means no row was chosen, so the box and label keep their previous
            ' contents. The key goes into Tag, but ArmarCondicion filters only on Text.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            ' Zeroing KeyAscii marks the '*' as handled, so it is never typed into the box.
            KeyAscii = 0
        End If
        ' Setting Handled is what actually stops the character. Changing the local KeyAscii alone
        ' would not affect what the text box receives.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter from the branch upper bound goes to the product lower bound (TextBox17), following the
    ''' same order as the arrow keys.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox17.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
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
    ''' Same pattern for the first product grouping, looked up in FAMILIA with a caption built from
    ''' PRODUCTO1.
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

            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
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
    ''' Upper bound of the FAMILIA range. Enter continues to the LINEA range in TextBox5.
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
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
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
    ''' Lower bound of the LINEA range; its lookup caption comes from PRODUCTO2.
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

            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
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
    ''' Upper bound of the LINEA range. Enter moves to the RUBRO range in TextBox7.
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
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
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
    ''' Lower bound of the RUBRO range; its lookup caption comes from PRODUCTO3.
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

            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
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
    ''' Upper bound of the RUBRO range. Enter jumps to the customer type range in TextBox19.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox19.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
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
    ''' Currency lower bound. Here the '*' test sits inside the Else, but the result matches the
    ''' boxes above: the lookup still needs '*' to be in StringCadena.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox15.Tag = Campo_clave_tablas
                    TextBox15.Text = Campo_numero_tablas
                    Label30.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Currency upper bound, the last box. Enter moves focus to cmdMostrar instead of another box.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox16.Tag = Campo_clave_tablas
                    TextBox16.Text = Campo_numero_tablas
                    Label32.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Product lower bound. The lookup shows two extra columns: CODIGOORIGINAL, and the entry date
    ''' converted with SQL Server style 103 (dd/mm/yyyy).
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox18.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label34.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Product upper bound. Enter moves on to the FAMILIA range in TextBox3.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox18.Tag = Campo_clave_tablas
                    TextBox18.Text = Campo_numero_tablas
                    Label36.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Customer type lower bound, looked up in TIPOCLIENTE.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox20.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox19.Tag = Campo_clave_tablas
                    TextBox19.Text = Campo_numero_tablas
                    Label38.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Customer type upper bound. Enter continues to the currency range in TextBox15.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox15.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox20.Tag = Campo_clave_tablas
                    TextBox20.Text = Campo_numero_tablas
                    Label40.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys follow a fixed ring: 1, 2, 17, 18, 3, 4, 5, 6, 7, 8, 19, 20, 15, 16 and back
    ''' to 1, so Up here wraps to the currency upper bound. Setting Handled keeps the arrow from
    ''' also moving the caret.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down goes to the product range rather than TextBox3, matching the Enter order.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox17.Focus()
                e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' Up returns to the product upper bound, the box before the FAMILIA range in the ring.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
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
                ' Down leaves the product groupings for the customer type range.
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up goes back to the customer type upper bound.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps to TextBox1 and closes the ring. Enter in this box goes to cmdMostrar instead.
    ''' </summary>
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up goes back to the branch upper bound.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox18.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down continues to the FAMILIA range.
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up returns to the RUBRO upper bound.
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox20.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down moves on to the currency range.
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' When focus leaves the box, descripcion_rango receives the box, its label, the code
        ' column, the table, the description column and EmpCodigo, and its returned string goes to
        ' Mensaje. The other Validated handlers differ only in these arguments.
        Mensaje(Funcion.descripcion_rango(TextBox1, Label2, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(Funcion.descripcion_rango(TextBox2, Label4, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(Funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(Funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(Funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(Funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(Funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(Funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(Funcion.descripcion_rango(TextBox15, Label30, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))

    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(Funcion.descripcion_rango(TextBox16, Label32, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        ' Products are resolved by CODIGOBARRA, the same column that ArmarCondicion filters on as
        ' P.CODIGOBARRA.
        Mensaje(Funcion.descripcion_rango(TextBox17, Label34, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))

    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Mensaje(Funcion.descripcion_rango(TextBox18, Label36, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))

    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(Funcion.descripcion_rango(TextBox19, Label38, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))
    End Sub

    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        Mensaje(Funcion.descripcion_rango(TextBox20, Label40, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Checks a pair only when both of its ends are filled. A single open end is allowed and
    ''' becomes a one-sided filter in ArmarCondicion. The first reversed pair shows the message,
    ''' focuses a box and returns False without checking the rest.
    ''' </summary>
    Function Validaciones() As Boolean

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' This compares strings character by character, so "12" sorts after "100". Codes of
            ' equal length with leading zeros compare as numbers would.
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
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
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            If TextBox16.Text < TextBox15.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox16.Focus()
                Return False
            End If
        End If
        If TextBox17.Text.Length <> 0 And TextBox18.Text.Length <> 0 Then
            If TextBox18.Text < TextBox17.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox18.Focus()
                Return False
            End If
        End If
        If TextBox19.Text.Length <> 0 And TextBox20.Text.Length <> 0 Then
            If TextBox20.Text < TextBox19.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox19.Focus()
                Return False
            End If
        End If

        ' Reached when every pair is in order or open-ended. That includes all boxes empty, which
        ' leaves condicion empty and applies no range filter.
        Return True

    End Function

    ''' <summary>
    ''' FlatComboBox3 picks the sort column and the radio buttons pick how codes sort. Example:
    ''' RadioButton2 checked with "CODIGO" selected gives orden = ", ORDENCODIGO" and tipo = 1.
    ''' DESCRIPCION gives the same suffix in both modes.
    ''' </summary>
    Private Sub ArmarOrden()

        orden = ""
        If RadioButton1.Checked = True Then
            ' SelectedItem is an Object holding one of the strings added by cargarcombobox. With
            ' no selection neither case matches and orden stays empty, while tipo is still set.
            Select Case FlatComboBox3.SelectedItem
                Case "CODIGO" : orden = ", CODIGO"
                Case "DESCRIPCION" : orden = ", DESCRIPCION"
            End Select
            tipo = 0
        Else
            Select Case FlatComboBox3.SelectedItem
                Case "CODIGO" : orden = ", ORDENCODIGO"
                Case "DESCRIPCION" : orden = ", DESCRIPCION"
            End Select
            tipo = 1
        End If

    End Sub

    ''' <summary>
    ''' Doubles single quotes so the text stays inside its T-SQL string literal; for example, O'B
    ''' becomes O''B.
    ''' </summary>
    Private Function EscaparComillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Builds a clause group for each range from the Text of its pair: both ends give &gt;= and
    ''' &lt;=, one end gives only that bound, and neither adds nothing. Each clause starts with AND,
    ''' so condicion is empty or begins with "AND ". Example: TextBox3 = "05" and TextBox4 empty
    ''' give "AND F.NUMFAMILIA &gt;= '05'".
    ''' </summary>
    Private Sub ArmarCondicion()

        condicion = ""
        ' The bounds are compared in SQL as quoted strings, so they order the same way as the
        ' string check in Validaciones.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & EscaparComillas(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & EscaparComillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & EscaparComillas(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & EscaparComillas(TextBox2.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & EscaparComillas(TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & EscaparComillas(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & EscaparComillas(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & EscaparComillas(TextBox4.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & EscaparComillas(TextBox5.Text) & "' AND L.NUMLINEA <= '" & EscaparComillas(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & EscaparComillas(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & EscaparComillas(TextBox6.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & EscaparComillas(TextBox7.Text) & "' AND R.NUMRUBRO <= '" & EscaparComillas(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & EscaparComillas(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & EscaparComillas(TextBox8.Text) & "' "
        End If
        ' Currency uses the M alias and the customer type uses T. These aliases must match the
        ' query that receives condicion.
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion & "AND M.NUMMONEDA >= '" & EscaparComillas(TextBox15.Text) & "' AND M.NUMMONEDA <= '" & EscaparComillas(TextBox16.Text) & "' "
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0 Then
            condicion = condicion & "AND M.NUMMONEDA >= '" & EscaparComillas(TextBox15.Text) & "'"
        End If
        If TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion & "AND M.NUMMONEDA <= '" & EscaparComillas(TextBox16.Text) & "' "
        End If
        ' Products are filtered on CODIGOBARRA, the same column the Validated handlers and the
        ' lookup use for the product boxes.
        If TextBox17.Text.Length <> 0 And TextBox18.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & EscaparComillas(TextBox17.Text) & "' AND P.CODIGOBARRA <= '" & EscaparComillas(TextBox18.Text) & "' "
        End If
        If TextBox17.Text.Length <> 0 And TextBox18.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & EscaparComillas(TextBox17.Text) & "'"
        End If
        If TextBox17.Text.Length = 0 And TextBox18.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & EscaparComillas(TextBox18.Text) & "' "
        End If
        If TextBox19.Text.Length <> 0 And TextBox20.Text.Length <> 0 Then
            condicion = condicion & "AND T.NUMTIPOCLIENTE >= '" & EscaparComillas(TextBox19.Text) & "' AND T.NUMTIPOCLIENTE <= '" & EscaparComillas(TextBox20.Text) & "' "
        End If
        If TextBox19.Text.Length <> 0 And TextBox20.Text.Length = 0 Then
            condicion = condicion & "AND T.NUMTIPOCLIENTE >= '" & EscaparComillas(TextBox19.Text) & "'"
        End If
        If TextBox19.Text.Length = 0 And TextBox20.Text.Length <> 0 Then
            condicion = condicion & "AND T.NUMTIPOCLIENTE <= '" & EscaparComillas(TextBox20.Text) & "' "
        End If

    End Sub

    ''' <summary>
    ''' Builds the report from informe.InfListaPrecioTelefonia and binds it to a new infListaPrecios
    ''' instance. The data source gets the description labels as captions, the PRODUCTO1 to
    ''' PRODUCTO3 names, the title flag, tipo, condicion and orden.
    ''' </summary>
    Private Sub infListaPrecio()

        Dim canTitulos As Byte
        ' 1 repeats the title on every page and 0 does not, following FlatCheckBox1.
        If FlatCheckBox1.Checked = True Then
            canTitulos = 1
        Else
            canTitulos = 0
        End If
        Ver = New VerInformes
        reporte = New Reportes.infListaPrecios
        ' The caption order does not follow the textbox numbering. It is branch, product (Label34,
        ' Label36), FAMILIA, LINEA, RUBRO, customer type, then currency, and it must stay in step
        ' with the parameter order of InfListaPrecioTelefonia.
        reporte.SetDataSource( _
        informe.InfListaPrecioTelefonia( _
        Label2.Text, _
        Label4.Text, _
        Label34.Text, _
        Label36.Text, _
        Label6.Text, _
        Label8.Text, _
        Label10.Text, _
        Label12.Text, _
        Label14.Text, _
        Label16.Text, _
        Label38.Text, _
        Label40.Text, _
        Label30.Text, _
        Label32.Text, _
        PRODUCTO1, _
        PRODUCTO2, _
        PRODUCTO3, _
        canTitulos, _
        tipo, _
        condicion, _
        orden _
        ))
        ' The viewer opens maximized and non-modal, with the group tree hidden. Each Mostrar
        ' creates a new viewer and report, so several report windows can be open at once.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' ArmarOrden's Select Case matches these item strings literally, so renaming one here needs
    ''' the same change there.
    ''' </summary>
    Private Sub cargarcombobox()

        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CODIGO")
        FlatComboBox3.Items.Add("DESCRIPCION")

    End Sub

End Class
