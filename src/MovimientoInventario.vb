' A keyboard-driven criteria form for an inventory movement report. Load runs AsignarEventos, then
' Limpiar sets today's dates and the default currency with its decimals and rate, then Texto sets
' captions, then Configuraciones restores the saved window settings. Each code box filters its
' keys against StringCadena, moves on with Enter or the arrow keys in a fixed loop, and opens a
' lookup on '*' that fills the box's Tag, Text and description label. Mostrar runs Validaciones,
' ArmarCondicion and Imprimir in that order, sharing condiciones, canDecimales and TextBox19.Tag,
' which holds the currency key. Closing writes the window state and colours back to the same XML
' file.
Imports System.Drawing.Drawing2D

''' <summary>
''' Criteria screen for the inventory movement report. Ranges, currency and exchange rate are turned
''' into a SQL condition and a Crystal Reports data source. Window state and gradient colours are
''' kept in ElriVo.xml between sessions.
''' </summary>
Public Class MovimientoInventario
    ''' <summary>
    ''' Holds the SQL filter text that ArmarCondicion rebuilds from scratch and Imprimir then passes
    ''' to informe.InfMovimientoInventario; it is either empty or a run of clauses that each start
    ''' with "AND " and end with a space.
    ''' </summary>
    Dim condiciones As String = ""
    'Variables para configuracion
    Dim canDecimales As Integer
    ''' <summary>
    ''' Colour names from Color.Name, written back to ElriVo.xml on close and read again with
    ''' ColorGuardado.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#Region "Metodos"

    ''' <summary>
    ''' Refresh repaints the background with the new colours. The names are kept for saving in
    ''' MovimientoInventario_Closing.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area
    ''' in place of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As _
                              System.Windows.Forms.PaintEventArgs)

        Dim backBrush As Brush = Nothing
        Try ' Try to Create Linear Gradient Brush.
            ' The brush is sized to ClientRectangle, so the gradient spans the form's current
            ' size; a zero-sized rectangle makes the constructor throw, which the Catch turns into
            ' no painting at all.
            backBrush = New LinearGradientBrush(Me.ClientRectangle, _
                Me.TopLeftColor.Color, Me.BottomRightColor.Color, _
                LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(backBrush, Me.ClientRectangle)
        Catch ' If window is collapsed LinearGradientBrush ERROR occurs so
            ' Don't Paint Background.
            Exit Sub
        Finally
            ' Runs on both the painted and the failed path; backBrush stays Nothing when the
            ' constructor threw, so the check avoids calling Dispose on nothing.
            If Not backBrush Is Nothing Then
                backBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient depends on the client size, so a resize forces a full repaint; otherwise only
    ''' the newly exposed strip would be repainted with a gradient sized differently from the rest.
    ''' </summary>
    Private Sub MovimientoInventario_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. It applies window state and
    ''' gradient colours from the add entries under configuration/Usuario, keyed by the form Name,
    ''' Name + "Color1" and Name + "Color2". Every add element needs key and value attributes. A
    ''' missing file or missing configuration/Usuario element throws, since nothing here catches it.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is looked for beside the running assembly, not in the current working
        ' directory.
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim aPath As String = asm.Location
        Dim aDir As String = aPath
        aDir = System.IO.Path.GetDirectoryName(aPath)

        Dim Archivo As New System.IO.FileInfo(aDir & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument
        Dim lee As Xml.XmlNode

        ' With no resolver, Load does not fetch external DTDs or entities that the file refers to.
        doc.XmlResolver = Nothing
        doc.Load(Archivo.FullName)

        ' Enumerates the child nodes of the Usuario element; only those named "add" are looked at,
        ' and each add is checked against all three keys.
        For Each lee In doc("configuration")("Usuario")

            If lee.Name = "add" Then
                If lee.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Only the value "1" maximizes; "0", an empty value or anything else gives a
                    ' normal window.
                    If lee.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If

                ' The saved text is handed to ColorGuardado to turn it back into a Color for the
                ' gradient.
                If lee.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(lee.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If lee.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(lee.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones on the same file and keys, but writes instead of reads. Only add
    ''' entries that already exist are updated; a key missing from the file is not created, so that
    ''' setting is never saved.
    ''' </summary>
    Private Sub MovimientoInventario_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim aPath As String = asm.Location
        Dim aDir As String = aPath
        aDir = System.IO.Path.GetDirectoryName(aPath)

        Dim Archivo As New System.IO.FileInfo(aDir & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument
        Dim lee As Xml.XmlNode

        doc.XmlResolver = Nothing
        doc.Load(Archivo.FullName)

        For Each lee In doc("configuration")("Usuario")

            If lee.Name = "add" Then
                If lee.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Only Maximized is stored as "1"; a minimized form is stored as "0", so it
                    ' reopens as Normal.
                    If WindowState = FormWindowState.Maximized Then
                        lee.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        lee.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If lee.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    lee.Attributes.GetNamedItem("value").Value = Color1
                End If

                If lee.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    lee.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites ElriVo.xml in place with the whole loaded document, so entries for other
        ' forms are kept as they were read.
        doc.Save(Archivo.FullName)

    End Sub

    ''' <summary>
    ''' Closes the form when Escape (character 27) is pressed. It has no Handles clause; Texto
    ''' attaches it to the form's KeyPress.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 27 Then
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Resets every criterion to its starting state; it is used both at Load and by the Limpiar
    ''' button.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""

        Fecha1.Text = ""
        Fecha2.Text = ""

        Label18.Text = ""
        Label21.Text = ""
        Label30.Text = ""
        Label33.Text = ""

        Label5.Text = ""
        Label7.Text = ""

        ' The dates are cleared, reset, and then given today's short date, so both range ends
        ' start on the current day.
        Fecha1.ResetText()
        Fecha2.ResetText()

        FlatCheckBox1.Checked = True

        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString

        campo_clave_tablas = 0
        ' Runs after the dates are set, because MonedaCotizacion looks up the rate for Fecha2's
        ' date.
        MonedaPredeterminada()

        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Sets the Spanish captions, button texts and tooltips that the designer leaves to code.
    ''' </summary>
    Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label6.Text = "Hasta Sucursal"

        Label2.Text = "Desde Línea Negocio"
        Label3.Text = "Hasta Línea Negocio"

        Label4.Text = "Desde Producto"
        Label10.Text = "Hasta Producto"

        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"

        Label38.Text = "Moneda"
        Label39.Text = "Cotización"


        FlatCheckBox1.Text = "Título en Todas las Páginas"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        'Tooltip de botones
        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")

        ' Texto is called once, from Load; each further call would attach Salir to KeyPress again
        ' and run it once per attachment.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    Private Sub MovimientoInventario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' AsignarEventos goes first so its per-textbox handlers are in place before Limpiar fills
        ' the boxes.
        Call AsignarEventos(Me) 'Textbox al quitar el foco solo quiere números

        ' Limpiar runs before Configuraciones, so saved window state and colours are applied on
        ' top of the cleared form.
        Limpiar()
        Texto()
        Configuraciones() 'Leer configuración xml

    End Sub

    ''' <summary>
    ''' Keystroke rules for the "from branch" box; the other code boxes below follow the same
    ''' pattern with different targets.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        ' Any character not found in StringCadena becomes 0 and is swallowed below; Enter, if
        ' allowed, moves focus to the next criterion.
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox2.Focus()
            End If
        End If

        ' This test runs after the filter, so '*' (42) opens the branch lookup only when
        ' StringCadena contains '*'; otherwise it was already zeroed.
        If Keyascii = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' After Buscar_Tabla, a nonzero campo_clave_tablas is taken as a choice: its key goes
            ' to Tag, its number to Text and its description to the label; zero leaves the box
            ' unchanged.
            If campo_clave_tablas <> 0 Then
                TextBox1.Tag = campo_clave_tablas
                TextBox1.Text = campo_numero_tablas
                Label18.Text = campo_descripcion_tablas
            End If
            Keyascii = 0
        End If

        ' Setting Handled stops a rejected key or the '*' itself from being typed into the box.
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same rules as TextBox1: it is the "to branch" box, Enter goes to the first business-line box
    ''' and '*' fills Label30.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox3.Focus()
            End If
        End If

        If Keyascii = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox2.Tag = campo_clave_tablas
                TextBox2.Text = campo_numero_tablas
                Label30.Text = campo_descripcion_tablas
            End If
            Keyascii = 0
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox4.Focus()
            End If
        End If

        If Keyascii = 42 Then
            Call Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox3.Tag = campo_clave_tablas
                TextBox3.Text = campo_numero_tablas
                Label5.Text = campo_descripcion_tablas
            End If
            Keyascii = 0
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox7.Focus()
            End If
        End If


        If Keyascii = 42 Then
            Call Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox4.Tag = campo_clave_tablas
                TextBox4.Text = campo_numero_tablas
                Label7.Text = campo_descripcion_tablas
            End If
            Keyascii = 0
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox8.Focus()
            End If
        End If

        If Keyascii = 42 Then
            ' The product lookup passes two extra column and caption pairs, original code and
            ' entry date in day/month/year form, so they show in the search list; the box itself
            ' receives CODIGOBARRA.
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox7.Tag = campo_clave_tablas
                TextBox7.Text = campo_numero_tablas
                Label21.Text = campo_descripcion_tablas
            End If
            Keyascii = 0
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                Fecha1.Focus()
            End If
        End If

        If Keyascii = 42 Then
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox8.Tag = campo_clave_tablas
                TextBox8.Text = campo_numero_tablas
                Label33.Text = campo_descripcion_tablas
            End If
            Keyascii = 0
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date boxes have no character filter; Enter moves on, and '*' only shows the control's own
    ''' Mensaje text instead of opening a lookup.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            Fecha2.Focus()
        End If

        If Keyascii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox19.Focus()
        End If

        If Keyascii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The currency lookup fills Tag, Text and Label12 only; decimals and the exchange rate are
    ''' refreshed later in TextBox19_Validated, when focus leaves the box.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If Keyascii = 42 Then
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox19.Tag = campo_clave_tablas
                TextBox19.Text = campo_numero_tablas
                Label12.Text = campo_descripcion_tablas
            End If
            Keyascii = 0
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The exchange rate box has no lookup; Enter jumps straight to the Mostrar button.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                cmdMostrar.Focus()
            End If
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows walk the same order as Enter, from TextBox1 through TxtMoneda1, and
    ''' marking them handled keeps the arrow from also moving the caret.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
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
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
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
    ''' Down from the last field wraps to TextBox1, just as Up from TextBox1 wraps to TxtMoneda1, so
    ''' the arrows cycle endlessly.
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
#End Region


    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run before Imprimir, since Imprimir sends whatever is in condiciones;
    ''' after a failed validation neither runs and condiciones keeps its old text.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            Imprimir()
        End If
    End Sub

#Region "Crystal"
    ''' <summary>
    ''' Builds the report from the current criteria and opens it in a new, maximized viewer window
    ''' on each call.
    ''' </summary>
    Private Sub Imprimir()
        Dim OpcTitulo As Byte

        ' OpcTitulo is 1 when the title should repeat on every page and 0 otherwise.
        If FlatCheckBox1.Checked Then
            OpcTitulo = 1
        Else
            OpcTitulo = 0
        End If

        Ver = New VerInformes()
        reporte = New Reportes.infMovimientoInventario()
        ' The data source receives the currency key, name and rate, canDecimales, each range's
        ' number and description as entered, both dates as FechaCadena strings, the SQL filter and
        ' the title flag.
        reporte.SetDataSource(informe.InfMovimientoInventario(CLng(TextBox19.Tag), Label12.Text, TxtMoneda1.Text, canDecimales, _
                                                              TextBox1.Text, Label18.Text, _
                                                              TextBox2.Text, Label30.Text, _
                                                              TextBox3.Text, Label5.Text, _
                                                              TextBox4.Text, Label7.Text, _
                                                              TextBox7.Text, Label21.Text, _
                                                              TextBox8.Text, Label33.Text, _
                                                              Fecha1.FechaCadena, Fecha2.FechaCadena, _
                                                              condiciones, OpcTitulo))

        ' The group tree panel is hidden before the report is assigned and the viewer is shown.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
#End Region

#Region "Filtros varios"
    ''' <summary>
    ''' Each range gives "&gt;=" when only the lower end is filled, "&lt;=" when only the upper end
    ''' is filled, both when both are filled, and nothing when both are empty. For example, From
    ''' branch "01" with an empty To gives "AND S.NUMSUCURSAL &gt;= '01' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Values are trimmed and each single quote is doubled, so a code O'B becomes the SQL
            ' literal 'O''B'.
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        ElseIf TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        ElseIf TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND LN.NUMLINEANEGOCIO >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND LN.NUMLINEANEGOCIO <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        ElseIf TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND LN.NUMLINEANEGOCIO >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
        ElseIf TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND LN.NUMLINEANEGOCIO <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' AND P.CODIGOBARRA <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "
        ElseIf TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' "
        ElseIf TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "
        End If


        ' Whether a date is used is decided by the box's Text, but the value inserted is
        ' FechaCadena, cast to DATETIME by the database.
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND I.FECHAINVENTARIO >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND I.FECHAINVENTARIO <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        ElseIf Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND I.FECHAINVENTARIO >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        ElseIf Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND I.FECHAINVENTARIO <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: the three ranges, then currency, then rate, then dates. The
    ''' first failure shows a message, focuses the field to correct and returns False; True means
    ''' every check passed.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' The two ends are compared as text, not as numbers; with text comparison "B" > "A",
            ' so From "B" To "A" is rejected.
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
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

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
                Return False
            End If
        End If

        'MONEDA
        If TextBox19.Text.Trim = "" Then
            ' Only the visible text is checked; the currency key Imprimir uses is read from
            ' TextBox19.Tag.
            Mensaje("Debe ingresar una moneda para el informe", Nothing)
            TextBox19.Focus()
            Return False
        End If

        'COTIZACION
        If TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion", Nothing)
            TxtMoneda1.Focus()
            Return False
        End If

        'VERIFICA QUE FECHA2 SEA MAYOR O IGUAL A FECHA1
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Runs only when both dates give a FechaCadena, and compares them as dates through
            ' FechaDate; equal dates pass.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True
    End Function

#End Region

#Region "Validaciones"

    ''' <summary>
    ''' When a box loses focus, descripcion_rango is given the box, its label and the table columns
    ''' to look the code up in; whatever text it returns goes to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label21, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label33, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub


    'CODMONEDA
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        ' validacion_codigo_tabla_dependiente checks the typed currency against MONEDA and its
        ' result goes to Mensaje. An empty box brings the default currency back; a filled one
        ' reloads its decimals and rate.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        'Cargar la moneda base si esta vacio
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    ''' <summary>
    ''' Loads the currency that funcion.Predeterminado returns first, ordered by PRIORIDAD, with its
    ''' key, number and name, and then its decimals and rate.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim Dato As New DataTable
            Dato = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            ' An empty result makes Rows(0) throw; the empty Catch swallows that and any other
            ' error, leaving whatever the fields held before.
            TextBox19.Tag = Dato.Rows(0).Item("CODMONEDA")
            TextBox19.Text = Dato.Rows(0).Item("NUMMONEDA")
            Label12.Text = Dato.Rows(0).Item("DESMONEDA")
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            ' Runs on success and on failure, so the warning appears whenever the currency box
            ' ends up empty.
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the selling rate of the chosen currency for the end date of the range.
    ''' </summary>
    Private Sub MonedaCotizacion()
        ' Cleared first so that a failed lookup leaves the box empty and triggers the warning
        ' below, rather than keeping an earlier currency's rate.
        TxtMoneda1.Text = ""
        Try
            Dim Dato As New DataTable
            ' CLng reads the key stored in Tag by a lookup or by MonedaPredeterminada; any error
            ' here or on Rows(0) is caught without a message of its own.
            Dato = funcion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox19.Tag), Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(Dato.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception
        Finally
            ' OrElse matters here: when the text is empty the numeric comparison with 0 is never
            ' evaluated, so an empty string is not converted to a number.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una", Nothing)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets two separate decimal counts: the rate box's display decimals from the system-wide flag,
    ''' and canDecimales, which goes to the report, from the currency's own DECIMALES column.
    ''' </summary>
    Private Sub DecimalMoneda()
        ' When DecimalPrincipal is False the rate box shows no decimals; otherwise it uses
        ' CANDECIMALESIMPORTE.
        If funcion.DecimalPrincipal(EmpCodigo) = False Then 'SI VA DECIMALES EN EL SISTEMA
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            'CANTIDAD DE DECIMALES POR MONEDA
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' Only a DECIMALES value of exactly "0" gives whole amounts; any other value, empty
        ' included, uses CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

#End Region


End Class
