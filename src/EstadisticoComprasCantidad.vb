' Runs a Windows Forms screen that collects from/to ranges for branch, business line, three
' product groupings, product barcode and purchase date, and then opens a purchase-quantity report
' in a Crystal Reports viewer. On Load it sets the captions, resets the fields to their defaults
' and then reads the saved window state and gradient colours, and Closing writes those same XML
' entries back. Each code box accepts only characters found in StringCadena and moves focus on
' Enter and on the arrow keys. Typing "*" in a code box opens a lookup that fills the box, its Tag
' and a description label. Mostrar runs Validaciones, then ArmarCondicion fills the shared
' condicion field, and then infEstadisticoCompras sends that field, the labels and the dates to
' the report data source.
Imports vb = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System
Imports System.IO
Imports System.Xml

''' <summary>
''' Purchase quantity statistics screen. It collects from and to ranges, checks them, builds an SQL
''' filter string and opens the Crystal report. The window state and the background gradient colours
''' persist per user in ElriVo.xml.
''' </summary>
Public Class EstadisticoComprasCantidad
    Private i As Integer
    ''' <summary>
    ''' SQL filter text that ArmarCondicion rebuilds from empty on every Mostrar click and that only
    ''' infEstadisticoCompras reads, so the two must run in that order for the report to see the
    ''' current ranges.
    ''' </summary>
    Private condicion As String
    Private orden As String
    ''' <summary>
    ''' These are colour names written to ElriVo.xml on close and set only in ColorChanged.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String


#Region "Configuraciones Iniciales"

    ''' <summary>
    ''' Refresh repaints the background with the new colours. The two names are kept for EstadisticoComprasCantidad_Closing,
    ''' which writes them back to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color.Name gives a known colour name such as Moccasin for the designer defaults.
        ' Configuraciones turns it back into a colour with ColorGuardado, which reads a hex name
        ' such as ff123456 as an ARGB value.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient that runs from TopLeftColor at the
    ''' upper-left corner to BottomRightColor at the lower-right. The base method is not called, so
    ''' this gradient is the only background drawn. The pickers are read directly on each paint, so
    ''' a new colour shows up as soon as Refresh is called.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim backBrush As Brush = Nothing
        Try
            ' The brush is sized from ClientRectangle on every paint. A zero-width or zero-height
            ' client area, as when the form is minimized, makes the LinearGradientBrush
            ' constructor throw, and the Catch then skips painting for that pass.
            backBrush = _
                    New _
                    System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, _
                                                                 BottomRightColor.Color, _
                                                                 System.Drawing.Drawing2D.LinearGradientMode. _
                                                                     ForwardDiagonal)
            e.Graphics.FillRectangle(backBrush, Me.ClientRectangle)
        Catch ex As Exception

        Finally
            ' A new GDI+ brush is created on every paint, so it is disposed in Finally. This also
            ' runs when FillRectangle throws, so brushes do not build up across repaints.
            If Not backBrush Is Nothing Then backBrush.Dispose()
        End Try
    End Sub

    Private Sub EstadisticoComprasCantidad_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The gradient is stretched to ClientRectangle, so the whole surface must be repainted
        ' after a size change. Without this, only the newly exposed strips would repaint, each
        ' with a gradient computed for the new size, and they would not match the old pixels.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' This reads the per-user window state and colours from ElriVo.xml in the executable's
    ''' folder. Entries are "add" nodes under configuration/Usuario, keyed by the form name, the
    ''' form name plus "Color1", and the form name plus "Color2". A missing file, a missing section
    ''' or an "add" node without key or value throws.
    ''' </summary>
    Private Sub Configuraciones()
        Dim sRuta, sDir As String
        Dim oNodoUsuario, oNodo As XmlNode
        ' The path comes from the running assembly's location, not from the working directory, so
        ' the settings file must sit beside the executable.
        sRuta = Reflection.Assembly.GetExecutingAssembly.Location
        sDir = sRuta
        sDir = System.IO.Path.GetDirectoryName(sRuta)
        Dim oArchivo As New System.IO.FileInfo(sDir & "\ElriVo.xml")

        Dim oXmlCongif As Xml.XmlDocument
        oXmlCongif = New Xml.XmlDocument
        oXmlCongif.Load(oArchivo.FullName)

        oNodoUsuario = oXmlCongif("configuration")
        ' The XmlNode indexer returns the first child element named Usuario. Entries placed in any
        ' later Usuario element are never read here and never updated on Closing.
        For Each oNodo In oNodoUsuario("Usuario")
            If oNodo.Name = "add" Then
                ' The three checks are separate Ifs, but the keys differ, so at most one can match
                ' a given node. If the same key appears twice, the later node is applied last and
                ' wins.
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact text "1" maximizes the form. "0" or any other value gives
                    ' Normal, so a minimized state is never restored from the file.
                    If oNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The saved text is turned back into a colour by ColorGuardado. Because
                    ' Configuraciones runs after Limpiar in Load, a saved colour replaces the
                    ' designer colour before the first paint.
                    Me.TopLeftColor.Color = ColorGuardado(oNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(oNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only entries that already exist in the file are updated; missing keys are never added, so a
    ''' form with no entries in ElriVo.xml saves nothing. The whole document is saved back over the
    ''' same file.
    ''' </summary>
    Private Sub EstadisticoComprasCantidad_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim sRuta, sDir As String
        Dim oNodoUsuario, oNodo As XmlNode
        ' The path is resolved exactly as in Configuraciones, so the file that gets updated is the
        ' same one that was read at Load.
        sRuta = Reflection.Assembly.GetExecutingAssembly.Location
        sDir = sRuta
        sDir = System.IO.Path.GetDirectoryName(sRuta)
        Dim oArchivo As New System.IO.FileInfo(sDir & "\ElriVo.xml")

        Dim oXmlCongif As Xml.XmlDocument
        oXmlCongif = New Xml.XmlDocument
        oXmlCongif.Load(oArchivo.FullName)

        oNodoUsuario = oXmlCongif("configuration")
        ' This is the same walk over the first Usuario element as in Configuraciones. Each
        ' matching key has its value attribute overwritten in memory before the single save below.
        For Each oNodo In oNodoUsuario("Usuario")
            If oNodo.Name = "add" Then
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimized window counts as not maximized, so it is stored as "0" and
                    ' reopens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        oNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 hold the names recorded by the most recent ColorChanged.
                    ' The value written here therefore follows the picker's last change in this
                    ' session.
                    oNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    oNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' Saving rewrites the whole document over the same file. Entries for other forms are
        ' written back exactly as they were loaded.
        oXmlCongif.Save(oArchivo.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Para que los formularios se cierren apretando escape
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 27 is the Escape character code. Close raises Closing, so leaving with Escape also saves
        ' the window state and colours.
        If (KeyAscii = 27) Then
            Me.Close()
        End If
    End Sub

    Private Sub Limpiar()
        ' Each range has a desde/hasta text box pair, and each box has its own description label.
        ' The labels are cleared together with the boxes because infEstadisticoCompras passes the
        ' label texts to the report, and stale descriptions would otherwise travel into a later
        ' report.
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
        Label23.Text = ""
        Label24.Text = ""

        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()

        ' The default range is the current calendar year, which passes the same-year rule in
        ' Validaciones.
        Me.Fecha1.Text = CDate("01/01/" & CStr(Now.Year)).ToShortDateString
        ' The end date is built with New Date instead of being parsed, so it does not depend on
        ' the culture's day/month order. Both dates are written back as the culture's short date
        ' text.
        Me.Fecha2.Text = New Date(Now.Year, 12, 31).ToShortDateString
        ' These defaults map to vtitulo = 1 and vorden = 0 in infEstadisticoCompras: a title on
        ' every page and alphabetical order.
        Me.FlatCheckBox1.Checked = True
        Me.RadioButton1.Checked = True
        ' TextBox9 is the first field in both the Enter order and the arrow-key ring, so a cleared
        ' screen starts at the branch range.
        Me.TextBox9.Focus()
    End Sub


    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        ' PRODUCTO1, PRODUCTO2 and PRODUCTO3 give the captions for the familia, línea and rubro
        ' ranges. The same values title the "*" lookups and are passed to the report, so the
        ' captions change with them.
        Label5.Text = "Desde " & PRODUCTO1
        Label7.Text = "Hasta " & PRODUCTO1
        Label9.Text = "Desde " & PRODUCTO2
        Label11.Text = "Hasta " & PRODUCTO2
        Label13.Text = "Desde " & PRODUCTO3
        Label15.Text = "Hasta " & PRODUCTO3
        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"
        Label21.Text = "Desde Línea Negocio"
        Label22.Text = "Hasta Línea Negocio"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' Texto runs once from EstadisticoComprasCantidad_Load. Calling it again would attach Salir a second time.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub EstadisticoComprasCantidad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters. Texto sets the captions and attaches the Escape handler once, Limpiar
        ' then sets the default dates and options, and Configuraciones runs last so the saved
        ' window state and colours win over the designer values.
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

#End Region

#Region "Procedimientos Click"
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Validaciones stops at the first rule that fails, after showing a message and moving
        ' focus. Nothing is built or opened unless every rule passes.
        If Validaciones() Then
            ArmarCondicion()
            infEstadisticoCompras()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

#End Region

#Region "procedimientos Key Press"

    ''' <summary>
    ''' Every code box follows the same key pattern. Characters missing from StringCadena are
    ''' swallowed, Enter moves to the next field, and "*" opens a lookup whose choice fills the box
    ''' text, its Tag and the matching description label.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr is 1-based and returns 0 when the character is absent. A key missing from
        ' StringCadena, such as a letter if StringCadena holds only digits, becomes KeyAscii 0 and
        ' is marked handled below. Enter and "*" work only if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' The Enter order is TextBox9, TextBox10, TextBox3 to TextBox8, TextBox1, TextBox2,
            ' Fecha1, Fecha2 and then cmdMostrar. TextBox11 and TextBox12 join that order only at
            ' TextBox3, while the arrow keys visit them right after TextBox10. Enter itself is not
            ' marked handled.
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
            If KeyAscii = 42 Then
                ' The first five arguments are the table, its description column, its key column,
                ' its number column and the dialog title. The remaining pairs of empty strings
                ' mean no extra columns. The choice comes back through the shared
                ' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of "0" means the lookup closed without a choice, so the box, its Tag and
                ' its label keep their previous values.
                If Not Campo_clave_tablas = "0" Then
                    Me.TextBox9.Tag = Campo_clave_tablas
                    Me.TextBox9.Text = Campo_numero_tablas
                    Me.Label18.Text = Campo_descripcion_tablas
                End If
                ' Setting KeyAscii to 0 makes the check below mark the key handled, so the "*"
                ' that opened the lookup never lands in the text box.
                KeyAscii = 0
            End If
        End If
        ' Marking the event handled is what actually suppresses the character. Setting KeyAscii
        ' alone changes only the local copy.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = "0" Then
                    Me.TextBox10.Tag = Campo_clave_tablas
                    Me.TextBox10.Text = Campo_numero_tablas
                    Me.Label20.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        ' The "*" test sits outside the Else here but behaves the same way as in TextBox9. A "*"
        ' that is missing from StringCadena has already been turned into 0 above, so no lookup
        ' opens.
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", _
                         "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox3.Tag = Campo_clave_tablas
                Me.TextBox3.Text = Campo_numero_tablas
                Me.Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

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
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", _
                         "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox4.Tag = Campo_clave_tablas
                Me.TextBox4.Text = Campo_numero_tablas
                Me.Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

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
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", _
                         "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox5.Tag = Campo_clave_tablas
                Me.TextBox5.Text = Campo_numero_tablas
                Me.Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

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
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", _
                         "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox6.Tag = Campo_clave_tablas
                Me.TextBox6.Text = Campo_numero_tablas
                Me.Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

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
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", _
                         "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox7.Tag = Campo_clave_tablas
                Me.TextBox7.Text = Campo_numero_tablas
                Me.Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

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
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", _
                         "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox8.Tag = Campo_clave_tablas
                Me.TextBox8.Text = Campo_numero_tablas
                Me.Label16.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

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
            ' The product lookup adds two extra column pairs: CODIGOORIGINAL shown as "Código
            ' Original", and FECHAINGRESO formatted with SQL Server CONVERT style 103 (dd/mm/yyyy)
            ' shown as "Ingreso". The returned number is the barcode, matching the CODIGOBARRA
            ' range in ArmarCondicion.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", _
                         "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", _
                         "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox1.Tag = Campo_clave_tablas
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label2.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", _
                         "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", _
                         "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox2.Tag = Campo_clave_tablas
                Me.TextBox2.Text = Campo_numero_tablas
                Me.Label4.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", _
                         "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox11.Tag = Campo_clave_tablas
                Me.TextBox11.Text = Campo_numero_tablas
                Me.Label23.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox3.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", _
                         "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox12.Tag = Campo_clave_tablas
                Me.TextBox12.Text = Campo_numero_tablas
                Me.Label24.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        ' The date boxes are not filtered by StringCadena, and e.Handled is never set here, so
        ' both Enter and "*" still reach the date control after the focus move or the message.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            ' "*" shows the control's own Mensaje text instead of opening a lookup table.
            Mensaje(Me.Fecha1.Mensaje, Nothing)
        End If

    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Me.Fecha2.Mensaje, Nothing)
        End If
    End Sub
#End Region

#Region "Key Down"

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        ' The Up and Down arrows move around a closed ring: TextBox9, TextBox10, TextBox11,
        ' TextBox12, TextBox3 to TextBox8, TextBox1, TextBox2, Fecha1, Fecha2 and back to
        ' TextBox9. Up walks the same ring backwards.
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha2.Focus()
                ' Marking the key handled keeps the text box from also acting on the arrow after
                ' focus has moved.
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox9.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox12.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox3.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox4.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox6.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox7.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox8.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox11.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

#End Region

#Region "Procedimientos Validated"

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Runs once focus has left the box with its input accepted. descripcion_rango receives the
        ' box, its description label, the number column, the table, the description column and
        ' EmpCodigo, and its result goes to Mensaje. The label set here is what
        ' infEstadisticoCompras later passes to the report.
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
        Mensaje(funcion.descripcion_rango(TextBox11, Label23, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label24, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' The date boxes have no table to look up, so their validation only passes the control's
        ' own Mensaje text on.
        Mensaje(Me.Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Me.Fecha2.Mensaje, Nothing)
    End Sub

#End Region

#Region "Validaciones"

    ''' <summary>
    ''' The range rules are checked in this order: branch, business line, familia, línea, rubro,
    ''' barcode, then date order and same year. An empty desde or hasta skips its pair, so one-sided
    ''' ranges always pass.
    ''' </summary>
    Function Validaciones() As Boolean
        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length <> 0 Then
            ' The < here compares text, not numbers. This matches ArmarCondicion, which writes
            ' every code bound as a quoted string literal.
            If Me.TextBox10.Text < Me.TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                ' The branch rule puts focus on the desde box. The later rules put it on the hasta
                ' box of the failing pair.
                Me.TextBox9.Focus()
                Return False
            End If
        End If
        If Me.TextBox11.Text.Length <> 0 And Me.TextBox12.Text.Length <> 0 Then
            If Me.TextBox12.Text < Me.TextBox11.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TextBox12.Focus()
                Return False
            End If
        End If
        If Me.TextBox3.Text.Length <> 0 And Me.TextBox4.Text.Length <> 0 Then
            If Me.TextBox4.Text < Me.TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TextBox4.Focus()
                Return False
            End If
        End If
        If Me.TextBox5.Text.Length <> 0 And Me.TextBox6.Text.Length <> 0 Then
            If Me.TextBox6.Text < Me.TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TextBox6.Focus()
                Return False
            End If
        End If
        If Me.TextBox7.Text.Length <> 0 And Me.TextBox8.Text.Length <> 0 Then
            If Me.TextBox8.Text < Me.TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TextBox8.Focus()
                Return False
            End If
        End If
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
            If Me.TextBox2.Text < Me.TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TextBox2.Focus()
                Return False
            End If
        End If
        ' An empty FechaCadena means no date was given. The comparison itself uses the FechaDate
        ' values, so it orders by date and not by text.
        If Not Me.Fecha1.FechaCadena = "" And Not Me.Fecha2.FechaCadena = "" Then
            If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Me.Fecha2.Focus()
                Return False
            End If
        End If
        If Not Me.Fecha1.FechaCadena = "" And Not Me.Fecha2.FechaCadena = "" Then
            ' The rule demands the same calendar year, not a span of at most twelve months. A
            ' range from December 30 to January 2 of the following year fails, while January 1 to
            ' December 31 of one year, the Limpiar default, passes.
            If Not Me.Fecha1.FechaDate.Year = Me.Fecha2.FechaDate.Year Then
                Mensaje("El rango máximo entre fechas debe ser de un año", Nothing)
                Me.Fecha2.Focus()
                Return False
            End If
        End If
        ' Reaching this point means every filled pair is in order, so cmdMostrar_Click goes on to
        ' build the filter.
        Return True
    End Function


#End Region

#Region "Informes"

    Private Function EscaparComillas(ByVal valor As String) As String
        ' Doubling each single quote keeps a typed value as one SQL string literal. For example,
        ' A'B becomes A''B inside the quotes that ArmarCondicion writes around it.
        Return Replace(valor, "'", "''")
    End Function

    Private Sub ArmarCondicion()
        ' Every clause starts with "AND", so the finished text is a valid SQL condition only when
        ' placed after an existing condition. With every field empty it stays empty and adds no
        ' filter.
        condicion = ""

        ' Each range has three cases. Both bounds filled gives >= and <=, only desde gives >=, and
        ' only hasta gives <=, so one missing side leaves that end open. Both empty adds nothing.
        If Not Me.TextBox1.Text.Length = 0 And Not Me.TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & EscaparComillas(Me.TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & EscaparComillas(Me.TextBox2.Text) & "' "
        End If
        If Not Me.TextBox1.Text.Length = 0 And Me.TextBox2.Text.Length = 0 Then condicion = condicion & "AND P.CODIGOBARRA >= '" & EscaparComillas(Me.TextBox1.Text) & "'"
        If Me.TextBox1.Text.Length = 0 And Not Me.TextBox2.Text.Length = 0 Then condicion = condicion & "AND P.CODIGOBARRA <= '" & EscaparComillas(Me.TextBox2.Text) & "' "

        If Not Me.TextBox11.Text.Length = 0 And Not Me.TextBox12.Text.Length = 0 Then
            ' The aliases P, LN, F, L, R, S and C must match the query that receives condicion
            ' through informe.infEstadisticoComprasCantidad.
            condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & EscaparComillas(Me.TextBox11.Text) & "' AND LN.NUMLINEANEGOCIO <= '" & EscaparComillas(Me.TextBox12.Text) & "' "
        End If
        If Not Me.TextBox11.Text.Length = 0 And Me.TextBox12.Text.Length = 0 Then condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & EscaparComillas(Me.TextBox11.Text) & "'"
        If Me.TextBox11.Text.Length = 0 And Not Me.TextBox12.Text.Length = 0 Then condicion = condicion & "AND LN.NUMLINEANEGOCIO <= '" & EscaparComillas(Me.TextBox12.Text) & "' "

        If Not Me.TextBox3.Text.Length = 0 And Not Me.TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & EscaparComillas(Me.TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & EscaparComillas(Me.TextBox4.Text) & "' "
        End If
        If Not Me.TextBox3.Text.Length = 0 And Me.TextBox4.Text.Length = 0 Then condicion = condicion & "AND F.NUMFAMILIA >= '" & EscaparComillas(Me.TextBox3.Text) & "'"
        If Me.TextBox3.Text.Length = 0 And Not Me.TextBox4.Text.Length = 0 Then condicion = condicion & "AND F.NUMFAMILIA <= '" & EscaparComillas(Me.TextBox4.Text) & "' "

        If Not Me.TextBox5.Text.Length = 0 And Not Me.TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & EscaparComillas(Me.TextBox5.Text) & "' AND L.NUMLINEA <= '" & EscaparComillas(Me.TextBox6.Text) & "' "
        End If
        If Not Me.TextBox5.Text.Length = 0 And Me.TextBox6.Text.Length = 0 Then condicion = condicion & "AND L.NUMLINEA >= '" & EscaparComillas(Me.TextBox5.Text) & "'"
        If Me.TextBox5.Text.Length = 0 And Not Me.TextBox6.Text.Length = 0 Then condicion = condicion & "AND L.NUMLINEA <= '" & EscaparComillas(Me.TextBox6.Text) & "' "

        If Not Me.TextBox7.Text.Length = 0 And Not Me.TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & EscaparComillas(Me.TextBox7.Text) & "' AND R.NUMRUBRO <= '" & EscaparComillas(Me.TextBox8.Text) & "' "
        End If
        If Not Me.TextBox7.Text.Length = 0 And Me.TextBox8.Text.Length = 0 Then condicion = condicion & "AND R.NUMRUBRO >= '" & EscaparComillas(Me.TextBox7.Text) & "'"
        If Me.TextBox7.Text.Length = 0 And Not Me.TextBox8.Text.Length = 0 Then condicion = condicion & "AND R.NUMRUBRO <= '" & EscaparComillas(Me.TextBox8.Text) & "' "

        If Not Me.TextBox9.Text.Length = 0 And Not Me.TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & EscaparComillas(Me.TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & EscaparComillas(Me.TextBox10.Text) & "' "
        End If
        If Not Me.TextBox9.Text.Length = 0 And Me.TextBox10.Text.Length = 0 Then condicion = condicion & "AND S.NUMSUCURSAL >= '" & EscaparComillas(Me.TextBox9.Text) & "'"
        If Me.TextBox9.Text.Length = 0 And Not Me.TextBox10.Text.Length = 0 Then condicion = condicion & "AND S.NUMSUCURSAL <= '" & EscaparComillas(Me.TextBox10.Text) & "' "

        If Not Me.Fecha1.FechaCadena = "" And Not Me.Fecha2.FechaCadena = "" Then
            ' The bounds take in whole days. The desde date is cast at 00:00:00 and the hasta date
            ' at 23:59:59, so purchases made during the hasta day are included.
            condicion = condicion & "AND C.FECHACOMPRA  >= CAST('" & EscaparComillas(Me.Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) AND C.FECHACOMPRA  <= CAST('" & EscaparComillas(Me.Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "
        End If
        If Not Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena = "" Then condicion = condicion & "AND C.FECHACOMPRA >= CAST('" & EscaparComillas(Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) "
        If Me.Fecha1.FechaCadena = "" And Not Me.Fecha2.FechaCadena = "" Then condicion = condicion & "AND C.FECHACOMPRA <= CAST('" & EscaparComillas(Me.Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "

    End Sub

    Private Sub infEstadisticoCompras()
        Dim vtitulo As Byte
        Dim vorden As Byte
        ' vtitulo is 1 when the title should repeat on every page and 0 otherwise, and it is
        ' passed to the data source together with vorden.
        If Me.FlatCheckBox1.Checked Then
            vtitulo = 1
        Else
            vtitulo = 0
        End If
        ' vorden is 0 for alphabetical order (RadioButton1) and 1 for numeric order
        ' (RadioButton2).
        If Me.RadioButton1.Checked Then
            vorden = 0
        Else
            vorden = 1
        End If
        ' A new viewer and a new report object are created on every Mostrar click, so earlier
        ' report windows stay open beside the new one.
        Ver = New VerInformes
        reporte = New Reportes.infEstadisticoComprasCantidad
        ' The description labels, the PRODUCTO captions and the date texts are passed as display
        ' values next to condicion, which carries the actual range filter. CInt rounds
        ' CANDECIMALESCANTIDAD to a whole count of quantity decimals.
        reporte.SetDataSource(informe.infEstadisticoComprasCantidad(Me.Label18.Text, Me.Label20.Text, Principal.PRODUCTO1, Me.Label6.Text, Me.Label8.Text, Me.Label23.Text, Me.Label24.Text, Principal.PRODUCTO2, Me.Label10.Text, Me.Label12.Text, Principal.PRODUCTO3, Me.Label14.Text, Me.Label16.Text, Me.Label2.Text, Me.Label4.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, CInt(CANDECIMALESCANTIDAD), condicion, vtitulo, vorden))
        ' DisplayGroupTree = False hides the viewer's group tree panel, so the report gets the
        ' full width.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        ' Show is not modal, so this form stays usable for another run while the report window is
        ' open.
        Ver.Show()
    End Sub

#End Region


End Class
