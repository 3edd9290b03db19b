' Lets the user pick sales documents by branch, document-type code, document-number range, date
' range and seller range, then print them, print three labelled copies of each, or export one PDF
' per document. The KeyPress and Validated handlers resolve each code into its box's Tag, and
' TextBox4_Validated also looks up this machine's printer into nomImpresora. Each button runs
' Validaciones and ArmarCondicion, stores the result in condicion, confirms, secures a printer,
' then calls a loop method (Imprimir, ImprimirAuto or ImprimirAutoEnvio). That loop reads the
' matching rows and hands each one to a per-document routine. The per-document routine sets
' codVentaActual, which Deshabilitar_Reimpresion then reads, and the loop sets candecimales per
' row before that call. Window state and the two gradient colours are read from ElriVo.xml on Load
' and written back on Closing.
Imports SentVentas
Imports System.Data.SqlClient
Public Class RangoImpresionTicket
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Used only to fetch the rows that match condicion; reprint records and reprint blocking go
    ''' through the separate sentVentas instance.
    ''' </summary>
    Dim sentFacturas As New SentVentas.Ventas
    ''' <summary>
    ''' Colour names taken from the two colour controls in ColorChanged; Closing writes them into
    ''' the "Color1" and "Color2" entries of ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' WHERE fragment built by ArmarCondicion in which every clause begins with " AND ", so it can
    ''' only be appended after an existing condition; the loop methods pass it to ObtenerFacturas.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Count of documents handled by the last loop method; Imprimir, ImprimirAuto and
    ''' ImprimirAutoEnvio reset it to 0 when they start.
    ''' </summary>
    Dim Cont As Long = 0
    ''' <summary>
    ''' Decimals passed to the report for the current row: 0 when the row's currency has DECIMALES =
    ''' 0, otherwise CANDECIMALESIMPORTE. The loops set it just before each print call.
    ''' </summary>
    Dim candecimales As Integer
    ''' <summary>
    ''' Records reprints and blocks them; a second instance of the same class as sentFacturas.
    ''' </summary>
    Dim sentVentas As New SentVentas.Ventas
    ''' <summary>
    ''' CODVENTA of the document handled last, set by Impfactura, ImpfacturaTorvelixAuto and
    ''' ImpfacturaTorvelixAutoEnvio and read by Deshabilitar_Reimpresion, so those calls must come
    ''' first.
    ''' </summary>
    Dim codVentaActual As Long = 0

    'metodo para definir los colores del formulario
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Se dibuja el formulario
        Me.Refresh()
        ' The colour names are kept so that RangoImpresionTicket_Closing can write them back to the configuration
        ' file.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    'Metodo que pinta los colores en el formulario

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Declared without a value so that the Finally block can test whether construction got as
        ' far as creating a brush.
        Dim LGBrush As System.Drawing.Brush
        Try
            ' Building the brush can throw, for example when the client rectangle has no width, as
            ' it does while the window is minimized. The empty Catch swallows that, and the
            ' background is then simply left unpainted.
            LGBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LGBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not LGBrush Is Nothing Then
                LGBrush.Dispose()
            End If
        End Try
    End Sub
    Private Sub RangoImpresionTicket_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The gradient is stretched over ClientRectangle, so a resize has to repaint the whole
        ' form or the old gradient would remain in the newly exposed area.
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder. Under configuration/Usuario, an "add" entry
    ''' keyed by the form name holds "1" for maximized. Keys with the suffix Color1 and Color2 hold
    ''' colour names, e.g. key "RangoImpresionTicketColor1" with value "Moccasin".
    ''' </summary>
    Private Sub Configuraciones()
        Dim Conf As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim filePath As String
        Dim fi As System.IO.FileInfo
        ' The settings file is looked for next to the running assembly, not in the working
        ' directory.
        filePath = Conf.Location
        filePath = System.IO.Path.GetDirectoryName(filePath)
        fi = New System.IO.FileInfo(filePath + "\ElriVo.xml")
        Dim dom As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        ' With no resolver, Load does not fetch external DTDs or entities that the file refers to.
        dom.XmlResolver = Nothing
        dom.Load(fi.FullName)
        Dim Nodo As System.Xml.XmlNode
        ' If either the configuration element or the Usuario element is missing, Item returns
        ' Nothing and this loop throws. Every "add" child needs both a key attribute and a value
        ' attribute, or the lookups below throw.
        For Each Nodo In dom.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact text "1" maximizes the form; any other value, including an
                    ' empty one, gives a normal window.
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                '----------------------------------------toma el color maquina---------------------------------
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub RangoImpresionTicket_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Conf As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim filePath As String
        Dim fi As System.IO.FileInfo
        filePath = Conf.Location
        filePath = System.IO.Path.GetDirectoryName(filePath)
        ' Same path rule as Configuraciones, so both methods work on the same file.
        fi = New System.IO.FileInfo(filePath + "\ElriVo.xml")
        Dim dom As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        dom.XmlResolver = Nothing
        dom.Load(fi.FullName)
        Dim Nodo As System.Xml.XmlNode
        ' Only entries that already exist are updated; a key missing from the file is not added,
        ' so its setting is never stored.
        For Each Nodo In dom.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimized counts as not maximized, so closing while minimized stores "0".
                    If WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                '----------------------------------------Guarda el color del Maquina---------------------------------
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is saved back over the file, including entries that belong to other
        ' forms.
        dom.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by Texto rather than by a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' Character 27 is Escape.
        If keyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Resets every filter and result label. The Tags of the boxes keep their old codes until the
    ''' boxes are validated again.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TextBox11.Text = ""
        TextBox12.Text = ""
        Label7.Text = ""
        Label9.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label16.Text = ""
        TextBox1.Focus()
        Label14.Text = ""
        ' Restores the default button state that TextBox4_Validated switches for the RC, RCS and
        ' GIRC types; nothing else switches it back.
        cmdImprimir.Enabled = True
        cmdimpgiros.Enabled = False
    End Sub

    Private Sub Texto()
        Label1.Text = "Sucursal*"
        Label3.Text = "Desde Factura*"
        Label4.Text = "Hasta Factura*"
        Label5.Text = "Desde Fecha*"
        Label6.Text = "Hasta Fecha*"
        Label8.Text = "Tipo Comprobante*"
        cmdImprimir.Text = "&Imprimir"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdImprimir, "Imprime el Rango de Facturas")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ' Texto runs once per Load, so Salir is attached once; calling Texto again would attach it
        ' a second time and Escape would run Close twice.
        AddHandler Me.KeyPress, AddressOf Salir
        Label14.Text = ""
    End Sub

    Private Sub RangoImpresionTicket_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Limpiar runs before Configuraciones and Texto, so the labels are blanked before Texto
        ' gives them their captions.
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        Me.Texto()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter moves through the fields in this order: TextBox1, TextBox4, TextBox2, TextBox3,
        ' Fecha1, Fecha2, TextBox11, TextBox12, then a print button.
        If keyAscii = 13 Then TextBox4.Focus()
        ' Character 42 is "*", which opens the lookup. Buscar_Tabla returns its choice through
        ' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas, and a key of "0"
        ' means nothing was picked.
        If keyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
                If Label2.Text = "0" Then Label2.Text = ""
            End If
            ' Marks the key as handled so the "*" is not typed into the box.
            e.Handled = True
        End If
        ' Asc returns 0 only for the NUL character, so this only discards that character.
        If keyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then TextBox3.Focus()
        If keyAscii = 42 Then
            ' The lookup filter is built from TextBox4.Tag, so documents can only be searched
            ' after a document type has been entered.
            If TextBox4.Text.Trim.Length > 0 Then
                Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Facturas", "CODCOMPROBANTE = " & TextBox4.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            End If
            ' The lookup was given NUMVENTA as its description column, so the returned description
            ' is the document number itself.
            If Campo_clave_tablas <> "0" Then TextBox2.Text = Campo_descripcion_tablas
            e.Handled = True
        End If
        If keyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then Fecha1.Focus()
        If keyAscii = 42 Then
            ' Same filter as in TextBox2_KeyPress: only documents of the chosen type are listed.
            If TextBox4.Text.Trim.Length > 0 Then
                Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Facturas", "CODCOMPROBANTE = " & TextBox4.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            End If
            If Campo_clave_tablas <> "0" Then TextBox3.Text = Campo_descripcion_tablas
            e.Handled = True
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter goes from the document type to the first document number; the type must be known
        ' first because the number lookup and its validation depend on TextBox4.Tag.
        If keyAscii = 13 Then TextBox2.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipos Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox4.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' Dates follow the number range in both the Enter order and the arrow order.
        If keyAscii = 13 Then Fecha2.Focus()
        If keyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' From the second date, focus moves on to the first seller box.
        If keyAscii = 13 Then TextBox11.Focus()
        If keyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox4.Focus()
            Case Keys.Up
                ' Up from the first field wraps to Fecha2 rather than to the last field.
                Fecha2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                ' Arrow keys follow the same order as Enter.
                TextBox3.Focus()
            Case Keys.Up
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Fecha1.Focus()
            Case Keys.Up
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Fecha2.Focus()
            Case Keys.Up
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox11.Focus()
            Case Keys.Up
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                ' The document type sits between the branch and the number range in the navigation
                ' order.
                TextBox2.Focus()
            Case Keys.Up
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            ' Validar_Tabla returns the internal code for the number typed, or 0 when no row
            ' matches. The code is kept in Tag; ArmarCondicion and the printer lookup use Tag, not
            ' Text.
            TextBox1.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe...")
                TextBox1.Text = ""
                Label2.Text = ""
                TextBox1.Focus()
            Else
                Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
                ' A description of "0" stands for no description, so the label is left blank.
                If Label2.Text = "0" Then Label2.Text = ""
            End If
        Else
            ' An empty branch is rejected whenever the box loses focus, and focus is sent back to
            ' it.
            Mensaje("Ingrese un Código de Sucursal...")
            TextBox1.Focus()
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length > 0 Then
            If TextBox4.Text.Trim.Length > 0 Then
                ' The company filter is extended with the document type, so a number only counts
                ' as valid within the chosen type.
                TextBox2.Tag = funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox2.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox4.Tag & " ")
            End If
            ' Tag compared with 0: a number not found under the chosen type clears the box and
            ' focus returns to it.
            If TextBox2.Tag = 0 Then
                Mensaje("Número de Factura no existe..")
                TextBox2.Text = ""
                TextBox2.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim.Length > 0 Then
            If TextBox4.Text.Trim.Length > 0 Then
                ' Same check as TextBox2_Validated, applied to the upper end of the range.
                TextBox3.Tag = funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox3.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox4.Tag & " ")
            End If
            If TextBox3.Tag = 0 Then
                Mensaje("Número de Factura no existe..")
                TextBox3.Text = ""
                TextBox3.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length > 0 Then
            ' Compared against the raw text, so the codes must be typed exactly as written here.
            ' These three types are printed with cmdimpgiros instead of cmdImprimir.
            If TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Or TextBox4.Text = "GIRC" Then
                cmdImprimir.Enabled = False
                cmdimpgiros.Enabled = True
            End If
            ' Cleared so that the printer is looked up again for the newly chosen type.
            nomImpresora = ""
            TextBox4.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE ", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
            If TextBox4.Tag = 0 Then
                Mensaje("Código no existe...")
                TextBox4.Text = ""
                Label9.Text = ""
                TextBox4.Focus()
            Else
                Label9.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
                If Label9.Text = "0" Then Label9.Text = ""
                Try
                    ' Looks up the printer for this branch, this type and this machine's
                    ' IpMaquina. The branch's Tag has to be set before this runs, which the field
                    ' order (branch before type) provides.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora ")
                    nomImpresora = ""
                    TextBox4.Tag = 0
                    TextBox4.Text = ""
                    Label9.Text = ""
                Finally
                    ' Runs after both the success path and the Catch; an empty name or "0" means
                    ' no printer is configured.
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida")
                    Else
                        Dim impre As New System.Drawing.Printing.PrintDocument()
                        impre.PrinterSettings.PrinterName = nomImpresora
                        ' IsValid checks the name against the printers installed on this machine;
                        ' an unknown name clears nomImpresora so that the print methods will ask
                        ' again.
                        If Not impre.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida")
                            nomImpresora = ""
                        End If
                        impre.Dispose()
                    End If
                End Try
            End If
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Shows the message produced by the date control's own validation.
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        If Validaciones() = True Then
            ' condicion is rebuilt on every click, so each run uses the filters as they are on
            ' screen at that moment.
            condicion = ArmarCondicion()
            ImprimirComprobante()
        End If
    End Sub

    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length = 0 Then
            Mensaje("Ingrese una Sucursal...")
            TextBox1.Focus()
            Return False
        End If
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length > 0 Then
            ' This compares strings, not numbers: "9" to "10" is rejected because "9" sorts after
            ' "1", while "0009" to "0010" is accepted.
            If (TextBox2.Text > TextBox3.Text) Then
                Mensaje("Desde Número debe ser menor que Hasta...")
                TextBox2.Focus()
                Return False
            End If
        End If
        ' Dates are compared only when both have been entered; a single date is accepted as an
        ' open-ended range.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If (Fecha2.FechaDate < Fecha1.FechaDate) Then
                Mensaje("La Fecha debe ser mayor...")
                Fecha2.Focus()
                Return False
            End If
        End If
        ' Document type and the first seller are both required, whatever else is filled in.
        If TextBox4.Text.Trim.Length = 0 Then
            Mensaje("Ingrese un Tipo de Comprobante...")
            TextBox4.Focus()
            Return False
        End If
        If TextBox11.Text.Trim.Length = 0 Then
            Mensaje("Ingrese un vendedor...")
            TextBox11.Focus()
            Return False
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length = 0 Then
            Mensaje("Ingrese un tipo de comprobante... o un vendedor ")
            TextBox1.Focus()
            Return False
        End If
        ' At least a starting number or a starting date is needed. TextBox3 or Fecha2 alone do not
        ' satisfy this.
        If TextBox2.Text.Trim.Length = 0 And Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese un número de comprobante... o una fecha ")
            TextBox2.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Example: branch Tag 3, numbers "0010" to "0020" and type Tag 5 give " AND V.CODSUCURSAL = 3
    ''' AND V.NUMVENTA BETWEEN '0010' AND '0020' AND V.CODCOMPROBANTE = 5 ". The clauses use the
    ''' aliases V and VEN, which the query receiving them must define.
    ''' </summary>
    Function ArmarCondicion() As String
        Dim cond As String
        cond = ""
        If TextBox1.Text.Trim.Length > 0 Then
            cond &= " AND V.CODSUCURSAL = " & TextBox1.Tag & " "
        End If
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length > 0 Then
            ' Typed values are quoted as SQL strings with every single quote doubled, so O'Neil
            ' becomes 'O''Neil'. NUMVENTA is compared as text, with the same ordering as in
            ' Validaciones.
            cond &= " AND V.NUMVENTA BETWEEN '" & TextBox2.Text.Replace("'", "''") & "' AND '" & TextBox3.Text.Replace("'", "''") & "'"
        End If
        ' When only one end of the number range is given, the range is open on the other side.
        If TextBox2.Text.Trim.Length = 0 And TextBox3.Text.Trim.Length > 0 Then
            cond &= " AND V.NUMVENTA <= '" & TextBox3.Text.Replace("'", "''") & "'"
        End If
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length = 0 Then
            cond &= " AND V.NUMVENTA >= '" & TextBox2.Text.Replace("'", "''") & "'"
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Date strings come from the date controls' FechaCadena and are cast to DATETIME on
            ' the server, so their format has to be one the server can read.
            cond &= " AND V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST(V.FECHAVENTA  AS DATETIME) <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            cond &= " AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            cond &= " AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If TextBox4.Text.Trim.Length > 0 Then
            cond &= " AND V.CODCOMPROBANTE = " & TextBox4.Tag & " "
        End If
        ' Seller boxes are tested by Length, not Trim.Length, so a box holding only spaces still
        ' adds a clause. Sellers are compared by NUMVENDEDOR text, not by the code held in Tag.
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            cond &= " AND VEN.NUMVENDEDOR >= '" & TextBox11.Text.Replace("'", "''") & "' AND VEN.NUMVENDEDOR <= '" & TextBox12.Text.Replace("'", "''") & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            cond &= " AND VEN.NUMVENDEDOR >= '" & TextBox11.Text.Replace("'", "''") & "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            cond &= " AND VEN.NUMVENDEDOR <= '" & TextBox12.Text.Replace("'", "''") & "' "
        End If
        Return cond
    End Function

    Private Sub ImprimirComprobante()
        Dim mens As New frmMensaje
        mens.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Facturas"
        ' frmMensaje is shown modally, and its DialogResult decides whether anything is printed.
        mens.ShowDialog()
        If mens.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' Repeats until the printer lookup yields a valid printer or the user presses Cancel.
            ' Each OK repeats the same DETPC lookup that TextBox4_Validated performed.
            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Factura") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim impre As New System.Drawing.Printing.PrintDocument()
                    impre.PrinterSettings.PrinterName = nomImpresora
                    If Not impre.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    impre.Dispose()
                Else
                    Exit Do
                End If
            Loop
            ' An empty name here means the loop ended through Cancel.
            If nomImpresora = "" Then
                Mensaje("Factura no impresa")
            Else
                Mensaje("Imprimiendo Facturas")
                ' Imprimir reads condicion, which the click handler set just before this call.
                Imprimir()
            End If
        Else
            Mensaje("Factura no impresa")
        End If
        mens.Dispose()
    End Sub

    ''' <summary>
    ''' Prints every document that matches condicion. Receipt types (GIRC, RC, RCS) need a usable
    ''' DIRENVIO value. Every other type must not be blocked for reprint and must have a TIMBRADO.
    ''' Documents skipped for these reasons are counted in Cont1 and listed in fact, e.g. "0012 -
    ''' 0015"; one that Impfactura does not print is skipped without being counted.
    ''' </summary>
    Private Sub Imprimir()
        ' Cont1 counts documents rejected by the checks below, and fact collects their numbers for
        ' Label14.
        Cont = 0
        Dim Cont1 As Decimal = 0
        Dim dr As SqlDataReader
        Dim fact As String = ""
        ' Every row read must contain CODVENTA, NUMVENTA and CODMONEDA.
        dr = sentFacturas.ObtenerFacturas(condicion, EmpCodigo)
        ' Receipt types are checked for an operation number in DIRENVIO; all other types are
        ' checked for reprint status and TIMBRADO.
        If TextBox4.Text = "GIRC" Or TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Then
            Try
                Do While dr.Read
                    Label16.Text = funcion.Descripcion_Tabla("DIRENVIO", "VENTAS", "CODVENTA", dr.Item("CODVENTA"), EmpCodigo)
                    ' A DIRENVIO that is empty, or that holds only one of the two label prefixes
                    ' with no number after it, counts as missing.
                    If Label16.Text = "" Or Label16.Text = "NºREF.TRANS.:" Or Label16.Text = "NºOPERACION.:" Then
                        Mensaje("Esta factura no posee un Nº de operación para su impresión " & dr.Item("NUMVENTA"))
                        Cont1 = Cont1 + 1
                        If fact = "" Then
                            fact = dr.Item("NUMVENTA")
                        Else
                            fact = fact & " - " & dr.Item("NUMVENTA")
                        End If
                    Else
                        ' Example: a currency whose DECIMALES is 0 prints with 0 decimals, and any
                        ' other value prints with CANDECIMALESIMPORTE.
                        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", dr.Item("CODMONEDA"), EmpCodigo) = 0 Then
                            candecimales = 0
                        Else
                            candecimales = CANDECIMALESIMPORTE
                        End If
                        ' When nothing was printed, the row is neither counted nor marked as
                        ' reprinted.
                        If Not Impfactura(nomImpresora, dr.Item("CODVENTA"), dr.Item("NUMVENTA")) Then Continue Do
                        Cont += 1
                        ' A status of 0 means the sale has not been printed before, so a reprint
                        ' record is inserted before the sale is blocked.
                        If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", dr.Item("CODVENTA"), EmpCodigo) = 0 Then
                            sentVentas.Insertar_reimpresion_venta(dr.Item("CODVENTA"), UsuCodigo, EmpCodigo, CInt(SucCodigo), CInt(TextBox4.Tag), dr.Item("NUMVENTA"))
                        End If

                        ' Impfactura has just set codVentaActual to this row's CODVENTA, so this
                        ' call and the direct call on the next step both block the same sale.
                        Deshabilitar_Reimpresion()

                        sentVentas.Deshabilitar_Reimpresion(dr.Item("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                    End If
                Loop
            Catch ex As Exception
                ' The original exception is replaced with a new one that carries only its message;
                ' the Finally block still closes the reader and shows the totals first.
                Throw New Exception(Err.Description)
            Finally
                dr.Close()
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If Cont1 > 0 Then
                    Mensaje("No fueron impresas " & Cont1 & " Facturas porque no poseen un Nº de Operación")
                End If
                ' Label14 is set even when fact is empty, in which case it shows the prefix with
                ' no numbers.
                Label14.Text = "No fueron impresas las facturas con número: " & fact & " "
            End Try
        Else
            Try
                Do While dr.Read
                    ' Status 1 marks a sale that is blocked for reprint, so it is counted as
                    ' rejected and not printed.
                    If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", dr.Item("CODVENTA"), EmpCodigo) = 1 Then
                        Mensaje("Esta factura no está habilitada para su reimpresión " & dr.Item("NUMVENTA"))
                        Cont1 = Cont1 + 1
                        If fact = "" Then
                            fact = dr.Item("NUMVENTA")
                        Else
                            fact = fact & " - " & dr.Item("NUMVENTA")
                        End If
                    Else
                        ' ISNULL turns a missing TIMBRADO into an empty string, so the test below
                        ' treats NULL and blank the same way.
                        Label16.Text = funcion.Descripcion_Tabla("ISNULL(TIMBRADO,'')", "VENTAS", "CODVENTA", dr.Item("CODVENTA"), EmpCodigo)
                        If Label16.Text <> "" Then

                            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", dr.Item("CODMONEDA"), EmpCodigo) = 0 Then
                                candecimales = 0
                            Else
                                candecimales = CANDECIMALESIMPORTE
                            End If
                            If Not Impfactura(nomImpresora, dr.Item("CODVENTA"), dr.Item("NUMVENTA")) Then Continue Do
                            Cont = Cont + 1
                            ' The status is read again after printing; by now it is known not to
                            ' be 1, so only 0 leads to a reprint record.
                            If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", dr.Item("CODVENTA"), EmpCodigo) = 0 Then
                                sentVentas.Insertar_reimpresion_venta(dr.Item("CODVENTA"), UsuCodigo, EmpCodigo, CInt(SucCodigo), CInt(TextBox4.Tag), dr.Item("NUMVENTA"))
                            End If

                            Deshabilitar_Reimpresion()

                            sentVentas.Deshabilitar_Reimpresion(dr.Item("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                        Else
                            Cont1 = Cont1 + 1
                            If fact = "" Then
                                fact = dr.Item("NUMVENTA")
                            Else
                                fact = fact & " - " & dr.Item("NUMVENTA")
                            End If
                        End If
                    End If
                Loop
            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                dr.Close()
                ' The totals and the list of rejected numbers are shown even when a row threw
                ' partway through the loop.
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If Cont1 > 0 Then
                    Mensaje("No fueron impresas:  " & Cont1 & " Facturas porque no estan autorizadas o no poseen Nro. de Timbrado")
                End If
                Label14.Text = "No fueron impresas:  " & fact & " "
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Chooses the report by document type. GIRC and RC/RCS use the fixed CANDECIMALESIMPORTE.
    ''' Other types use candecimales, which the caller sets per invoice. Returns False when nothing
    ''' was printed.
    ''' </summary>
    Function Impfactura(ByVal nomImpresora As String, ByVal codventa As Long, ByVal numventa As String) As Boolean
        ' Set before any check, so codVentaActual changes even when this call returns False.
        codVentaActual = codventa
        Dim co As String = ""
        ' The collector's name is looked up by joining this sale to the cash records that
        ' collected it.
        co = funcion.Descripcion_Tabla("CO.DESCOBRADOR", "COBRADOR CO, CAJA CA, CAJAINGRESOS CI, CAJAFACTURASCOBRADAS CB, VENTAS V", "V.CODVENTA = " & codventa & " AND CA.CODCOBRADOR = CO.CODCOBRADOR AND CI.NUMCAJA = CA.NUMCAJA AND CI.CODINGRESO = CB.CODINGRESO AND CB.CODVENTA = V.CODVENTA AND V.CODEMPRESA = " & EmpCodigo & " -----", "PEDRO GARCIA RUIZ", EmpCodigo)
        Dim impo As Decimal = 0
        impo = funcion.Descripcion_Tabla("'') AS NADA, SUM((CFC.IMPORTE*CFC.COTIZACION1)/CI.COTIZACION1", "CAJAINGRESOS CI, CAJAFORMACOBRO CFC, VENTAS V, CAJAFACTURASCOBRADAS CF ", "V.CODVENTA = " & codventa & " AND V.CODEMPRESA = " & EmpCodigo & " AND CFC.CODINGRESO = CI.CODINGRESO AND CI.CODINGRESO = CF.CODINGRESO AND CF.CODVENTA = V.CODVENTA ------------", "PEDRO GARCIA RUIZ", EmpCodigo)
        ' When the collector's name comes back empty, nothing is printed and False is returned, so
        ' the caller skips that document.
        If co.Trim = String.Empty Then
            MsgBox("Cobrador no esta definido o fue eliminado...Verifique!!!", MsgBoxStyle.Critical, "Cobrador")
            Return False
        Else
            ' The report is chosen by the raw type text. The collector passed to the reports is
            ' DesCobrador; co only decides whether printing goes ahead.
            If TextBox4.Text = "GIRC" Then
                informe.ImprimirBoletaGiros(nomImpresora, codventa, SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, "", "", "", "", "", "", "", "", "", "", "")
            ElseIf TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Then
                informe.ImprimirBoletaGirosRecibo(nomImpresora, codventa, SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, "", "", "", "", "", "", "")
            Else
                ' Only this report receives the per-invoice candecimales set by the caller.
                informe.ImprimirBoletaVenta(nomImpresora, codventa, SucCodigo, DesCobrador, candecimales, EmpCodigo, "0", PuertoTicket, "", "", " ", "", "")
            End If
            Label7.Text = "Cargando Factura Nº " & numventa & " "
            ' Refresh redraws the label straight away, so progress shows while the caller's loop
            ' is still running.
            Label7.Refresh()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Unlike ImprimirComprobante, this path first asks the user to pick a printer in PrintDialog1,
    ''' and only falls back to the DETPC lookup if that choice fails.
    ''' </summary>
    Private Sub ImprimirFactura()
        Dim mens As New frmMensaje
        mens.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Facturas"
        mens.ShowDialog()
        If mens.DialogResult = Windows.Forms.DialogResult.Yes Then
            Mensaje("Seleccione una impresora")
            Dim Impresora As New System.Drawing.Printing.PrintDocument()
            ' Cancelling the print dialog leaves nomImpresora empty, which sends control into the
            ' retry loop below.
            If PrintDialog1.ShowDialog() = DialogResult.OK Then nomImpresora = PrintDialog1.PrinterSettings.PrinterName Else nomImpresora = ""
            PrintDialog1.Dispose()

            Impresora.PrinterSettings.PrinterName = nomImpresora
            If Not Impresora.PrinterSettings.IsValid Then
                Mensaje("La impresora especificada no es válida")
                nomImpresora = ""
            End If
            Impresora.Dispose()
            ' The same retry loop as in ImprimirComprobante, used after the dialog is cancelled or its
            ' choice proves invalid.
            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Impresora.PrinterSettings.PrinterName = nomImpresora
                    If Not Impresora.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    Impresora.Dispose()
                Else
                    Exit Do
                End If
            Loop
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                ' ImprimirAuto resets Cont when it starts, and this line then adds one to the
                ' count it leaves.
                ImprimirAuto()
                Cont += 1

            End If
        End If
        mens.Dispose()
    End Sub

    ''' <summary>
    ''' Same selection rules as Imprimir, but each document goes through ImpfacturaTorvelixAuto.
    ''' </summary>
    Private Sub ImprimirAuto()
        ' Unlike Imprimir, every row that passes the checks is counted, because
        ' ImpfacturaTorvelixAuto returns no result.
        Cont = 0
        Dim Cont1 As Decimal = 0
        Dim dr As SqlDataReader
        Dim fact As String = ""
        dr = sentFacturas.ObtenerFacturas(condicion, EmpCodigo)
        If TextBox4.Text = "GIRC" Or TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Then
            Try
                Do While dr.Read
                    Label16.Text = funcion.Descripcion_Tabla("DIRENVIO", "VENTAS", "CODVENTA", dr.Item("CODVENTA"), EmpCodigo)
                    If Label16.Text = "" Or Label16.Text = "NºREF.TRANS.:" Or Label16.Text = "NºOPERACION.:" Then
                        Mensaje("Esta factura no posee un Nº de operación para su impresión " & dr.Item("NUMVENTA"))
                        Cont1 = Cont1 + 1
                        If fact = "" Then
                            fact = dr.Item("NUMVENTA")
                        Else
                            fact = fact & " - " & dr.Item("NUMVENTA")
                        End If
                    Else
                        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", dr.Item("CODMONEDA"), EmpCodigo) = 0 Then
                            candecimales = 0
                        Else
                            candecimales = CANDECIMALESIMPORTE
                        End If
                        ' Prints three labelled copies of this row before it is counted and
                        ' blocked.
                        ImpfacturaTorvelixAuto(nomImpresora, dr.Item("CODVENTA"), dr.Item("NUMVENTA"))
                        Cont += 1
                        ' Same reprint bookkeeping as Imprimir: insert a record when the status is
                        ' 0, then block through both calls.
                        If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", dr.Item("CODVENTA"), EmpCodigo) = 0 Then
                            sentVentas.Insertar_reimpresion_venta(dr.Item("CODVENTA"), UsuCodigo, EmpCodigo, CInt(SucCodigo), CInt(TextBox4.Tag), dr.Item("NUMVENTA"))
                        End If

                        Deshabilitar_Reimpresion()

                        sentVentas.Deshabilitar_Reimpresion(dr.Item("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                    End If
                Loop
            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                dr.Close()
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If Cont1 > 0 Then
                    Mensaje("No fueron impresas " & Cont1 & " Facturas porque no poseen un Nº de Operación")
                End If
                Label14.Text = "No fueron impresas las facturas con número: " & fact & " "
            End Try
        Else
            Try
                Do While dr.Read
                    ' Status 1 rejects the row, exactly as in Imprimir.
                    If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", dr.Item("CODVENTA"), EmpCodigo) = 1 Then
                        Mensaje("Esta factura no está habilitada para su reimpresión " & dr.Item("NUMVENTA"))
                        Cont1 = Cont1 + 1
                        If fact = "" Then
                            fact = dr.Item("NUMVENTA")
                        Else
                            fact = fact & " - " & dr.Item("NUMVENTA")
                        End If
                    Else
                        ' A row without TIMBRADO is counted in Cont1 and listed in fact, not
                        ' printed.
                        Label16.Text = funcion.Descripcion_Tabla("ISNULL(TIMBRADO,'')", "VENTAS", "CODVENTA", dr.Item("CODVENTA"), EmpCodigo)
                        If Label16.Text <> "" Then

                            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", dr.Item("CODMONEDA"), EmpCodigo) = 0 Then
                                candecimales = 0
                            Else
                                candecimales = CANDECIMALESIMPORTE
                            End If
                            ImpfacturaTorvelixAuto(nomImpresora, dr.Item("CODVENTA"), dr.Item("NUMVENTA"))
                            Cont = Cont + 1
                            If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", dr.Item("CODVENTA"), EmpCodigo) = 0 Then
                                sentVentas.Insertar_reimpresion_venta(dr.Item("CODVENTA"), UsuCodigo, EmpCodigo, CInt(SucCodigo), CInt(TextBox4.Tag), dr.Item("NUMVENTA"))
                            End If

                            Deshabilitar_Reimpresion()

                            sentVentas.Deshabilitar_Reimpresion(dr.Item("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                        Else
                            Cont1 = Cont1 + 1
                            If fact = "" Then
                                fact = dr.Item("NUMVENTA")
                            Else
                                fact = fact & " - " & dr.Item("NUMVENTA")
                            End If
                        End If
                    End If
                Loop
            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                dr.Close()
                ' The totals shown here describe this run only, because Cont was reset at the
                ' start.
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If Cont1 > 0 Then
                    Mensaje("No fueron impresas:  " & Cont1 & " Facturas porque no estan autorizadas o no poseen Nro. de Timbrado")
                End If
                Label14.Text = "No fueron impresas:  " & fact & " "
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sets codVentaActual for Deshabilitar_Reimpresion, then prints three copies labelled
    ''' ORIGINAL, DUPLICADO and TRIPLICADO, building a fresh report for each copy.
    ''' </summary>
    Public Sub ImpfacturaTorvelixAuto(ByVal nomImpresora As String, ByVal codventa As Long, ByVal numventa As String)
        codVentaActual = codventa
        Mensaje("Imprimiendo Factura...")
        Dim Dato As String
        ' The loop variable Cont is local and hides the field Cont, so the form's count is not
        ' changed here.
        For Cont As Integer = 1 To 3
            Select Case Cont
                Case 1
                    Dato = "O R I G I N A L"
                Case 2
                    Dato = "D U P L I C A D O"
                Case 3
                    Dato = "T R I P L I C A D O"
            End Select
            reporte = New Reportes.impFacturaAuto
            ' The label text Dato goes into the data source, so each copy is filled with its own
            ' label.
            reporte.SetDataSource(informe.ImpfacturaTorvelixAuto(codventa, candecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES, Dato))
            reporte.PrintOptions.PrinterName = nomImpresora
            Try
                ' Sends one copy of the report; a failure is shown in a message box and the loop
                ' goes on with the next labelled copy.
                reporte.PrintToPrinter(1, False, 0, 0)
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        Next
    End Sub

    Private Sub cmdExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportar.Click
        ' Same validation and condition as printing; the export path then asks for a folder.
        If Validaciones() = True Then
            condicion = ArmarCondicion()
            EnviarFactura()
        End If
    End Sub

    Private Sub EnviarFactura()
        Dim mens As New frmMensaje
        mens.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Facturas"
        mens.ShowDialog()
        ' Export goes ahead only once a folder is chosen and nomImpresora holds a valid printer
        ' name, even though the output is a file.
        If mens.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' BuscarDireccion only overwrites TextBox5 when a folder is chosen, so cancelling the
            ' folder dialog keeps the folder from an earlier export.
            BuscarDireccion()
            If TextBox5.Text = "" Then
                Mensaje("Factura no impresa")
                mens.Dispose()
                Exit Sub
            Else
                Mensaje("Imprimiendo Facturas")
            End If
            mens.Dispose()
            Dim impre As New System.Drawing.Printing.PrintDocument()
            impre.Dispose()
            ' The same printer retry loop as ImprimirComprobante; Cancel leaves the name empty and
            ' nothing is exported.
            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                    impre.PrinterSettings.PrinterName = nomImpresora
                    If Not impre.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    impre.Dispose()
                Else
                    Exit Do
                End If
            Loop
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                ' Exports every matching row into the folder held in TextBox5.
                ImprimirAutoEnvio()
                Cont += 1

            End If
        Else
            mens.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Browsing starts at the machine's root, and the user may create a new folder from the dialog.
    ''' </summary>
    Private Sub BuscarDireccion()
        dlExportar.Description = "Exportar a: "
        dlExportar.RootFolder = Environment.SpecialFolder.MyComputer
        dlExportar.ShowNewFolderButton = True

        If dlExportar.ShowDialog = DialogResult.OK Then
            ' Only an OK result replaces the previous path.
            TextBox5.Text = dlExportar.SelectedPath
        End If
        If TextBox5.Text = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' The same selection rules as Imprimir, but each row is exported as a PDF, and every row must
    ''' also contain a CLIENTE column for the file name.
    ''' </summary>
    Private Sub ImprimirAutoEnvio()
        Cont = 0
        Dim Cont1 As Decimal = 0
        Dim dr As SqlDataReader
        Dim fact As String = ""
        dr = sentFacturas.ObtenerFacturas(condicion, EmpCodigo)
        If TextBox4.Text = "GIRC" Or TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Then
            Try
                Do While dr.Read
                    Label16.Text = funcion.Descripcion_Tabla("DIRENVIO", "VENTAS", "CODVENTA", dr.Item("CODVENTA"), EmpCodigo)
                    If Label16.Text = "" Or Label16.Text = "NºREF.TRANS.:" Or Label16.Text = "NºOPERACION.:" Then
                        Mensaje("Esta factura no posee un Nº de operación para su impresión " & dr.Item("NUMVENTA"))
                        Cont1 = Cont1 + 1
                        If fact = "" Then
                            fact = dr.Item("NUMVENTA")
                        Else
                            fact = fact & " - " & dr.Item("NUMVENTA")
                        End If
                    Else
                        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", dr.Item("CODMONEDA"), EmpCodigo) = 0 Then
                            candecimales = 0
                        Else
                            candecimales = CANDECIMALESIMPORTE
                        End If
                        ' A NULL CLIENTE cannot be converted to String; the exception that follows
                        ' is caught below, which ends the loop. A False result skips the row
                        ' without counting it.
                        If Not ImpfacturaTorvelixAutoEnvio(nomImpresora, dr.Item("CODVENTA"), dr.Item("NUMVENTA"), dr.Item("CLIENTE")) Then Continue Do
                        Cont += 1
                        If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", dr.Item("CODVENTA"), EmpCodigo) = 0 Then
                            sentVentas.Insertar_reimpresion_venta(dr.Item("CODVENTA"), UsuCodigo, EmpCodigo, CInt(SucCodigo), CInt(TextBox4.Tag), dr.Item("NUMVENTA"))
                        End If

                        Deshabilitar_Reimpresion()

                        ' Rows are blocked for reprint even though they were exported rather than
                        ' printed.
                        sentVentas.Deshabilitar_Reimpresion(dr.Item("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                    End If
                Loop
            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                dr.Close()
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If Cont1 > 0 Then
                    Mensaje("No fueron impresas " & Cont1 & " Facturas porque no poseen un Nº de Operación")
                End If
                Label14.Text = "No fueron impresas las facturas con número: " & fact & " "
            End Try
        Else
            Try
                Do While dr.Read
                    If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", dr.Item("CODVENTA"), EmpCodigo) = 1 Then
                        Mensaje("Esta factura no está habilitada para su reimpresión " & dr.Item("NUMVENTA"))
                        Cont1 = Cont1 + 1
                        If fact = "" Then
                            fact = dr.Item("NUMVENTA")
                        Else
                            fact = fact & " - " & dr.Item("NUMVENTA")
                        End If
                    Else
                        ' Same TIMBRADO rule as the printing loops.
                        Label16.Text = funcion.Descripcion_Tabla("ISNULL(TIMBRADO,'')", "VENTAS", "CODVENTA", dr.Item("CODVENTA"), EmpCodigo)
                        If Label16.Text <> "" Then

                            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", dr.Item("CODMONEDA"), EmpCodigo) = 0 Then
                                candecimales = 0
                            Else
                                candecimales = CANDECIMALESIMPORTE
                            End If
                            ' Rows whose export failed are not counted and not added to fact.
                            If Not ImpfacturaTorvelixAutoEnvio(nomImpresora, dr.Item("CODVENTA"), dr.Item("NUMVENTA"), dr.Item("CLIENTE")) Then Continue Do
                            Cont = Cont + 1
                            If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", dr.Item("CODVENTA"), EmpCodigo) = 0 Then
                                sentVentas.Insertar_reimpresion_venta(dr.Item("CODVENTA"), UsuCodigo, EmpCodigo, CInt(SucCodigo), CInt(TextBox4.Tag), dr.Item("NUMVENTA"))
                            End If

                            Deshabilitar_Reimpresion()

                            sentVentas.Deshabilitar_Reimpresion(dr.Item("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                        Else
                            Cont1 = Cont1 + 1
                            If fact = "" Then
                                fact = dr.Item("NUMVENTA")
                            Else
                                fact = fact & " - " & dr.Item("NUMVENTA")
                            End If
                        End If
                    End If
                Loop
            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                dr.Close()
                ' The messages still speak of printing, although this path exports files.
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If Cont1 > 0 Then
                    Mensaje("No fueron impresas:  " & Cont1 & " Facturas porque no estan autorizadas o no poseen Nro. de Timbrado")
                End If
                Label14.Text = "No fueron impresas:  " & fact & " "
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Exports only the ORIGINAL copy to a PDF in the folder held in TextBox5. The file name is
    ''' number, " - " and client, e.g. "0012 - CLIENTE X.PDF"; characters not allowed in file names
    ''' are replaced in the client name. Returns False when the export fails.
    ''' </summary>
    Public Function ImpfacturaTorvelixAutoEnvio(ByVal nomImpresora As String, ByVal codventa As Long, ByVal numventa As String, ByVal NOMBRECLIENTE As String) As Boolean
        ' Set before the export, so the Deshabilitar_Reimpresion call at the end blocks this sale.
        codVentaActual = codventa
        Mensaje("Imprimiendo Factura...")
        Dim Dato As String
        Dim NOMARCHIVO As String
        Dim NOMARCHIVO1 As String
        ' Only the ORIGINAL label is used; no duplicate or triplicate is produced on this path.
        Dato = "O R I G I N A L"
        Try
            Ver = New VerInformes()
            reporte = New Reportes.impFacturaAuto
            reporte.SetDataSource(informe.ImpfacturaTorvelixAuto(codventa, candecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES, Dato))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            ' Each character not allowed in a file name becomes "_", so "A/B" becomes "A_B".
            For Each c As Char In IO.Path.GetInvalidFileNameChars()
                NOMBRECLIENTE = NOMBRECLIENTE.Replace(c, "_"c)
            Next
            NOMARCHIVO1 = numventa & " - " & NOMBRECLIENTE & ".PDF"
            ' The folder comes from TextBox5, which EnviarFactura has checked is not empty.
            NOMARCHIVO = funcion.ExportToPDF(reporte, NOMARCHIVO1, TextBox5.Text)
        Catch ex As Exception
            ' Any failure while building or exporting is shown in a message box and reported as
            ' False, so the caller moves on to the next row.
            MsgBox(ex.ToString)
            Return False
        End Try
        ' Reached only after a successful export; the caller then blocks the same sale once more.
        Deshabilitar_Reimpresion()
        Return True
    End Function
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        ' The message and Label13 are filled from descripcion_rango's result for the seller number
        ' typed.
        Mensaje(funcion.descripcion_rango(TextBox11, Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox12.Focus()
                ' Handling the arrow key keeps it from also moving the caret inside the box.
                e.Handled = True
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                ' Down from the last seller box goes to cmdImprimir even when that button is
                ' disabled.
                cmdImprimir.Focus()
                e.Handled = True
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Only characters contained in StringCadena are accepted; any other character is set to 0
        ' and discarded at the end.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If
        ' If "*" is not in StringCadena, KeyAscii is already 0 here and the lookup never opens.
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            ' CDbl throws when Campo_clave_tablas is not numeric. Tag receives the seller's code,
            ' but the filter in ArmarCondicion uses the number in Text.
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter goes to whichever print button TextBox4_Validated left enabled.
                If cmdImprimir.Enabled Then
                    cmdImprimir.Focus()
                Else
                    cmdimpgiros.Focus()
                End If
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Blocks the reprint of the sale printed or exported last (codVentaActual).
    ''' </summary>
    Private Sub Deshabilitar_Reimpresion()
        ' TextBox4.Tag supplies the document type, so it must still hold the type of the document
        ' that was just handled.
        sentVentas.Deshabilitar_Reimpresion(codVentaActual, SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
    End Sub

    Private Sub cmdimpgiros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdimpgiros.Click
        If Validaciones() = True Then
            condicion = ArmarCondicion()
            ' Reached only through cmdimpgiros, which is enabled for the RC, RCS and GIRC types,
            ' so Imprimir takes its receipt branch.
            GIROSTIGO()
        End If
    End Sub

    Private Sub GIROSTIGO()
        Dim mens As New frmMensaje
        mens.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Facturas"
        mens.ShowDialog()
        If mens.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' The same printer retry loop as ImprimirComprobante.
            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Factura") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim impre As New System.Drawing.Printing.PrintDocument()
                    impre.PrinterSettings.PrinterName = nomImpresora
                    If Not impre.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    impre.Dispose()
                Else
                    Exit Do
                End If
            Loop
            If nomImpresora = "" Then
                Mensaje("Factura no impresa")
            Else
                Mensaje("Imprimiendo Facturas")
                Imprimir()
            End If
        Else
            Mensaje("Factura no impresa")
        End If
        mens.Dispose()

    End Sub
    ''' <summary>
    ''' Collects two sets of four values, first from ClienteGirosR and then from ClienteGiros, and
    ''' passes all eight to ImprimirBoletaGiros for one sale.
    ''' </summary>
    Private Sub ImprimirComprobantegiros(ByVal codventa As Long)
        Dim client As New ClienteGirosR
        Dim para As String
        Dim cccd As String
        Dim ccnomape As String
        Dim cctelef As String
        Dim clien As ClienteGiros
        Dim para1 As String
        Dim cccd1 As String
        Dim ccnomape1 As String
        Dim cctelef1 As String

        ' The form is disabled while each dialog is open and re-enabled after each one closes.
        Me.Enabled = False
        client.TextBox2.Text = para
        client.TextBox4.Text = cccd
        client.TextBox6.Text = ccnomape
        client.TextBox5.Text = cctelef
        ' Cancelling the first dialog leaves its four values empty, and the method still goes on
        ' to the second dialog.
        If client.ShowDialog() = DialogResult.OK Then
            para = client.TextBox2.Text
            cccd = client.TextBox4.Text
            ccnomape = client.TextBox6.Text
            cctelef = client.TextBox5.Text

        End If
        client.Dispose()
        Me.Enabled = True
        clien = New ClienteGiros
        Me.Enabled = False
        clien.TextBox2.Text = para1
        clien.TextBox4.Text = cccd1
        clien.TextBox6.Text = ccnomape1
        clien.TextBox5.Text = cctelef1
        ' Cancelling the second dialog stops the method before anything is printed.
        If clien.ShowDialog() = DialogResult.OK Then
            para1 = clien.TextBox2.Text
            cccd1 = clien.TextBox4.Text
            ccnomape1 = clien.TextBox6.Text
            cctelef1 = clien.TextBox5.Text
            clien.Dispose()
            Me.Enabled = True
        Else
            Mensaje("Comprobante no impreso")
            clien.Dispose()
            Me.Enabled = True
            Exit Sub
        End If

        ' The printer comes from nomImpresora, so it must already have been set, as in the other
        ' print paths.
        informe.ImprimirBoletaGiros(nomImpresora, codventa, SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, "", para, cccd, ccnomape, cctelef, para1, cccd1, ccnomape1, cctelef1, "", "")
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub


    Private Sub cmdImprimirFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimirFactura.Click
        If Validaciones() = True Then
            condicion = ArmarCondicion()
            ' ImprimirFactura lets the user choose a printer before printing three labelled copies
            ' of each document.
            ImprimirFactura()
        End If
    End Sub
End Class
