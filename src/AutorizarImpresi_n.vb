' Control runs from the code boxes to one button: cmdAnular_Click calls Validaciones, then
' ArmarCondicion, whose filter text is stored in the condicion field, then AutorizarReimpresion,
' which reads the matching invoices and authorizes them one at a time. Each code box keeps the
' database key in its Tag and the visible number in its Text, and the filters are built from the
' Tags. Load clears the inputs and restores the window settings, and Closing writes them back. The
' keyboard handlers chain focus through type, seller, From, To, first date, second date and the
' button.
Imports System.Data.SqlClient
''' <summary>
''' Form that authorizes reprinting of every sales invoice matching a voucher type, a seller and a
''' number or date range. Each authorized invoice is logged and refusals are counted. Window state
''' and background colors persist in ElriVo.xml.
''' </summary>
Public Class AutorizarImpresión
    ''' <summary>
    ''' Filter suffix from the last ArmarCondicion call, read by AutorizarReimpresion. It is set
    ''' only after Validaciones passes.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Used for the writes, authorizing and logging. The separate instance sentFacturas below is
    ''' used only to read the invoice list.
    ''' </summary>
    Private sentenciaVentas As New SentVentas.Ventas
    ''' <summary>
    ''' Branch code of the invoice picked in the number boxes. Limpiar resets it to 0.
    ''' </summary>
    Dim codSucursal As Int64
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtCobranza As New DataTable("COBRANZA")
    ''' <summary>
    ''' Color names written to the settings file on close. Only ColorChanged assigns them.
    ''' </summary>
    Dim color1, color2 As String
    Dim sentFacturas As New SentVentas.Ventas

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Both color pickers share this handler. Refreshing at once redraws the background gradient
    ''' with the new pair.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' These names are what AutorizarImpresi_Closing writes back to the settings file.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient over the whole client area, running
    ''' from TopLeftColor at the top-left corner to BottomRightColor at the bottom-right.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brocha As System.Drawing.Brush

        ' LinearGradientBrush throws on a rectangle with zero width or height, as when the form is
        ' minimized. The empty Catch lets painting go on with no background in that case.
        Try
            brocha = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brocha, Me.ClientRectangle)

        Catch
        Finally
            ' The brush holds a GDI+ resource, so it is disposed on every path, including after a
            ' caught failure.
            If Not brocha Is Nothing Then
                brocha.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient depends on the client size, so a resize forces a full repaint instead of
    ''' redrawing only the newly exposed strip.
    ''' </summary>
    Private Sub AutorizarImpresi_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' AsignarEventos(Me) runs before Limpiar and Configuraciones, so whatever it attaches is
    ''' already in place when the fields are reset and the colors are set. Escape is then handled by
    ''' Salir.
    ''' </summary>
    Private Sub Anular_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        TextBox3.Focus()
        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Returns every input to blank. Code boxes get Tag 0 along with empty Text, labels are emptied
    ''' and both date pickers are reset. The amount box takes its decimal count from
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub Limpiar()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        TextBox4.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Tag = 0
        TextBox2.Text = ""
        Label4.Text = ""
        Label6.Text = ""
        TextBox5.Text = ""
        Label40.Text = ""
        Label41.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TextBox6.Text = ""
        Label9.Text = ""
        codSucursal = 0
        Fecha1.ResetText()
        Fecha2.ResetText()
    End Sub
    ''' <summary>
    ''' Each add node is tested against all three keys, so entry order in the file does not matter.
    ''' A key absent from the file leaves that setting at its designer value.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ensb As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ubicacion As String = ensb.Location
        Dim rutaXML As String = ubicacion
        rutaXML = System.IO.Path.GetDirectoryName(ubicacion)
        ' Settings are kept in ElriVo.xml beside the executing assembly, as add entries under
        ' configuration/Usuario keyed by the form name. The bare name holds "1" for maximized and
        ' anything else for normal. Name & "Color1" and Name & "Color2" hold the gradient colors.
        ' A missing file or section raises an exception here.
        Dim file As New IO.FileInfo(rutaXML & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(file.FullName)
        For Each Node As Xml.XmlNode In doc("configuration")("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The stored text is the Color.Name written on close, turned back into a Color
                    ' by ColorGuardado.
                    TopLeftColor.Color = ColorGuardado(Node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(Node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It only overwrites the values of add entries that already exist and
    ''' never creates new ones, so a key absent from the file is not saved. A maximized window is
    ''' written as "1" and any other state as "0". The document is saved back even when nothing
    ''' matched.
    ''' </summary>
    Private Sub AutorizarImpresi_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensb As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ubicacion As String = ensb.Location
        Dim rutaXML As String = ubicacion
        rutaXML = System.IO.Path.GetDirectoryName(ubicacion)
        Dim file As New IO.FileInfo(rutaXML & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(file.FullName)
        For Each Node As Xml.XmlNode In doc("configuration")("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' color1 and color2 are assigned only in ColorChanged, so what is written here
                    ' depends on that event having fired for each picker.
                    Node.Attributes.GetNamedItem("value").Value = color1
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Node.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        doc.Save(file.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Load. Character code 27 is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim nKeyAscii As Short = Asc(CType(e.KeyChar, String))
        If nKeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    Private Sub btAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Reads the invoices matching condicion for the current company and, once the user confirms,
    ''' authorizes and logs each one. The reader is opened before the question is asked, so it must
    ''' be closed in both the Yes branch (in Finally) and the No branch.
    ''' </summary>
    Private Sub AutorizarReimpresion()
        ' Counts only the invoices refused by sentenciaVentas.AutorizarReimpresion. A failed log
        ' insert gets its own message but is not counted. Example: 5 rows with 2 refused give two
        ' refusal messages and then "No fueron autorizadas 2 Facturas".
        Dim contador As Decimal
        contador = 0
        Dim sdr As SqlClient.SqlDataReader = sentFacturas.ObtenerFacturas(condicion, EmpCodigo)
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea autorizar la impresión del rango de Comprobantes?"
        frm.ShowDialog()
        ' Any answer other than Yes closes the reader and changes nothing.
        If frm.DialogResult = DialogResult.Yes Then
            Try
                While sdr.Read
                    ' Rows whose ESTADOIMPRESION lookup returns 0 are passed over with no message
                    ' and no count. Only the other rows are authorized.
                    If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", sdr("CODVENTA"), EmpCodigo) = 0 Then
                    Else
                        ' The authorization uses the invoice's own CODSUCURSAL, while the log
                        ' insert below uses the session branch SucCodigo.
                        If sentenciaVentas.AutorizarReimpresion(sdr("CODVENTA"), sdr("CODSUCURSAL"), sdr("CODCOMPROBANTE"), EmpCodigo, UsuCodigo) Then
                            ' The log insert counts as successful only when it returns -1. Any
                            ' other value reports a failure for that invoice number.
                            If sentenciaVentas.Insertar_reimpresion(sdr("CODVENTA"), UsuCodigo, EmpCodigo, CInt(SucCodigo), sdr("CODCOMPROBANTE"), sdr("NUMVENTA")) = -1 Then
                                ' A message is shown for each invoice, so a range of n invoices
                                ' gives n dialogs.
                                Mensaje("Comprobante autorizado para reimprimir correctamente", Nothing)
                            Else
                                Mensaje("No se pudo registrar la reimpresión del comprobante " & sdr("NUMVENTA") & " ", Nothing)
                            End If
                        Else
                            Mensaje("Esta factura no está autorizada para su reimpresión " & sdr("NUMVENTA") & " ", Nothing)
                            contador = contador + 1
                        End If
                    End If
                End While
            Catch ex As Exception
                ' Any error ends the loop, and only its message text is passed up in a new
                ' Exception. The Finally block still closes the reader and reports the refusals
                ' counted so far.
                Throw New Exception(Err.Description)
            Finally
                sdr.Close()
                If contador > 0 Then
                    Mensaje("No fueron autorizadas " & contador & " Facturas", Nothing)
                End If
            End Try
        Else
            sdr.Close()
        End If
        frm.Dispose()
        ' Focus goes back to the voucher-type box, ready for the next batch.
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Enter (13) moves to the seller box and '*' (42) opens the voucher-type lookup. A
    ''' Campo_clave_tablas of "0" means nothing was chosen and leaves the box unchanged. The key is
    ''' marked handled so the asterisk is not typed.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim nKeyAscii As Short = Asc(CType(e.KeyChar, String))
        If nKeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If nKeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' A null character (code 0) is swallowed.
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The invoice lookup shows only rows with ESTADO 0 and ESTADOIMPRESION other than 0, matching
    ''' the ESTADOIMPRESION check in AutorizarReimpresion. It also applies the voucher type and
    ''' seller already entered. Results show the sale date in dd/mm/yyyy (style 103) and the branch
    ''' name.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim nKeyAscii As Short = Asc(CType(e.KeyChar, String))
        If nKeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If nKeyAscii = 42 Then
            Dim strtemp As String = ""
            If Not TextBox3.Text = "" Then strtemp = "AND V.CODCOMPROBANTE = " & TextBox3.Tag & "  "
            If Not TextBox6.Text = "" Then strtemp = strtemp & "AND V.CODVENDEDOR = " & TextBox6.Tag & "  "
            Buscar_Tabla("VENTAS V INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL", "CONVERT(VARCHAR(10),V.FECHAVENTA,103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Comprobante Venta", "V.ESTADO = 0 AND V.ESTADOIMPRESION <> 0 " & strtemp & " AND V.CODEMPRESA = ", "", "", "S.DESSUCURSAL", "SUCURSAL", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = "0" Then
                ' Val turns the chosen key text into a number before it goes into the Tag.
                TextBox4.Tag = Val(Campo_clave_tablas)
                TextBox4.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Up wraps to the action button and Down goes to the seller box. Right and Left are listed but
    ''' do nothing.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                cmdAnular.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox6.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
        End Select

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox6.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox5.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
        End Select

    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The text returned by validacion_codigo_tabla_dependiente is shown through Mensaje.
        ' Label20 is passed in to receive the voucher description.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim etiqueta As New Label
        ' The condition ESTADO IN(0, 1) accepts more states than the lookup's ESTADO = 0. A
        ' throwaway Label receives the description because none is shown for this box.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, etiqueta, "CODVENTA", "VENTAS", "NUMVENTA", "ESTADO IN(0, 1) AND NUMVENTA", EmpCodigo), Nothing)
        If Not TextBox4.Text = "" Then
            ' The branch is read from the invoice key in TextBox4.Tag, so it follows the last
            ' lookup or validation.
            codSucursal = funcion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
        End If

    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case System.Windows.Forms.Keys.Down
                Fecha1.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
        End Select
    End Sub
    ''' <summary>
    ''' Fills the detail area only when a single invoice is chosen. If To is empty or equals From,
    ''' the client, total and authorizing user are loaded from the From invoice in TextBox4.Tag. If
    ''' To differs, client and total are cleared, because a range has no single client, and only the
    ''' user is filled. Nothing happens while From is empty.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim etiqueta As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox5, etiqueta, "CODVENTA", "VENTAS", "NUMVENTA", "ESTADO IN(0, 1) AND NUMVENTA", EmpCodigo), Nothing)
        If Not TextBox4.Text = "" Then
            If TextBox5.Text = TextBox4.Text Or TextBox5.Text = "" Then
                codSucursal = funcion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
                TextBox1.Tag = funcion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
                TextBox1.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
                Label4.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
                ' The total is computed in SQL for the From invoice as exempt plus taxed plus tax
                ' minus discount. For example, 100 + 200 + 42 - 10 = 332.
                TxtMoneda4.Text = funcion.Descripcion_Tabla("''), (TOTALEXENTA + TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
                ' The user shown is the logged-in one (UsuCodigo), not anyone stored on the
                ' invoice.
                TextBox2.Tag = funcion.Validar_Tabla("CODUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)
                TextBox2.Text = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Val(TextBox2.Tag), EmpCodigo)
                Label6.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "USUARIO", "CODUSUARIO", Val(TextBox2.Tag), EmpCodigo)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)

            ElseIf Not TextBox5.Text = "" Then
                codSucursal = funcion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
                TextBox1.Tag = 0
                TextBox1.Text = ""
                Label4.Text = ""
                TxtMoneda4.Text = ""
                TextBox2.Tag = funcion.Validar_Tabla("CODUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)
                TextBox2.Text = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Val(TextBox2.Tag), EmpCodigo)
                Label6.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "USUARIO", "CODUSUARIO", Val(TextBox2.Tag), EmpCodigo)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Works the same way as TextBox4_KeyPress, but the pick goes into the To box, and Enter moves
    ''' to the first date.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim nKeyAscii As Short = Asc(CType(e.KeyChar, String))
        If nKeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If nKeyAscii = 42 Then
            Dim strtemp As String = ""
            If Not TextBox3.Text = "" Then strtemp = "AND V.CODCOMPROBANTE = " & TextBox3.Tag & "  "
            If Not TextBox6.Text = "" Then strtemp = strtemp & "AND V.CODVENDEDOR = " & TextBox6.Tag & "  "
            Buscar_Tabla("VENTAS V INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL", "CONVERT(VARCHAR(10),V.FECHAVENTA,103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Comprobante Venta", "V.ESTADO = 0 AND V.ESTADOIMPRESION <> 0 " & strtemp & " AND V.CODEMPRESA = ", "", "", "S.DESSUCURSAL", "SUCURSAL", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox5.Tag = Val(Campo_clave_tablas)
                TextBox5.Text = Campo_numero_tablas

            End If
            e.Handled = True
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Checks run in order and stop at the first failure, focusing the control at fault: voucher
    ''' type, seller, From not above To, then a number or a first date, then the date order.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox3.Text.Trim.Length = 0 Then
            Mensaje("Ingrese un tipo de comprobante...  ", Nothing)
            TextBox3.Focus()
            Return False

        ElseIf TextBox6.Text.Trim.Length = 0 Then
            Mensaje("Ingrese un vendedor...", Nothing)
            TextBox6.Focus()
            Return False
        End If

        If TextBox4.Text <> "" And TextBox5.Text <> "" Then
            If TextBox4.Text.Trim.Length > 0 And TextBox5.Text.Trim.Length > 0 Then
                ' The two numbers are compared as text, character by character, so "0009" comes
                ' before "0010".
                If TextBox4.Text > TextBox5.Text Then
                    Mensaje("Desde Número debe ser menor que Hasta...", Nothing)
                    TextBox4.Focus()
                    Return False
                End If
            End If
        End If

        ' Either From or Fecha1 must be filled. A To number or a second date on its own does not
        ' satisfy this check.
        If TextBox4.Text.Trim.Length = 0 And Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese un número de comprobante... o una fecha ", Nothing)
            TextBox4.Focus()
            Return False
        End If

        ' Checked only when both dates are set, and equal dates pass.
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La Fecha debe ser mayor...", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True


    End Function
    ''' <summary>
    ''' Builds a filter suffix in which every clause starts with AND, so an empty result adds no
    ''' filter. The local condicion shadows the field, and the caller stores the result. Number
    ''' bounds are quoted with single quotes doubled, while the codes come unquoted from the Tags.
    ''' Example: type Tag 3, seller Tag 7, From "0001", To empty and no dates give " AND
    ''' V.CODCOMPROBANTE = 3  AND V.CODVENDEDOR = 7  AND V.NUMVENTA &gt;= '0001'".
    ''' </summary>
    Public Function ArmarCondicion() As String
        Dim condicion As String = ""
        If TextBox3.Text.Trim.Length > 0 Then condicion = condicion & " AND V.CODCOMPROBANTE = " & TextBox3.Tag & " "
        If TextBox6.Text.Trim.Length > 0 Then condicion = condicion & " AND V.CODVENDEDOR = " & TextBox6.Tag & " "
        If TextBox4.Text.Trim.Length > 0 And TextBox5.Text.Trim.Length > 0 Then _
        condicion = condicion & " AND V.NUMVENTA BETWEEN '" & TextBox4.Text.Replace("'", "''") & "' AND '" & TextBox5.Text.Replace("'", "''") & "'"
        If TextBox4.Text.Trim.Length = 0 And TextBox5.Text.Trim.Length > 0 Then _
        condicion = condicion & " AND V.NUMVENTA <= '" & TextBox5.Text.Replace("'", "''") & "'"
        If TextBox4.Text.Trim.Length > 0 And TextBox5.Text.Trim.Length = 0 Then _
        condicion = condicion & " AND V.NUMVENTA >= '" & TextBox4.Text.Replace("'", "''") & "'"
        ' Two dates give an inclusive range, and one date gives a bound on that side only. Each
        ' date goes in as FechaCadena text inside CAST(... AS DATETIME), so how SQL Server reads
        ' it depends on the format FechaCadena produces.
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then _
        condicion = condicion & " AND V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST(V.FECHAVENTA  AS DATETIME) <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        If Not Fecha1.FechaCadena = "" And Fecha2.FechaCadena = "" Then _
        condicion = condicion & " AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        If Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then _
        condicion = condicion & " AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "

        Return condicion
    End Function

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Each click rebuilds condicion from the current inputs. Nothing is queried unless
    ''' Validaciones passes.
    ''' </summary>
    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        If Validaciones() Then
            condicion = ArmarCondicion()
            AutorizarReimpresion()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the From box and '*' opens the seller lookup. The same "0" rule as the
    ''' voucher-type lookup applies.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim nKeyAscii As Short = Asc(CType(e.KeyChar, String))
        If nKeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If nKeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox3.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox4.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
        End Select
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' Label9 receives the seller description.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox6, Label9, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox5.Focus()
            Case System.Windows.Forms.Keys.Down
                Fecha2.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
        End Select
    End Sub
    ''' <summary>
    ''' Leaving either date box runs the same three user lookups as TextBox5_Validated, so a
    ''' date-only search still shows who is authorizing.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        TextBox2.Tag = funcion.Validar_Tabla("CODUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)
        TextBox2.Text = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Val(TextBox2.Tag), EmpCodigo)
        Label6.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "USUARIO", "CODUSUARIO", Val(TextBox2.Tag), EmpCodigo)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        TextBox2.Tag = funcion.Validar_Tabla("CODUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)
        TextBox2.Text = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Val(TextBox2.Tag), EmpCodigo)
        Label6.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "USUARIO", "CODUSUARIO", Val(TextBox2.Tag), EmpCodigo)
    End Sub
    ''' <summary>
    ''' Down moves to the action button, whose position Up on TextBox3 wraps back to.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Fecha1.Focus()
            Case System.Windows.Forms.Keys.Down
                cmdAnular.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
        End Select
    End Sub
    ''' <summary>
    ''' Enter on the second date only moves focus to the button and does not press it.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim nKeyAscii As Short = Asc(CType(e.KeyChar, String))
        If nKeyAscii = 13 Then
            cmdAnular.Focus()
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim nKeyAscii As Short = Asc(CType(e.KeyChar, String))
        If nKeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
End Class
