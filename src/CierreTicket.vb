Imports SentCierreTicket
Imports System.Reflection
Imports System.Xml
Imports System.ComponentModel

Public Class CierreTicket
    ''' <summary>
    ''' Names of the two gradient colours as given by Color.Name, refreshed by ColorChanged whenever
    ''' either colour control changes.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' SQL filter built by ArmarCondicion immediately before each call to Cerrar.
    ''' </summary>
    Dim condicion As String

    ''' <summary>
    ''' One Cierre instance is created with the form and reused by every closing run started from
    ''' cmdProcesar_Click.
    ''' </summary>
    Dim SentTicket As New SentCierreTicket.Cierre

    ''' <summary>
    ''' Both colour controls share this handler; Refresh repaints the form so OnPaintBackground
    ''' draws the gradient with the new colour.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' Any exception while creating or filling is caught and ignored so painting continues, and
    ''' Finally disposes the brush when one was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
            Me.ClientRectangle, TopLeftColor.Color, _
            BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If brush IsNot Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a resize needs a full repaint; otherwise only
    ''' newly exposed areas would be redrawn and the old gradient would remain.
    ''' </summary>
    Private Sub CierreTicket_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Restores this form's window state and gradient colours from the add entries under
    ''' configuration/Usuario in ElriVo.xml. Keys are matched against the form's Name, Name &amp;
    ''' "Color1" and Name &amp; "Color2". A value of "1" under the plain key maximizes the form; any
    ''' other value gives Normal, so a form closed while minimized reopens Normal.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly
        Dim archXML As System.IO.FileInfo
        Dim xmlelemento As System.Xml.XmlNode
        With ensamblado
            ' The settings file is looked up in the folder of the executing assembly's file, so it
            ' must be deployed beside the assembly.
            archXML = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(.Location) & "\" & "ElriVo.xml")
        End With
        Dim doc As XmlDocument = New XmlDocument
        doc.Load(archXML.FullName)
        ' Only nodes named "add" are read, which skips comments and other children of Usuario.
        ' Each add node needs both key and value attributes, because GetNamedItem returns Nothing
        ' for a missing one and reading .Value would then throw.
        For Each xmlelemento In doc("configuration")("Usuario")
            If xmlelemento.Name = "add" Then
                If xmlelemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xmlelemento.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xmlelemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The stored text is the Color.Name that the Closing handler writes, so
                    ' ColorGuardado receives values in the same format they were saved in.
                    Me.TopLeftColor.Color = ColorGuardado(xmlelemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlelemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(xmlelemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones on close. It reloads the same file, writes "1" for Maximized or "0"
    ''' for any other state, writes both colours' Color.Name into the matching entries, and saves.
    ''' Only entries already present are updated; a missing key is never added, so a setting with no
    ''' entry in the file is not persisted.
    ''' </summary>
    Private Sub CierreTicket_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly
        Dim archXML As System.IO.FileInfo
        Dim xmlelemento As System.Xml.XmlNode
        With ensamblado
            archXML = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(.Location) & "\" & "ElriVo.xml")
        End With
        Dim doc As XmlDocument = New XmlDocument
        doc.Load(archXML.FullName)
        For Each xmlelemento In doc("configuration")("Usuario")
            If xmlelemento.Name = "add" Then
                If xmlelemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlelemento.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlelemento.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmlelemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xmlelemento.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If xmlelemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xmlelemento.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
        ' Save rewrites the whole file, and entries belonging to other forms are written back
        ' unchanged.
        doc.Save(archXML.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Character code 27 (Escape) closes the form, which
    ''' also runs the Closing handler that saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Sets the captions and tooltips. TextBox2 is hidden because it only holds the next voucher
    ''' number computed in TextBox4_Validated. Label7 gets a large bold font because it shows the
    ''' result of each run.
    ''' </summary>
    Private Sub Texto()
        Label3.Text = "Fecha Proceso"
        Label4.Text = "Sucursal"
        Label8.Text = "Tipo Comprobante"
        Label1.Text = "Caja"
        Tool1.SetToolTip(cmdProcesar, "Procesa el Cierre de Ticket")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        TextBox2.Visible = False
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        ' Texto runs once from Load, so the Escape handler is attached once; calling Texto again
        ' would attach it a second time.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Clears the inputs, their description labels and the status label, then puts focus on the
    ''' date. The Tag values of the text boxes are left as they are; each one is replaced the next
    ''' time that box's Validated handler runs.
    ''' </summary>
    Private Sub Limpiar()
        Fecha3.Refresh()
        TextBox1.Text = ""
        Label5.Text = ""
        TextBox4.Text = ""
        Label9.Text = ""
        Label7.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label2.Text = ""
        Fecha3.Focus()
    End Sub

    ''' <summary>
    ''' Load order: captions first, then clearing, then the saved window state and colours, and last
    ''' Principal.AsignarEventos on the form and on GroupBox1.
    ''' </summary>
    Private Sub CierreTicket_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Texto()
        Call Limpiar()
        Call Configuraciones()
        Call Principal.AsignarEventos(Me)
        Call Principal.AsignarEventos(Me.GroupBox1)
    End Sub

    ''' <summary>
    ''' Runs only when Validaciones passes. Cerrar receives the internal codes kept in Tag (branch,
    ''' voucher type, cash box), not the typed numbers, plus the hidden next number from TextBox2.
    ''' The result is stored in Me.Tag: -1 means there were no tickets, -2 means the close failed,
    ''' and any other value counts as success.
    ''' </summary>
    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        Dim textoMensaje As String = ""
        If Validaciones() Then
            condicion = ArmarCondicion()
            Me.Tag = SentTicket.Cerrar(CLng(TextBox1.Tag), UsuCodigo, condicion, CLng(TextBox4.Tag), Val(IpMaquina), EmpCodigo, Fecha3.FechaCadena, _
                                               TextBox2.Text, CStr(TextBox3.Tag))
            Select Case Me.Tag
                Case -1
                    textoMensaje = "No hay Ticket para el Cierre..."
                Case -2
                    textoMensaje = "Ha ocurrido un error en el cierre de Ticket..."
                Case Else
                    textoMensaje = "Cierre de Ticket Finalizado exitosamente..."
            End Select
            Label7.Text = textoMensaje
            Mensaje(textoMensaje, Nothing)
            ' Success is detected by comparing the message text, so changing the wording on the
            ' success branch without changing it here would stop the print prompt from appearing.
            If textoMensaje = "Cierre de Ticket Finalizado exitosamente..." Then
                Call Imprimir()
            End If
            cmdLimpiar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Asks whether to print, with Yes preselected. Either answer clears the form afterwards; a No
    ''' also records "Ticket no Impreso" in the status label. A form shown with ShowDialog is not
    ''' disposed on close, hence the explicit Dispose.
    ''' </summary>
    Private Sub Imprimir()
        Dim dlgImprimir As New frmMensaje
        Dim textoMensaje As String
        dlgImprimir.lblMensaje.Text = "Desea Imprimir el Ticket ?"
        dlgImprimir.cmdSi.Select()
        If dlgImprimir.ShowDialog = Windows.Forms.DialogResult.Yes Then
            Call ImprimirTicket()
            Call Limpiar()
        Else
            textoMensaje = "Ticket no impreso"
            Mensaje(textoMensaje, Nothing)
            Label7.Text = "Ticket no Impreso"
            Call Limpiar()
        End If
        dlgImprimir.Dispose()
    End Sub

    Private Sub ImprimirTicket()

    End Sub
    ''' <summary>
    ''' Checks run in order: date, branch, voucher type, cash box. The first empty field gets a
    ''' message and the focus. After that, the date must equal the server's date, and no
    ''' CIERRETICKET row may exist for that day, branch code and cash box code. The function returns
    ''' True only when every check passes.
    ''' </summary>
    Function Validaciones() As Boolean
        Dim fechasrv As String
        Dim fechacpy As String
        If Fecha3.FechaCadena = "" Then
            Mensaje("Ingrese la Fecha de Proceso...", Nothing)
            Fecha3.Focus()
            Return False
        ElseIf TextBox1.Text.Trim.Length = 0 Then
            Mensaje("Ingrese un Depósito...", Nothing)
            TextBox1.Focus()
            Return False
        ElseIf TextBox4.Text.Trim.Length = 0 Then
            Mensaje("Ingrese un Tipo de Comprobante...", Nothing)
            TextBox4.Focus()
            Return False
        ElseIf TextBox3.Text.Trim.Length = 0 Then
            Mensaje("Ingrese un Nº de Caja.", Nothing)
            TextBox3.Focus()
            Return False
        Else
            fechasrv = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)
            fechacpy = Fecha3.FechaCadena
            ' The server value is formatted with CONVERT style 103 (dd/mm/yyyy). CDate parses both
            ' strings with the client's culture, so the comparison assumes that culture reads the
            ' day first.
            If CDate(fechacpy) <> CDate(fechasrv) Then
                MsgBox("La fecha que se ingresó como fecha de cierre es distinta a la fecha del servidor SQL SERVER de la Casa Central....Verifique!!!!", MsgBoxStyle.Critical, "Cierre de Ticket")
                Fecha3.Focus()
                Return False
            ElseIf funcion.Validar_Tabla("CODIGO", "CIERRETICKET WHERE CAST(CONVERT(VARCHAR(10),FECHAPROCESO,103) AS DATETIME) = CAST('" & Fecha3.FechaCadena & "' AS DATETIME) AND CODSUCURSAL = " & TextBox1.Tag & " AND NUMCAJA = " & TextBox3.Tag & " ----", "", "", "") > 0 Then
                Mensaje("Ya se hizo un Cierre en la Fecha " & Fecha3.FechaCadena & " para la CAJA " & TextBox3.Text & " ", Nothing)
                Fecha3.Focus()
                Return False
            Else
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns an SQL fragment that starts with AND. It restricts sales to the selected branch and
    ''' cash box codes and leaves out any CODVENTA already listed in VENTASCIERRE.
    ''' </summary>
    Function ArmarCondicion() As String

        ArmarCondicion = " AND V.CODSUCURSAL = " & TextBox1.Tag & " AND CI.NUMCAJA = " & TextBox3.Tag & " AND V.CODVENTA NOT IN (SELECT CODVENTA FROM VENTASCIERRE) "

    End Function

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Enter moves to the voucher type. '*' (42) opens the branch lookup and copies the chosen
    ''' number and description unless the returned key is "0". Handled keeps the '*' out of the box.
    ''' The internal code in Tag is filled only later, when TextBox1_Validated runs.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then  'enter
            TextBox4.Focus()
        End If
        If keyascii = 42 Then 'asterisco 
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox1.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
                If Label5.Text = "0" Then
                    Label5.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the branch box: Enter moves to the cash box, and '*' opens the voucher type
    ''' lookup and copies the chosen number and description.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then  'enter
            TextBox3.Focus()
        End If
        If keyascii = 42 Then 'asterisco 
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipos Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox4.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The cash box lookup is filtered by TextBox1.Tag, so the branch must be validated first for
    ''' the list to match it. The lookup also adds a collector number column.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then  'enter
            cmdProcesar.Focus()
        End If
        If keyascii = 42 Then 'asterisco
            Buscar_Tabla("CAJA CA INNER JOIN COBRADOR CO ON CA.CODCOBRADOR = CO.CODCOBRADOR INNER JOIN SUCURSAL S ON CA.CODSUCURSAL = S.CODSUCURSAL", "CO.DESCOBRADOR", "CA.NUMCAJA", "CA.NUMEROCAJA", "Buscar Caja", "CA.CODSUCURSAL = " & TextBox1.Tag & " AND CA.CODEMPRESA = ", "", "", "CO.NUMCOBRADOR", "Cobrador", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the date moves to the branch box; character code 0 is discarded.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then  'enter
            TextBox1.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Converts the typed branch number into its internal code, stored in Tag. A result of 0 means
    ''' the number was not found, so the box is cleared and refocused. A description of "0" is shown
    ''' as blank.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            TextBox1.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe...", Nothing)
                TextBox1.Text = ""
                Label5.Text = ""
                TextBox1.Focus()
            Else
                Label5.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
                If Label5.Text = "0" Then
                    Label5.Text = ""
                End If
            End If
        Else
            Label5.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' The branch condition is appended to the company argument, so the same cash box number
    ''' resolves differently under each branch. Label2 shows the collector: the box's CODCOBRADOR is
    ''' looked up first, then that collector's DESCOBRADOR.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim.Length > 0 Then
            TextBox3.Tag = funcion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", TextBox3.Text, (EmpCodigo & " AND CODSUCURSAL = " & (TextBox1.Tag) & " "))
            If TextBox3.Tag = 0 Then
                Mensaje("Caja no existe...", Nothing)
                TextBox3.Text = ""
                Label2.Text = ""
                TextBox3.Focus()
            Else
                Label2.Text = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR", funcion.Validar_Tabla("CODCOBRADOR", "CAJA", "NUMCAJA", TextBox3.Tag, EmpCodigo), EmpCodigo)
                If Label2.Text = "0" Then
                    Label2.Text = ""
                End If
            End If
        Else
            Label2.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' After resolving the voucher type, reads this machine's DETPC row for the branch and voucher:
    ''' IMPRESORA gives the printer name and ULTIMO the last number used. The next number is ULTIMO
    ''' + 1 and is blanked when it exceeds RANGO2. For example, ULTIMO 150 with RANGO2 200 gives
    ''' 151, while ULTIMO 200 gives 201 &gt; 200, and the voucher is rejected.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length > 0 Then
            nomImpresora = ""
            TextBox4.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
            If TextBox4.Tag = 0 Then
                Mensaje("Código no existe...", Nothing)
                TextBox4.Text = ""
                Label9.Text = ""
                TextBox4.Focus()
            Else
                Label9.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
                If Label9.Text = "0" Then
                    Label9.Text = ""
                End If
                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & (TextBox1.Tag) & " AND CODCOMPROBANTE = " & (TextBox4.Tag) & " AND IP", IpMaquina, EmpCodigo)
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & (TextBox1.Tag) & " AND CODCOMPROBANTE = " & (TextBox4.Tag) & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox2.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & (TextBox1.Tag) & " AND CODCOMPROBANTE = " & (TextBox4.Tag) & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox2.Text = ""
                    End If
                    If TextBox2.Text <> "" Then
                        TextBox2.Text = Val(TextBox2.Text) + 1
                        If Val(TextBox2.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & (TextBox1.Tag) & " AND CODCOMPROBANTE = " & (TextBox4.Tag) & " AND IP", IpMaquina, EmpCodigo) Then
                            TextBox2.Text = ""
                        End If
                    End If
                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora ", Nothing)
                    nomImpresora = ""
                    TextBox4.Tag = 0
                    TextBox4.Text = ""
                    TextBox2.Text = ""
                    Label9.Text = ""
                Finally
                    ' Finally runs after both success and Catch. The checks run in order: an empty
                    ' voucher only gets the focus back; an empty next number rejects the voucher;
                    ' a missing printer only shows a warning and keeps the voucher; otherwise the
                    ' printer name is checked with PrinterSettings.IsValid.
                    If TextBox4.Text = "" Then
                        TextBox4.Focus()
                    ElseIf TextBox2.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado", Nothing)
                        nomImpresora = ""
                        TextBox4.Tag = 0
                        TextBox4.Text = ""
                        Label9.Text = ""
                        TextBox2.Text = ""
                        TextBox4.Focus()
                    ElseIf nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida", Nothing)
                    Else
                        Dim documento As System.Drawing.Printing.PrintDocument = New System.Drawing.Printing.PrintDocument
                        documento.PrinterSettings.PrinterName = nomImpresora
                        If Not (documento.PrinterSettings.IsValid) Then
                            Mensaje("La impresora especificada no es válida", Nothing)
                            nomImpresora = ""
                        End If
                        documento.Dispose()
                    End If
                End Try
            End If
        Else
            Label9.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Shows whatever message Fecha3 produced during its own validation.
    ''' </summary>
    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Mensaje(Fecha3.Mensaje, Nothing)
    End Sub
    ''' <summary>
    ''' The arrow keys move through the four inputs in a ring: date, branch, voucher type, cash box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Fecha3.Focus()

            Case Windows.Forms.Keys.Down
                TextBox4.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up from the date wraps around to the cash box.
    ''' </summary>
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown

        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox3.Focus()

            Case Windows.Forms.Keys.Down
                TextBox1.Focus()

        End Select
    End Sub

    Private Sub Textbox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox1.Focus()

            Case Windows.Forms.Keys.Down
                TextBox3.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Down from the cash box wraps around to the date, closing the ring.
    ''' </summary>
    Private Sub Textbox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox4.Focus()

            Case Windows.Forms.Keys.Down
                Fecha3.Focus()

        End Select
    End Sub

End Class
