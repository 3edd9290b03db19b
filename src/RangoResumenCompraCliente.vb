''' <summary>
''' A filter form for the customer purchase summary report: the user enters optional from/to ranges
''' of branch, customer and currency, a date range and a report currency with its exchange rate.
''' Load sets the captions, fills defaults through Limpiar, and then restores the window state and
''' gradient colours from OndaNet.xml; Closing writes them back. Mostrar runs Validaciones, then
''' ArmarCondicion builds the filter text in condicion, and infResumenComprasCliente passes that
''' text with the on-screen values to the report. Each code box stores its internal key in Tag and
''' its visible number in Text, and the label beside it shows the description.
''' </summary>
Public Class RangoResumenCompraCliente
    ''' <summary>
    ''' Not read or written anywhere in this class.
    ''' </summary>
    Private i As Integer
    ''' <summary>
    ''' Filter fragment that ArmarCondicion rebuilds from scratch and infResumenComprasCliente
    ''' passes to the report data call, so the two must run in that order.
    ''' </summary>
    Private condicion As String
    Private orden As String
    ''' <summary>
    ''' Colour names that ColorChanged records and RangoResumenCompraCliente_Closing saves under the
    ''' keys Name &amp; "Color1" and Name &amp; "Color2".
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Decimal places for report amounts, set by DecimalMoneda from the chosen currency: 0 when its
    ''' DECIMALES column is "0", otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Private canDecimales As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Refreshing repaints the gradient with the new colour. The stored names are what RangoResumenCompraCliente_Closing
    ''' writes back to the configuration file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color.Name gives the known colour name, such as "Red", or an eight-digit hex ARGB string
        ' for other colours, and ColorGuardado turns this value back into a colour on load.
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient that runs from TopLeftColor to
    ''' BottomRightColor, in place of the base background paint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush = Nothing
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Repaints on every resize so that the gradient stretches to the new client size.
    ''' </summary>
    Private Sub RangoResumenCompraCliente_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Restores the saved state from OndaNet.xml in the executing assembly's folder. Under
    ''' configuration/Usuario, each &lt;add&gt; element whose key is the form's Name sets maximized
    ''' ("1") or normal (any other value), and keys with the "Color1"/"Color2" suffixes set the two
    ''' gradient colours. A missing key leaves the current value.
    ''' </summary>
    Private Sub Configuraciones()

        Dim SentB As Reflection.Assembly
        SentB = Reflection.Assembly.GetExecutingAssembly()

        Dim Path As String
        Path = SentB.Location
        Path = System.IO.Path.GetDirectoryName(Path)

        Dim Path1 As New IO.FileInfo(Path & "\OndaNet.xml")

        'Path de Configuracion
        Dim Path2 As String = Path1.FullName

        Dim appdoc As New Xml.XmlDocument()
        ' With no resolver, the XmlDocument does not fetch external DTDs or entities while it
        ' loads the file.
        appdoc.XmlResolver = Nothing
        appdoc.Load(Path2)

        ' Throws if the configuration or Usuario element is missing, because Item returns Nothing.
        Dim nodecollection As Xml.XmlNodeList = appdoc.Item("configuration").Item("Usuario").ChildNodes

        Dim Propiedad As String
        Dim Propiedad1 As String

        Dim AppNode As Xml.XmlNode
        For Each AppNode In nodecollection
            If AppNode.Name = "add" Then
                ' An <add> element without a key or value attribute makes GetNamedItem return
                ' Nothing, so the .Value access throws.
                If AppNode.Attributes.GetNamedItem("key").Value = Name.ToString() Then
                    If AppNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If AppNode.Attributes.GetNamedItem("key").Value = Name.ToString() & "Color1" Then
                    Propiedad = AppNode.Attributes.GetNamedItem("value").Value.ToString
                    TopLeftColor.Color = ColorGuardado(Propiedad)
                End If
                If AppNode.Attributes.GetNamedItem("key").Value = Name.ToString() & "Color2" Then
                    Propiedad1 = AppNode.Attributes.GetNamedItem("value").Value.ToString
                    BottomRightColor.Color = ColorGuardado(Propiedad1)
                End If
            End If
        Next AppNode

    End Sub

    ''' <summary>
    ''' Reloads the same file, overwrites the values of the matching keys, and saves it. It only
    ''' updates &lt;add&gt; elements that already exist, so a key that is missing from the file is
    ''' never created and its setting is not kept.
    ''' </summary>
    Private Sub RangoResumenCompraCliente_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim SentB As Reflection.Assembly
        SentB = Reflection.Assembly.GetExecutingAssembly()

        Dim Path As String
        Path = SentB.Location
        Path = System.IO.Path.GetDirectoryName(Path)

        Dim Path1 As New IO.FileInfo(Path & "\OndaNet.xml")

        'Path de Configuracion
        Dim Path2 As String = Path1.FullName

        Dim appdoc As New Xml.XmlDocument()
        appdoc.XmlResolver = Nothing
        appdoc.Load(Path2)

        Dim nodecollection As Xml.XmlNodeList = appdoc.Item("configuration").Item("Usuario").ChildNodes

        Dim AppNode As Xml.XmlNode
        For Each AppNode In nodecollection
            If AppNode.Name = "add" Then
                If AppNode.Attributes.GetNamedItem("key").Value = Name.ToString() Then
                    ' Only Maximized is stored as "1". Normal and Minimized are both stored as
                    ' "0", and Configuraciones restores "0" as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        AppNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        AppNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If AppNode.Attributes.GetNamedItem("key").Value = Name.ToString() & "Color1" Then
                    AppNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If AppNode.Attributes.GetNamedItem("key").Value = Name.ToString() & "Color2" Then
                    AppNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next AppNode
        appdoc.Save(Path2)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Asc of the Esc character is 27, which equals
    ''' Keys.Escape, so pressing Esc closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim nInteger As Short
        nInteger = Asc(e.KeyChar)
        If nInteger = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every range field and description, then sets the defaults: the whole current year as
    ''' the date range, the title on all pages, alphabetical order, and the default currency with
    ''' its rate.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Label3.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label20.Text = ""

        ' ResetText clears any state the date controls hold before the year bounds are written
        ' into them.
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' Together they default the range to the whole current year, which satisfies the one-year
        ' check in Validaciones.
        Fecha1.Text = CDate("01/01/" & Now.Year).ToShortDateString
        Fecha2.Text = New Date(Now.Year, 12, 31).ToShortDateString

        ' Sets the default report options: title on every page (Contenido = 1) and alphabetical
        ' order (Tipo = 0).
        FlatCheckBox1.Checked = True
        RadioButton1.Checked = True

        ' Must run after Fecha2 is set, because MonedaCotizacion looks up the rate for Fecha2's
        ' date.
        MonedaPredeterminada()


        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the captions and tooltips and attaches Salir to the form's KeyPress. Load calls it
    ''' once, before Limpiar.
    ''' </summary>
    Public Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label12.Text = "Hasta Sucursal"
        Label2.Text = "Desde Moneda"
        Label13.Text = "Hasta Moneda"
        Label9.Text = "Desde Cliente"
        Label4.Text = "Hasta Cliente"
        Label17.Text = "Desde Fecha"
        Label18.Text = "Hasta Fecha"
        Label19.Text = "Moneda"
        Label21.Text = "Cotización"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' AddHandler adds one more subscription on each call, so each further call to Texto would
        ' run Salir once more per key press.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: captions first, then the defaults and the default currency, then
    ''' AsignarEventos, and last Configuraciones, which can change the window state and colours that
    ''' were just set.
    ''' </summary>
    Private Sub RangoResumenCompraCliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Texto()
        Me.Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The report is only built when every range check passes. Otherwise Validaciones has
        ' already shown a message and moved the focus.
        If Validaciones() Then
            ArmarCondicion()
            infResumenComprasCliente()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Takes the first row that funcion.Predeterminado returns for MONEDA, ordered by the PRIORIDAD
    ''' argument, and fills TextBox11's key, number and description. It then sets the decimals and
    ''' the exchange rate. If no row comes back, the exception skips those two steps, and the
    ''' Finally block warns while TextBox11 is still empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim Dt As New DataTable
            Dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox11.Tag = Dt.Rows(0).Item("CODMONEDA")
            TextBox11.Text = Dt.Rows(0).Item("NUMMONEDA")
            Label20.Text = Dt.Rows(0).Item("DESMONEDA")
            Me.DecimalMoneda()
            Me.MonedaCotizacion()
        Catch
        Finally
            If TextBox11.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uses the selling rate of the first row for the currency in TextBox11.Tag on Fecha2's date. A
    ''' lookup failure leaves the field empty and is swallowed.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Dim Dt As New DataTable
        Try
            TxtMoneda1.Text = ""
            Dt = funcion.Moneda_Cotizacion(EmpCodigo, TextBox11.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(Dt.Rows(0)!COTIZACION1VENTA)
        Catch ex As Exception
        Finally
            ' Warns both when no rate was found and when the rate is zero, for example when the
            ' first row's COTIZACION1VENTA is 0.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets two independent precisions. TxtMoneda1's decimals follow the company-level setting from
    ''' DecimalPrincipal, while canDecimales follows the selected currency's own DECIMALES column.
    ''' </summary>
    Private Sub DecimalMoneda()

        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox11.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

    End Sub

    ''' <summary>
    ''' The key handling is shared by all the code boxes. Any character not found in StringCadena
    ''' becomes 0 and is swallowed. Enter (13) moves to the next field, and '*' (42) opens the
    ''' lookup for the field's table. Because the filter runs first, Enter and '*' are only acted on
    ''' when StringCadena contains them.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim nInteger As Short
        nInteger = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(nInteger)) = 0 Then
            nInteger = 0
        End If

        If nInteger = 13 Then
            TextBox2.Focus()
        End If

        If nInteger = 42 Then
            ' Buscar_Tabla shows the lookup and leaves the choice in MdBuscador.
            ' Campo_clave_tablas = "0" means nothing was chosen, and then the field is left
            ' unchanged.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Label6.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' The '*' itself is suppressed so that it never reaches the text.
            nInteger = 0
        End If

        If nInteger = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter goes from the "to" branch field to the "from" customer field. The Enter order is
    ''' TextBox1, 2, 5, 6, 3, 4, Fecha1, Fecha2, TextBox11, TxtMoneda1, then cmdMostrar.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim nInteger As Short
        nInteger = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(nInteger)) = 0 Then
            nInteger = 0
        End If

        If nInteger = 13 Then
            TextBox5.Focus()
        End If

        If nInteger = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label7.Text = MdBuscador.Campo_descripcion_tablas
            End If
            nInteger = 0
        End If

        If nInteger = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim nInteger As Short
        nInteger = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(nInteger)) = 0 Then
            nInteger = 0
        End If

        If nInteger = 13 Then
            TextBox4.Focus()
        End If

        If nInteger = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label10.Text = MdBuscador.Campo_descripcion_tablas
            End If
            nInteger = 0
        End If

        If nInteger = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim nInteger As Short
        nInteger = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(nInteger)) = 0 Then
            nInteger = 0
        End If

        If nInteger = 13 Then
            Me.Fecha1.Focus()
        End If

        If nInteger = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label11.Text = MdBuscador.Campo_descripcion_tablas
            End If
            nInteger = 0
        End If

        If nInteger = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim nInteger As Short
        nInteger = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(nInteger)) = 0 Then
            nInteger = 0
        End If

        If nInteger = 13 Then
            TextBox6.Focus()
        End If

        If nInteger = 42 Then
            ' The customer lookup adds the name, ID document, tax ID and entry date columns to the
            ' search.
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas
                TextBox5.Text = MdBuscador.Campo_numero_tablas
                ' The label shows the trimmed surname and first name, which the database
                ' concatenates, rather than the lookup's single description column.
                Label3.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            nInteger = 0
        End If

        If nInteger = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim nInteger As Short
        nInteger = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(nInteger)) = 0 Then
            nInteger = 0
        End If

        If nInteger = 13 Then
            TextBox3.Focus()
        End If

        If nInteger = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label8.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            nInteger = 0
        End If

        If nInteger = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Date fields skip the StringCadena filter. Here '*' shows the control's current message and
    ''' is not suppressed.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim nInteger As Short
        nInteger = Asc(e.KeyChar)
        If nInteger = 13 Then
            Fecha2.Focus()
        End If
        If nInteger = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If

    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim nInteger As Short
        nInteger = Asc(e.KeyChar)
        If nInteger = 13 Then
            TextBox11.Focus()
        End If
        If nInteger = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim nInteger As Short
        nInteger = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(nInteger)) = 0 Then
            nInteger = 0
        End If

        If nInteger = 13 Then
            TxtMoneda1.Focus()
        End If

        If nInteger = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox11.Tag = MdBuscador.Campo_clave_tablas
                TextBox11.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            nInteger = 0
        End If

        If nInteger = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the Mostrar button and '*' is ignored. The last check only matches a null
    ''' character.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim nInteger As Short
        nInteger = Asc(e.KeyChar)

        If nInteger = 13 Then
            cmdMostrar.Focus()
        End If

        If nInteger = 42 Then
            e.Handled = True
        End If

        If nInteger = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows follow the same cycle as Enter and wrap around: Up from TextBox1 goes
    ''' to TxtMoneda1, and Down from TxtMoneda1 (below) returns to TextBox1.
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
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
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
                Me.Fecha1.Focus()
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
                TextBox3.Focus()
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
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' funcion.descripcion_rango receives the box and its description label, and whatever text
        ' it returns is shown through Mensaje.
        Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label10, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label11, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label3, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label8, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' After the currency code is checked, an empty box falls back to the default currency.
    ''' Otherwise the decimals and the rate are reloaded for the currency that was typed.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox11, Label20, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox11.Text = "" Then
            Me.MonedaPredeterminada()
        Else
            Me.DecimalMoneda()
            Me.MonedaCotizacion()
        End If
    End Sub

    ''' <summary>
    ''' Returns False at the first failed check, after showing a message and focusing the field. A
    ''' range is only checked when both ends are filled, so a single bound always passes.
    ''' </summary>
    Private Function Validaciones() As Boolean
        '=========================================================================
        'Valida los datos seleccionados
        '=========================================================================

        'Valida el rango de Sucursal

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Compares the two entries as strings, not as numbers, using the module's text
            ' comparison rules.
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        'Valida el rango de Cliente

        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox5.Focus()
                Return False
            End If
        End If

        'Valida el rango de Moneda

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox3.Focus()
                Return False
            End If
        End If

        'Valida el rango de Fecha

        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            ' Rejects a "to" date earlier than the "from" date. Equal dates pass.
            If Date.Compare(Fecha2.FechaDate, Fecha1.FechaDate) < 0 Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If

        'Validacion de rango de Fechas Maximo 1 año
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            Dim tempDate As DateTime
            tempDate = Fecha1.FechaDate
            Dim anioDesde As Integer = tempDate.Year
            tempDate = Fecha2.FechaDate
            ' This checks the calendar year, not a span of days. For example, 1 Dec to 15 Jan of
            ' the next year is rejected, while 1 Jan to 31 Dec of the same year passes.
            If tempDate.Year <> anioDesde Then
                Mensaje("El rango máximo entre fechas debe ser de un año")
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Doubles every single quote so that the value stays inside the quoted SQL literal. For
    ''' example, O'Neil becomes O''Neil.
    ''' </summary>
    Private Function ValorSql(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each filled bound adds one fragment that begins with "AND " and ends with a space, so the
    ''' fragments join in any combination. For example, with only TextBox1 = "3", condicion becomes
    ''' "AND S.NUMSUCURSAL &gt;= '3' ". With nothing filled, it stays empty.
    ''' </summary>
    Private Sub ArmarCondicion()
        '=========================================================================
        ' Carga la variable condicion con la sentencia Sql
        '=========================================================================

        condicion = ""

        'Reporte filtrado por un rango de Sucursales

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            Me.condicion = condicion & "AND S.NUMSUCURSAL >= '" & ValorSql(TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & ValorSql(TextBox2.Text.Trim) & "' "
        End If

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & ValorSql(TextBox1.Text.Trim) & "' "
        End If

        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & ValorSql(TextBox2.Text.Trim) & "' "
        End If

        'Reporte filtrado por un rango de Clientes

        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            Me.condicion = condicion & "AND CL.NUMCLIENTE >= '" & ValorSql(TextBox5.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & ValorSql(TextBox6.Text.Trim) & "' "
        End If

        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            condicion = condicion & "AND CL.NUMCLIENTE >= '" & ValorSql(TextBox5.Text.Trim) & "' "
        End If

        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND CL.NUMCLIENTE <= '" & ValorSql(TextBox6.Text.Trim) & "' "
        End If

        'Reporte filtrado por un rango de Moneda

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            Me.condicion = condicion & "AND M.NUMMONEDA >= '" & ValorSql(TextBox3.Text.Trim) & "' AND M.NUMMONEDA <= '" & ValorSql(TextBox4.Text.Trim) & "' "
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condicion = condicion & "AND M.NUMMONEDA >= '" & ValorSql(TextBox3.Text.Trim) & "' "
        End If

        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND M.NUMMONEDA <= '" & ValorSql(TextBox4.Text.Trim) & "' "
        End If

        'Reporte filtrado por rango de Fecha

        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length <> 0 Then
            Me.condicion = condicion & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length = 0 Then
            condicion = condicion & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If

        If Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

    End Sub

    ''' <summary>
    ''' Maps the options to bytes: Contenido 1 when the title goes on every page, and Tipo 0 for
    ''' alphabetical order or 1 for numeric order. It then binds a new report to the data that
    ''' informe.InfResumenComprasCliente returns and shows it in a new maximized viewer.
    ''' </summary>
    Private Sub infResumenComprasCliente()
        '=========================================================================
        'Carga la variable Ver con los datos del Informe seleccionado
        '=========================================================================

        Dim Contenido As Byte
        If FlatCheckBox1.Checked = True Then Contenido = 1 Else Contenido = 0

        Dim Tipo As Byte
        If RadioButton1.Checked = True Then Tipo = 0 Else Tipo = 1

        Ver = New VerInformes

        'Cargar Reporte
        reporte = New Reportes.infResumenComprasCliente
        ' Passes the displayed numbers and descriptions along with condicion, so the report header
        ' can show exactly the ranges the user entered.
        reporte.SetDataSource(informe.InfResumenComprasCliente(Label20.Text, TxtMoneda1.Text, canDecimales, TextBox1.Text, Label6.Text, TextBox2.Text, Label7.Text, TextBox5.Text, Label3.Text, TextBox6.Text, Label8.Text, TextBox3.Text, Label10.Text, TextBox4.Text, Label11.Text, Fecha1.Text, Fecha2.Text, CheckBox1.Checked, Contenido, Tipo, condicion))

        'Vista general 
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False

        'Vista Previa
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        ' Show is not modal, so the filter form stays open and can run again, each time with a new
        ' viewer and a new report.
        Ver.Show()

    End Sub

End Class
