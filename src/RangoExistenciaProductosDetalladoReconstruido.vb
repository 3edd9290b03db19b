' Builds a Windows form that collects range filters for branch, product, three product groupings,
' business line and entry date, then shows a detailed stock report in a Crystal Reports viewer or
' exports the same data to an Excel sheet. On load it sets captions, clears the inputs and
' restores window state and gradient colors from ElriVo.xml, and it writes them back when it
' closes. Each paired text box accepts only characters found in StringCadena, opens a lookup on
' '*' and moves focus on Enter or the arrow keys. Both output buttons run Validaciones, then
' ArmarCondicion and ArmarOrden, which fill the condicion, orden and tipo fields that the data
' call then reads, so that order must hold.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Public Class RangoExistenciaProductosDetalladoReconstruido
    Dim i As Integer
    ''' <summary>
    ''' SQL filter text rebuilt by ArmarCondicion on each button click. It is either empty or a run
    ''' of fragments that each begin with AND, and both the report and the Excel export pass it to
    ''' the same data call.
    ''' </summary>
    Dim condicion As String
    Dim condicionSucursal As String
    ''' <summary>
    ''' Extra sort column set by ArmarOrden. It begins with a comma, or is empty when no order item
    ''' is selected.
    ''' </summary>
    Dim orden As String
    ''' <summary>
    ''' 1 when RadioButton2 is checked and 0 otherwise, set by ArmarOrden and passed unchanged to
    ''' the data call.
    ''' </summary>
    Dim tipo As Integer
    Dim canDecimales As Integer
    ''' <summary>
    ''' Color names of the two gradient pickers, captured at load and on each color change, and
    ''' written to ElriVo.xml on closing.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Holds the DataSet from the last Excel export. The report path does not use it.
    ''' </summary>
    Dim ds As New DataSet
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once with the new colors. The names stored below are what RangoExistenciaProductosDetalladoReconstruido_Closing saves.
        Me.Refresh()

        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub 'ColorChanged

    ''' <summary>
    ''' Replaces the default background fill with a diagonal gradient between the two picker colors.
    ''' The base method is never called, so no solid background is painted underneath.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim GradientBrush As System.Drawing.Brush

        Try

            ' ForwardDiagonal runs from the top-left corner to the bottom-right corner of the
            ' current client rectangle, so the gradient depends on the form size.
            GradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(GradientBrush, Me.ClientRectangle)

        Catch ex As Exception

            ' It is possible that if the user chooses the same color for each
            ' begin and end color, the LinearGradientBrush constructor will throw
            ' an exception because the begin and end points are the same.
            ' This is a simple catch-all that could be added to but for now is blank.

        Finally
            ' If the brush constructor throws, GradientBrush is never assigned, and this check
            ' keeps Dispose from running on Nothing.
            If Not GradientBrush Is Nothing Then
                GradientBrush.Dispose()
            End If

        End Try

    End Sub 'OnPaintBackground

    ''' <summary>
    ''' The gradient is sized to the client rectangle, so a resize must repaint the whole form or
    ''' the old gradient would stay stretched to the previous size.
    ''' </summary>
    Private Sub RangoExistenciaProductosDetalladoReconstruido_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the ElriVo.xml file stored beside the assembly. The form's name as the key holds the
    ''' window state ("1" means maximized). The name plus "Color1" or "Color2" holds the gradient
    ''' colors.
    ''' </summary>
    Private Sub Configuraciones()

        Dim archivo As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim direccion As String = archivo.Location
        direccion = IO.Path.GetDirectoryName(direccion)
        Dim info As New System.IO.FileInfo(direccion & "\ElriVo.xml")
        Dim xmlarchivo As New System.Xml.XmlDocument
        ' With no resolver, loading the document does not fetch external DTDs or entities.
        xmlarchivo.XmlResolver = Nothing
        ' A missing ElriVo.xml makes Load throw. Nothing catches it here, so the exception rises
        ' into the form's Load handler.
        xmlarchivo.Load(info.FullName)

        ' If the configuration or Usuario element is absent, the indexer returns Nothing and For
        ' Each throws. Children that are not "add" elements, such as comments, are skipped below.
        For Each elemento As System.Xml.XmlNode In xmlarchivo("configuration")("Usuario")
            If elemento.Name = "add" Then
                ' GetNamedItem returns Nothing when an add element has no key attribute, so such
                ' an element makes .Value throw.
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If elemento.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    ' ColorGuardado returns a color with all channels zero for text that is neither
                    ' a known name nor hex.
                    TopLeftColor.Color = ColorGuardado(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
        ' The names are read back from the pickers after any saved values were applied, so Closing
        ' writes the same names even if the user never changes a color.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Writes the current window state and the captured color names into ElriVo.xml. Only add
    ''' entries that already exist for this form's keys are updated, and keys that are not found are
    ''' not created.
    ''' </summary>
    Private Sub RangoExistenciaProductosDetalladoReconstruido_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim archivo As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim direccion As String = archivo.Location
        direccion = IO.Path.GetDirectoryName(direccion)
        Dim info As New System.IO.FileInfo(direccion & "\ElriVo.xml")
        Dim xmlarchivo As New System.Xml.XmlDocument
        xmlarchivo.XmlResolver = Nothing
        xmlarchivo.Load(info.FullName)

        For Each elemento As System.Xml.XmlNode In xmlarchivo("configuration")("Usuario")
            If elemento.Name = "add" Then
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Any state other than Maximized, including Minimized, is stored as "0".
                    ' Configuraciones maps "0" back to Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        elemento.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elemento.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    ' Stores the names captured at load or in ColorChanged, not names read from the
                    ' pickers at close time. Color.Name is a known name such as Moccasin, or a hex ARGB
                    ' string for a color with no name.
                    elemento.Attributes.GetNamedItem("value").Value = Color1
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    elemento.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves the whole document to the same path, so entries that belong to other forms are
        ' written back unchanged.
        xmlarchivo.Save(info.FullName)

    End Sub

    ''' <summary>
    ''' Closes the form on Esc (27). It is attached to the form's KeyPress in Texto, not through
    ''' Handles.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns every filter to its starting state. Range boxes and their description labels are
    ''' cleared, both lists are reloaded with default selections, and all options are re-checked.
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
        Label25.Text = ""
        Label26.Text = ""

        ' Fecha1 is left empty, so by default there is no lower entry-date bound. Fecha2 and
        ' Fecha3 are set to today's date.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Me.Fecha2.Text = Now.ToShortDateString

        Fecha3.ResetText()
        Me.Fecha3.Text = Now.ToShortDateString

        ' Resets the shared lookup key to "0". The KeyPress handlers treat a zero key after
        ' Buscar_Tabla as "nothing picked", so a stale key from an earlier lookup does not carry
        ' over.
        Campo_clave_tablas = CStr(0)
        Try
            ' The lists are refilled first so the indexes below exist. Index 0 of FlatComboBox3 is
            ' "CODIGO" and index 3 of FlatComboBox1 is "CERO", in the order cargarcombobox adds
            ' them. Any exception is swallowed, so the check boxes below are still reset.
            cargarcombobox()
            FlatComboBox3.SelectedIndex = 0
            FlatComboBox1.SelectedIndex = 3
        Catch exp As Exception
        End Try
        FlatCheckBox1.Checked = True
        FlatCheckBox2.Checked = True
        FlatCheckBox3.Checked = True
        FlatCheckBox4.Checked = True
        FlatCheckBox5.Checked = True
        RadioButton1.Checked = True
        RadioButton3.Checked = True

        ' TextBox9, the first branch box, is where the Enter-key focus chain starts.
        TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Sets every caption. PRODUCTO1, PRODUCTO2 and PRODUCTO3 are shared names for the three
    ''' product groupings, reused in the labels, in the "Corte por" check boxes and in the lookup
    ''' titles.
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
        Label41.Text = "Desde Ingreso"
        Label43.Text = "Hasta Ingreso"
        Label45.Text = "Orden"
        Label22.Text = "Existencia"
        Label23.Text = "Desde Línea Negocio"
        Label24.Text = "Hasta Línea Negocio"

        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        GroupBox2.Text = "Corte por"
        FlatCheckBox2.Text = PRODUCTO1
        FlatCheckBox3.Text = PRODUCTO2
        FlatCheckBox4.Text = PRODUCTO3

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        ' Texto runs once, from Load, so Salir is subscribed once. Each further call to Texto
        ' would add another subscription.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Captions come first, then defaults and event wiring. Configuraciones runs last so the saved
    ''' window state and colors override the values set by the designer.
    ''' </summary>
    Private Sub RangoExistenciaProductosDetalladoReconstruido_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Validation must pass before the filter and order are built, because
    ''' infRangoExistenciaDetallado reads condicion, orden and tipo directly from the fields.
    ''' </summary>
    Private Sub cmdMostrar_Click(sender As Object, e As EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            infRangoExistenciaDetallado()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(sender As Object, e As EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Filters keystrokes for the lower product code. The same pattern is repeated for every range
    ''' box, changing only the lookup table and the focus target.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' A character missing from StringCadena is zeroed and suppressed. Because the '*' test
        ' comes afterwards, the lookup opens only if '*' itself is in StringCadena.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' Opens the product search. Its results come back through the shared
            ' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas variables.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            ' A zero key leaves the box unchanged. Otherwise the box's Tag keeps the key, its Text
            ' shows the visible number and the label shows the description.
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        ' Setting Handled keeps zeroed characters, including '*', from reaching the text box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox11.Focus()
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

    ''' <summary>
    ''' Lower bound for the first grouping, looked up in FAMILIA and filtered on F.NUMFAMILIA by
    ''' ArmarCondicion.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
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

    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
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
    ''' Lower bound for the second grouping, looked up in LINEA and filtered on L.NUMLINEA.
    ''' </summary>
    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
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

    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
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
    ''' Lower bound for the third grouping, looked up in RUBRO and filtered on R.NUMRUBRO.
    ''' </summary>
    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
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

    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter leaves the last grouping box for the first date field.
                Fecha1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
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

    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The branch boxes test the key as text, so only the exact string "0" counts as no
            ' selection. The other boxes convert with CDbl, where for example "0.0" is also zero.
            If Campo_clave_tablas <> "0" Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter goes from the upper branch box to the lower product box, which links the
                ' branch pair into the main chain.
                TextBox1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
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
    ''' Lower bound for business line, looked up in LINEANEGOCIO and filtered on LN.NUMLINEANEGOCIO.
    ''' </summary>
    Private Sub TextBox11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox11.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Linea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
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

    Private Sub TextBox12_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox12.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter continues from the business-line pair to the first grouping box.
                TextBox3.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Linea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label26.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.FlatComboBox3.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter advances to Fecha2, and '*' shows the control's own Mensaje text. Handled is never set
    ''' here, so every character still reaches the date control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.Fecha2.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Me.Fecha1.Mensaje)
        End If


    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.Fecha3.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Me.Fecha2.Mensaje)
        End If


    End Sub

    ''' <summary>
    ''' Enter jumps to cmdMostrar, and '*' resets the order to its first item, "CODIGO".
    ''' </summary>
    Private Sub FlatComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox3.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If KeyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Me.FlatComboBox3.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Up and Down follow the same sequence as Enter, in both directions. Handled stops the box
    ''' from also processing the arrow key.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from the first branch box goes to Fecha2. Down from Fecha3 returns here, which closes the
    ''' arrow-key ring.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs after focus leaves the box and validation succeeds. descripcion_rango receives the box,
    ''' its label, the code column, the table, the description column and EmpCodigo, and its
    ''' returned text goes to Mensaje.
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

    Private Sub TextBox11_Validated(sender As Object, e As EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label25, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub

    Private Sub TextBox12_Validated(sender As Object, e As EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label26, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Me.Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Me.Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Rejects a range whose upper bound is below its lower bound, checking a pair only when both
    ''' boxes are filled. On failure it shows a message, focuses a box and returns False before any
    ''' later pair is checked.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
            ' The codes are compared as text, not numbers, so for example "9" counts as greater
            ' than "10".
            If Me.TextBox2.Text < Me.TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox2.Focus()
                Return False
            End If
        End If
        If Me.TextBox11.Text.Length <> 0 And Me.TextBox12.Text.Length <> 0 Then
            If Me.TextBox12.Text < Me.TextBox11.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox12.Focus()
                Return False
            End If
        End If
        If Me.TextBox3.Text.Length <> 0 And Me.TextBox4.Text.Length <> 0 Then
            If Me.TextBox4.Text < Me.TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox4.Focus()
                Return False
            End If
        End If
        If Me.TextBox5.Text.Length <> 0 And Me.TextBox6.Text.Length <> 0 Then
            If Me.TextBox6.Text < Me.TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox6.Focus()
                Return False
            End If
        End If
        If Me.TextBox7.Text.Length <> 0 And Me.TextBox8.Text.Length <> 0 Then
            If Me.TextBox8.Text < Me.TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox8.Focus()
                Return False
            End If
        End If
        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length <> 0 Then
            If Me.TextBox10.Text < Me.TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox9.Focus()
                Return False
            End If
        End If
        ' Dates are compared through FechaDate, not as text, and only when both FechaCadena values
        ' are filled. Fecha3 is not checked.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Me.Fecha2.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value stays inside a SQL string literal: O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Builds condicion from the six code ranges and the entry-date range. It is reset first, so
    ''' repeated clicks do not pile up fragments.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        ' Each pair yields one of three shapes: both bounds, lower only or upper only. Two empty
        ' boxes add nothing. For example, "100" in TextBox1 with TextBox2 empty gives "AND
        ' P.CODIGOBARRA >= '100'".
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
            Me.condicion = condicion & "AND P.CODIGOBARRA >= '" & Comillas(Me.TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & Comillas(Me.TextBox2.Text) & "' "
        End If
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & Comillas(Me.TextBox1.Text) & "'"
        End If
        If Me.TextBox1.Text.Length = 0 And Me.TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & Comillas(Me.TextBox2.Text) & "' "
        End If

        If Me.TextBox11.Text.Length <> 0 And Me.TextBox12.Text.Length <> 0 Then
            Me.condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & Comillas(Me.TextBox11.Text) & "' AND LN.NUMLINEANEGOCIO <= '" & Comillas(Me.TextBox12.Text) & "' "
        End If
        If Me.TextBox11.Text.Length <> 0 And Me.TextBox12.Text.Length = 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & Comillas(Me.TextBox11.Text) & "'"
        End If
        If Me.TextBox11.Text.Length = 0 And Me.TextBox12.Text.Length <> 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO <= '" & Comillas(Me.TextBox12.Text) & "' "
        End If


        If Me.TextBox3.Text.Length <> 0 And Me.TextBox4.Text.Length <> 0 Then
            Me.condicion = condicion & "AND F.NUMFAMILIA >= '" & Comillas(Me.TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & Comillas(Me.TextBox4.Text) & "' "
        End If
        If Me.TextBox3.Text.Length <> 0 And Me.TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & Comillas(Me.TextBox3.Text) & "'"
        End If
        If Me.TextBox3.Text.Length = 0 And Me.TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & Comillas(Me.TextBox4.Text) & "' "
        End If

        If Me.TextBox5.Text.Length <> 0 And Me.TextBox6.Text.Length <> 0 Then
            Me.condicion = condicion & "AND L.NUMLINEA >= '" & Comillas(Me.TextBox5.Text) & "' AND L.NUMLINEA <= '" & Comillas(Me.TextBox6.Text) & "' "
        End If
        If Me.TextBox5.Text.Length <> 0 And Me.TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & Comillas(Me.TextBox5.Text) & "'"
        End If
        If Me.TextBox5.Text.Length = 0 And Me.TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & Comillas(Me.TextBox6.Text) & "' "
        End If

        If Me.TextBox7.Text.Length <> 0 And Me.TextBox8.Text.Length <> 0 Then
            Me.condicion = condicion & "AND R.NUMRUBRO >= '" & Comillas(Me.TextBox7.Text) & "' AND R.NUMRUBRO <= '" & Comillas(Me.TextBox8.Text) & "' "
        End If
        If Me.TextBox7.Text.Length <> 0 And Me.TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & Comillas(Me.TextBox7.Text) & "'"
        End If
        If Me.TextBox7.Text.Length = 0 And Me.TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & Comillas(Me.TextBox8.Text) & "' "
        End If
        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length <> 0 Then
            Me.condicion = condicion & "AND S.NUMSUCURSAL >= '" & Comillas(Me.TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & Comillas(Me.TextBox10.Text) & "' "
        End If
        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & Comillas(Me.TextBox9.Text) & "'"
        End If
        If Me.TextBox9.Text.Length = 0 And Me.TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & Comillas(Me.TextBox10.Text) & "' "
        End If
        ' The lower day starts at 00:00:00 and the upper day ends at 23:59:59, so both end days
        ' are included in full. The date text is inserted as given, without Comillas.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            Me.condicion = condicion & "AND P.FECHAINGRESO  >= CAST('" & Me.Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND P.FECHAINGRESO <= CAST('" & Me.Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND P.FECHAINGRESO >= CAST('" & Me.Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND P.FECHAINGRESO <= CAST('" & Me.Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
    End Sub

    ''' <summary>
    ''' Maps the chosen order text to a sort column for the data call. orden is reset first, and if
    ''' nothing is selected it stays empty.
    ''' </summary>
    Private Sub ArmarOrden()
        orden = ""
        ' SelectedItem is compared with the exact texts added in cargarcombobox, so renaming an
        ' item there means changing it here too.
        Select Case Me.FlatComboBox3.SelectedItem
            Case "CODIGO"
                orden = ", CODIGO"
            Case "DESCRIPCION"
                orden = ", DESCRIPCION"
            Case "FECHA DE INGRESO"
                orden = ", ORDENFECHAINGRESO"
        End Select
        If Me.RadioButton2.Checked Then tipo = 1 Else tipo = 0
    End Sub

    ''' <summary>
    ''' Turns the check boxes into 1/0 flags, loads the data through informe and shows the Crystal
    ''' report in a maximized viewer.
    ''' </summary>
    Private Sub infRangoExistenciaDetallado()
        Dim sum, cat, linn, fecCorte As Byte
        Dim corte As Integer

        If Me.FlatCheckBox1.Checked Then sum = 1 Else sum = 0
        If Me.FlatCheckBox2.Checked Then cat = 1 Else cat = 0
        If Me.FlatCheckBox3.Checked Then linn = 1 Else linn = 0
        If Me.FlatCheckBox4.Checked Then fecCorte = 1 Else fecCorte = 0
        ' corte is 0 when RadioButton3 is checked and 1 otherwise. Limpiar checks RadioButton3, so
        ' 0 is the default.
        If Me.RadioButton3.Checked Then corte = 0 Else corte = 1

        ' A new viewer and a new report object are created on each click, so each click opens
        ' another window.
        Ver = New VerInformes
        reporte = New Reportes.infExistenciaDetalladoReconstruido
        ' tipo is 1 for numeric order (RadioButton2), as ArmarOrden set it.
        reporte.SetDataSource(informe.infRangoExistenciaDetalladoReconstruido(Label18.Text, Label20.Text, Label2.Text, Label4.Text, PRODUCTO1, Label6.Text, Label8.Text, Label25.Text, Label26.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, Label14.Text, Label16.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, sum, condicion, orden, tipo, cat, linn, fecCorte, Me.FlatCheckBox5.Checked, Fecha3.FechaCadena, corte))
        ' The group tree pane is hidden, and the report fills the viewer's whole area.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' The order of the items matters: Limpiar selects by index, and ArmarOrden matches the item
    ''' texts.
    ''' </summary>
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

    Private Sub FlatComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FlatComboBox3.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Passes the same arguments as the report path, so the sheet reflects the same filters. It
    ''' relies on cmdExcel_Click having just run ArmarCondicion and ArmarOrden.
    ''' </summary>
    Private Sub InformeExcel()
        Dim sum, cat, linn, fecCorte As Byte
        Dim corte As Integer

        If Me.FlatCheckBox1.Checked = True Then sum = 1 Else sum = 0
        If Me.FlatCheckBox2.Checked = True Then cat = 1 Else cat = 0
        If Me.FlatCheckBox3.Checked = True Then linn = 1 Else linn = 0
        If Me.FlatCheckBox4.Checked = True Then fecCorte = 1 Else fecCorte = 0
        If Me.RadioButton3.Checked = True Then corte = 0 Else corte = 1

        Dim fileName As String = ""
        ' If the dialog is cancelled, fileName stays empty, so a message is shown and no data is
        ' queried.
        If dlExportar.ShowDialog() = DialogResult.OK Then
            fileName = dlExportar.FileName
        End If
        If fileName = "" Then
            'Mensaje de salida
            Mensaje("No ha Seleccionado directorio para exportar")
        Else
            ds = informe.infRangoExistenciaDetalladoReconstruido(Label18.Text, Label20.Text, Label2.Text, Label4.Text, PRODUCTO1, Label6.Text, Label8.Text, Label25.Text, Label26.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, Label14.Text, Label16.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, sum, condicion, orden, tipo, cat, linn, fecCorte, Me.FlatCheckBox5.Checked, Fecha3.FechaCadena, corte)
            CreaObjetoExcel(ds, fileName)
        End If
    End Sub

    ''' <summary>
    ''' Starts Excel through COM and writes one header row plus one row per record of the Detalle
    ''' table, sorted by branch and then by Campo1.
    ''' </summary>
    Public Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)

        Dim dt As DataTable = New DataTable()
        Dim appExcel As Excel.Application
        Dim libro As Excel.Workbook
        Dim hoja As Excel.Worksheet


        ' CreateObject starts a new Excel instance, and the workbook gets a default first sheet
        ' that receives all the data.
        appExcel = CType(CreateObject("Excel.Application"), Excel.Application)
        libro = appExcel.Workbooks.Add()
        hoja = CType(libro.Worksheets(1), Excel.Worksheet)
        Dim fila As Long = 1
        hoja.Cells(fila, 1) = "Deposito Nº"
        hoja.Cells(fila, 2) = "Nombre Deposito"
        hoja.Cells(fila, 3) = "Sucursal"
        hoja.Cells(fila, 4) = "Articulo"
        hoja.Cells(fila, 5) = "Descripcion"
        hoja.Cells(fila, 6) = "SERIE"
        hoja.Cells(fila, 7) = "Cantidad"
        ' Sorting the DefaultView leaves the table's rows in place; the loop below reads them in
        ' view order. Table lookup by name is case-insensitive, so "Detalle" and "detalle" refer
        ' to the same table.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo15,campo1"

        ' Data rows start at row 2, under the headers. With three records, fila takes the values
        ' 2, 3 and 4.
        For a As Long = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            fila = fila + 1
            hoja.Cells(fila, 1) = dsEx.Tables("detalle").DefaultView(a).Item("Campo12")
            hoja.Cells(fila, 2) = dsEx.Tables("detalle").DefaultView(a).Item("Campo10")
            hoja.Cells(fila, 3) = dsEx.Tables("detalle").DefaultView(a).Item("Campo15")
            hoja.Cells(fila, 4) = dsEx.Tables("detalle").DefaultView(a).Item("Campo7")
            hoja.Cells(fila, 5) = dsEx.Tables("detalle").DefaultView(a).Item("Campo8")
            ' Column 6 is formatted as text before each serial is written, so values such as
            ' leading-zero serials are kept as typed instead of being turned into numbers.
            hoja.Columns(6).NumberFormat = "@"
            hoja.Cells(fila, 6) = dsEx.Tables("detalle").DefaultView(a).Item("campo16")
            hoja.Cells(fila, 7) = dsEx.Tables("detalle").DefaultView(a).Item("Numero1")
        Next

        ' Excel is shown before saving, and the instance is left open for the user with the saved
        ' workbook.
        hoja.Application.Visible = True ' Hace visible la hoja de calculo
        hoja.SaveAs(fileName) 'grabar el archivo

    End Sub

    ''' <summary>
    ''' Follows the same order as cmdMostrar_Click, because InformeExcel reads the fields that
    ''' ArmarCondicion and ArmarOrden fill.
    ''' </summary>
    Private Sub cmdExcel_Click(sender As Object, e As EventArgs) Handles cmdExcel.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            InformeExcel()
        End If
    End Sub

    Private Sub Fecha2_TextChanged(sender As Object, e As EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Fecha3_TextChanged(sender As Object, e As EventArgs) Handles Fecha3.TextChanged

    End Sub
    ''' <summary>
    ''' Enter from the last date field goes to cmdMostrar, and '*' shows Fecha3's message text.
    ''' </summary>
    Private Sub Fecha3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Me.Fecha3.Mensaje)
        End If


    End Sub
    ''' <summary>
    ''' Down wraps to the first branch box, which closes the focus ring. Up returns to Fecha2.
    ''' </summary>
    Private Sub Fecha3_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
End Class
