Imports System.Windows.Forms
Public Class RangoFacturasAnuladas
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    Dim decimales As Integer
    Dim canDecimales As Integer
    ''' <summary>
    ''' Holds the extra SQL filter text that ArmarCondicion rebuilds from scratch on each call and
    ''' cmdMostrar_Click passes to the report query, so it only reflects the form as it was at the
    ''' last click.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Color1 and Color2 hold the names of the two gradient colors, taken from the pickers in
    ''' ColorChanged and written back to the settings file when the form closes.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Both color pickers share this handler, so after either one changes, the form repaints with
    ''' the new gradient and both names are stored, not just the one that changed.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh causes OnPaintBackground to run again, and that method reads the picker colors
        ' directly rather than Color1 and Color2.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor in the top left
    ''' corner to BottomRightColor in the bottom right, across the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Drawing.Drawing2D.LinearGradientBrush
        Try
            g = New Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                    TopLeftColor.Color, _
            BottomRightColor.Color, _
            Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(g, Me.ClientRectangle)
        Catch ex As Exception

        Finally
            If Not g Is Nothing Then
                g.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Applies the saved window state and gradient colors for this form, read from ElriVo.xml in
    ''' the folder of the running assembly.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As System.Reflection.Assembly
        asm = System.Reflection.Assembly.GetExecutingAssembly
        Dim fi As IO.FileInfo
        ' The settings file must exist next to the executable, because doc.Load is not guarded
        ' here and Configuraciones is called from the Load handler.
        fi = New IO.FileInfo(IO.Path.GetDirectoryName(asm.Location) & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        Dim c As System.Xml.XmlNode
        doc.Load(fi.FullName)
        ' Only "add" children of configuration/Usuario are read. Each one must carry both key and
        ' value attributes, since GetNamedItem returns Nothing for a missing attribute and .Value
        ' would then fail.
        For Each c In doc("configuration")("Usuario")
            If c.Name = "add" Then
                ' Keys are built from the form's Name. For a form named F, key F holds the window
                ' state ("1" means maximized, anything else means normal), and keys FColor1 and
                ' FColor2 hold the two gradient colors.
                If c.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If c.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If c.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The stored text is turned back into a Color by ColorGuardado, which is the
                    ' reverse of the Color.Name string that ColorChanged saves.
                    TopLeftColor.Color = ColorGuardado(c.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If c.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(c.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it loads the same file, updates the same three keys for this form,
    ''' and saves the whole document back.
    ''' </summary>
    Private Sub RangoFacturasAnuladas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As System.Reflection.Assembly
        asm = System.Reflection.Assembly.GetExecutingAssembly
        Dim fi As IO.FileInfo
        fi = New IO.FileInfo(IO.Path.GetDirectoryName(asm.Location) & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        Dim c As System.Xml.XmlNode
        doc.Load(fi.FullName)
        ' Only existing "add" entries are overwritten, so if a key for this form is missing from
        ' the file, that setting is simply not saved. No new entries are created.
        For Each c In doc("configuration")("Usuario")
            If c.Name = "add" Then
                If c.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' The window state is written as "1" when maximized and "0" otherwise.
                        ' That matches the test in Configuraciones, which treats every value
                        ' except "1" as normal.
                        c.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        c.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If c.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    c.Attributes.GetNamedItem("value").Value = Color1
                End If
                If c.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    c.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The document is saved in full, so any other entries in the file are kept exactly as they
        ' were loaded.
        doc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' This handler is attached to the form's KeyPress in Texto, not through Handles. Character 27
    ''' (Esc) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every filter to its starting state: the range boxes and description labels are
    ''' blanked, dates are set to today, the first option list and the order combo are reset, and
    ''' the default currency and its rate are reloaded.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        ' Refresh only repaints the date controls. Their actual value is set further down through
        ' Text.
        Fecha1.Refresh()
        Fecha2.Refresh()
        TextBox3.Text = "" : TextBox4.Text = "" : TextBox5.Text = "" : TextBox6.Text = "" : TextBox7.Text = ""
        TextBox9.Text = "" : TextBox10.Text = ""
        TxtMoneda1.Text = ""
        Label13.Text = "" : Label14.Text = "" : Label15.Text = "" : Label18.Text = "" : Label19.Text = ""
        Label11.Text = "" : Label12.Text = ""
        ' Item 2 is checked and then selected. Selecting raises
        ' CheckedListBox2_SelectedIndexChanged, which unchecks every other item, so exactly one
        ' option ends up checked. The list needs at least three items for this to work.
        CheckedListBox2.SetItemChecked(2, True)
        CheckedListBox2.SelectedIndex = 2
        ComboBox1.Text = ""
        ' The items are cleared before cargarcombobox1 adds them again, so calling Limpiar
        ' repeatedly does not duplicate the entries.
        ComboBox1.Items.Clear()
        cargarcombobox1()

        Fecha1.Text = funFecha()
        Fecha2.Text = funFecha()
        MonedaPredeterminada()
    End Sub

    ''' <summary>
    ''' Builds condiciones from the four From/To box pairs and the two dates. Each clause starts
    ''' with " AND ", so the result is meant to be appended to a query that already has a WHERE.
    ''' </summary>
    Sub ArmarCondicion()
        condiciones = ""
        ' The pairs are not in numeric order on screen: sucursal uses TextBox1 to TextBox10,
        ' vendedor uses TextBox3 to TextBox4, sale number uses TextBox9 to TextBox2, and
        ' comprobante type uses TextBox5 to TextBox6. Each call receives the text so far and
        ' returns the extended text.
        condiciones = funcion.armar_condiciones_informe(condiciones, "S.NUMSUCURSAL", TextBox1, TextBox10, 10, 0)
        condiciones = funcion.armar_condiciones_informe(condiciones, "VE.NUMVENDEDOR", TextBox3, TextBox4, 10, 0)
        condiciones = funcion.armar_condiciones_informe(condiciones, "V.NUMVENTA", TextBox9, TextBox2, 10, 0)
        condiciones = funcion.armar_condiciones_informe(condiciones, "TC.NUMTIPOCOMPRO", TextBox5, TextBox6, 10, 0)

        ' When both dates are set, the filter spans whole days. With d1 and d2 it becomes
        ' FECHAVENTA BETWEEN d1 00:00:00 and d2 23:59:59, so sales made on the end date are still
        ' included.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & " 00:00:00' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & " 23:59:59' AS DATETIME) "
        End If
        ' With only the start date set, the range is open upward from midnight of that day. With
        ' only the end date set, it is open downward to the last second of that day. With neither
        ' date set, no date clause is added at all.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59' AS DATETIME) "
        End If
    End Sub
    ''' <summary>
    ''' Sets two decimal counts. The rate box uses 0 or CANDECIMALESIMPORTE depending on the
    ''' company's main-currency setting. canDecimales uses the DECIMALES column of the currency
    ''' whose number is in TextBox7, and that value is later handed to the report.
    ''' </summary>
    Private Sub DecimalMoneda()

        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' Only the literal "0" from the lookup gives 0 decimals. Any other result, including an
        ' empty one for an unknown currency, gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips, hides CheckBox2, and attaches the Esc handler. It must run once
    ''' only: each call adds another KeyPress handler, so Salir would then run once per call.
    ''' </summary>
    Sub Texto()
        Label16.Text = "Desde Sucursal"
        Label17.Text = "Hasta Sucursal"
        Label1.Text = "Desde Numero"
        Label2.Text = "Hasta Numero"
        Label3.Text = "Desde Fecha de Movimiento"
        Label4.Text = "Hasta Fecha de Movimiento"
        Label6.Text = "Desde Tipo de Comprobante"
        Label5.Text = "Hasta Tipo de Comprobante"
        Label7.Text = "Moneda"
        Label8.Text = "Cotización"
        Label9.Text = "Desde Vendedor"
        Label10.Text = "Hasta Vendedor"
        CheckBox2.Text = "Recalcular Utilidad"
        CheckBox1.Text = "Orden Descendente"
        ' This needs ComboBox1 to already hold an item. In the Load handler, Limpiar runs before
        ' Texto and fills the combo through cargarcombobox1.
        ComboBox1.SelectedIndex = 0 'carga primer elemento combo1
        cmdMostrar.Text = "&Mostrar"
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        CheckBox2.Visible = False

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Returns today's date as text in dd/MM/yyyy order, with a two-digit day and month and a
    ''' four-digit year. Limpiar puts it into both date controls.
    ''' </summary>
    Private Function funFecha() As String
        Dim FechaSistema As String
        FechaSistema = Format(Now, "dd")
        FechaSistema = FechaSistema & "/" & Format(Now, "MM")
        FechaSistema = FechaSistema & "/" & Format(Now, "yyyy")
        Return FechaSistema
    End Function

    ''' <summary>
    ''' The startup order matters. Limpiar fills the combo and the defaults before Texto selects
    ''' combo item 0, and Configuraciones then applies the saved size and colors. The default
    ''' currency is loaded twice: once inside Limpiar and once here.
    ''' </summary>
    Private Sub RangoFacturasAnuladas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)  'Funcion tiene que poner en Load de cada formulario

        Limpiar()
        Texto()
        Configuraciones()
        MonedaPredeterminada() 'Carga de Moneda con Predeterminada
        cmdMostrar.Focus()
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move focus around one closed ring: Fecha1, Fecha2, TextBox1,
    ''' TextBox10, TextBox3, TextBox4, TextBox9, TextBox2, TextBox5, TextBox6, TextBox7, TxtMoneda1,
    ''' and back to Fecha1. Each KeyDown handler below encodes its two neighbours in that ring.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up from the first date wraps around to the rate box, which closes the ring.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves on to the To-sale box. '*' (42) opens the sale lookup; the lookup's outcome
    ''' comes back in shared Campo_* values, and Campo_clave_tablas "0" means nothing was picked.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            ' Here the second argument is NUMVENTA, the position that the other lookups fill with
            ' a description column. This box therefore takes Campo_descripcion_tablas rather than
            ' Campo_numero_tablas.
            Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Ventas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox9.Text = Campo_descripcion_tablas
            End If
            ' Marking the key as handled keeps the '*' itself from being typed into the box.
            e.Handled = True
        End If
        ' A character code of 0 is also swallowed. Handlers that reset KeyAscii to 0 after a
        ' lookup rely on this check to suppress the '*'.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        ' Here the '*' is suppressed by setting KeyAscii to 0 and letting the check below mark it
        ' handled. The chosen branch number goes into the box and its description into Label19.
        If KeyAscii = 42 Then
            KeyAscii = 0
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox10.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
                ' A description of "0" is shown as blank. Other lookups follow the same rule,
                ' since it appears to be the value returned when there is no text.
                If Label19.Text = "0" Then Label19.Text = ""
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
                If Label18.Text = "0" Then Label18.Text = ""
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Ventas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
                If Label11.Text = "0" Then Label11.Text = ""
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox4.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
                If Label12.Text = "0" Then Label12.Text = ""
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the start date moves to the end date. No '*' lookup exists for the date fields.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the arrow ring, Enter on the end date jumps straight to the Mostrar button rather
    ''' than to the first branch box.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox5.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
                If Label13.Text = "0" Then Label13.Text = ""
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Unlike TextBox5, this handler marks '*' as handled directly instead of resetting KeyAscii.
    ''' The effect is the same.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox6.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
                If Label14.Text = "0" Then Label14.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' lets the user pick a currency. The chosen number fills TextBox7 and the description
    ''' fills Label15, and the rate is refreshed later through TextBox7_Validated.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox7.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
                If Label15.Text = "0" Then Label15.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#Region "Monedas"
    ''' <summary>
    ''' Loads the company's default currency, shows its number and description, keeps its code in
    ''' TextBox7.Tag, and then fetches its rate.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim DSMoneda As New DataSet
            ' The last argument names the column used to choose the default. The returned DataSet
            ' is read through the table name "Table".
            DSMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            ' The bindings are used as a one-off copy. Adding them pushes the first row's values
            ' into Label15 and TextBox7 (Text and Tag), and clearing them right away leaves those
            ' values in place without keeping the controls tied to the DataSet.
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()
            Label15.DataBindings.Add(New System.Windows.Forms.Binding("Text", DSMoneda, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", DSMoneda, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DSMoneda, "Table.CODMONEDA"))
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()

            Call MonedaCotizacion()

        Catch
        Finally
            If TextBox7.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the sale rate of the currency in TextBox7.Tag for the end date in Fecha2 and places
    ''' it in TxtMoneda1. An empty result leaves the box blank and shows a warning.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim DsMonedaCotizacion As New DataSet
            ' DecimalMoneda runs first, so the rate box and canDecimales are set for this currency
            ' before the rate text arrives.
            Call DecimalMoneda()
            DsMonedaCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, Fecha2.FechaCadena)

            TxtMoneda1.DataBindings.Clear()
            ' This uses the same bind-then-clear copy as MonedaPredeterminada, here taking
            ' Cotizacion1Venta from the first row.
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMonedaCotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            ' On failure the rate is blanked, so the Finally check below warns the user and
            ' cmdMostrar_Click will refuse to run.
            TxtMoneda1.Text = ""
        Finally
            If TxtMoneda1.Text.Length() = 0 Then

                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una", Nothing)

            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' After leaving the From-branch box, descripcion_rango checks the number against SUCURSAL,
    ''' fills Label18, and returns a message that is shown to the user.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim mensj As String = funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
        Mensaje(mensj, Nothing)
    End Sub

    ''' <summary>
    ''' Besides looking up the To-branch description, this checks that From is not greater than To
    ''' once both boxes hold text. On failure it warns and sends focus back to the From box.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Dim mensj As String = funcion.descripcion_rango(TextBox10, Label19, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
        Mensaje(mensj, Nothing)
        If TextBox1.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            ' If either value is not numeric, the two texts are compared as strings. If both are
            ' numeric, Val compares them as numbers, so From 9 with To 10 passes, even though the
            ' string "9" sorts after "10".
            If Not (IsNumeric(TextBox1.Text) And IsNumeric(TextBox10.Text)) Then
                If TextBox1.Text > TextBox10.Text Then
                    mensj = "El Hasta no puede ser menor al desde. Favor Verifique...."
                    Mensaje(mensj, Nothing)
                    TextBox1.Focus()
                    Exit Sub
                End If
            Else
                If Val(TextBox1.Text) > Val(TextBox10.Text) Then
                    mensj = "El Hasta no puede ser menor al desde. Favor Verifique...."
                    Mensaje(mensj, Nothing)
                    TextBox1.Focus()
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A non-empty To-sale number must exist in VENTAS.NUMVENTA for this company. An empty box is
    ''' accepted as "no upper limit".
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length > 0 Then
            If Not funcion.Validar_Tabla_cod_string("NUMVENTA", "VENTAS", "NUMVENTA", TextBox2.Text, EmpCodigo) Then
                Dim mensj As String
                mensj = "No exite esa factura"
                Mensaje(mensj, Nothing)
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim mensj As String = funcion.descripcion_rango(TextBox3, Label11, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo)
        Mensaje(mensj, Nothing)
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim mensj As String = funcion.descripcion_rango(TextBox4, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo)
        Mensaje(mensj, Nothing)
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Trim.Length > 0 Then
            If Not funcion.Validar_Tabla_cod_string("NUMVENTA", "VENTAS", "NUMVENTA", TextBox9.Text, EmpCodigo) Then
                Dim mensj As String
                mensj = "No existe esa factura"
                Mensaje(mensj, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The date controls check their own input. Their Mensaje property holds the text to show after
    ''' editing.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Dim mensj As String = Fecha1.Mensaje
        Mensaje(mensj, Nothing)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Dim mensj As String = Fecha2.Mensaje
        Mensaje(mensj, Nothing)
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim mensj As String = funcion.descripcion_rango(TextBox5, Label13, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo)
        Mensaje(mensj, Nothing)

    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim mensj As String = funcion.descripcion_rango(TextBox6, Label14, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo)
        Mensaje(mensj, Nothing)
    End Sub

    ''' <summary>
    ''' validacion_codigo_tabla_dependiente checks the typed currency, with cmdMostrar passed along,
    ''' and returns a message. A non-empty box then refreshes the rate, and an empty box falls back
    ''' to the default currency.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim mensj As String = funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox7, Label15, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo)
        Mensaje(mensj, Nothing)
        If TextBox7.Text.Trim() <> "" Then
            ' The rate lookup reads the currency code from TextBox7.Tag, not from the number typed
            ' into the box.
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If
    End Sub

    ''' <summary>
    ''' Makes the checked list behave like option buttons: every item is unchecked and only the
    ''' selected one is checked again. This assumes there is a selection, since SetItemChecked
    ''' rejects an index of -1.
    ''' </summary>
    Private Sub CheckedListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox2.SelectedIndexChanged
        Dim i As Integer = CheckedListBox2.SelectedIndex
        For x As Integer = 0 To CheckedListBox2.Items.Count - 1
            CheckedListBox2.SetItemChecked(x, False)
        Next
        CheckedListBox2.SetItemChecked(i, True)
    End Sub

    ''' <summary>
    ''' Fills the order combo with its single entry and selects it. Limpiar clears the items
    ''' beforehand.
    ''' </summary>
    Private Sub cargarcombobox1()

        ComboBox1.Text = ""
        ComboBox1.Items.Add("Orden por Nombre Cliente")
        ComboBox1.Sorted = True
        ComboBox1.SelectedIndex = 0 'carga primer elemento combo1
    End Sub
    ''' <summary>
    ''' Builds and shows the voided-invoice report. It first rebuilds condiciones, requires a rate,
    ''' and then opens a new maximized viewer. The viewer is not modal, so each click opens another
    ''' window.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        Ver = New VerInformes
        Dim tipo_vta As Integer
        Dim Revaluo As Integer
        Dim tipo_orden As String
        Dim Cadena As String
        Dim exporta_costo As Decimal
        reporte = New Reportes.infFacturasAnuladas
        Call ArmarCondicion()
        ' The selected option maps to two flags: index 0 gives tipo_vta 1 and Revaluo 1, index 1
        ' gives 0 and 0, and index 2 (the default set in Limpiar) gives 0 and 1.
        If CheckedListBox2.SelectedIndex = 2 Then
            tipo_vta = 0
            Revaluo = 1
        End If
        If CheckedListBox2.SelectedIndex = 1 Then
            tipo_vta = 0
            Revaluo = 0
        End If
        If CheckedListBox2.SelectedIndex = 0 Then
            tipo_vta = 1
            Revaluo = 1
        End If

        ' The selected item is compared to three fixed texts. cargarcombobox1 adds only "Orden por
        ' Nombre Cliente", so with the items it loads only the second test can match.
        If ComboBox1.SelectedItem = "Orden Numero Factura" Then tipo_orden = " NUMFACTURAORDEN"
        If ComboBox1.SelectedItem = "Orden por Nombre Cliente" Then tipo_orden = " CLIENTE"
        If ComboBox1.SelectedItem = "Orden por Tipo de Comprobante" Then tipo_orden = " TIPOCOMPROBANTE"

        If CheckBox1.Checked Then
            Cadena = " Desc"
        Else
            Cadena = " Asc"
        End If

        ' The report is not built without a rate. The message names the end date, because
        ' MonedaCotizacion fetches the rate for Fecha2.
        If Me.TxtMoneda1.Text.Trim() = "" Then
            Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una", Nothing)
            Exit Sub
        End If
        ' The rate text is converted to Decimal implicitly, so it must be a number that can be
        ' read under the current culture; otherwise the conversion throws.
        exporta_costo = Me.TxtMoneda1.Text

        ' The query receives the raw From/To texts, the description labels (so the report can
        ' print them), the currency description and code, the rate, canDecimales, and the filter
        ' built by ArmarCondicion. Its result becomes the report's data source.
        reporte.SetDataSource(informe.InfFacturasAnuladas(Fecha1.FechaCadena, Fecha2.FechaCadena, TextBox1.Text, TextBox10.Text, TextBox9.Text, TextBox2.Text, Label15.Text, TextBox5.Text, TextBox6.Text, exporta_costo, TextBox7.Tag, Label18.Text, Label19.Text, Label13.Text, Label14.Text, canDecimales, Label11.Text, Label12.Text, condiciones))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Clearing runs the same reset as startup, including reloading the default currency and rate,
    ''' and then puts focus on the first branch box.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
        TextBox1.Focus()
    End Sub

End Class
