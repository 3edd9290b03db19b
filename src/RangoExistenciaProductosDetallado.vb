' Runs a Windows Forms screen that collects from/to ranges for branch, product barcode, supplier,
' business line, three product classification levels and entry date, plus a stock-sign filter, a
' sort order and break options, and produces a detailed stock report. Pressing '*' in a range box
' opens a lookup that fills the code, its key in Tag and its description label, while Enter and
' the arrow keys move along fixed focus paths. The Mostrar and Excel buttons run the same
' sequence: Validaciones, then ArmarCondicion and ArmarOrden fill the fields condicion, orden and
' tipo, which informe.infRangoExistenciaDetallado consumes to return a DataSet. That DataSet goes
' either to a Crystal report or into an Excel sheet. Window state and the two gradient colours are
' read from ElriVo.xml on load and written back on close.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml
Imports System.IO

Public Class RangoExistenciaProductosDetallado
    Inherits System.Windows.Forms.Form


    Dim i As Integer
    ''' <summary>
    ''' SQL filter fragment that ArmarCondicion rebuilds for every Mostrar or Excel request. Each
    ''' clause begins with "AND ", so the string is empty when no filter is set and otherwise has to
    ''' follow an existing condition.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Extra sort column set by ArmarOrden. It starts with a comma so it can be appended to a sort
    ''' list, and it stays empty when no order item is selected.
    ''' </summary>
    Dim orden As String
    ''' <summary>
    ''' Holds 1 when numeric order (RadioButton2) is chosen and 0 for alphabetical order. ArmarOrden
    ''' sets it and it is passed through to the report query.
    ''' </summary>
    Dim tipo As Integer
    Dim canDecimales As Integer
    ''' <summary>
    ''' Colour names for the gradient's two ends. ColorChanged captures them, and they are written
    ''' to the settings file when the form closes.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Holds the last DataSet that InformeExcel fetched for export.
    ''' </summary>
    Dim ds As New DataSet

    ''' <summary>
    ''' Both colour pickers share this handler. The Refresh makes OnPaintBackground redraw the
    ''' gradient with the new colour.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Refrescamos el Control para contener al último color seleccionado...
        Refresh()

        ' The names are kept so RangoExistenciaProductosDetallado_Closing can store them and ColorGuardado can restore them in
        ' Configuraciones.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the background as a diagonal gradient from TopLeftColor to BottomRightColor,
    ''' stretched over the whole client area. Any exception while creating or using the brush is
    ''' swallowed, which leaves the background unpainted instead of raising. A zero-width or
    ''' zero-height client area, as when the form is minimised, makes the brush constructor throw.
    ''' In that case b stays Nothing, which the Finally test guards before calling Dispose.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As  _
        System.Windows.Forms.PaintEventArgs)

        Dim b As Brush

        Try
            ' Create new Brush...
            b = New System.Drawing.Drawing2D.LinearGradientBrush( _
                ClientRectangle, TopLeftColor.Color, _
                BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)

            ' Fill Rectangle...
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch
        Finally
            If Not (b Is Nothing) Then
                b.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is scaled to ClientRectangle, so after a resize the whole form must be
    ''' repainted. Repainting only the newly exposed strips would not rescale the gradient.
    ''' </summary>
    Private Sub RangoExistenciaProductosDetallado_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Applies the saved window state and both gradient colours for this form from ElriVo.xml.
    ''' Entries are matched by key against the form's Name, so keys that are not present leave the
    ''' current values untouched. Load calls this last, so the stored values override the designer
    ''' defaults.
    ''' </summary>
    Private Sub Configuraciones()

        Dim Configuraciones As Assembly = _
        Assembly.GetExecutingAssembly()
        Dim CurrentPath As String = Configuraciones.Location
        Dim Dirconf As String
        Dirconf = CurrentPath
        ' Dirconf first receives the full assembly path and is then replaced by its folder; only
        ' the folder is used.
        Dirconf = Path.GetDirectoryName(CurrentPath)


        ' The settings file ElriVo.xml lives in the same folder as the executing assembly.
        ' Opening and closing the form both fail if the file is missing or unreadable.
        Dim myFile As New FileInfo(Dirconf & "\ElriVo.xml")
        'abre el archivo de configuracion
        Dim myDoc As New XmlDocument
        ' With XmlResolver set to Nothing, Load does not fetch external DTDs or entities
        ' referenced by the file.
        myDoc.XmlResolver = Nothing

        myDoc.Load(myFile.FullName)
        Dim myNode As XmlNode

        ' Walks the children of configuration/Usuario. Item returns Nothing when either element is
        ' absent, so both must exist for the loop to run. The Name test skips children that are
        ' not add elements, such as comments. Each add element needs key and value attributes,
        ' because GetNamedItem is dereferenced directly.
        For Each myNode In myDoc.Item("configuration").Item("Usuario")
            If myNode.Name = "add" Then

                ' The entry keyed by the form's Name holds "1" for maximised and anything else for
                ' normal. The keys Name & "Color1" and Name & "Color2" hold colour names for
                ' ColorGuardado.
                If myNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If myNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If myNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The stored string is passed through ColorGuardado, and the colour it returns
                    ' becomes the top-left end of the gradient.
                    Me.TopLeftColor.Color = ColorGuardado(myNode.Attributes.GetNamedItem("value").Value.ToString)

                End If
                If myNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(myNode.Attributes.GetNamedItem("value").Value.ToString)

                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the current window state and the colour names back into the same entries that
    ''' Configuraciones reads, then saves the file over itself. Only existing add entries are
    ''' updated, so a setting whose key is absent from the file is not stored. A failure to load or
    ''' save the file raises out of this Closing handler.
    ''' </summary>
    Private Sub RangoExistenciaProductosDetallado_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Configuraciones As Assembly = _
                Assembly.GetExecutingAssembly()
        Dim CurrentPath As String = Configuraciones.Location
        Dim Dirconf As String
        Dirconf = CurrentPath
        Dirconf = Path.GetDirectoryName(CurrentPath)
        Dim myFile As New FileInfo(Dirconf & "\ElriVo.xml")
        Dim myDoc As New XmlDocument
        myDoc.XmlResolver = Nothing
        myDoc.Load(myFile.FullName)
        Dim myNode As XmlNode

        For Each myNode In myDoc.Item("configuration").Item("Usuario")
            If myNode.Name = "add" Then
                If myNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Maximised stores "1", and every other state, including minimised, stores
                    ' "0". This matches the "1" test on load.
                    If WindowState = FormWindowState.Maximized Then
                        myNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        myNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If myNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 carry whatever ColorChanged last recorded.
                    myNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If myNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    myNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If


        Next
        myDoc.Save(myFile.FullName)

    End Sub
    ''' <summary>
    ''' Texto attaches this to the form's KeyPress with AddHandler rather than a Handles clause.
    ''' Character 27 is Escape, which closes the form and so also runs the Closing handler that
    ''' saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyasc As Short = Asc(e.KeyChar)
        If (keyasc = 27) Then Me.Close()
    End Sub
    ''' <summary>
    ''' Resets every range box, description label, both dates and the option controls to their
    ''' defaults. Campo_clave_tablas is zeroed so that an earlier lookup result is not taken for a
    ''' new selection. Focus ends on TextBox9, where the Enter path starts.
    ''' </summary>
    Private Sub Limpiar()


        'Limpiamos los controles.........
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.Label2.Text = ""
        Me.Label4.Text = ""
        Me.TextBox12.Text = ""
        Me.Label28.Text = ""
        Me.TextBox13.Text = ""
        Me.Label29.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.Label6.Text = ""
        Me.Label8.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.Label10.Text = ""
        Me.Label12.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox8.Text = ""
        Me.Label14.Text = ""
        Me.Label16.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.Label18.Text = ""
        Me.Label20.Text = ""
        Me.TextBox11.Text = ""
        Me.TextBox14.Text = ""
        Me.Label24.Text = ""
        Me.Label25.Text = ""

        Fecha1.ResetText()
        Fecha2.ResetText()
        ' Fecha1 is only reset, while Fecha2 is set to today's short date, so the upper date bound
        ' defaults to today.
        Me.Fecha2.Text = Now.ToShortDateString
        Campo_clave_tablas = 0


        ' Cargarcombobox rebuilds both lists before the defaults are picked. Index 0 selects
        ' CODIGO order and index 3 selects CERO, so a fresh form filters to products whose
        ' quantity is exactly zero unless the user changes it. Errors here are swallowed and leave
        ' the combos as they are.
        Try
            Cargarcombobox()
            Me.FlatComboBox3.SelectedIndex = 0
            Me.FlatComboBox1.SelectedIndex = 3
        Catch ex As Exception

        End Try

        ' FlatCheckBox1 is the title-on-every-page option, and FlatCheckBox2 to FlatCheckBox4 are
        ' the breaks by the three classification levels. All four start checked, FlatCheckBox5
        ' starts cleared, and alphabetical order is the default.
        Me.FlatCheckBox1.Checked = True
        Me.FlatCheckBox2.Checked = True
        Me.FlatCheckBox3.Checked = True
        Me.FlatCheckBox4.Checked = True
        Me.FlatCheckBox5.Checked = False
        Me.RadioButton1.Checked = True
        Me.TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions at run time. PRODUCTO1, PRODUCTO2 and PRODUCTO3 are shared captions for the
    ''' three classification levels and also serve as lookup titles and report parameters. The
    ''' AddHandler at the end attaches Salir once per call, so each extra call to Texto would attach
    ''' another copy.
    ''' </summary>
    Private Sub Texto()

        Me.Label17.Text = "Desde Sucursal"
        Me.Label19.Text = "Hasta Sucursal"
        Me.Label1.Text = "Desde Producto"
        Me.Label3.Text = "Hasta Producto"
        Me.Label5.Text = "Desde " & PRODUCTO1
        Me.Label7.Text = "Hasta " & PRODUCTO1
        Me.Label9.Text = "Desde " & PRODUCTO2
        Me.Label11.Text = "Hasta " & PRODUCTO2
        Me.Label13.Text = "Desde " & PRODUCTO3
        Me.Label15.Text = "Hasta " & PRODUCTO3
        Me.Label41.Text = "Desde Ingreso"
        Me.Label43.Text = "Hasta Ingreso"
        Me.Label45.Text = "Orden"
        Me.Label22.Text = "Existencia"
        Me.Label21.Text = "Desde Linea Negocio"
        Me.Label23.Text = "Hasta Linea Negocio"
        Me.FlatCheckBox1.Text = "Título en Todas las Páginas"
        Me.RadioButton1.Text = "Orden Alfabético"
        Me.RadioButton2.Text = "Orden Numerico"
        Me.GroupBox2.Text = "Corte por"
        Me.FlatCheckBox2.Text = PRODUCTO1
        Me.FlatCheckBox3.Text = PRODUCTO2
        Me.FlatCheckBox4.Text = PRODUCTO3
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' The order of these calls matters. Captions come first, then Limpiar loads the combos and
    ''' defaults, then AsignarEventos runs with every control in place. Configuraciones runs last so
    ''' the saved window state and colours win.
    ''' </summary>
    Private Sub RangoExistenciaProductosDetallado_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Texto()
        Limpiar()
        Call AsignarEventos(Me)
        Configuraciones()

    End Sub

    ''' <summary>
    ''' Validaciones must pass before anything is built. ArmarCondicion and ArmarOrden must run
    ''' before the report, because InfRangoExistenciaDetallado reads condicion, orden and tipo from
    ''' the fields; without them it would reuse the values from the previous request.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            InfRangoExistenciaDetallado()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Every range box uses this pattern. A character not found in StringCadena becomes 0 and is
    ''' discarded, so Enter (13) and '*' (42) act only if StringCadena contains them. Enter moves
    ''' focus to the next box. '*' opens the product lookup; when a row was chosen
    ''' (Campo_clave_tablas is non-zero), its key goes to Tag, its number to Text and its
    ''' description to the label. The '*' is then swallowed so it never appears in the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyasc)) = 0 Then
            keyasc = 0
        End If
        If keyasc = 13 Then
            TextBox2.Focus()
        End If
        If keyasc = 42 Then
            ' The lookup is given the PRODUCTOS table with its description, key and barcode
            ' columns. The original code and the entry date, formatted by SQL Server CONVERT style
            ' 103 (dd/mm/yyyy), are passed alongside them.
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            keyasc = 0
        End If
        If keyasc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the upper product bound. Enter continues to TextBox13, the lower supplier
    ''' bound.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyasc)) = 0 Then
            keyasc = 0
        End If
        If keyasc = 13 Then
            TextBox13.Focus()
        End If
        If keyasc = 42 Then
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            keyasc = 0
        End If
        If keyasc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower bound of the first classification level, looked up in FAMILIA, with a lookup title
    ''' built from PRODUCTO1.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyasc)) = 0 Then
            keyasc = 0
        End If
        If keyasc = 13 Then
            TextBox4.Focus()
        End If
        If keyasc = 42 Then
            Call Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            keyasc = 0
        End If
        If keyasc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper FAMILIA bound. Enter continues to the LINEA range.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyasc)) = 0 Then
            keyasc = 0
        End If
        If keyasc = 13 Then
            TextBox5.Focus()
        End If
        If keyasc = 42 Then
            Call Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            keyasc = 0
        End If
        If keyasc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower LINEA bound, with a lookup title built from PRODUCTO2.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyasc)) = 0 Then
            keyasc = 0
        End If
        If keyasc = 13 Then
            TextBox6.Focus()
        End If
        If keyasc = 42 Then
            Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            keyasc = 0
        End If
        If keyasc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyasc)) = 0 Then
            keyasc = 0
        End If
        If keyasc = 13 Then
            TextBox7.Focus()
        End If
        If keyasc = 42 Then
            Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            keyasc = 0
        End If
        If keyasc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower RUBRO bound, with a lookup title built from PRODUCTO3.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyasc)) = 0 Then
            keyasc = 0
        End If
        If keyasc = 13 Then
            TextBox8.Focus()
        End If
        If keyasc = 42 Then
            Call Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            keyasc = 0
        End If
        If keyasc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper RUBRO bound. Enter leaves the text boxes for the date range.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyasc)) = 0 Then
            keyasc = 0
        End If
        If keyasc = 13 Then
            Fecha1.Focus()
        End If
        If keyasc = 42 Then
            Call Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            keyasc = 0
        End If
        If keyasc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower branch bound and the start of the Enter path. This handler and the other branch and
    ''' supplier handlers test the key against the string "0"; zero still means no row was chosen.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyasc)) = 0 Then
            keyasc = 0
        End If
        If keyasc = 13 Then
            TextBox10.Focus()
        End If
        If keyasc = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            keyasc = 0
        End If
        If keyasc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper branch bound. Enter jumps to the product range.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyasc)) = 0 Then
            keyasc = 0
        End If
        If keyasc = 13 Then
            TextBox1.Focus()
        End If
        If keyasc = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            keyasc = 0
        End If
        If keyasc = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower business-line bound, looked up in LINEANEGOCIO. Enter goes to the upper bound, and
    ''' from there to the FAMILIA range.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyasc)) = 0 Then
            keyasc = 0
        End If
        If keyasc = 13 Then
            TextBox14.Focus()
        End If
        If keyasc = 42 Then
            Call Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            keyasc = 0
        End If
        If keyasc = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyasc)) = 0 Then
            keyasc = 0
        End If
        If keyasc = 13 Then
            TextBox3.Focus()
        End If
        If keyasc = 42 Then
            Call Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            keyasc = 0
        End If
        If keyasc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Filters through StringCadena like the range boxes, and Enter moves to the order combo
    ''' FlatComboBox3. There is no '*' lookup here.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyasc As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyasc)) = 0 Then
            keyasc = 0
        End If
        If keyasc = 13 Then
            Me.FlatComboBox3.Focus()
        End If
        If keyasc = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' The date boxes bypass the StringCadena filter. '*' only shows the control's own Mensaje
    ''' text, and because Handled is not set, the character still reaches the control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If keyasc = 13 Then
            Fecha2.Focus()
        End If
        If keyasc = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Enter from the upper date goes straight to the Mostrar button.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress

        Dim keyasc As Short = Asc(e.KeyChar)

        If keyasc = 13 Then cmdMostrar.Focus()
        If keyasc = 42 Then Mensaje(Fecha2.Mensaje)

    End Sub
    ''' <summary>
    ''' Enter jumps to Mostrar, and '*' resets the order to index 0, CODIGO.
    ''' </summary>
    Private Sub FlatComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox3.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If keyasc = 13 Then cmdMostrar.Focus()
        If keyasc = 42 Then FlatComboBox3.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Up and Down step backwards and forwards along the same path that Enter follows. Setting
    ''' Handled stops the box from also processing the arrow key. Up from TextBox1 goes to the upper
    ''' branch bound.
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
                Me.TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up from the lower FAMILIA bound goes to TextBox12, the upper supplier bound.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox12.Focus()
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
    ''' The arrow path forms a loop: Up from TextBox9 goes to Fecha2, and Down from Fecha2 returns
    ''' to TextBox9.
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
                Me.TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' TextBox11 and TextBox14 step to each other, and out to TextBox12 and TextBox3. No arrow key
    ''' from any other box leads into either of them.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' When focus leaves a product box, descripcion_rango receives the box, its description label,
    ''' the number column, the table, the description column and the company code EmpCodigo.
    ''' Whatever message it returns is shown through Mensaje. The labels matter beyond display,
    ''' because InfRangoExistenciaDetallado passes their text to the report.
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
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(TextBox14, Label25, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Each date control reports its own Mensaje once it has been validated.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub


    ''' <summary>
    ''' Checks that each from/to pair is in order before a report is built. It stops at the first
    ''' failure with a message and puts focus in a box of that pair. A pair with either box empty is
    ''' not checked. Codes are compared as text, not numbers: with TextBox1 = "9" and TextBox2 =
    ''' "10", "10" &lt; "9" holds as strings, so the range is rejected.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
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
        If TextBox11.Text.Length <> 0 And TextBox14.Text.Length <> 0 Then
            If TextBox14.Text < TextBox11.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox14.Focus()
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
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' For the branch pair, focus goes back to the lower bound TextBox9, whereas the other
            ' pairs focus their upper box.
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If
        ' The supplier boxes run against their numbering: TextBox13 is the lower bound and
        ' TextBox12 the upper, as in ArmarCondicion.
        If TextBox13.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            If TextBox12.Text < TextBox13.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If
        ' Dates are compared as dates through FechaDate, and only when both FechaCadena strings
        ' are non-empty.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Doubles every single quote so typed text stays inside its SQL string literal; for example,
    ''' AB'1 becomes AB''1.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds condicion from scratch as a chain of AND clauses. For each from/to pair, two values
    ''' give a closed range, one value gives a one-sided bound, and none adds nothing. The clauses
    ''' refer to the aliases P, LN, F, L, R, S, PS and PR, which must exist in the query that
    ''' receives condicion. Example: branches "01" to "05" with existence CERO yield "AND
    ''' S.NUMSUCURSAL &gt;= '01' AND S.NUMSUCURSAL &lt;= '05' AND PS.CANTIDAD = 0 ".
    ''' </summary>
    Private Sub ArmarCondicion()

        condicion = ""
        'Este me sirve para todos los query...

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            Me.condicion = condicion & "AND P.CODIGOBARRA >= '" & SinComillas(TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & SinComillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & SinComillas(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & SinComillas(TextBox2.Text) & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox14.Text.Length <> 0 Then
            Me.condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & SinComillas(TextBox11.Text) & "' AND LN.NUMLINEANEGOCIO <= '" & SinComillas(TextBox14.Text) & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox14.Text.Length = 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & SinComillas(TextBox11.Text) & "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox14.Text.Length <> 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO <= '" & SinComillas(TextBox14.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            Me.condicion = condicion & "AND F.NUMFAMILIA >= '" & SinComillas(TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & SinComillas(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & SinComillas(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & SinComillas(TextBox4.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            Me.condicion = condicion & "AND L.NUMLINEA >= '" & SinComillas(TextBox5.Text) & "' AND L.NUMLINEA <= '" & SinComillas(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & SinComillas(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & SinComillas(TextBox6.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            Me.condicion = condicion & "AND R.NUMRUBRO >= '" & SinComillas(TextBox7.Text) & "' AND R.NUMRUBRO <= '" & SinComillas(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & SinComillas(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & SinComillas(TextBox8.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            Me.condicion = condicion & "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & SinComillas(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & SinComillas(TextBox10.Text) & "' "
        End If
        ' The lower date gets 00:00:00 and the upper 23:59:59, so both end days are included in
        ' full. FechaCadena is inserted as it stands, so its format must be one the database's
        ' CAST accepts.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            Me.condicion = condicion & "AND P.FECHAINGRESO  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND P.FECHAINGRESO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND P.FECHAINGRESO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND P.FECHAINGRESO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        Select Case Me.FlatComboBox1.Text
            Case "POSITIVO"
                Me.condicion = condicion & "AND PS.CANTIDAD > 0 "
            Case "NEGATIVO"
                Me.condicion = condicion & "AND PS.CANTIDAD < 0 "
            Case "CERO"
                Me.condicion = condicion & "AND PS.CANTIDAD = 0 "
        End Select

        ' Trimmed values are used here. TextBox13 supplies the lower supplier bound and TextBox12
        ' the upper one.
        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
            Me.condicion = condicion & "AND PR.NUMPROVEEDOR >= '" & SinComillas(TextBox13.Text.Trim) & "' AND PR.NUMPROVEEDOR <= '" & SinComillas(TextBox12.Text.Trim) & "' "
        End If
        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length = 0 Then
            condicion = condicion & "AND PR.NUMPROVEEDOR <= '" & SinComillas(TextBox12.Text.Trim) & "' "
        End If

        If TextBox12.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND PR.NUMPROVEEDOR >= '" & SinComillas(TextBox13.Text.Trim) & "' "
        End If

    End Sub
    ''' <summary>
    ''' Turns the order combo into a sort suffix: CODIGO, DESCRIPCION or ORDENFECHAINGRESO, each
    ''' with a leading comma. With no item selected, orden stays empty. The test uses SelectedItem,
    ''' so the strings must match those added in Cargarcombobox exactly.
    ''' </summary>
    Private Sub ArmarOrden()

        'Vemos que orden se eligio para el informe
        orden = ""
        Select Case Me.FlatComboBox3.SelectedItem

            Case "CODIGO"
                'Para orden de codigos alfabetico
                orden = ", CODIGO"


            Case "DESCRIPCION"
                'Para orden de descripciones alfabetico
                orden = ", DESCRIPCION"

            Case "FECHA DE INGRESO"
                'Para orden de fecha de ingreso
                orden = ", ORDENFECHAINGRESO"

        End Select
        ' RadioButton1 checked gives 0 and RadioButton2 gives 1.
        If Me.RadioButton2.Checked Then tipo = 1 Else tipo = 0


    End Sub

    ''' <summary>
    ''' Converts the four option checkboxes into 1 or 0 bytes and fetches the DataSet from
    ''' informe.infRangoExistenciaDetallado. The result is shown through the infExistenciaDetallado
    ''' Crystal report in a new maximised VerInformes window. Besides condicion, orden and tipo, the
    ''' call passes the description labels and the PRODUCTO captions as report parameters. Ver and
    ''' Reporte are replaced on each call, and this form stays open.
    ''' </summary>
    Private Sub InfRangoExistenciaDetallado()
        Dim Text1 As Byte
        Dim Text2 As Byte
        Dim Text3 As Byte
        Dim Text4 As Byte
        If Me.FlatCheckBox1.Checked = True Then
            Text1 = 1
        Else
            Text1 = 0
        End If
        If Me.FlatCheckBox2.Checked = True Then
            Text2 = 1
        Else
            Text2 = 0
        End If
        If Me.FlatCheckBox3.Checked = True Then
            Text3 = 1
        Else
            Text3 = 0
        End If
        If Me.FlatCheckBox4.Checked = True Then
            Text4 = 1
        Else
            Text4 = 0
        End If
        Ver = New VerInformes
        Reporte = New Reportes.infExistenciaDetallado
        ' Argument order matters. The branch labels come first, then the lower supplier label
        ' Label29 before the upper Label28, then the product labels, and so on.
        ' FlatCheckBox5.Checked goes as a Boolean rather than a byte.
        Reporte.SetDataSource(informe.infRangoExistenciaDetallado(Label18.Text, Label20.Text, Label29.Text, Label28.Text, Label2.Text, Label4.Text, PRODUCTO1, Label6.Text, Label8.Text, Label24.Text, Label25.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, Label14.Text, Label16.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Text1, condicion, orden, tipo, Text2, Text3, Text4, FlatCheckBox5.Checked))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = Reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub


    ''' <summary>
    ''' Item order fixes the indexes that Limpiar selects: 0 = CODIGO for order and 3 = CERO for
    ''' existence. The texts are matched literally in ArmarOrden and ArmarCondicion, so renaming or
    ''' reordering must be done in all three places.
    ''' </summary>
    Private Sub Cargarcombobox()


        Me.FlatComboBox3.Items.Clear()
        Me.FlatComboBox3.Items.Add("CODIGO")
        Me.FlatComboBox3.Items.Add("DESCRIPCION")
        Me.FlatComboBox3.Items.Add("FECHA DE INGRESO")

        'cargar combobox de existencia
        Me.FlatComboBox1.Items.Clear()
        Me.FlatComboBox1.Items.Add("TODOS")
        Me.FlatComboBox1.Items.Add("POSITIVO")
        Me.FlatComboBox1.Items.Add("NEGATIVO")
        Me.FlatComboBox1.Items.Add("CERO")


    End Sub

    Private Sub FlatComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatComboBox3.SelectedIndexChanged


    End Sub

    ''' <summary>
    ''' Uses the same flag conversion and data call as InfRangoExistenciaDetallado, but first asks
    ''' for a target file through dlExportar. Cancelling leaves fileName empty, which shows a
    ''' message and skips the query. The DataSet is kept in ds and written out by CreaObjetoExcel.
    ''' </summary>
    Private Sub InformeExcel()
        Dim Text1 As Byte
        Dim Text2 As Byte
        Dim Text3 As Byte
        Dim Text4 As Byte
        If Me.FlatCheckBox1.Checked = True Then
            Text1 = 1
        Else
            Text1 = 0
        End If
        If Me.FlatCheckBox2.Checked = True Then
            Text2 = 1
        Else
            Text2 = 0
        End If
        If Me.FlatCheckBox3.Checked = True Then
            Text3 = 1
        Else
            Text3 = 0
        End If
        If Me.FlatCheckBox4.Checked = True Then
            Text4 = 1
        Else
            Text4 = 0
        End If
        Dim fileName As String = ""
        If (dlExportar.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            fileName = dlExportar.FileName
        End If
        If fileName Is Nothing Or fileName = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
        Else
            ds = informe.infRangoExistenciaDetallado(Label18.Text, Label20.Text, Label29.Text, Label28.Text, Label2.Text, Label4.Text, PRODUCTO1, Label6.Text, Label8.Text, Label24.Text, Label25.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, Label14.Text, Label16.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Text1, condicion, orden, tipo, Text2, Text3, Text4, FlatCheckBox5.Checked)

            CreaObjetoExcel(ds, fileName)
        End If

    End Sub
    ''' <summary>
    ''' Builds a workbook through late-bound COM automation with CreateObject, so Excel must be
    ''' installed on the machine. Row 1 gets headings for deposit number, deposit name, branch,
    ''' article, description, serial and quantity. Each row of the Detalle table's sorted
    ''' DefaultView is then written cell by cell from row 2 down.
    ''' </summary>
    Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim dtMuestra As New DataTable
        Dim misDatos As Excel.Application
        Dim hoja As Excel.Worksheet
        Dim Libro As Excel.Workbook
        Dim conta As Long
        Dim y As Long
        Dim hojaActiva As Integer
        Dim i As String
        misDatos = CreateObject("Excel.Application")
        Libro = misDatos.Workbooks.Add
        hoja = Libro.Worksheets(1)
        y = 1
        hoja.Cells(y, 1) = "Deposito Nº"
        hoja.Cells(y, 2) = "Nombre Deposito"
        hoja.Cells(y, 3) = "Sucursal"
        hoja.Cells(y, 4) = "Articulo"
        hoja.Cells(y, 5) = "Descripcion"
        hoja.Cells(y, 6) = "SERIE"
        hoja.Cells(y, 7) = "Cantidad"
        ' Sorting the view by branch (campo15), deposit (campo9) and article (campo1) groups the
        ' rows before export. "Detalle" and "detalle" reach the same table, because a DataSet
        ' table lookup ignores case when only one table matches.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo15,campo9,campo1"
        For conta = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            y = y + 1
            hoja.Cells(y, 1) = dsEx.Tables("detalle").DefaultView(conta).Item("Campo9")
            hoja.Cells(y, 2) = dsEx.Tables("detalle").DefaultView(conta).Item("Campo10")
            hoja.Cells(y, 3) = dsEx.Tables("detalle").DefaultView(conta).Item("Campo15")
            hoja.Cells(y, 4) = dsEx.Tables("detalle").DefaultView(conta).Item("Campo1")
            hoja.Cells(y, 5) = dsEx.Tables("detalle").DefaultView(conta).Item("Campo2")
            ' The text format "@" on column 6 keeps serial values exactly as stored, for example
            ' leading zeros, instead of converting them to numbers. The format is applied before
            ' each serial cell is written.
            hoja.Columns(6).NumberFormat = "@"
            hoja.Cells(y, 6) = dsEx.Tables("detalle").DefaultView(conta).Item("campo16")
            hoja.Cells(y, 7) = dsEx.Tables("detalle").DefaultView(conta).Item("Numero1")
        Next

        ' Excel is made visible before saving, so the user sees the workbook. SaveAs then writes
        ' it to the chosen file name, and the application is left running.
        hoja.Application.Visible = True
        'Guarda el libro
        hoja.SaveAs(fileName)
    End Sub

    ''' <summary>
    ''' Runs the same sequence as cmdMostrar_Click, but ends in the Excel export instead of the
    ''' report viewer.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            InformeExcel()
        End If
    End Sub

    ''' <summary>
    ''' TextBox13 sits between the upper product bound and the upper supplier bound in both the
    ''' arrow path and the Enter path.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Lower supplier bound. '*' searches PROVEEDOR, showing the trimmed surname and name, and the
    ''' chosen description goes to Label29.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyasc)) = 0 Then
            keyasc = 0
        End If
        If keyasc = 13 Then
            TextBox12.Focus()
        End If
        If keyasc = 42 Then
            Call Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            keyasc = 0
        End If
        If keyasc = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' The supplier description is built in SQL as trimmed APELLIDO, a space and trimmed NOMBRE,
    ''' the same expression the lookup uses.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated

        Mensaje(funcion.descripcion_rango(TextBox13, Label29, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo))

    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated

        Mensaje(funcion.descripcion_rango(TextBox12, Label28, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo))

    End Sub
    ''' <summary>
    ''' Upper supplier bound, with its description going to Label28. Enter continues to the FAMILIA
    ''' range.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim keyasc As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyasc)) = 0 Then
            keyasc = 0
        End If
        If keyasc = 13 Then
            TextBox3.Focus()
        End If

        If keyasc = 42 Then
            Call Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas
            End If
            keyasc = 0
        End If


        If keyasc = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

End Class
