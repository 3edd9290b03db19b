' Windows form that selects a range of sales invoices by branch, number, date, voucher type and
' seller, then prints them, prints them as three titled template copies, or exports them to PDF
' files. Each input box turns its typed number into a database code kept in the control's Tag
' during Validated, while Enter, the arrow keys and '*' drive focus and lookup dialogs. The print
' and export buttons run Validaciones and ArmarCondicion first and store the filter in condicion,
' which every method that reads invoices passes to sentFacturas.ObtenerFacturas. The chosen
' printer lives in nomImpresora, set by TextBox4_Validated, Validaciones or the print dialog, and
' a blank value starts a prompt loop before printing. Window state and gradient colors are read
' from an XML settings file at load and written back at close.
#Region " Imports "

Imports SentVentas.Ventas

#End Region

Public Class RangoImpresionFacturas

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' objVentas writes reprint state, and sentFacturas supplies the invoice readers.
    ''' </summary>
    Private objVentas As New SentVentas.Ventas
    Private sentFacturas As New SentVentas.Ventas
    ''' <summary>
    ''' Color1 and Color2 hold the gradient color names copied by ColorChanged and written to the
    ''' settings file on close. condicion holds the SQL filter fragment built by ArmarCondicion, so
    ''' it must be assigned before any method that reads invoices runs.
    ''' </summary>
    Private Color1, Color2, condicion As String
    ''' <summary>
    ''' Cont counts the invoices of the current run. Each of ImprimirAuto, Imprimir and
    ''' ImprimirAutoEnvio resets it to zero at its start, and their Finally blocks report it.
    ''' </summary>
    Dim Cont As Long = 0
    ''' <summary>
    ''' Decimal count for the amounts of the invoice being printed. It is set per row from that
    ''' row's currency and then read by the template print and export methods.
    ''' </summary>
    Dim candecimales As Integer
    ''' <summary>
    ''' Sales code last passed to a template print or export method. Deshabilitar_Reimpresion reads
    ''' it, so it must run after one of those calls; before the first one it is 0.
    ''' </summary>
    Dim codVentaActual As Long = 0
#Region " Aspecto "
    ''' <summary>
    ''' Refresh repaints the whole form so OnPaintBackground draws the new gradient. The color names
    ''' are then copied so RangoImpresionFacturas_Closing can save them. Color.Name gives the known
    ''' color name, or the ARGB value in hex for any other color.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
   Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Paints the client area with a diagonal gradient from the top-left picker color to the
    ''' bottom-right picker color, in place of the plain background. The brush is disposed in
    ''' Finally whether or not the fill succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim LGBrush As Drawing.Brush = Nothing
        Try
            LGBrush = New Drawing2D.LinearGradientBrush( _
                Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, _
                Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LGBrush, Me.ClientRectangle)
        Catch
            '' swallow the exception and do nothing -- in particular, do
            '' not let a graphics exception stop the paint which could have
            '' left the form in a bad state
        Finally
            If Not LGBrush Is Nothing Then
                LGBrush.Dispose()
            End If
        End Try
    End Sub 'OnPaintBackground
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so the whole form is repainted on each resize to
    ''' stretch it to the new size.
    ''' </summary>
    Private Sub RangoImpresionFacturas_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
#End Region

#Region " Funciones/Sub "
    ''' <summary>
    ''' Restores window state and gradient colors from the XML settings file beside the running
    ''' assembly. Only add nodes under configuration/Usuario are read. A key equal to the form's
    ''' Name gives Maximized for the value "1" and Normal for anything else, so a saved minimized
    ''' state reopens normal. The Name &amp; "Color1" and Name &amp; "Color2" keys go through
    ''' ColorGuardado, and absent keys leave the designer defaults. doc.Load throws if the file is
    ''' missing, and nothing here catches it, so the exception leaves the Load handler.
    ''' </summary>
    Private Sub Configuraciones()
        Dim aplicacion As Reflection.Assembly, directorio, configuracion As String
        aplicacion = System.Reflection.Assembly.GetExecutingAssembly()
        configuracion = aplicacion.Location
        directorio = configuracion
        directorio = IO.Path.GetDirectoryName(directorio)
        Dim fi As New IO.FileInfo(directorio & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        ' With no resolver, the document does not fetch external entities or DTDs while it loads.
        doc.XmlResolver = Nothing
        doc.Load(fi.FullName)
        ' The default indexer returns the first child element with that name. Comments and other
        ' non-element children fail the x.Name = "add" test and are skipped.
        For Each x As Xml.XmlNode In doc("configuration")("Usuario")
            If x.Name = "add" Then
                ' Example: if Me.Name is RangoImpresionFacturas, the keys that match are
                ' RangoImpresionFacturas, RangoImpresionFacturasColor1 and
                ' RangoImpresionFacturasColor2.
                If x.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If x.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If x.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Setting the color raises ColorChanged, which copies the name into Color1 or
                    ' Color2. RangoImpresionFacturas_Closing later writes back those fields.
                    TopLeftColor.Color = ColorGuardado(x.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If x.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(x.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes window state and colors back into the same settings file. Only the value attributes
    ''' of add nodes that already exist are updated, so a missing key is never created. The whole
    ''' document is saved on every close, which requires the file to be writable by the current
    ''' user.
    ''' </summary>
    Private Sub RangoImpresionFacturas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim aplicacion As Reflection.Assembly, directorio, configuracion As String
        aplicacion = System.Reflection.Assembly.GetExecutingAssembly()
        configuracion = aplicacion.Location
        directorio = configuracion
        directorio = IO.Path.GetDirectoryName(directorio)

        Dim fi As New IO.FileInfo(directorio & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(fi.FullName)
        For Each x As Xml.XmlNode In doc("configuration")("Usuario")
            If x.Name = "add" Then
                If x.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized stores "1". Minimized is saved as "0", so Configuraciones
                    ' reopens that window in Normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        x.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        x.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If x.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    x.Attributes.GetNamedItem("value").Value = Color1
                End If
                If x.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    x.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by Texto rather than through Handles. Keys.Escape has the
    ''' value 27, the Escape character code, so pressing Esc closes the form and runs the Closing
    ''' save.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Dim ASCII As Short = Asc(e.KeyChar)
        If ASCII = Keys.Escape Then Me.Close()

    End Sub
    ''' <summary>
    ''' Resets the entry boxes and description labels and puts focus on the branch box. Tags are not
    ''' cleared, so codes resolved earlier stay until the matching Validated handler runs again.
    ''' TextBox5, Label14 and Label16 also keep their text.
    ''' </summary>
    Private Sub Limpiar()

        TextBox1.Text = "" : TextBox2.Text = ""
        Label2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText() : TextBox11.Text = "" : TextBox12.Text = "" : Label13.Text = "" : Label12.Text = ""
        Label7.Text = "" : Label9.Text = ""
        TextBox1.Focus()

    End Sub
    ''' <summary>
    ''' Sets captions, tooltips and the bold font of Label7, which later shows invoice counts, and
    ''' attaches Salir. Load calls Limpiar right after this, which blanks Label9 again, so Label9
    ''' ends up showing the voucher-type description rather than the caption set here.
    ''' </summary>
    Private Sub Texto()

        Label1.Text = "Sucursal*"
        Label3.Text = "Desde Número*"
        Label4.Text = "Hasta Número*"
        Label5.Text = "Desde Fecha*"
        Label6.Text = "Hasta Fecha*"
        Label8.Text = "Tipo Comprobante*"
        Label10.Text = "Desde Vendedor"
        Label9.Text = "Hasta Vendedor"
        cmdImprimir.Text = "&Imprimir"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdImprimir, "Imprime el Rango de Facturas")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        ' AddHandler runs each time Texto is called, so calling it a second time would attach
        ' Salir twice.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

#End Region

#Region "Aspecto del form"
    ''' <summary>
    ''' Captions are set first, then Limpiar blanks the fields and focuses TextBox1, then
    ''' Principal.AsignarEventos is called. Configuraciones runs last; its color assignments raise
    ''' ColorChanged, which fills Color1 and Color2 for the save on close.
    ''' </summary>
    Private Sub RangoImpresionFacturas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Texto()
        Me.Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub
#End Region

#Region "Botones"
    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
#End Region

#Region "Keypress"
    ''' <summary>
    ''' Enter (13) jumps to the voucher-type box, following the entry order: branch, type, from
    ''' number, to number, from date, to date, from seller, to seller, then Print. An asterisk (42)
    ''' opens the branch lookup; when Campo_clave_tablas is not "0", the chosen number and
    ''' description are copied, and the asterisk itself is discarded. A NUL character (0) is
    ''' discarded too.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim ASCII As Short = Asc(e.KeyChar)
        If ASCII = 13 Then TextBox4.Focus()
        If ASCII = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Not Campo_clave_tablas = "0" Then
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
                ' A description of "0" is treated as none and shown blank; the Validated handlers
                ' apply the same rule.
                If Label2.Text = "0" Then Label2.Text = ""
            End If
            e.Handled = True
        End If
        If ASCII = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The '*' lookup lists VENTAS rows of the branch in TextBox1.Tag, excluding the RANGOTICKET
    ''' voucher type, and narrows to the type in TextBox4.Tag when that box has text. The condition
    ''' ends in "CODEMPRESA = " and is passed as the last argument of Buscar_Tabla. Only the
    ''' description column, NUMVENTA, is copied back into the box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim ASCII As Short = Asc(e.KeyChar)
        If ASCII = 13 Then TextBox3.Focus()
        If ASCII = 42 Then
            If TextBox4.Text.Trim.Length = 0 Then
                Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Facturas", "CODCOMPROBANTE <> " & RANGOTICKET & " AND CODSUCURSAL = " & TextBox1.Tag & " AND CODEMPRESA = ")
            Else
                Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Facturas", "CODCOMPROBANTE <> " & RANGOTICKET & " AND CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND CODEMPRESA = ")
            End If
            If Not Campo_clave_tablas = "0" Then
                TextBox2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If ASCII = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same invoice lookup as TextBox2, but it fills the upper bound of the number range, and Enter
    ''' moves on to Fecha1.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim ASCII As Short = Asc(e.KeyChar)
        If ASCII = 13 Then Fecha1.Focus()
        If ASCII = 42 Then
            If TextBox4.Text.Trim.Length = 0 Then
                Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Facturas", "CODCOMPROBANTE <> " & RANGOTICKET & " AND CODSUCURSAL = " & TextBox1.Tag & " AND CODEMPRESA = ")
            Else
                Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Facturas", "CODCOMPROBANTE <> " & RANGOTICKET & " AND CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND CODEMPRESA = ")
            End If
            If Not Campo_clave_tablas = "0" Then
                TextBox3.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If
        If ASCII = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The '*' lookup lists voucher types, putting the chosen number in the box and its description
    ''' in Label9. Enter moves to TextBox2, so the type is validated and its Tag set before the
    ''' number boxes build their filters from it.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim ASCII As Short = Asc(e.KeyChar)
        If ASCII = 13 Then TextBox2.Focus()
        If ASCII = 42 Then

            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipos Comprobantes")
            If Not Campo_clave_tablas = "0" Then
                TextBox4.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If ASCII = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves from the start date to the end date, and Fecha2 then hands on to TextBox11, the
    ''' first seller box.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim ASCII As Short = Asc(e.KeyChar)
        If ASCII = 13 Then Fecha2.Focus()
        If ASCII = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim ASCII As Short = Asc(e.KeyChar)
        If ASCII = 13 Then TextBox11.Focus()
        If ASCII = 0 Then e.Handled = True
    End Sub
#End Region

#Region "KeyDown"
    ''' <summary>
    ''' Up and Down follow the same order as Enter, and Up from the branch box wraps round to the
    ''' end date.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
#End Region

#Region "Validar "
    ''' <summary>
    ''' Turns the typed branch number into its code in TextBox1.Tag. A Tag of 0 means no match, so
    ''' the entry is cleared and focus returned. ArmarCondicion, the lookups and the printer queries
    ''' use this Tag, not the typed text. An empty box only shows a prompt and refocuses, leaving
    ''' any earlier Tag in place.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            TextBox1.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe...")
                TextBox1.Text = ""
                Label2.Text = ""
                TextBox1.Focus()
            Else
                Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
                If Label2.Text = "0" Then Label2.Text = ""
            End If
        Else
            Mensaje("Ingrese Código de sucursal...")
            TextBox1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Checks that the typed invoice number exists. The check is limited to the voucher type in
    ''' TextBox4.Tag when that box has text, and otherwise to any type except RANGOTICKET. The code
    ''' found goes into Tag, but the range filter later uses the typed text. An empty box is allowed
    ''' and means no lower bound.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length > 0 Then
            If TextBox4.Text.Trim.Length > 0 Then
                TextBox2.Tag = funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox2.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox4.Tag & "")
            Else
                TextBox2.Tag = funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox2.Text, EmpCodigo & " AND CODCOMPROBANTE <> " & RANGOTICKET & "")
            End If
            If TextBox2.Tag = 0 Then
                Mensaje("Número de Factura no existe..")
                TextBox2.Text = ""
                TextBox2.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same existence check for the upper bound; an empty box means no upper limit.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim.Length > 0 Then
            If TextBox4.Text.Trim.Length > 0 Then
                TextBox3.Tag = funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox3.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox4.Tag & "")
            Else
                TextBox3.Tag = funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox3.Text, EmpCodigo & " AND CODCOMPROBANTE <> " & RANGOTICKET & "")
            End If
            If TextBox3.Tag = 0 Then
                Mensaje("Número de Factura no existe..")
                TextBox3.Text = ""
                TextBox3.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resolves the voucher type to its code in Tag, then looks up the printer assigned to this
    ''' branch, type and machine. nomImpresora is cleared first, so a newly entered type never keeps
    ''' the previous type's printer. If the printer query throws, the type itself is reset as well.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim PrintImpresora As Drawing.Printing.PrintDocument
        If TextBox4.Text.Trim.Length > 0 Then
            nomImpresora = ""
            TextBox4.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
            If TextBox4.Tag = 0 Then
                Mensaje("Código no existe...")
                TextBox4.Text = ""
                Label9.Text = ""
                TextBox4.Focus()
            Else
                Label9.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
                If Label9.Text = "0" Then Label9.Text = ""
                Try
                    ' The third argument carries the branch and type conditions ahead of the IP
                    ' column, and IpMaquina is the value compared, so the printer is chosen per
                    ' branch, voucher type and machine.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)

                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora ")
                    nomImpresora = ""
                    TextBox4.Tag = 0
                    TextBox4.Text = ""
                    Label9.Text = ""
                Finally
                    ' Finally also runs after the Catch, so a failed query shows both the error
                    ' and this message. Example: a stored name of "" or "0" counts as no printer.
                    ' A name that is not an installed printer fails IsValid and is blanked, which
                    ' later makes the print methods prompt again.
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida")
                    Else
                        PrintImpresora = New Drawing.Printing.PrintDocument
                        PrintImpresora.PrinterSettings.PrinterName = nomImpresora ''direction para imprimir
                        If Not PrintImpresora.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida")
                            nomImpresora = ""
                        End If
                        PrintImpresora.Dispose()
                    End If
                End Try

            End If
        End If
    End Sub
    ''' <summary>
    ''' The date control builds its own validation text in Mensaje, and this handler passes it on
    ''' without adding any check.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub
#End Region

#Region "Botones"
    ''' <summary>
    ''' Plain print path. The filter is stored in condicion before ValidarRangosFacturas reads rows
    ''' with it, and printing starts only when that check returns "0". Any other return is the
    ''' message about a repeated or missing number, which is shown instead of printing.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        Dim valor As String
        If Validaciones() = True Then
            condicion = ArmarCondicion()
            valor = ValidarRangosFacturas()
            If valor <> "0" Then
                MsgBox(valor, MsgBoxStyle.Information, "Factura")
            Else
                ImprimirComprobante()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False for a missing branch, a reversed number range or a reversed date range, and
    ''' focuses the field concerned. When no voucher type is entered, it also looks up the machine's
    ''' printer for the RANGOCOMPROBANTE type. A missing or invalid printer only shows a message and
    ''' still returns True, leaving nomImpresora blank so the print methods prompt for one.
    ''' </summary>
    Function Validaciones() As Boolean

        Dim PrintImpresora As Drawing.Printing.PrintDocument

        If TextBox1.Text.Trim.Length = 0 Then
            Mensaje("Ingrese una Sucursal...")
            TextBox1.Focus()
            Return False
        End If
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length > 0 Then
            ' This compares the texts, not numbers. Numbers of equal width order as expected, for
            ' example "0099" before "0100"; with unequal widths, the first differing character
            ' decides.
            If TextBox2.Text > TextBox3.Text Then
                Mensaje("Desde Número debe ser menor que Hasta...")
                TextBox2.Focus()
                Return False
            End If
        End If
        ' An empty FechaCadena is taken as no date, here and in ArmarCondicion. Both dates must be
        ' present for the order check, which compares their FechaDate values.
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La Fecha debe ser mayor...")
                Fecha2.Focus()
                Return False
            End If
        End If
        ' When a type is entered, TextBox4_Validated has already chosen nomImpresora, so this
        ' lookup covers only the case with no type.
        If TextBox4.Text.Trim.Length = 0 Then
            Try
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & RANGOCOMPROBANTE & " AND IP", IpMaquina, EmpCodigo)
            Catch
                Mensaje("A ocurrido un error con el nombre de impresora ")
                nomImpresora = ""
            Finally
                If nomImpresora = "" Or nomImpresora = "0" Then
                    Mensaje("Esta maquina no tiene definida una impresora válida")
                Else
                    PrintImpresora = New Drawing.Printing.PrintDocument
                    PrintImpresora.PrinterSettings.PrinterName = nomImpresora ''direction para imprimir
                    If Not PrintImpresora.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    PrintImpresora.Dispose()
                End If
            End Try
        End If
        Return True

    End Function
    ''' <summary>
    ''' Builds the WHERE fragment from the filled fields. Every piece starts with " AND ", so an
    ''' empty form yields "" and any result must follow an existing condition. Codes come from the
    ''' Tags, unquoted; typed invoice and seller numbers are quoted, with single quotes doubled.
    ''' Example: branch Tag 3, from "0100", no upper bound, no dates and type Tag 7 give " AND
    ''' V.CODSUCURSAL = 3  AND V.NUMVENTA &gt;= '0100' AND V.CODCOMPROBANTE = 7 ".
    ''' </summary>
    Function ArmarCondicion() As String
        Dim Selcondicion As String = ""
        If TextBox1.Text.Trim.Length > 0 Then
            Selcondicion = Selcondicion & " AND V.CODSUCURSAL = " & TextBox1.Tag & " "
        End If
        ' The three number cases exclude each other: both bounds give an inclusive BETWEEN, a
        ' single bound gives >= or <=, and no bound adds nothing.
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length > 0 Then
            Selcondicion = Selcondicion & " AND V.NUMVENTA BETWEEN '" & Replace(TextBox2.Text, "'", "''") & "' AND '" & Replace(TextBox3.Text, "'", "''") & "'"
        End If
        If TextBox2.Text.Trim.Length = 0 And TextBox3.Text.Trim.Length > 0 Then
            Selcondicion = Selcondicion & " AND V.NUMVENTA <= '" & Replace(TextBox3.Text, "'", "''") & "'"
        End If
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length = 0 Then
            Selcondicion = Selcondicion & " AND V.NUMVENTA >= '" & Replace(TextBox2.Text, "'", "''") & "'"
        End If
        ' Dates follow the same three cases. Each bound is the FechaCadena text cast to DATETIME
        ' on the server, so that text must be in a format the server can parse.
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            Selcondicion = Selcondicion & " AND V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST(V.FECHAVENTA  AS DATETIME) <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Not Fecha1.FechaCadena = "" And Fecha2.FechaCadena = "" Then
            Selcondicion = Selcondicion & " AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            Selcondicion = Selcondicion & " AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If TextBox4.Text.Trim.Length > 0 Then
            Selcondicion = Selcondicion & " AND V.CODCOMPROBANTE = " & TextBox4.Tag & " "
        End If

        ' The seller checks use Text.Length without Trim, so a box holding only spaces still
        ' counts as a bound. The range compares NUMVENDEDOR with the typed text, not with the Tag
        ' set by the lookup.
        If Not TextBox11.Text.Length = 0 And Not TextBox12.Text.Length = 0 Then
            Selcondicion = Selcondicion & " AND VEN.NUMVENDEDOR >= '" & Replace(TextBox11.Text, "'", "''") & "' AND VEN.NUMVENDEDOR <= '" & Replace(TextBox12.Text, "'", "''") & "' "
        End If
        If Not TextBox11.Text.Length = 0 And TextBox12.Text.Length = 0 Then
            Selcondicion = Selcondicion & " AND VEN.NUMVENDEDOR >= '" & Replace(TextBox11.Text, "'", "''") & "'"
        End If
        If TextBox11.Text.Length = 0 And Not TextBox12.Text.Length = 0 Then
            Selcondicion = Selcondicion & " AND VEN.NUMVENDEDOR <= '" & Replace(TextBox12.Text, "'", "''") & "' "
        End If

        Return Selcondicion

    End Function

    ''' <summary>
    ''' Template print path. It asks for confirmation in frmMensaje, lets the user pick a printer in
    ''' PrintDialog1 and checks the name with IsValid. When a printer is set, it hands over to
    ''' ImprimirAuto, which reads the rows again through condicion.
    ''' </summary>
    Private Sub ImprimirFactura()

        Dim msg As New frmMensaje
        Dim PrintImpresora As Drawing.Printing.PrintDocument
        msg.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Facturas"
        msg.ShowDialog()
        ' The answer is read before Dispose so it is kept once the dialog is released.
        Dim respuesta As DialogResult = msg.DialogResult
        msg.Dispose()

        If respuesta = DialogResult.Yes Then
            Mensaje("Seleccione una impresora")
            PrintImpresora = New Drawing.Printing.PrintDocument
            ' A cancelled dialog blanks nomImpresora, even if Validaciones had already found a
            ' printer.
            If PrintDialog1.ShowDialog() = DialogResult.OK Then nomImpresora = PrintDialog1.PrinterSettings.PrinterName Else nomImpresora = ""
            PrintDialog1.Dispose()
            PrintImpresora.PrinterSettings.PrinterName = nomImpresora ''direction para imprimir
            If Not PrintImpresora.PrinterSettings.IsValid Then
                Mensaje("La impresora especificada no es válida")
                nomImpresora = ""
            End If

            PrintImpresora.Dispose()
            ' If the dialog is cancelled or the chosen printer is invalid, the machine's configured
            ' printer for this branch and type is tried. OK retries; Cancel leaves nomImpresora
            ' empty and nothing prints.
            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                    PrintImpresora.PrinterSettings.PrinterName = nomImpresora ''direction para imprimir
                    If Not PrintImpresora.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    PrintImpresora.Dispose()
                Else
                    Exit While
                End If
            End While
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                ImprimirAuto()
                Cont = Cont + 1
            End If
        End If
        msg.Dispose()
    End Sub
    ''' <summary>
    ''' Reads the filtered rows, prints each eligible one as three template copies, then records it.
    ''' For types GIRC, RC and RCS, a row needs a DIRENVIO value other than the three rejected
    ''' below. Every other type skips rows whose ESTADOIMPRESION is 1 and rows with no TIMBRADO.
    ''' Skipped numbers are counted in noImpreso and joined in nom, and Finally reports them along
    ''' with Cont.
    ''' </summary>
    Private Sub ImprimirAuto()
        Cont = 0
        Dim noImpreso As Decimal = 0.0
        Dim nom = ""
        Dim reader As SqlClient.SqlDataReader = sentFacturas.ObtenerFacturas(condicion, EmpCodigo)
        ' The test uses the exact typed text of TextBox4, not its Tag.
        If TextBox4.Text = "GIRC" Or TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Then
            Try
                While reader.Read
                    Label16.Text = funcion.Descripcion_Tabla("DIRENVIO", "VENTAS", "CODVENTA", reader("CODVENTA"), EmpCodigo)
                    ' Only these exact values are rejected; any longer text, such as one of these
                    ' labels followed by digits, passes.
                    If Label16.Text = "" Or Label16.Text = "NºREF.TRANS.:" Or Label16.Text = "NºOPERACION.:" Then
                        Mensaje("Esta factura no posee un Nº de operación para su impresión " & reader("NUMVENTA"))
                        noImpreso = noImpreso + 1
                        ' Example: skipped numbers 0015 and then 0017 leave nom = "0015 - 0017".
                        If nom = "" Then
                            nom = reader("NUMVENTA")
                        Else
                            nom = nom + " - " & reader("NUMVENTA")
                        End If
                    Else
                        ' candecimales is a form field, not a parameter. It must be set for each
                        ' row before ImpfacturaTorvelixAuto reads it. A currency with DECIMALES 0
                        ' prints whole amounts; any other value uses CANDECIMALESIMPORTE.
                        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", reader("CODMONEDA"), EmpCodigo) = 0 Then
                            candecimales = 0
                        Else
                            candecimales = CANDECIMALESIMPORTE
                        End If
                        ' Print errors are caught per copy inside ImpfacturaTorvelixAuto. Execution
                        ' still reaches this point, so the invoice is counted, and its reprint
                        ' record and disabled state are written, even if a copy failed.
                        ImpfacturaTorvelixAuto(nomImpresora, reader("CODVENTA"), reader("NUMVENTA"))
                        Cont = Cont + 1

                        ' The reprint record is inserted only while ESTADOIMPRESION is still 0.
                        ' Deshabilitar_Reimpresion then acts on codVentaActual, which
                        ' ImpfacturaTorvelixAuto has just set to this row, and
                        ' objVentas.Deshabilitar_Reimpresion is also called directly with the
                        ' row's code.
                        If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", reader("CODVENTA"), EmpCodigo) = 0 Then objVentas.Insertar_reimpresion_venta(reader("CODVENTA"), UsuCodigo, EmpCodigo, SucCodigo, TextBox4.Tag, reader("NUMVENTA"))
                        Deshabilitar_Reimpresion()

                        objVentas.Deshabilitar_Reimpresion(reader("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)

                    End If
                End While
            Catch ex As Exception
                ' Any exception in the loop is rethrown as a new Exception carrying only
                ' Err.Description. Finally still closes the reader and reports the counts reached
                ' so far.
                Throw New Exception(Err.Description)
            Finally
                reader.Close()
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If noImpreso > 0 Then
                    Mensaje("No fueron impresas " & noImpreso & " Facturas porque no poseen un Nº de Operación")
                End If
                ' Label14 is set even when no row was skipped; in that case the number list is
                ' empty.
                Label14.Text = "No fueron impresas las facturas con número: " & nom & " "
            End Try

        Else
            Try
                While reader.Read
                    ' In this branch, a row whose ESTADOIMPRESION is 1 is refused before any other
                    ' check, and a row must also have a non-empty TIMBRADO. ISNULL in the column
                    ' argument turns a NULL into "" for that test.
                    If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", reader("CODVENTA"), EmpCodigo) = 1 Then
                        Mensaje("Esta factura no está habilitada para su reimpresión " & reader("NUMVENTA"))
                        noImpreso = noImpreso + 1
                        If nom = "" Then
                            nom = reader("NUMVENTA")
                        Else
                            nom = nom + " - " & reader("NUMVENTA")
                        End If
                    Else
                        Label16.Text = funcion.Descripcion_Tabla("ISNULL(TIMBRADO,'')", "VENTAS", "CODVENTA", reader("CODVENTA"), EmpCodigo)
                        If Not Label16.Text = "" Then
                            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", reader("CODMONEDA"), EmpCodigo) = 0 Then
                                candecimales = 0
                            Else
                                candecimales = CANDECIMALESIMPORTE
                            End If
                            ImpfacturaTorvelixAuto(nomImpresora, reader("CODVENTA"), reader("NUMVENTA"))

                            Cont = Cont + 1
                            If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", reader("CODVENTA"), EmpCodigo) = 0 Then objVentas.Insertar_reimpresion_venta(reader("CODVENTA"), UsuCodigo, EmpCodigo, SucCodigo, TextBox4.Tag, reader("NUMVENTA"))
                            Deshabilitar_Reimpresion()

                            objVentas.Deshabilitar_Reimpresion(reader("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                        Else
                            noImpreso = noImpreso + 1
                            If nom = "" Then
                                nom = reader("NUMVENTA")
                            Else
                                nom = nom + " - " & reader("NUMVENTA")
                            End If
                        End If
                    End If
                End While
            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If noImpreso > 0 Then
                    Mensaje("No fueron impresas:  " & noImpreso & " Facturas porque no estan autorizadas o no poseen Nro. de Timbrado")
                End If
                Label14.Text = "No fueron impresas:  " & nom & " "
                reader.Close()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Prints one invoice as three separate jobs titled ORIGINAL, DUPLICADO and TRIPLICADO. Each
    ''' job loads a fresh report from informe.ImpfacturaTorvelixAuto with the form's candecimales
    ''' and the title. codVentaActual is set first, so a following Deshabilitar_Reimpresion targets
    ''' this invoice. A failed copy is shown in a message box and the loop moves to the next copy,
    ''' so no failure reaches the caller.
    ''' </summary>
    Public Sub ImpfacturaTorvelixAuto(ByVal nomImpresora As String, ByVal codventa As Long, ByVal numventa As String)
        codVentaActual = codventa

        Mensaje("Imprimiendo Factura...")
        Dim i As Integer
        Dim Titulo As String
        ' i runs from 1 to 3 and the Select maps each value to a title, so Titulo is always set
        ' before the report uses it.
        For i = 1 To 3
            Select Case i
                Case 1
                    Titulo = "O R I G I N A L"
                Case 2
                    Titulo = "D U P L I C A D O"
                Case 3
                    Titulo = "T R I P L I C A D O"
            End Select
            reporte = New Reportes.impFacturaAuto

            reporte.SetDataSource(informe.ImpfacturaTorvelixAuto(codventa, candecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES, Titulo))
            reporte.PrintOptions.PrinterName = nomImpresora
            Try
                reporte.PrintToPrinter(1, False, 0, 0)
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Plain print path after the range check. It asks Yes/No, then, while no printer is set, lets
    ''' OK fetch this machine's configured printer for the branch and type and checks it. Cancel
    ''' ends the loop with nomImpresora blank, and nothing prints. With a valid name, Imprimir
    ''' prints the rows.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim PrintImpresora As Drawing.Printing.PrintDocument
        If MsgBox("¿Esta seguro que desea imprimir el rago de facturas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Impresión de Facturas") = MsgBoxResult.Yes Then
            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                    PrintImpresora = New Drawing.Printing.PrintDocument
                    PrintImpresora.PrinterSettings.PrinterName = nomImpresora ''direction para imprimir
                    If Not PrintImpresora.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    PrintImpresora.Dispose()
                Else
                    Exit While
                End If
            End While
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                Mensaje("Imprimiendo Comprobante")
                Imprimir()
            End If
        Else
            Mensaje("Comprobante no impreso")
        End If

    End Sub
    ''' <summary>
    ''' Prints every row of the filter through one Impfactura call per row, with no eligibility
    ''' checks and no reprint records. Impfactura does not catch print errors, so the first failure
    ''' ends the loop through the Catch, and Finally still reports how many rows printed before it.
    ''' </summary>
    Private Sub Imprimir()
        Cont = 0
        Dim reader As SqlClient.SqlDataReader = sentFacturas.ObtenerFacturas(condicion, EmpCodigo)
        Try
            While reader.Read
                Impfactura(nomImpresora, reader("CODVENTA"), reader("NUMVENTA"))
                Cont = Cont + 1
            End While
        Catch ex As Exception
            Throw New Exception(Err.Description)
        Finally
            reader.Close()
            If Cont = 0 Then
                Mensaje("No existen rangos de facturas para la impresión")
                Label7.Text = ""
            Else
                Mensaje("Fueron Cargadas " & Cont & " Facturas")
                Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the impFactura report for one sale and prints one copy. It passes 0 as the second
    ''' argument of informe.ImpfacturaFenlazo, where the template path passes candecimales. Label7
    ''' is refreshed at once so the current number shows while the loop keeps the UI thread busy.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String, ByVal codventa As Long, ByVal numventa As String)


        Dim pagesize As New Drawing.Printing.PaperSize("Zendenor", 20, 22)

        reporte = New Reportes.impFactura
        reporte.SetDataSource(informe.ImpfacturaFenlazo(codventa, 0, TARJETAS, SIMCARD, ESN, CARGAEXPRES))

        reporte.PrintOptions.PrinterName = nomImpresora

        reporte.PrintToPrinter(1, False, 0, 0)

        Label7.Text = "Cargando Factura Nº " & numventa & " "
        Label7.Refresh()
    End Sub

    ''' <summary>
    ''' Export path. After confirmation it asks for a target folder and stops if TextBox5 is still
    ''' empty. It then runs the printer prompt loop before ImprimirAutoEnvio writes the PDF files.
    ''' The loop runs only while nomImpresora is blank, so a printer found earlier during validation
    ''' is used as it is.
    ''' </summary>
    Private Sub EnviarFactura()

        Dim msg As New frmMensaje, PrintImpresora As Drawing.Printing.PrintDocument
        msg.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Facturas"
        msg.ShowDialog()

        If msg.DialogResult = DialogResult.Yes Then
            BuscarDireccion()
            ' TextBox5 keeps the folder of an earlier export, and Limpiar does not clear it, so
            ' cancelling the folder dialog still goes ahead with that earlier path.
            If TextBox5.Text = "" Then
                Mensaje("Factura no impresa")
                msg.Dispose()
                Exit Sub
            Else
                Mensaje("Imprimiendo Facturas")
            End If
            msg.Dispose()
            PrintImpresora = New Drawing.Printing.PrintDocument
            PrintImpresora.Dispose()

            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                    PrintImpresora.PrinterSettings.PrinterName = nomImpresora ''direction para imprimir
                    If Not PrintImpresora.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    PrintImpresora.Dispose()
                Else
                    Exit While
                End If
            End While
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                ImprimirAutoEnvio()
                Cont = Cont + 1
            End If
        Else
            msg.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Shows the folder browser rooted at My Computer. Only OK replaces TextBox5, so the message
    ''' appears only when no folder has ever been chosen.
    ''' </summary>
    Private Sub BuscarDireccion()
        dlExportar.Description = "Exportar a: "
        dlExportar.RootFolder = Environment.SpecialFolder.MyComputer
        dlExportar.ShowNewFolderButton = True
        If dlExportar.ShowDialog = DialogResult.OK Then TextBox5.Text = dlExportar.SelectedPath
        If TextBox5.Text = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
        End If
    End Sub
    ''' <summary>
    ''' Applies the same per-type eligibility rules as ImprimirAuto, but exports each row to PDF
    ''' through ImpfacturaTorvelixAutoEnvio, which also needs the CLIENTE column for the file name.
    ''' Reporting and the rethrow on error work the same way as in ImprimirAuto.
    ''' </summary>
    Private Sub ImprimirAutoEnvio()
        Cont = 0
        Dim noImpreso As Decimal = 0.0
        Dim nom = ""
        Dim reader As SqlClient.SqlDataReader = sentFacturas.ObtenerFacturas(condicion, EmpCodigo)
        If TextBox4.Text = "GIRC" Or TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Then
            Try
                While reader.Read
                    Label16.Text = funcion.Descripcion_Tabla("DIRENVIO", "VENTAS", "CODVENTA", reader("CODVENTA"), EmpCodigo)
                    If Label16.Text = "" Or Label16.Text = "NºREF.TRANS.:" Or Label16.Text = "NºOPERACION.:" Then
                        Mensaje("Esta factura no posee un Nº de operación para su impresión " & reader("NUMVENTA"))
                        noImpreso = noImpreso + 1
                        If nom = "" Then
                            nom = reader("NUMVENTA")
                        Else
                            nom = nom + " - " & reader("NUMVENTA")
                        End If
                    Else
                        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", reader("CODMONEDA"), EmpCodigo) = 0 Then
                            candecimales = 0
                        Else
                            candecimales = CANDECIMALESIMPORTE
                        End If
                        ' A False return jumps to the next row, so a failed export is neither
                        ' counted in Cont nor added to noImpreso, and its reprint state is not
                        ' updated here.
                        If Not ImpfacturaTorvelixAutoEnvio(nomImpresora, reader("CODVENTA"), reader("NUMVENTA"), reader("CLIENTE")) Then Continue While
                        Cont = Cont + 1
                        If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", reader("CODVENTA"), EmpCodigo) = 0 Then objVentas.Insertar_reimpresion_venta(reader("CODVENTA"), UsuCodigo, EmpCodigo, SucCodigo, TextBox4.Tag, reader("NUMVENTA"))
                        Deshabilitar_Reimpresion()

                        objVentas.Deshabilitar_Reimpresion(reader("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                    End If
                End While
            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If noImpreso > 0 Then
                    Mensaje("No fueron impresas " & noImpreso & " Facturas porque no poseen un Nº de Operación")
                End If
                Label14.Text = "No fueron impresas las facturas con número: " & nom & " "
                reader.Close()
            End Try

        Else
            Try
                While reader.Read
                    If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", reader("CODVENTA"), EmpCodigo) = 1 Then
                        Mensaje("Esta factura no está habilitada para su reimpresión " & reader("NUMVENTA"))
                        noImpreso = noImpreso + 1
                        If nom = "" Then
                            nom = reader("NUMVENTA")
                        Else
                            nom = nom + " - " & reader("NUMVENTA")
                        End If
                    Else
                        Label16.Text = funcion.Descripcion_Tabla("ISNULL(TIMBRADO,'')", "VENTAS", "CODVENTA", reader("CODVENTA"), EmpCodigo)
                        If Not Label16.Text = "" Then
                            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", reader("CODMONEDA"), EmpCodigo) = 0 Then
                                candecimales = 0
                            Else
                                candecimales = CANDECIMALESIMPORTE
                            End If
                            If Not ImpfacturaTorvelixAutoEnvio(nomImpresora, reader("CODVENTA"), reader("NUMVENTA"), reader("CLIENTE")) Then Continue While

                            Cont = Cont + 1
                            If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", reader("CODVENTA"), EmpCodigo) = 0 Then objVentas.Insertar_reimpresion_venta(reader("CODVENTA"), UsuCodigo, EmpCodigo, SucCodigo, TextBox4.Tag, reader("NUMVENTA"))
                            Deshabilitar_Reimpresion()

                            objVentas.Deshabilitar_Reimpresion(reader("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                        Else
                            noImpreso = noImpreso + 1
                            If nom = "" Then
                                nom = reader("NUMVENTA")
                            Else
                                nom = nom + " - " & reader("NUMVENTA")
                            End If
                        End If
                    End If
                End While
            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If noImpreso > 0 Then
                    Mensaje("No fueron impresas:  " & noImpreso & " Facturas porque no estan autorizadas o no poseen Nro. de Timbrado")
                End If
                Label14.Text = "No fueron impresas:  " & nom & " "
                reader.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Exports only the ORIGINAL copy of one invoice. It builds the report with the form's
    ''' candecimales, attaches it to a new VerInformes viewer, and passes it to funcion.ExportToPDF
    ''' with the folder in TextBox5. Any exception is shown and returned as False before
    ''' Deshabilitar_Reimpresion is reached. On success, Deshabilitar_Reimpresion acts on
    ''' codVentaActual, set at the start.
    ''' </summary>
    Public Function ImpfacturaTorvelixAutoEnvio(ByVal nomImpresora As String, ByVal codventa As Long, ByVal numventa As String, ByVal NOMBRECLIENTE As String) As Boolean
        codVentaActual = codventa

        Mensaje("Imprimiendo Factura...")
        Dim Titulo As String
        Titulo = "O R I G I N A L"

        Try
            Ver = New VerInformes
            reporte = New Reportes.impFacturaAuto

            reporte.SetDataSource(informe.ImpfacturaTorvelixAuto(codventa, candecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES, Titulo))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False

            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized

            Dim NombreArchivo, GrabarEn As String
            ' Example file name: number 0001234 and client CLIENTE give "0001234 - CLIENTE.PDF".
            ' Characters not allowed in file names are replaced in the client name. Only the
            ' ORIGINAL copy is exported.
            Dim nombreValido As String = NOMBRECLIENTE
            For Each c As Char In IO.Path.GetInvalidFileNameChars()
                nombreValido = nombreValido.Replace(c, "_"c)
            Next
            NombreArchivo = numventa & " - " & nombreValido & ".PDF"
            GrabarEn = funcion.ExportToPDF(reporte, NombreArchivo, TextBox5.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
        Deshabilitar_Reimpresion()
        Return True
    End Function

#End Region

#Region " Validaciones "
    ''' <summary>
    ''' Works on codVentaActual and the type in TextBox4.Tag instead of a parameter, so it must
    ''' follow a template print or export call that set the code. Branch, company and user come from
    ''' SucCodigo, EmpCodigo and UsuCodigo.
    ''' </summary>
    Private Sub Deshabilitar_Reimpresion()

        objVentas.Deshabilitar_Reimpresion(codVentaActual, SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)

    End Sub

    ''' <summary>
    ''' Walks the filtered rows in the order the reader returns them and compares each number with
    ''' the one before. Returns "0" when nothing is wrong, including for zero or one row, otherwise
    ''' a message for the first repeat or gap. Example: 101, 102, 104 stops at 104 with a difference
    ''' of 2 and reports 103 as not loaded; 102, 102 reports 102 as repeated. A drop such as 105
    ''' then 103 gives a negative difference and passes.
    ''' </summary>
    Private Function ValidarRangosFacturas() As String
        Dim primeraFila As Boolean = True
        Dim anterior, actual As String
        Dim msg As String = "0"
        Dim reader As SqlClient.SqlDataReader = sentFacturas.ObtenerFacturas(condicion, EmpCodigo)
        Try
            While reader.Read
                If primeraFila = True Then
                    anterior = reader("NUMVENTA").ToString.Trim
                    primeraFila = Not (primeraFila)
                Else
                    actual = reader("NUMVENTA").ToString.Trim

                    ' Val reads the leading numeric characters, so "0104" becomes 104. The repeat
                    ' message shows actual as read, leading zeros included, while the gap message
                    ' shows Val(actual) - 1 without them.
                    If (Val(actual) - Val(anterior)) = 0 Then
                        msg = "El número de Factura " & actual & " se repite "
                        Exit While
                    End If

                    If (Val(actual) - Val(anterior)) > 1 Then
                        msg = "El número de Factura " & (Val(actual) - 1) & " no ha sido cargado..."
                        Exit While
                    End If
                    anterior = actual
                End If
            End While
        Catch ex As Exception
            Throw New Exception(Err.Description)
        Finally
            reader.Close()
        End Try
        Return msg
    End Function
#End Region

    ''' <summary>
    ''' The box and Label13 go to funcion.descripcion_rango with the seller table columns, and the
    ''' text it returns is shown. The range filter itself uses the typed number, not a Tag.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub
    ''' <summary>
    ''' These seller handlers set Handled, unlike the other KeyDown handlers. Down from the last
    ''' seller box goes to cmdImprimir, which ends the navigation chain.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus() : e.Handled = True
            Case Keys.Down
                TextBox12.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus() : e.Handled = True
            Case Keys.Down
                cmdImprimir.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are set to 0 and discarded at the end. The Enter and
    ''' '*' checks come after this filter, so each works only if StringCadena contains that
    ''' character. A lookup choice stores the seller code in Tag and the number in the box, and here
    ''' Campo_clave_tablas is compared with 0 as a number.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim ASCII As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ASCII)) = 0 Then
            ASCII = 0
        Else
            If ASCII = 13 Then
                TextBox12.Focus()
            End If
        End If

        If ASCII = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor")
            If Not Campo_clave_tablas = 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            ASCII = 0
        End If

        If ASCII = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter and lookup as TextBox11, with Enter going to cmdImprimir and the description
    ''' going to Label12.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim ASCII As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ASCII)) = 0 Then
            ASCII = 0
        Else
            If ASCII = 13 Then
                cmdImprimir.Focus()
            End If
        End If

        If ASCII = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor")
            If Not Campo_clave_tablas = 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            ASCII = 0
        End If

        If ASCII = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    ''' <summary>
    ''' Template print path. Unlike cmdImprimir it does not run ValidarRangosFacturas, so gaps or
    ''' repeats in the numbers do not stop printing.
    ''' </summary>
    Private Sub cmdImprimirFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimirFactura.Click
        If Validaciones() = True Then
            condicion = ArmarCondicion()
            ImprimirFactura()
        End If
    End Sub

    ''' <summary>
    ''' Export path, which also skips the range check. condicion must be set before EnviarFactura,
    ''' because ImprimirAutoEnvio reads the rows with it.
    ''' </summary>
    Private Sub cmdExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportar.Click
        If Validaciones() = True Then
            condicion = ArmarCondicion()
            EnviarFactura()
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub
End Class
