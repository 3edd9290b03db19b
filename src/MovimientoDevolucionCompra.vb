' Builds and shows a report of purchase returns, filtered by optional ranges of branch, business
' line, product, supplier and return date, in a chosen currency and exchange rate. On load the
' form clears its criteria, fills in the default currency with its rate and decimal setting, sets
' its captions, and reads its gradient colours from ElriVo.xml; on close it writes those colours
' back. Each criteria box filters keystrokes, moves focus on Enter or the arrow keys, opens a
' lookup on '*', and fetches its description when validated. The Show button runs Validaciones,
' then ArmarCondicion, then Mostrar; Mostrar reads the filter text that ArmarCondicion has just
' rebuilt into condiciones.
Imports Funcion
Public Class MovimientoDevolucionCompra
    ''' <summary>
    ''' SQL filter fragment built by ArmarCondicion and passed to the report data call in Mostrar;
    ''' it is empty or a series of clauses, each starting with "AND " and ending with a space.
    ''' </summary>
    Private condiciones As String = ""
    ''' <summary>
    ''' Decimal count sent to the report: 0 when the selected currency's DECIMALES column is "0",
    ''' otherwise CANDECIMALESIMPORTE, as set by DecimalMoneda.
    ''' </summary>
    Private canDecimales As Integer
    ''' <summary>
    ''' Colour names written back to ElriVo.xml when the form closes.
    ''' </summary>
    Private Color1, Color2 As String

    ''' <summary>
    ''' The names are kept as text so they can be read back through ColorGuardado in
    ''' Configuraciones. The repaint makes the gradient show the new colours at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor at the top-left corner to BottomRightColor at
    ''' the bottom-right, over the whole client area. The base background is never painted, so the
    ''' gradient replaces it.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Pincel As System.Drawing.Brush
        Try
            ' LinearGradientBrush throws when the client rectangle has zero width or height, for
            ' example while the form is minimized; the empty Catch then leaves the background
            ' unpainted rather than failing the paint.
            Pincel = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
               TopLeftColor.Color, BottomRightColor.Color, _
               System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Pincel, Me.ClientRectangle)
        Catch
        Finally
            ' Pincel stays Nothing if the constructor threw, so it is disposed only when it was
            ' actually created.
            If Not Pincel Is Nothing Then
                Pincel.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is computed from the current ClientRectangle, so a full repaint on every resize
    ''' keeps it stretched across the new size.
    ''' </summary>
    Private Sub MovimientoDevolucionCompra_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Loads the saved gradient colours from ElriVo.xml, in the folder of the executing assembly.
    ''' Entries are "add" elements under configuration/Usuario whose key is the form Name plus
    ''' "Color1" or "Color2"; all other entries are ignored.
    ''' </summary>
    Private Sub Configuraciones()

        Dim eConfig As System.Collections.IEnumerator
        Dim objEnsamblado As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ficheroXML As IO.FileInfo
        Dim nodElemento As System.Xml.XmlNode
        ' The file is expected beside the running assembly; Closing builds the same path, so
        ' colours are read from and saved to one file.
        ficheroXML = New IO.FileInfo(IO.Path.GetDirectoryName(objEnsamblado.Location) + "\ElriVo.xml")
        Dim xmlConfig As New System.Xml.XmlDocument
        ' With no resolver, the document's external references such as DTDs are not fetched while
        ' loading.
        xmlConfig.XmlResolver = Nothing
        ' Load sits outside the Try, so a missing or malformed file throws out of this method, and
        ' so out of the form's Load handler.
        xmlConfig.Load(ficheroXML.FullName)
        Try
            ' Needs a configuration root with a Usuario child; if either is absent, Item returns
            ' Nothing and the GetEnumerator call throws.
            eConfig = xmlConfig.Item("configuration").Item("Usuario").GetEnumerator

            While eConfig.MoveNext
                nodElemento = CType(eConfig.Current, System.Xml.XmlNode)
                ' Other child nodes are skipped. Each add element is expected to carry both key
                ' and value attributes, because they are read without a null check.
                If nodElemento.Name = "add" Then

                    ' For a form whose Name is "MovimientoDevolucionCompra", this matches key
                    ' "MovimientoDevolucionCompraColor1"; the value text is turned back into a
                    ' Color by ColorGuardado.
                    If nodElemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                        Me.TopLeftColor.Color = ColorGuardado(nodElemento.Attributes.GetNamedItem("value").Value.ToString)
                    End If
                    If nodElemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                        Me.BottomRightColor.Color = ColorGuardado(nodElemento.Attributes.GetNamedItem("value").Value.ToString)
                    End If

                End If

            End While
        Finally
            ' eConfig is still Nothing if the lookup above threw, and TypeOf Nothing Is
            ' IDisposable is False, so no dispose is attempted then.
            If TypeOf (eConfig) Is IDisposable Then
                CType(eConfig, IDisposable).Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Writes Color1 and Color2 into the keys that already exist in ElriVo.xml, then saves the
    ''' file. Missing keys are not created, so a form without entries starts with its designer
    ''' colours next time.
    ''' </summary>
    Private Sub MovimientoDevolucionCompra_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim eConfig As System.Collections.IEnumerator
        Dim objEnsamblado As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ficheroXML As IO.FileInfo
        Dim nodElemento As System.Xml.XmlNode
        ficheroXML = New IO.FileInfo(IO.Path.GetDirectoryName(objEnsamblado.Location) + "\ElriVo.xml")
        Dim xmlConfig As New System.Xml.XmlDocument
        xmlConfig.XmlResolver = Nothing
        xmlConfig.Load(ficheroXML.FullName)
        Try
            ' Same document layout and key matching as Configuraciones; here the value attributes
            ' are overwritten instead of read.
            eConfig = xmlConfig.Item("configuration").Item("Usuario").GetEnumerator

            While eConfig.MoveNext
                nodElemento = CType(eConfig.Current, System.Xml.XmlNode)
                If nodElemento.Name = "add" Then
                    If nodElemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                        ' Color1 and Color2 are assigned only in ColorChanged, so they hold the
                        ' names stored by the last colour change.
                        nodElemento.Attributes.GetNamedItem("value").Value = Color1
                    End If
                    If nodElemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                        nodElemento.Attributes.GetNamedItem("value").Value = Color2
                    End If

                End If

            End While
        Finally
            If TypeOf (eConfig) Is IDisposable Then
                CType(eConfig, IDisposable).Dispose()
            End If
        End Try
        ' The whole document is saved back to the same path, keeping every other entry as it was
        ' loaded.
        xmlConfig.Save(ficheroXML.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form on Escape (character 27). It is attached to the form's KeyPress by Texto
    ''' rather than through a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 27 Then
            Me.Close()

        End If
    End Sub
    ''' <summary>
    ''' Resets every range box, its description label and both dates, then restores the defaults:
    ''' dates set to today, page title on every page, and the default currency with its rate. The
    ''' range boxes' Tag values are not cleared, but ArmarCondicion filters only on Text.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Label18.Text = ""
        Label21.Text = ""
        Label30.Text = ""
        Label33.Text = ""
        Label5.Text = ""
        Label7.Text = ""
        Label14.Text = ""
        Label15.Text = ""

        ' After the resets, both dates end up as today's short date string, so the default range
        ' is the current day only.
        Fecha1.ResetText()
        Fecha2.ResetText()

        FlatCheckBox1.Checked = True
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' Clears the lookup key left by any earlier '*' search.
        MdBuscador.Campo_clave_tablas = 0
        ' Refills TextBox19, Label12 and TxtMoneda1, which the lines above leave untouched; if no
        ' default currency is found, the previous currency stays in place.
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the captions and tooltips in code. Each call adds another Escape handler, so it is
    ''' meant to run once, from Load.
    ''' </summary>
    Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label6.Text = "Hasta Sucursal"
        Label9.Text = "Desde Línea Negocio"
        Label13.Text = "Hasta Línea Negocio"
        Label4.Text = "Desde Producto"
        Label10.Text = "Hasta Producto"
        Label3.Text = "Desde Proveedor"
        Label2.Text = "Hasta Proveedor"
        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"
        Label38.Text = "Moneda"
        Label39.Text = "Cotización"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool1.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler Me.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)
    End Sub

    ''' <summary>
    ''' Order: events are wired first, Limpiar sets the criteria and currency, Texto sets the
    ''' captions, and Configuraciones applies saved colours last. A missing ElriVo.xml throws from
    ''' that last step.
    ''' </summary>
    Private Sub MovimientoDevolucionCompra_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Shared pattern for the lookup boxes: characters not in StringCadena are swallowed, Enter
    ''' moves to the next box, and '*' opens Buscar_Tabla on the matching table. Because the filter
    ''' runs first, Enter and '*' only act if StringCadena contains them.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If (KeyAscii = 13) Then
                TextBox2.Focus()
            End If
        End If
        ' Buscar_Tabla is called for SUCURSAL with its description, key and number columns and a
        ' dialog title; the results come back through the Campo_*_tablas values read below.
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

            ' A key of 0 is treated as no selection, so cancelling the lookup leaves the box as it
            ' was. On a selection, the internal key goes to Tag, the visible number to Text and
            ' the description to the label.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        ' Setting Handled stops the swallowed character, or the '*', from being typed into the
        ' box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper branch box; Enter continues the focus chain to the first business-line box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If (KeyAscii = 13) Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Business-line range boxes work like the branch boxes, using the LINEANEGOCIO table.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If (KeyAscii = 13) Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If (KeyAscii = 13) Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Product lookup shows the bar code as the number column, plus the original code and the entry
    ''' date formatted with SQL Server style 103; the bar code is also what ArmarCondicion filters
    ''' on.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If (KeyAscii = 13) Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If (KeyAscii = 13) Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Supplier lookup lists surname as the description, plus name, ID number and tax number
    ''' columns; the upper supplier box leads on to Fecha1.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If (KeyAscii = 13) Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If (KeyAscii = 13) Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Date boxes apply no character filter; Enter moves on and '*' shows the date control's own
    ''' Mensaje text. The key is not marked handled, so the control still receives it.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Currency lookup. Picking one here sets only Tag, Text and Label12; decimals and rate are
    ''' reloaded in TextBox19_Validated when focus leaves the box.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If (KeyAscii = 13) Then
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The rate box has no lookup; Enter moves focus to the Show button, which ends the Enter
    ''' chain.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If (KeyAscii = 13) Then
                cmdMostrar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' The Up and Down arrows walk the same order as Enter: branch, business line, product,
    ''' supplier, dates, currency, rate. Up from the first box wraps to the rate box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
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
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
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
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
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
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down from the rate box wraps back to the first branch box, closing the loop.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Validaciones must pass before condiciones is rebuilt, and it must be rebuilt before Mostrar
    ''' reads it; otherwise the report would use the previous filter.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            Mostrar()
        End If
    End Sub
    ''' <summary>
    ''' Opens a new maximized VerInformes window each time, showing a fresh
    ''' infMovimientoDevolucionCompra report whose data comes from
    ''' informe.InfMovimientoDevolucionCompra.
    ''' </summary>
    Private Sub Mostrar()
        Dim imprimepagetitle As Byte
        If FlatCheckBox1.Checked = True Then
            ' The report receives the "title on every page" choice as a Byte: 1 when checked, 0
            ' when not.
            imprimepagetitle = 1
        Else
            imprimepagetitle = 0
        End If

        Ver = New VerInformes
        reporte = New Reportes.infMovimientoDevolucionCompra
        ' Arguments in order: currency key from TextBox19.Tag, currency name, rate text, decimals,
        ' then each from/to pair as code and description (branch, business line, supplier,
        ' product), the two date strings, the filter fragment and the title flag.
        reporte.SetDataSource(informe.InfMovimientoDevolucionCompra(CLng(TextBox19.Tag), Label12.Text, Me.TxtMoneda1.Text, Me.canDecimales, TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, TextBox5.Text, Label14.Text, TextBox6.Text, Label15.Text, TextBox3.Text, Label7.Text, TextBox4.Text, Label5.Text, TextBox7.Text, Label21.Text, TextBox8.Text, Label33.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, imprimepagetitle))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Doubles each single quote so the value stays inside its SQL literal; for example O'Brien
    ''' becomes O''Brien.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Rebuilds condiciones from scratch. For each from/to pair: both filled gives a closed range,
    ''' only "from" gives &gt;=, only "to" gives &lt;=, and neither adds nothing. Each clause starts
    ''' with AND so the fragment can be appended to the report query's WHERE.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        ' Example: TextBox1 "001" and TextBox2 empty skip this branch and, in the next one, add
        ' "AND S.NUMSUCURSAL >= '001' ". Values are trimmed and compared as text.
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones &= "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & SinComillas(TextBox2.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones &= "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox1.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones &= "AND S.NUMSUCURSAL <= '" & SinComillas(TextBox2.Text.Trim) & "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            condiciones &= "AND LN.NUMLINEANEGOCIO >= '" & SinComillas(TextBox5.Text.Trim) & "' AND LN.NUMLINEANEGOCIO <= '" & SinComillas(TextBox6.Text.Trim) & "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            condiciones &= "AND LN.NUMLINEANEGOCIO >= '" & SinComillas(TextBox5.Text.Trim) & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            condiciones &= "AND LN.NUMLINEANEGOCIO <= '" & SinComillas(TextBox6.Text.Trim) & "' "
        End If
        ' Products are filtered on the bar code, the same column the product lookup writes into
        ' TextBox7 and TextBox8.
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones &= "AND P.CODIGOBARRA >= '" & SinComillas(TextBox7.Text.Trim) & "' AND P.CODIGOBARRA <= '" & SinComillas(TextBox8.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones &= "AND P.CODIGOBARRA >= '" & SinComillas(TextBox7.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones &= "AND P.CODIGOBARRA <= '" & SinComillas(TextBox8.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones &= "AND PR.NUMPROVEEDOR >= '" & SinComillas(TextBox3.Text.Trim) & "' AND PR.NUMPROVEEDOR <= '" & SinComillas(TextBox4.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones &= "AND PR.NUMPROVEEDOR >= '" & SinComillas(TextBox3.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones &= "AND PR.NUMPROVEEDOR <= '" & SinComillas(TextBox4.Text.Trim) & "' "
        End If
        ' Emptiness is tested on the date boxes' Text, but the value inserted is FechaCadena, cast
        ' to DATETIME in SQL; these strings do not pass through SinComillas.
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones &= "AND D.FECHADEVOLUCION >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND D.FECHADEVOLUCION <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length = 0 Then
            condiciones &= "AND D.FECHADEVOLUCION >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones &= "AND D.FECHADEVOLUCION <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows a message, focuses the box to
    ''' correct and returns False. Range checks only apply when both ends are filled.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' The comparison is on the untrimmed text, not on numbers. Example: from "9" to "10"
            ' is rejected, because "9" sorts after "10" as text.
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If
        ' A currency is required first; only when it is present is the rate checked, so at most
        ' one of the two messages appears.
        If TextBox19.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe", Nothing)
            TextBox19.Focus()
            Return False
        ElseIf Me.TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion", Nothing)
            TxtMoneda1.Focus()
            Return False
        End If
        ' Dates are compared through FechaDate, so this check is chronological rather than
        ' textual.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' On leaving a box, descripcion_rango receives the box, its description label, the code
    ''' column, the table, the description expression and EmpCodigo; whatever text it returns is
    ''' passed to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label14, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label15, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label21, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label33, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' Supplier descriptions are built in SQL as the trimmed surname and the trimmed name,
        ' joined by two spaces.
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label5, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
    ''' <summary>
    ''' validacion_codigo_tabla_dependiente checks the typed currency number. An empty box falls
    ''' back to the default currency; otherwise decimals and rate are reloaded for the currency now
    ''' held in Tag.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        If TextBox19.Text = "" Then
            MonedaPredeterminada()

        Else

            Me.DecimalMoneda()
            Me.MonedaCotizacion()

        End If
    End Sub
    ''' <summary>
    ''' Takes the first row of the "Table" result from Predeterminado, which is called with the
    ''' PRIORIDAD column. Any failure, such as an empty result making Rows(0) throw, is swallowed,
    ''' and the Finally block warns only if TextBox19 is still empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dt As New DataTable
            dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = dt.Rows(0).Item("CODMONEDA")
            TextBox19.Text = dt.Rows(0).Item("NUMMONEDA")
            Label12.Text = dt.Rows(0).Item("DESMONEDA")
            ' Both calls read TextBox19.Tag, so they must come after Tag is set above.
            Me.DecimalMoneda()
            Me.MonedaCotizacion()
        Catch
        Finally
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads COTIZACION1VENTA for the current currency on Fecha2's date into the rate box. The rate
    ''' is looked up only when the currency is set, so it reflects Fecha2 as it was at that moment.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dt As New DataTable
            dt = funcion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox19.Tag), Fecha2.FechaCadena).Tables("Table")
            Me.TxtMoneda1.TextoSQL(dt.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception
            ' Any failure, including no rate row for that date, leaves the rate box empty, which
            ' triggers the warning below.
            Me.TxtMoneda1.Text = ""
        Finally
            ' The warning covers both an empty box and a rate that compares equal to zero.
            If Me.TxtMoneda1.Text = "" OrElse Me.TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una", Nothing)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two separate values: how many decimals the rate box accepts, which depends only on
    ''' DecimalPrincipal for the company, and canDecimales for the report, which depends on the
    ''' selected currency.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            Me.TxtMoneda1.TxtMonedaDecimales = 0
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' Only a DECIMALES value of exactly "0" gives 0; any other value, such as "2", gives
        ' CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
End Class
