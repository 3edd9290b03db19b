Partial Public Class RangoCobranzasPOS
    ''' <summary>
    ''' Report builder whose data methods (infResumenCobranzasPOSCaja and
    ''' infResumenCobranzasPOSEquipoCaja) supply the data source for each report this form opens.
    ''' </summary>
    Private SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Used by the four code Validated handlers to turn a typed number into the table key kept in
    ''' each TextBox's Tag.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion()
    ''' <summary>
    ''' SQL filter text built by ArmarCondicion and passed to every report call, so ArmarCondicion
    ''' must run first; an empty string means no filter.
    ''' </summary>
    Private condiciones As String
    ''' <summary>
    ''' Names of the two gradient colors, written back to the XML configuration on closing. They are
    ''' only set when a color picker raises ColorChanged.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shared by both pickers. Refresh repaints the background with the new gradient, and the two
    ''' names are then captured for saving. Color.Name gives the known color name when there is one
    ''' and the ARGB hex text otherwise.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the plain background with a diagonal gradient from the TopLeftColor picker to the
    ''' BottomRightColor picker across the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim brush As Drawing.Brush

        Try
            brush = New Drawing2D.LinearGradientBrush _
            (Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
            Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
            ' An exception will be thrown if the rectangle has no dimension. So, catch it here and ignore it.
        Finally
            ' The brush is disposed in Finally, so the GDI object is released even when the fill
            ' fails. The Nothing check covers a constructor that threw before brush was assigned.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' A gradient is drawn for one size only, so the whole form is repainted after a resize to
    ''' stretch it over the new client area.
    ''' </summary>
    Private Sub RangoCobranzasPOS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads the XML configuration file in the executable's folder and applies this form's saved
    ''' settings. Only "add" children of configuration/Usuario are read, matched by their key
    ''' attribute. XmlDocument.Load throws if the file is missing or malformed, and nothing here
    ''' catches it.
    ''' </summary>
    Sub Configuraciones()
        'LEO EL ARCHIVO DE CONFIGURACION
        Dim appSettings = _
              System.Reflection.Assembly.GetExecutingAssembly.Location

        Dim ConfigFile As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(appSettings) & _
          "\ElriVo.xml")
        Dim DocXML As New System.Xml.XmlDocument
        DocXML.Load(ConfigFile.FullName)

        For Each item As System.Xml.XmlNode In DocXML("configuration")("Usuario")
            If item.Name = "add" Then
                'PARA TOMAR EL ESTADO DEL FORMULARIO
                If item.Attributes.GetNamedItem("key").Value = "RangoCobranzasPOS" Then
                    ' Only the exact value "1" maximizes; any other stored value opens the form in
                    ' the normal state. RangoCobranzasPOS_Closing writes the matching "1" or "0".
                    If item.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If item.Attributes.GetNamedItem("key").Value = "RangoCobranzasPOSColor1" Then
                    ' The stored text is turned back into a Color by ColorGuardado, and the result
                    ' is assigned to the picker.
                    TopLeftColor.Color = ColorGuardado(item.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If item.Attributes.GetNamedItem("key").Value = "RangoCobranzasPOSColor2" Then
                    BottomRightColor.Color = ColorGuardado(item.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Order matters. Styling and Escape handlers come first, then default field values, captions,
    ''' saved window state and colors. Focus goes to cmdMostrar last, overriding the TextBox5 focus
    ''' that Limpiar sets.
    ''' </summary>
    Private Sub RangoCobranzasPOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Limpiar()
        Call Texto()
        Call Configuraciones()
        cmdMostrar.Focus()
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones. The file is reloaded, and only entries that already exist for the
    ''' three keys are overwritten; no entry is ever added. The document is then saved, so an entry
    ''' missing from the file is simply not persisted.
    ''' </summary>
    Private Sub RangoCobranzasPOS_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim appSettings = _
                 System.Reflection.Assembly.GetExecutingAssembly.Location

        Dim ConfigFile As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(appSettings) & _
          "\ElriVo.xml")
        Dim DocXML As New System.Xml.XmlDocument
        DocXML.Load(ConfigFile.FullName)
        For Each item As System.Xml.XmlNode In DocXML("configuration")("Usuario")
            If item.Name = "add" Then
                'PARA TOMAR EL ESTADO DEL FORMULARIO
                If item.Attributes.GetNamedItem("key").Value = "RangoCobranzasPOS" Then
                    If WindowState = FormWindowState.Maximized Then
                        item.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        item.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If item.Attributes.GetNamedItem("key").Value = "RangoCobranzasPOSColor1" Then
                    ' Writes whatever Color1 holds. It is only refreshed by ColorChanged, so the
                    ' value depends on whether a picker raised that event during this session.
                    item.Attributes.GetNamedItem("value").Value = Color1
                End If

                If item.Attributes.GetNamedItem("key").Value = "RangoCobranzasPOSColor2" Then
                    item.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        DocXML.Save(ConfigFile.FullName)
    End Sub

    ''' <summary>
    ''' Walks only the direct children of elControl, without recursing, and gives each one the
    ''' Escape-to-close key handler. Controls whose runtime type name matches exactly also get a
    ''' font and fore color chosen by type group.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim cControl As Control
        Dim funcion As New Funcion.Funcion()
        Dim TamanoA, TamanoB, TamanoC, TamanoD As Single

        ' Each size is the matching global size plus a quarter point; for example, TAMANO1 = 8
        ' gives an 8.25 pt font for text inputs.
        TamanoA = TAMANO1 + 0.25
        TamanoB = TAMANO2 + 0.25
        TamanoC = TAMANO3 + 0.25
        TamanoD = TAMANO4 + 0.25

        For Each cControl In elControl.Controls
            ' Attached to every direct child, so Escape closes the form from any of them. This
            ' runs in addition to the control's own KeyPress handler.
            AddHandler cControl.KeyPress, AddressOf Salir

            'TextBox, RadioButton, TxtConta, ComboBox, CheckedListBox, TxtMoneda
            If cControl.GetType().Name = "TextBox" Or cControl.GetType().Name = "RadioButton" Or _
            cControl.GetType().Name = "TxtConta" Or cControl.GetType().Name = "FlatComboBox" Or _
            cControl.GetType().Name = "CheckedListBox" Or cControl.GetType().Name = "TxtMoneda" Then
                cControl.Font = New Font("Microsoft Sans Serif", TamanoA, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The fore color is built from the separate red, green and blue parts that funcion
                ' returns for the stored color value.
                cControl.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR1), funcion.ColorGreen(CONCOLOR1), funcion.ColorBlue(CONCOLOR1))
            End If

            'Label,  GroupBox
            If cControl.GetType().Name = "Label" Or cControl.GetType().Name = "GroupBox" Then
                cControl.Font = New Font("Microsoft Sans Serif", TamanoB, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cControl.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR2), funcion.ColorGreen(CONCOLOR2), funcion.ColorBlue(CONCOLOR2))
            End If

            'CheckBox
            If cControl.GetType().Name = "CheckBox" Then
                cControl.Font = New Font("Microsoft Sans Serif", TamanoA, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cControl.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR4), funcion.ColorGreen(CONCOLOR4), funcion.ColorBlue(CONCOLOR4))
            End If

            'Button
            If cControl.GetType().Name = "Button" Then
                cControl.Font = New Font("Microsoft Sans Serif", TamanoC, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cControl.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR3), funcion.ColorGreen(CONCOLOR3), funcion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Key character 27 is Escape. Other keys pass through untouched, because e.Handled is never
    ''' set here.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Sets the range captions: Label1/2 for dates, Label3/4 for equipment, Label5/6 for billers.
    ''' Also sets the button tooltips.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Desde Fecha"
        Label2.Text = "Hasta Fecha"
        Label3.Text = "Desde Equipo"
        Label4.Text = "Hasta Equipo"
        Label5.Text = "Desde Facturador"
        Label6.Text = "Hasta Facturador"

        ToolTip1.SetToolTip(cmdMostrar, "Muestra el Informe")
        ToolTip1.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' Resets the criteria. Both dates become today and the four code boxes and their description
    ''' labels are cleared. RadioButton1, the plain summary report, is selected.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = funFecha()
        TextBox2.Text = funFecha()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        RadioButton1.Checked = True
        TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' Builds dd/MM/yyyy by formatting Now three separate times; for example, day 5 of month 3
    ''' gives "05/03/" followed by the four-digit year. Because Now is read three times, a call made
    ''' just at midnight can mix parts from two days.
    ''' </summary>
    Private Function funFecha() As String
        Dim aa As String
        aa = Format(Now, "dd")
        aa = aa & "/" & Format(Now, "MM")
        aa = aa & "/" & Format(Now, "yyyy")
        Return aa
    End Function

    ''' <summary>
    ''' Filters the Desde date. Only digits, '/', backspace, Enter, space and '*' get through.
    ''' Setting KeyAscii to 0 does not change e.KeyChar; the key is dropped by setting e.Handled at
    ''' the end.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim dStr As Object

        dStr = "0123456789/" & Chr(8) & Chr(13) & " *"

        If InStr(CStr(dStr), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            ' Auto-inserts the separators. When the text is 2 or 5 characters long and the key is
            ' neither backspace, Enter nor '/', a slash is appended before the key itself is
            ' inserted. Typing 1,2,0 gives "12/0". AppendText always writes at the end, whatever
            ' the caret position.
            If KeyAscii <> 8 And KeyAscii <> 13 And (TextBox1.Text.Length = 2 Or TextBox1.Text.Length = 5) _
                And e.KeyChar <> "/" Then
                TextBox1.AppendText("/")
            End If

            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If

            ' Character 42 is '*'. It loads today's date instead of being typed, and Handled keeps
            ' the '*' out of the text.
            If KeyAscii = 42 Then
                TextBox1.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Desde")
                e.Handled = True
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim dStr As Object

        dStr = "0123456789/" & Chr(8) & Chr(13) & " *"

        ' Same filter and slash logic as TextBox1_KeyPress. The difference is that Enter here
        ' moves focus to cmdMostrar, which ends the Enter chain 5→6→3→4→1→2→button.
        If InStr(CStr(dStr), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii <> 8 And KeyAscii <> 13 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) _
                And e.KeyChar <> "/" Then
                TextBox2.AppendText("/")
            End If

            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If

            If KeyAscii = 42 Then
                TextBox2.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Hasta")
                e.Handled = True
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' The allowed characters for equipment codes come from the shared StringCadena string. Any
        ' key not found there is discarded.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            'PARA EL ENTER PASA AL CONTROL SIGUIENTE
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If

            If KeyAscii = 42 Then
                ' '*' opens the equipment lookup. Its result comes back through the shared
                ' Campo_*_tablas values, and a key of "0" means nothing was chosen, leaving the
                ' field as it was.
                Buscar_Tabla("EQUIPOSPOS", "DESEQUIPO", "CODEQUIPO", "NUMEQUIPO", "Buscar Equipos POS")
                If Campo_clave_tablas <> "0" Then
                    ' Tag keeps the numeric table key, while Text shows the visible number. Label9
                    ' shows the description.
                    TextBox3.Tag = Val(Campo_clave_tablas)
                    TextBox3.Text = Campo_numero_tablas
                    Label9.Text = Campo_descripcion_tablas
                End If

                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Same filtering and '*' lookup as TextBox3, but for the Hasta equipment. Enter moves on
        ' to the Desde date.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            'PARA EL ENTER PASA AL CONTROL SIGUIENTE
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If

            If KeyAscii = 42 Then
                Buscar_Tabla("EQUIPOSPOS", "DESEQUIPO", "CODEQUIPO", "NUMEQUIPO", "Buscar Equipos POS")
                If Campo_clave_tablas <> "0" Then
                    TextBox4.Tag = Val(Campo_clave_tablas)
                    TextBox4.Text = Campo_numero_tablas
                    Label10.Text = Campo_descripcion_tablas
                End If

                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The biller boxes have no character filter, so any key is accepted. Only Enter (move on) and
    ''' '*' (biller lookup) are handled.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        'PARA EL ENTER PASA AL CONTROL SIGUIENTE
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If

        If KeyAscii = 42 Then
            ' A lookup on the FACTURADOR table fills Tag, Text and Label7 the same way the
            ' equipment lookup does.
            Buscar_Tabla("FACTURADOR", "DESFACTURADOR", "CODFACTURADOR", "NUMFACTURADOR", "Buscar Facturador POS")
            If Campo_clave_tablas <> "0" Then
                TextBox5.Tag = Val(Campo_clave_tablas)
                TextBox5.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        'PARA EL ENTER PASA AL CONTROL SIGUIENTE
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If

        If KeyAscii = 42 Then
            ' Same biller lookup as TextBox5_KeyPress, filling the Hasta biller and Label8.
            Buscar_Tabla("FACTURADOR", "DESFACTURADOR", "CODFACTURADOR", "NUMFACTURADOR", "Buscar Facturador POS")
            If Campo_clave_tablas <> "0" Then
                TextBox6.Tag = Val(Campo_clave_tablas)
                TextBox6.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' The arrow keys move through a ring of the six boxes. Down goes 1→2→5→6→3→4→1, and Up goes
    ''' the opposite way. The keys are not marked handled.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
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
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs after focus has left the box. Any non-blank text that IsDate rejects is cleared and
    ''' focus is pulled back. A blank field is accepted and means no Desde limit in ArmarCondicion.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        'PARA VALIDAR LA FECHA
        If TextBox1.Text.Trim <> "" Then
            If IsDate(TextBox1.Text) = False Then
                Mensaje("La fecha está mal escrita")
                TextBox1.Text = ""
                TextBox1.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        'PARA VALIDAR LA FECHA
        If TextBox2.Text.Trim <> "" Then
            If IsDate(TextBox2.Text) = False Then
                Mensaje("La fecha está mal escrita")
                TextBox2.Text = ""
                TextBox2.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A blank code clears the description. Otherwise Validar_Tabla maps the typed number to a
    ''' table key kept in Tag, where 0 means no match. A match loads the description for that key
    ''' into Label9.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim = "" Then
            Label9.Text = ""
        Else
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODEQUIPO", "EQUIPOSPOS", "NUMEQUIPO", TextBox3.Text, EmpCodigo)
            ' On 0 the text stays but the description is cleared and focus returns. Tag keeps the
            ' 0.
            If TextBox3.Tag = 0 Then
                Mensaje("Código de equipo no es válido...")
                TextBox3.Focus()
                Label9.Text = ""
            Else
                Label9.Text = funcion.Descripcion_Tabla("DESEQUIPO", "EQUIPOSPOS", "CODEQUIPO", TextBox3.Tag, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim = "" Then
            Label10.Text = ""
        Else
            ' Same check as TextBox3_Validated, for the Hasta equipment and Label10.
            TextBox4.Tag = sentFuncion.Validar_Tabla("CODEQUIPO", "EQUIPOSPOS", "NUMEQUIPO", TextBox4.Text, EmpCodigo)
            If TextBox4.Tag = 0 Then
                Mensaje("Código de equipo no es válido...")
                TextBox4.Focus()
                Label10.Text = ""
            Else
                Label10.Text = funcion.Descripcion_Tabla("DESEQUIPO", "EQUIPOSPOS", "CODEQUIPO", TextBox4.Tag, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim = "" Then
            Label7.Text = ""
        Else
            ' Same check against the FACTURADOR table, for the Desde biller and Label7.
            TextBox5.Tag = sentFuncion.Validar_Tabla("CODFACTURADOR", "FACTURADOR", "NUMFACTURADOR", TextBox5.Text, EmpCodigo)
            If TextBox5.Tag = 0 Then
                Mensaje("Código de Facturador no es válido...")
                TextBox5.Focus()
                Label7.Text = ""
            Else
                Label7.Text = funcion.Descripcion_Tabla("DESFACTURADOR", "FACTURADOR", "CODFACTURADOR", TextBox5.Tag, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Trim = "" Then
            Label8.Text = ""
        Else
            ' Same biller check, for the Hasta biller and Label8.
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODFACTURADOR", "FACTURADOR", "NUMFACTURADOR", TextBox6.Text, EmpCodigo)
            If TextBox6.Tag = 0 Then
                Mensaje("Código de Facturador no es válido...")
                TextBox6.Focus()
                Label8.Text = ""
            Else
                Label8.Text = funcion.Descripcion_Tabla("DESFACTURADOR", "FACTURADOR", "CODFACTURADOR", TextBox6.Tag, EmpCodigo)
            End If
        End If
    End Sub


    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Validates first, then builds condiciones, which all three report methods read. RadioButton1
    ''' selects the summary, RadioButton2 the per-equipment report, and anything else the per-date
    ''' report.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            If RadioButton1.Checked = True Then
                InfCobranzasPOS()
            ElseIf RadioButton2.Checked = True Then
                InfCobranzasPOSEquipo()
            Else
                InfCobranzasPOSFecha()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, setting focus on the field to fix: biller
    ''' range, then equipment range, then date parsing, then date order. Blank fields are skipped,
    ''' so an open-ended range passes.
    ''' </summary>
    Private Function Validaciones() As Boolean
        If (TextBox5.Text.Trim.Length <> 0) And (TextBox6.Text.Trim.Length <> 0) Then
            ' The codes are compared as text, not numbers. For example, Desde "9" against Hasta
            ' "10" counts as greater, because '9' sorts after '1'.
            If TextBox5.Text.Trim > TextBox6.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If

        If (TextBox3.Text.Trim.Length <> 0) And (TextBox4.Text.Trim.Length <> 0) Then
            If TextBox3.Text.Trim > TextBox4.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        'VALIDAR QUE EL DESDE FECHA SEA MENOR AL HASTA FECHA
        If (TextBox1.Text.Trim.Length <> 0) Or (TextBox2.Text.Trim.Length <> 0) Then
            ' Se pregunta si lo ingresado es una fecha

            If TextBox1.Text.Trim.Length <> 0 Then
                ' Se pregunta si lo ingresado es una fecha, para evitar errores
                ' se utiliza un try para que envie el mensaje de error cuando
                ' se ingresa una fecha que no existe
                Try
                    ' Re-assigning CDate's result rewrites the text in the current culture's short
                    ' date format. ArmarCondicion therefore embeds that normalized text in the
                    ' SQL.
                    TextBox1.Text = CDate(TextBox1.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox1.Text = ""
                    TextBox1.Focus()
                    Return False
                Finally
                    'Si todo va bien continua las operaciones
                End Try
            End If

            If TextBox2.Text.Trim.Length <> 0 Then
                Try
                    ' Same parse-and-normalize step for the Hasta date. A value that cannot be
                    ' parsed is cleared and the check fails.
                    TextBox2.Text = CDate(TextBox2.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox2.Text = ""
                    TextBox2.Focus()
                    Return False
                End Try
            End If
        End If

        'VALIDACION PARA QUE LA FECHA DESDE SEA MENOR A LA FECHA HASTA
        If IsDate(TextBox1.Text.Trim) = True And IsDate(TextBox2.Text.Trim) = True Then
            ' Only when both dates parse: a Hasta earlier than the Desde fails, while equal dates
            ' pass.
            If CDate(TextBox2.Text) < CDate(TextBox1.Text) Then
                Mensaje("La fecha desde debe ser Menor")
                TextBox1.Focus()
                Return False
            End If
        End If

        Return True
    End Function


    ''' <summary>
    ''' Summary report. It finds the application folder, points the report builder at DsBalance.xsd
    ''' there, and binds the returned data to infResumenCobranzasPOS in a new maximized viewer. The
    ''' viewer is shown without blocking this form.
    ''' </summary>
    Private Sub InfCobranzasPOS()
        Dim rutaInforme As String
        Dim sistema As New Funcion.Sistema
        Dim Crystal As New VerInformes
        rutaInforme = sistema.AppPath()
        Dim ultimoa As String
        Try
            ' When the path ends in "bin", the last four characters ("\bin") are cut, so
            ' "...\App\bin" becomes "...\App" and the schema is looked up one level up. Try has no
            ' Catch, so a path shorter than three characters still throws to the caller.
            ultimoa = rutaInforme.Substring(rutaInforme.Length - 3, 3)
            If ultimoa = "bin" Then
                rutaInforme = rutaInforme.Substring(0, rutaInforme.Length - 4)
            End If
        Finally
        End Try
        reporte = New Reportes.infResumenCobranzasPOS
        rutaInforme = rutaInforme & "\DsBalance.xsd"
        Dim frm As New VerInformes
        frm.MyCrystalReportViewer1.DisplayGroupTree = frm.MyCrystalReportViewer1.DisplayGroupTree
        ' The raw texts of the biller, equipment and date fields are passed along with
        ' condiciones. This method passes 0 as the last argument, while InfCobranzasPOSFecha
        ' passes 1 to the same data method.
        reporte.SetDataSource(SentInformes.infResumenCobranzasPOSCaja _
                              (rutaInforme, EmpCodigo, EmpDescripcion, TextBox5.Text, TextBox6.Text, _
                              TextBox3.Text, TextBox4.Text, TextBox1.Text, TextBox2.Text, condiciones, 0))
        frm.MyCrystalReportViewer1.ReportSource = reporte
        frm.WindowState = System.Windows.Forms.FormWindowState.Maximized
        frm.Show()
    End Sub

    ''' <summary>
    ''' Same flow as InfCobranzasPOS, but the infResumenCobranzasPOSEquipo report is filled from
    ''' infResumenCobranzasPOSEquipoCaja, which takes no trailing numeric argument.
    ''' </summary>
    Private Sub InfCobranzasPOSEquipo()
        Dim rutaInforme As String
        Dim sistema As New Funcion.Sistema
        Dim Crystal As New VerInformes
        rutaInforme = sistema.AppPath()
        Dim ultimoa As String
        Try
            ultimoa = rutaInforme.Substring(rutaInforme.Length - 3, 3)
            If ultimoa = "bin" Then
                rutaInforme = rutaInforme.Substring(0, rutaInforme.Length - 4)
            End If
        Finally
        End Try
        reporte = New Reportes.infResumenCobranzasPOSEquipo
        rutaInforme = rutaInforme & "\DsBalance.xsd"
        Dim frm As New VerInformes
        frm.MyCrystalReportViewer1.DisplayGroupTree = frm.MyCrystalReportViewer1.DisplayGroupTree
        reporte.SetDataSource(SentInformes.infResumenCobranzasPOSEquipoCaja _
                              (rutaInforme, EmpCodigo, EmpDescripcion, TextBox5.Text, TextBox6.Text, _
                              TextBox3.Text, TextBox4.Text, TextBox1.Text, TextBox2.Text, condiciones))
        frm.MyCrystalReportViewer1.ReportSource = reporte
        frm.WindowState = System.Windows.Forms.FormWindowState.Maximized
        frm.Show()
    End Sub

    ''' <summary>
    ''' Same flow as InfCobranzasPOS and the same data method, called with 1 instead of 0, bound to
    ''' the infResumenCobranzasPOSFecha report.
    ''' </summary>
    Private Sub InfCobranzasPOSFecha()
        Dim rutaInforme As String
        Dim sistema As New Funcion.Sistema
        Dim Crystal As New VerInformes
        rutaInforme = sistema.AppPath()
        Dim ultimoa As String
        Try
            ultimoa = rutaInforme.Substring(rutaInforme.Length - 3, 3)
            If ultimoa = "bin" Then
                rutaInforme = rutaInforme.Substring(0, rutaInforme.Length - 4)
            End If
        Finally
        End Try
        reporte = New Reportes.infResumenCobranzasPOSFecha
        rutaInforme = rutaInforme & "\DsBalance.xsd"
        Dim frm As New VerInformes
        frm.MyCrystalReportViewer1.DisplayGroupTree = frm.MyCrystalReportViewer1.DisplayGroupTree
        reporte.SetDataSource(SentInformes.infResumenCobranzasPOSCaja _
                              (rutaInforme, EmpCodigo, EmpDescripcion, TextBox5.Text, TextBox6.Text, _
                              TextBox3.Text, TextBox4.Text, TextBox1.Text, TextBox2.Text, condiciones, 1))
        frm.MyCrystalReportViewer1.ReportSource = reporte
        frm.WindowState = System.Windows.Forms.FormWindowState.Maximized
        frm.Show()
    End Sub

    ''' <summary>
    ''' Rebuilds condiciones from scratch. Every clause starts with "AND " and ends with a space, so
    ''' the result can follow other conditions. It is empty when all six fields are blank.
    ''' </summary>
    Public Sub ArmarCondicion()
        condiciones = ""

        If (TextBox5.Text.Trim.Length <> 0) And (TextBox6.Text.Trim.Length <> 0) Then
            ' Doubling each single quote keeps the typed value inside its SQL string literal, so
            ' "a'b" becomes 'a''b'. The three cases cover both ends set, only Desde set, and only
            ' Hasta set; for example, Desde "3" alone gives "AND F.NUMFACTURADOR >= '3' ".
            condiciones = condiciones + "AND F.NUMFACTURADOR >= '" + TextBox5.Text.Trim.Replace("'", "''") + "' AND F.NUMFACTURADOR <= '" + TextBox6.Text.Trim.Replace("'", "''") + "' "
        End If
        If (TextBox5.Text.Trim.Length <> 0) And (TextBox6.Text.Trim.Length = 0) Then
            condiciones = condiciones + "AND F.NUMFACTURADOR >= '" + TextBox5.Text.Trim.Replace("'", "''") + "' "
        End If
        If (TextBox5.Text.Trim.Length = 0) And (TextBox6.Text.Trim.Length <> 0) Then
            condiciones = condiciones + "AND F.NUMFACTURADOR <= '" + TextBox6.Text.Trim.Replace("'", "''") + "' "
        End If

        ' Equipment numbers get the same three cases. They are compared as SQL strings, matching
        ' the text comparison in Validaciones.
        If (TextBox3.Text.Trim.Length <> 0) And (TextBox4.Text.Trim.Length <> 0) Then
            condiciones = condiciones + "AND E.NUMEQUIPO >= '" + TextBox3.Text.Trim.Replace("'", "''") + "' AND E.NUMEQUIPO <= '" + TextBox4.Text.Trim.Replace("'", "''") + "' "
        End If
        If (TextBox3.Text.Trim.Length <> 0) And (TextBox4.Text.Trim.Length = 0) Then
            condiciones = condiciones + "AND E.NUMEQUIPO >= '" + TextBox3.Text.Trim.Replace("'", "''") + "' "
        End If
        If (TextBox3.Text.Trim.Length = 0) And (TextBox4.Text.Trim.Length <> 0) Then
            condiciones = condiciones + "AND E.NUMEQUIPO <= '" + TextBox4.Text.Trim.Replace("'", "''") + "' "
        End If

        If (TextBox1.Text.Trim.Length <> 0) And (TextBox2.Text.Trim.Length <> 0) Then
            ' With both dates set, BETWEEN includes both ends. The text converted by CAST is the
            ' one Validaciones normalized to the current culture's format.
            condiciones = condiciones + "AND C.FECHAPROCESO BETWEEN CAST('" + TextBox1.Text.Trim.Replace("'", "''") + "' AS DATETIME) AND CAST('" + TextBox2.Text.Trim.Replace("'", "''") + "' AS DATETIME) "
        End If
        If (TextBox1.Text.Trim.Length <> 0) And (TextBox2.Text.Trim.Length = 0) Then
            condiciones = condiciones + "AND C.FECHAPROCESO >= CAST('" + TextBox1.Text.Trim.Replace("'", "''") + "' AS DATETIME) "
        End If
        ' Only the Hasta date is set, so the filter has no lower bound.
        If (TextBox1.Text.Trim.Length = 0) And (TextBox2.Text.Trim.Length <> 0) Then
            condiciones = condiciones + "AND C.FECHAPROCESO <= CAST('" + TextBox2.Text.Trim.Replace("'", "''") + "' AS DATETIME) "
        End If
    End Sub

End Class
