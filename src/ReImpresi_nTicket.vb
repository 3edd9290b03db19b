Imports System.Drawing.Printing
Imports System
Imports System.IO
Imports System.Xml
Imports System.Drawing.Drawing2D

Public Class ReImpresiónTicket
#Region "Variables del Color"
    ''' <summary>
    ''' Names of the two gradient colors. They are assigned only in ColorChanged, so the values
    ''' written back at close depend on that event having fired.
    ''' </summary>
    Private Color1, Color2 As String
#End Region
    ''' <summary>
    ''' Repaints so the background gradient uses the new colors, then records each color's Name.
    ''' Color.Name gives a known name such as "Red" for named colors and a hex ARGB string
    ''' otherwise, and that text is what gets persisted.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString()
        Color2 = Me.BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Replaces the default background fill with a diagonal gradient from the top-left color to the
    ''' bottom-right color across the client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as when the
            ' form is minimized. The empty Catch lets painting skip the fill in that case.
            brush = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            ' The brush is created inside the Try, so it can still be Nothing here if the
            ' constructor threw.
            If (brush Is Nothing) = False Then
                brush.Dispose()
            End If

        End Try

    End Sub

#Region "Procedimiento del Formullario"
    ''' <summary>
    ''' Forces a full repaint because the gradient spans the whole client rectangle and must be
    ''' rebuilt for the new size.
    ''' </summary>
    Private Sub ReImpresi_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Loads ElriVo.xml from the folder of the running assembly and applies this form's entries
    ''' under configuration/Usuario. Entries are matched by key against the form's Name, and the
    ''' suffixes Color1 and Color2 mark the gradient colors.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ArchivoXML As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Directorio As String = ArchivoXML.Location
        Dim DirectorioPadre As String = Directorio
        DirectorioPadre = System.IO.Path.GetDirectoryName(Directorio)
        Dim Archivo As New System.IO.FileInfo(DirectorioPadre & "\ElriVo.xml")
        Dim XDoc As New XmlDocument
        Dim XNodo As XmlNode
        XDoc.Load(Archivo.FullName)
        ' Only "add" elements are read, and each needs key and value attributes. Example: if the
        ' form's Name is ReImpresiónTicket, key "ReImpresiónTicketColor1" sets the top-left color.
        ' The bare key with value "1" maximizes the window, and any other value restores it.
        For Each XNodo In XDoc.Item("configuration").Item("Usuario")
            If XNodo.Name = "add" Then
                If XNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If XNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If XNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(XNodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If XNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(XNodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It reloads the same file and overwrites each matching value with
    ''' the window state ("1" if maximized, "0" otherwise) and the two recorded color names, then
    ''' saves. Keys missing from the file are not added, so only settings already present persist.
    ''' </summary>
    Private Sub ReImpresi_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ArchivoXML As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Directorio As String = ArchivoXML.Location
        Dim DirectorioPadre As String = Directorio
        DirectorioPadre = System.IO.Path.GetDirectoryName(Directorio)
        Dim Archivo As New System.IO.FileInfo(DirectorioPadre & "\ElriVo.xml")
        Dim XDoc As New XmlDocument
        Dim XNodo As XmlNode
        XDoc.Load(Archivo.FullName)
        For Each XNodo In XDoc.Item("configuration").Item("Usuario")
            If XNodo.Name = "add" Then
                If XNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        XNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        XNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If XNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    XNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If XNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    XNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Rewrites the file in place on every close, even when nothing changed.
        XDoc.Save(Archivo.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Code 27 is Escape and closes the form. Whether it
    ''' receives keys typed into child controls depends on the form's KeyPreview setting.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Sets captions, tooltips and the Escape handler and fills the printer list. Load calls it
    ''' first, so the combo box already holds items when Limpiar clears its selection.
    ''' </summary>
    Private Sub Texto()
        Me.Label1.Text = "Fecha Proceso"
        Me.Label2.Text = "Caja"
        Me.Label3.Text = "Seleccione Impresora"

        CargarImpresoras()

        Tool1.SetToolTip(Me.cmdImprimir, "ReImprime el Ticket")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")

        Me.Label7.Font = New Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        AddHandler Me.KeyPress, AddressOf Me.Salir
    End Sub
    ''' <summary>
    ''' Empties the entry fields and status labels and returns focus to the date field. The printer
    ''' items stay, and only the selection is cleared.
    ''' </summary>
    Private Sub Limpiar()
        Me.Fecha1.Text = ""
        Me.Label7.Text = ""
        Me.TextBox3.Text = ""
        Me.Label4.Text = ""
        Me.Fecha1.ResetText()
        If Me.ComboBox1.Items.Count > 0 Then
            Me.ComboBox1.SelectedIndex = -1
        End If
        Me.Fecha1.Focus()
    End Sub
#End Region
    ''' <summary>
    ''' Order matters. Texto fills the printers before Limpiar clears the selection, and
    ''' Configuraciones runs afterwards so saved window state and colors take effect. AsignarEventos
    ''' then runs on the form and on GroupBox1.
    ''' </summary>
    Private Sub CierreTicket_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call Texto()
        Call Limpiar()
        Call Configuraciones()
        Call AsignarEventos(Me)
        Call AsignarEventos(Me.GroupBox1)
    End Sub
    ''' <summary>
    ''' Checks inputs in order: date, register number, an existing closing record, then printer. It
    ''' stops at the first failure with a message and focuses the control concerned.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        If Me.Fecha1.FechaCadena = "" Then
            Mensaje("Especifique la Fecha de Proceso del TICKET")
            Me.Fecha1.Focus()
            Exit Sub
        End If

        If Me.TextBox3.Text.Trim.Length = 0 Then
            Mensaje("Ingres Nº de Caja")
            Me.TextBox3.Focus()
            Exit Sub
        End If

        ' The lookup compares only the date part. FECHAPROCESO is turned into text with SQL Server
        ' style 103 (dd/mm/yyyy) and back into DATETIME, so a closing recorded at any time that
        ' day matches the entered date for this branch and register. The register used is
        ' TextBox3.Tag, which TextBox3_Validated fills, not the typed text.
        If funcion.Validar_Tabla("CODIGO", "CIERRETICKET WHERE CAST(CONVERT(VARCHAR(10),FECHAPROCESO,103) AS DATETIME) = CAST('" + Me.Fecha1.FechaCadena + "' AS DATETIME) AND CODSUCURSAL = " & SucCodigo & " AND NUMCAJA = " & Me.TextBox3.Tag & " ----", "", "", "") = 0 Then
            Mensaje("No ha Cierre de TICKET para la Fecha " & Me.Fecha1.FechaCadena & " ")
            Me.Fecha1.Focus()
            Exit Sub
        End If

        If Me.ComboBox1.SelectedIndex = -1 Then
            Mensaje("Seleccione una Impresora de Destino...")
            Me.ComboBox1.Focus()
            Exit Sub
        End If

        ' Catches a selected printer entry whose text is blank.
        If Me.ComboBox1.Text.Trim.Length = 0 Then
            Mensaje("Seleccione una Impresora de Destino...")
            Me.ComboBox1.Focus()
            Exit Sub

        End If
        ' Stores the chosen printer name in nomImpresora.
        nomImpresora = Me.ComboBox1.Text

        Dim middleware As String = ""

        ' The same filter is queried again for the record code and the ticket number. If the
        ' number returned were 125, the label would read "Imprimiendo Ticket Nº 125 ".
        Dim Codigo As Long = funcion.Validar_Tabla("CODIGO", "CIERRETICKET WHERE CAST(CONVERT(VARCHAR(10),FECHAPROCESO,103) AS DATETIME) = CAST('" + Me.Fecha1.FechaCadena + "' AS DATETIME) AND CODSUCURSAL = " & SucCodigo & " AND NUMCAJA = " & Me.TextBox3.Tag & "  ----", "", "", "")
        middleware = funcion.Descripcion_Tabla("NROTICKET", "CIERRETICKET WHERE CAST(CONVERT(VARCHAR(10),FECHAPROCESO,103) AS DATETIME) = CAST('" + Me.Fecha1.FechaCadena + "' AS DATETIME) AND CODSUCURSAL = " & SucCodigo & " AND NUMCAJA = " & Me.TextBox3.Tag & " ----", "", "", EmpCodigo)

        Me.Label7.Text = "Imprimiendo Ticket Nº " & middleware & " "

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Enter moves focus to the register field, and a character code of 0 is swallowed.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.ComboBox1.Focus()
        End If

        ' Typing "*" (code 42) opens the Buscar_Tabla search over registers joined with collectors
        ' and branches, filtered to the current branch. If Campo_clave_tablas is then anything but
        ' "0", the returned number and description fill the field and label. Marking the key
        ' handled keeps the asterisk out of the text.
        If KeyAscii = 42 Then
            Buscar_Tabla("CAJA CA INNER JOIN COBRADOR CO ON CA.CODCOBRADOR = CO.CODCOBRADOR INNER JOIN SUCURSAL S ON CA.CODSUCURSAL = S.CODSUCURSAL", "CO.DESCOBRADOR", "CA.NUMCAJA", "CA.NUMEROCAJA", "Buscar Caja", "CA.CODSUCURSAL = " & SucCodigo & " AND CA.CODEMPRESA = ", "", "", "CO.NUMCOBRADOR", "Cobrador", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox3.Text = Campo_numero_tablas
                Me.Label4.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.cmdImprimir.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Shows the message text that the date control exposes after validation.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Me.Fecha1.Mensaje)
    End Sub
    ''' <summary>
    ''' Turns the typed register number into NUMCAJA, stored in Tag. Zero means no match, which
    ''' clears the field and refocuses it. Otherwise the collector name is found through the
    ''' register's CODCOBRADOR, and a returned "0" is shown as blank.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        If Me.TextBox3.Text.Trim.Length > 0 Then
            Me.TextBox3.Tag = funcion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", Me.TextBox3.Text, EmpCodigo & " AND CODSUCURSAL = " & SucCodigo & " ")
            If Me.TextBox3.Tag = 0 Then
                Mensaje("Caja no existe...")
                Me.TextBox3.Text = ""
                Me.Label4.Text = ""
                Me.TextBox3.Focus()
            Else
                Me.Label4.Text = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR", funcion.Validar_Tabla("CODCOBRADOR", "CAJA", "NUMCAJA", Me.TextBox3.Tag, EmpCodigo), EmpCodigo)
                If Me.Label4.Text = "0" Then
                    Me.Label4.Text = ""
                End If
            End If

        Else
            ' An empty field clears the collector label but leaves Tag holding its previous value.
            Me.Label4.Text = ""
        End If
    End Sub
#Region "Impresora"
    ''' <summary>
    ''' Adds each installed printer to the combo box, in the order the system reports them.
    ''' </summary>
    Private Sub CargarImpresoras()

        Dim printDoc As New System.Drawing.Printing.PrintDocument
        Dim currentPrinterName As String = printDoc.PrinterSettings.PrinterName
        Dim strPrinter As String
        ' For the printers collection
        For Each strPrinter In _
            System.Drawing.Printing.PrinterSettings.InstalledPrinters
            Me.ComboBox1.Items.Add(strPrinter)
        Next

    End Sub
#End Region

    ''' <summary>
    ''' Up and Down arrows move between the date, register and printer fields, matching the order of
    ''' the Enter navigation.
    ''' </summary>
    Private Sub Textbox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Me.Fecha1.Focus()

            Case Keys.Down
                Me.ComboBox1.Focus()
        End Select

    End Sub
End Class
