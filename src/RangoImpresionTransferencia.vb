Imports System.IO
Imports System.Drawing.Printing
Imports System.Xml
Imports SentVentas
Imports SentTransferencias
Imports CrystalDecisions
Imports CrystalDecisions.Shared

''' <summary>
''' Windows form that prints a chosen range of transfers, or through a second button a range of sale
''' invoices, on one printer. The user fills in a branch, a voucher type, transfer numbers and
''' dates. Leaving each box checks its value against the database and keeps the resolved code in the
''' box's Tag. On print, Validaciones checks how the inputs fit together and ArmarCondicion turns
''' them into an SQL fragment held in condicion. The print routines read every row matching that
''' fragment and send each one to a report, using the shared printer name nomImpresora. Window state
''' and background gradient colours are read from an XML file beside the executable on load and
''' written back on closing.
''' </summary>
Public Class RangoImpresionTransferencia
    Inherits System.Windows.Forms.Form

#Region " Variables privadas "

    ''' <summary>
    ''' Source of the invoice rows read by Imprimir. It is a separate instance from sentVentas
    ''' below, which records reprints.
    ''' </summary>
    Private sentFacturas As SentVentas.Ventas = New SentVentas.Ventas
    ''' <summary>
    ''' Names of the two gradient colours, captured whenever either colour picker changes and
    ''' written to the settings file by the Closing handler.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' WHERE fragment built by ArmarCondicion just before printing. Imprimir and
    ''' ImprimirTransferencia read it, so it must be assigned before either runs.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Number of rows actually printed in the current run. Each printing routine resets it to zero
    ''' and reports it in its Finally block.
    ''' </summary>
    Dim Cont As Long = 0
    ''' <summary>
    ''' Decimal places for the plain sale ticket: 0 when the row's currency has DECIMALES = 0,
    ''' otherwise CANDECIMALESIMPORTE. Imprimir sets it before each Impfactura call.
    ''' </summary>
    Dim candecimales As Integer
    ''' <summary>
    ''' Used for reprint bookkeeping: inserting reprint records and disabling reprint after each
    ''' invoice is printed.
    ''' </summary>
    Dim sentVentas As New SentVentas.Ventas
    ''' <summary>
    ''' Sale currently being printed. Impfactura sets it so that the parameterless
    ''' Deshabilitar_Reimpresion knows which sale to act on.
    ''' </summary>
    Dim codVentaActual As Long = 0
#End Region

    ''' <summary>
    ''' Source of the transfer rows read by ImprimirTransferencia.
    ''' </summary>
    Private sentTransferencia As New SentTransferencias.Transferencias

#Region " Métodos públicos"

    ''' <summary>
    ''' Refresh repaints the whole form so the gradient uses the new colours at once. The colour
    ''' names are kept for saving when the form closes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat background. The empty Catch swallows any error from creating the brush or
    ''' filling, so a failed paint leaves the background as it was rather than raising during
    ''' painting.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim br As System.Drawing.Brush = Nothing
        ' Se crea un brush a partir de los dos colores seleccionados por el usuario
        Try
            ' ForwardDiagonal runs the blend from the top-left corner of ClientRectangle to the
            ' bottom-right one, matching the names of the two colour pickers.
            br = New _
            System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
            TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally whether the fill succeeded or not. The null check
            ' covers the case where the constructor itself threw.
            If Not (br Is Nothing) Then
                br.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is computed from the current ClientRectangle, so after a resize the whole
    ''' surface is repainted to stretch the blend over the new size.
    ''' </summary>
    Private Sub RangoImpresionTransferencia_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Applies saved user settings. It loads ElriVo.xml from the executing assembly's directory and
    ''' walks the add nodes under configuration/Usuario. A key equal to the form's Name sets the
    ''' window state: "1" maximises and any other value restores normal size. The keys Name+"Color1"
    ''' and Name+"Color2" set the gradient pickers through ColorGuardado. Keys missing from the file
    ''' leave the designer values. If the file or either element is missing, the load or the indexer
    ''' raises into the Load handler.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assem As System.Reflection.Assembly = _
                        System.Reflection.Assembly.GetExecutingAssembly()
        ' The assembly's Location is a full file path, so the next lines strip the file name to
        ' get the folder that holds the settings file.
        Dim xmlFilePath As String = assem.Location
        Dim localPath As String = xmlFilePath
        localPath = System.IO.Path.GetDirectoryName(xmlFilePath)
        Dim fInfo As New FileInfo(localPath + "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(fInfo.FullName)

        ' Indexing the document by element name returns the first configuration element and its
        ' first Usuario child.
        For Each xNode As XmlNode In xmlDoc("configuration")("Usuario")
            If xNode.Name = "add" Then
                ' All three key checks run for each node. A node can match at most one of them,
                ' because the three keys differ.
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If xNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Example: for a form named X the keys checked are X, XColor1 and XColor2.
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(xNode.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(xNode.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones that runs on closing. It reloads the same file, overwrites the
    ''' value of each existing add node whose key matches, and saves the file. Keys absent from the
    ''' file are never created here, so a setting persists only if its node already exists.
    ''' </summary>
    Private Sub RangoImpresionTransferencia_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim assem As System.Reflection.Assembly = _
                        System.Reflection.Assembly.GetExecutingAssembly()
        Dim xmlFilePath As String = assem.Location
        Dim localPath As String = xmlFilePath
        localPath = System.IO.Path.GetDirectoryName(xmlFilePath)
        Dim fInfo As New FileInfo(localPath + "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        ' The file is reloaded rather than cached from Load, so changes made to it while the form
        ' was open are kept and only the matching values change.
        xmlDoc.Load(fInfo.FullName)

        For Each xNode As XmlNode In xmlDoc("configuration")("Usuario")
            If xNode.Name = "add" Then
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Only Maximized stores "1". Normal and minimised both store "0", which
                    ' Configuraciones reads back as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' Color1 and Color2 hold the names captured by ColorChanged, in the format
                ' ColorGuardado reads back on the next load.
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is written back to the same path, keeping every other node as it was
        ' loaded.
        xmlDoc.Save(fInfo.FullName)

    End Sub


    ''' <summary>
    ''' Hooked to the form's KeyPress in Texto. It closes the form when the key is Escape (character
    ''' code 27).
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every input and lookup label, moves focus to the branch box, enables the transfer
    ''' print button and disables the invoice-range button. Tag values are left as they are. This is
    ''' harmless because ArmarCondicion reads a Tag only when its box has text, and validation
    ''' overwrites the Tag.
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
        ' Focus is set here but Load goes on to run other setup afterwards.
        TextBox1.Focus()
        Label14.Text = ""
        cmdImprimir.Enabled = True
        cmdimpgiros.Enabled = False
    End Sub

    ''' <summary>
    ''' Sets captions (an asterisk marks each field), button accelerators, tooltips and label fonts,
    ''' then hooks Escape handling. Because it uses AddHandler, calling it a second time would
    ''' attach Salir twice.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Sucursal" & "*"
        Label3.Text = "Desde Transferencia" & "*"
        Label4.Text = "Hasta Transferencia" & "*"
        Label5.Text = "Desde Fecha" & "*"
        Label6.Text = "Hasta Fecha" & "*"
        Label8.Text = "Tipo Comprobante" & "*"
        cmdImprimir.Text = "&Imprimir"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdImprimir, "Imprime el Rango de Transferencias")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label14.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ' Salir is attached at run time rather than with Handles, so Escape closes the form only
        ' after Texto has run.
        AddHandler Me.KeyPress, AddressOf Salir
        Label14.Text = ""
    End Sub

#End Region

#Region " Manejadores de Eventos "

    ''' <summary>
    ''' Setup order: Limpiar clears the fields first, AsignarEventos(Me) is applied to the form,
    ''' Configuraciones restores window state and colours from the XML file, and Texto sets the
    ''' captions and hooks Escape.
    ''' </summary>
    Private Sub RangoImpresionTransferencia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        Me.Texto()

    End Sub

    ''' <summary>
    ''' Clears the screen without touching the settings file or the stored printer name.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click

        Limpiar()

    End Sub

    ''' <summary>
    ''' Enter (13) moves to the voucher-type box. An asterisk (42) opens the branch search instead
    ''' of being typed. Buscar_Tabla leaves the chosen row in the Campo_*_tablas globals, with a key
    ''' of "0" meaning nothing was chosen.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim tecla As Short
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then TextBox4.Focus()
        If tecla = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Only a real selection replaces the box: the number column goes to the text and the
            ' description to Label2.
            If Campo_clave_tablas <> "0" Then
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
                ' The lookups return "0" when there is no description, so it is shown as blank.
                If Label2.Text = "0" Then
                    Label2.Text = ""
                End If
            End If
            e.Handled = True
        End If
        ' A key whose character code is 0 is swallowed so nothing is inserted.
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Lower bound of the transfer range. An asterisk searches transfers filtered by the voucher
    ''' type's Tag, so the search runs only once a voucher type has been entered.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim tecla As Short
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then TextBox3.Focus()
        If tecla = 42 Then
            If TextBox4.Text.Trim.Length > 0 Then
                ' For this search the description column is NUMTRANSFERENCIA and the number column
                ' is the transfer date formatted as text, so Campo_descripcion_tablas receives the
                ' transfer number.
                Buscar_Tabla("TRANFERENCIA", "NUMTRANSFERENCIA", "CODTRANSFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "Buscar Transferencias", "CODCOMPROBANTE = " & TextBox4.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            End If
            If Campo_clave_tablas <> "0" Then
                TextBox2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Upper bound of the transfer range. It behaves like TextBox2_KeyPress, but Enter moves on to
    ''' the start date.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim tecla As Short

        tecla = Asc(e.KeyChar)
        If tecla = 13 Then Fecha1.Focus()
        If tecla = 42 Then
            If TextBox4.Text.Trim.Length > 0 Then
                Buscar_Tabla("TRANFERENCIA", "NUMTRANSFERENCIA", "CODTRANSFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "Buscar Transferencias", "CODCOMPROBANTE = " & TextBox4.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            End If
            If Campo_clave_tablas <> "0" Then
                TextBox3.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Voucher-type box. Enter moves to the lower transfer number. An asterisk searches
    ''' TIPOCOMPROBANTE and fills the number and the description label.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim tecla As Short
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then TextBox2.Focus()
        If tecla = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipos Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox4.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves to the end date.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim tecla As Short
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then Fecha2.Focus()
        If tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter moves to the print button, which ends the Enter chain: branch, voucher type, from
    ''' number, to number, from date, to date, print.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress

        Dim tecla As Short
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then cmdImprimir.Focus()
        If tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' The arrow-key handlers follow the same order as the Enter chain. Up from the branch box
    ''' wraps round to the end date.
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
                cmdImprimir.Focus()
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

    ''' <summary>
    ''' Resolves the typed branch number into its code, stored in Tag and used later as
    ''' T.CODSUCURSAL. The code treats a result of 0 as not found, so it clears the box and returns
    ''' focus to it.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            TextBox1.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, "" & EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe...", Nothing)
                TextBox1.Text = ""
                Label2.Text = ""
                TextBox1.Focus()
            Else
                ' A "0" description is shown as blank, as in the search handler.
                Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, "" & EmpCodigo)
                If Label2.Text = "0" Then
                    Label2.Text = ""
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks that the typed transfer number exists for the selected voucher type. On success Tag
    ''' holds the transfer code, and 0 clears the box.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length > 0 Then
            If TextBox4.Text.Trim.Length > 0 Then
                ' The company code is followed by an extra voucher filter, so the same number
                ' under another voucher type does not match.
                TextBox2.Tag = funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox2.Text, "" & EmpCodigo & " AND CODCOMPROBANTE = " & TextBox4.Tag & " ")
            End If
            If TextBox2.Tag = 0 Then
                Mensaje("Número de Factura no existe..", Nothing)
                TextBox2.Text = ""
                TextBox2.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same check as TextBox2_Validated, for the upper bound.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim.Length > 0 Then
            If TextBox4.Text.Trim.Length > 0 Then
                TextBox3.Tag = funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox3.Text, "" & EmpCodigo & " AND CODCOMPROBANTE = " & TextBox4.Tag & " ")
            End If
            If TextBox3.Tag = 0 Then
                Mensaje("Número de Factura no existe..", Nothing)
                TextBox3.Text = ""
                TextBox3.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resolves the voucher type and then the printer configured in DETPC for this voucher and this
    ''' machine's IpMaquina. nomImpresora is cleared first, so a voucher with no printer never
    ''' reuses the previous one.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length > 0 Then
            nomImpresora = ""
            TextBox4.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE ", "NUMTIPOCOMPRO", TextBox4.Text, "" & EmpCodigo)
            If TextBox4.Tag = 0 Then
                Mensaje("Código no existe...", Nothing)
                TextBox4.Text = ""
                Label9.Text = ""
                TextBox4.Focus()
            Else
                ' Runs only when Validar_Tabla found the voucher type.
                Label9.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, "" & EmpCodigo)
                If Label9.Text = "0" Then
                    Label9.Text = ""
                End If
                ' Finally also runs after the Catch, which has already set nomImpresora to "". A
                ' lookup error therefore shows its own message followed by the "no valid printer"
                ' message.
                Try
                    ' The column argument places the voucher filter before IP, with IpMaquina as
                    ' the value to match.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", " CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, "" & EmpCodigo)
                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora ", Nothing)
                    nomImpresora = ""
                    TextBox4.Tag = 0
                    TextBox4.Text = ""
                    Label9.Text = ""
                Finally
                    ' "" and "0" both count as no printer, "0" being what the lookup returns for
                    ' an empty result.
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida", Nothing)
                    Else
                        ' set the printer name         
                        Dim pd As New System.Drawing.Printing.PrintDocument()
                        ' Assigning the name to a temporary PrintDocument lets
                        ' PrinterSettings.IsValid confirm that the printer is installed on this
                        ' machine. The document is disposed right after.
                        pd.PrinterSettings.PrinterName = nomImpresora
                        If Not pd.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida", Nothing)
                            nomImpresora = ""
                        End If
                        pd.Dispose()
                    End If
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows whatever message the date control reports in its Mensaje property after validation.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)

    End Sub

    ''' <summary>
    ''' Same as Fecha1_Validated, for the end date.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)

    End Sub

    ''' <summary>
    ''' Order matters: the condition must be stored in the field before ImprimirComprobante runs,
    ''' because ImprimirTransferencia reads condicion rather than receiving it.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        If Validaciones() Then
            condicion = ArmarCondicion()
            ImprimirComprobante()
        End If
    End Sub
    ''' <summary>
    ''' Checks the inputs in order and returns False at the first failure, after showing a message
    ''' and focusing the offending box. A voucher type is required, and so is either a from number
    ''' or a from date. Example: voucher type set with only a from number passes; voucher type set
    ''' with neither a from number nor a from date fails.
    ''' </summary>
    Public Function Validaciones() As Boolean
        ' The range check applies only when both numbers are present. The two texts are compared
        ' as strings.
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length > 0 Then
            If TextBox2.Text > TextBox3.Text Then
                Mensaje("Desde Número debe ser menor que Hasta...", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        ' FechaCadena is "" for an empty date, so the order check needs both dates.
        If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "") Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La Fecha debe ser mayor...", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        ' An empty voucher type returns here. In the Else branch TextBox4 therefore has text.
        If TextBox4.Text.Trim.Length() = 0 Then
            Mensaje("Ingrese un Tipo de Comprobante...", Nothing)
            TextBox4.Focus()
            Return False
        Else
            If (TextBox1.Text.Trim.Length() = 0 And TextBox4.Text.Trim.Length() = 0) Then
                Mensaje("Ingrese un tipo de comprobante... o un vendedor ", Nothing)
                TextBox1.Focus()
                Return False
            Else
                ' The last check requires a lower bound: either a from number or a from date.
                If (TextBox2.Text.Trim.Length() = 0 And Fecha1.FechaCadena = "") Then
                    Mensaje("Ingrese un número de comprobante... o una fecha ", Nothing)
                    TextBox2.Focus()
                    Return False
                Else
                    Return True
                End If
            End If
        End If


    End Function

    ''' <summary>
    ''' Turns the inputs into a WHERE fragment on alias T. Each clause begins with AND, so the
    ''' result only makes sense after an existing condition, and empty inputs add nothing. Example:
    ''' branch Tag 3, numbers 100 to 150, voucher Tag 7 gives " AND T.CODSUCURSAL = 3  AND
    ''' T.NUMTRANSFERENCIA BETWEEN '100' AND '150' AND T.CODCOMPROBANTE = 7 ".
    ''' </summary>
    Public Function ArmarCondicion() As String
        Dim strCondicion As String = ""
        ' The Tag from validation is used, not the typed branch number.
        If TextBox1.Text.Trim.Length > 0 Then
            strCondicion = strCondicion & " AND T.CODSUCURSAL = " & TextBox1.Tag & " "
        End If
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length > 0 Then
            ' Single quotes in the numbers are doubled so they stay inside the SQL literal. The
            ' numbers are compared as text in SQL.
            strCondicion = strCondicion & " AND T.NUMTRANSFERENCIA BETWEEN '" & TextBox2.Text.Replace("'", "''") & "' AND '" & TextBox3.Text.Replace("'", "''") & "'"
        End If
        ' Only one bound given: the range is open at the other end.
        If TextBox2.Text.Trim.Length = 0 And TextBox3.Text.Trim.Length > 0 Then
            strCondicion = strCondicion & " AND T.NUMTRANSFERENCIA <= '" & TextBox3.Text.Replace("'", "''") & "'"
        End If
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length = 0 Then
            strCondicion = strCondicion & " AND T.NUMTRANSFERENCIA >= '" & TextBox2.Text.Replace("'", "''") & "'"
        End If
        ' Both dates give an inclusive range. Each FechaCadena is cast to DATETIME by the server,
        ' so its format must be one the server reads as a date.
        If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "") Then
            strCondicion = strCondicion & " AND T.FECHATRANSFERENCIA  >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST(T.FECHATRANSFERENCIA  AS DATETIME) <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "") Then
            strCondicion = strCondicion & " AND T.FECHATRANSFERENCIA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If (Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "") Then
            strCondicion = strCondicion & " AND T.FECHATRANSFERENCIA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        ' Validaciones requires a voucher type, so after validation this clause is always added.
        If TextBox4.Text.Trim.Length > 0 Then
            strCondicion = strCondicion & " AND T.CODCOMPROBANTE = " & TextBox4.Tag & " "
        End If
        ' The result is "" when no input is filled in.
        Return strCondicion
    End Function

    ''' <summary>
    ''' Asks for confirmation, then shows a PrintDialog. The printer picked there replaces any name
    ''' set by TextBox4_Validated. Cancelling the dialog clears nomImpresora, and nothing is
    ''' printed.
    ''' </summary>
    Private Sub ImprimirComprobante()
        ' The confirmation form is disposed at the end on both the Yes and the No path.
        Dim f As New frmMensaje
        f.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Transferencias"
        f.ShowDialog()
        If f.DialogResult = DialogResult.Yes Then
            Dim dlg As New PrintDialog()
            dlg = New PrintDialog
            Try
                ' With no document attached, the dialog only chooses a printer. The page-range
                ' option is turned off because the whole range is always printed.
                dlg.Document = Nothing
                dlg.AllowSomePages = False
            Catch expt As Exception
                MsgBox(expt.ToString)
                Exit Sub
            End Try

            If (dlg.ShowDialog() = DialogResult.OK) Then
                nomImpresora = dlg.PrinterSettings.PrinterName
            Else
                nomImpresora = ""
            End If
            ' An empty name means the dialog was cancelled, so no transfer is printed.
            If nomImpresora = "" Then
                Mensaje("Transferencia no impresa", Nothing)
            Else
                Mensaje("Imprimiendo Transferencias", Nothing)
                ImprimirTransferencia()
            End If
        Else
            Mensaje("Transferencia no impresa", Nothing)
        End If
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Invoice-range printing started from cmdimpgiros. It reads the sales matching condicion and
    ''' branches on the voucher text. For GIRC and RC a row needs a DIRENVIO value. For other
    ''' vouchers a row needs print state other than 1 and a non-empty TIMBRADO. Each row is either
    ''' printed and counted in Cont, or counted in cont2 and added to a " - " separated list.
    ''' Example: rows 101 ok, 102 missing, 103 ok give Cont 2, cont2 1 and a list of "102".
    ''' </summary>
    Private Sub Imprimir()
        Cont = 0
        Dim cont2 As Decimal = 0
        Dim cadenanofue As String = ""
        ' The reader stays open for the whole loop and is closed in Finally on both branches.
        Dim drPedidos As SqlClient.SqlDataReader = sentFacturas.ObtenerFacturas(condicion, EmpCodigo)
        If TextBox4.Text = "GIRC" Or TextBox4.Text = "RC" Then
            Try
                ' One database lookup runs per row while the reader is still open.
                While drPedidos.Read()
                    Label16.Text = funcion.Descripcion_Tabla("DIRENVIO", "VENTAS", "CODVENTA", drPedidos.Item("CODVENTA"), "" & EmpCodigo)

                    ' An empty value, or one holding only the bare "NºREF.TRANS.:" or
                    ' "NºOPERACION.:" prefix, means the sale has no operation number.
                    If Label16.Text = "" Or Label16.Text = "NºREF.TRANS.:" Or Label16.Text = "NºOPERACION.:" Then
                        Mensaje("Esta factura no posee un Nº de operación para su impresión " & drPedidos.Item("NUMVENTA"), Nothing)
                        cont2 = cont2 + 1
                        If cadenanofue = "" Then cadenanofue = drPedidos.Item("NUMVENTA") Else cadenanofue = cadenanofue & " - " & drPedidos.Item("NUMVENTA")
                    Else
                        ' The row's currency decides the decimals passed to the plain sale ticket.
                        ' A currency with 0 decimals prints whole amounts.
                        If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", drPedidos.Item("CODMONEDA"), "" & EmpCodigo)) = 0 Then
                            candecimales = 0
                        Else
                            candecimales = CANDECIMALESIMPORTE
                        End If
                        ' When Impfactura refuses (no collector), the row is skipped without being
                        ' counted or changing any print state.
                        If Not Impfactura(nomImpresora, drPedidos.Item("CODVENTA"), drPedidos.Item("NUMVENTA")) Then Continue While
                        Cont = Cont + 1
                        ' The reprint record is inserted only when ESTADOIMPRESION is still 0.
                        If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", drPedidos.Item("CODVENTA"), "" & EmpCodigo) = 0 Then
                            sentVentas.Insertar_reimpresion_venta(drPedidos.Item("CODVENTA"), UsuCodigo, EmpCodigo, SucCodigo, TextBox4.Tag, drPedidos.Item("NUMVENTA"))
                        End If
                        ' Both calls act on the same sale, because Impfactura has just stored this
                        ' row's CODVENTA in codVentaActual.
                        Deshabilitar_Reimpresion()
                        sentVentas.Deshabilitar_Reimpresion(drPedidos.Item("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                    End If
                End While
            Catch ex As Exception
                ' Any error is rethrown carrying only its description. Finally still closes the
                ' reader and reports the counts first.
                Throw New Exception(Err.Description)
            Finally
                drPedidos.Close()
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión", Nothing)
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas", Nothing)
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If cont2 > 0 Then
                    Mensaje("No fueron impresas " & cont2 & " Facturas porque no poseen un Nº de Operación", Nothing)
                End If
                ' The label is set even when nothing was skipped, in which case the list part is
                ' empty.
                Label14.Text = "No fueron impresas las facturas con número: " & cadenanofue & " "
            End Try
        Else

            Try
                While drPedidos.Read()
                    ' Here Validar_Tabla returns the ESTADOIMPRESION value. A value of 1 blocks
                    ' reprinting.
                    If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", drPedidos.Item("CODVENTA"), "" & EmpCodigo) = 1 Then
                        Mensaje("Esta factura no está habilitada para su reimpresión " & drPedidos.Item("NUMVENTA"), Nothing)
                        cont2 = cont2 + 1
                        If cadenanofue = "" Then cadenanofue = drPedidos.Item("NUMVENTA") Else cadenanofue = cadenanofue & " - " & drPedidos.Item("NUMVENTA")
                    Else
                        ' ISNULL makes a missing stamp come back as "", which the next check
                        ' treats as not printable.
                        Label16.Text = funcion.Descripcion_Tabla("ISNULL(TIMBRADO,'')", "VENTAS", "CODVENTA", drPedidos.Item("CODVENTA"), "" & EmpCodigo)
                        If Label16.Text <> "" Then
                            If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", drPedidos.Item("CODMONEDA"), "" & EmpCodigo)) = 0 Then
                                candecimales = 0
                            Else
                                candecimales = CANDECIMALESIMPORTE
                            End If
                            ' Same print and state update sequence as the GIRC/RC branch.
                            If Not Impfactura(nomImpresora, drPedidos.Item("CODVENTA"), drPedidos.Item("NUMVENTA")) Then Continue While
                            Cont = Cont + 1
                            If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", drPedidos.Item("CODVENTA"), "" & EmpCodigo) = 0 Then
                                sentVentas.Insertar_reimpresion_venta(drPedidos.Item("CODVENTA"), UsuCodigo, EmpCodigo, SucCodigo, TextBox4.Tag, drPedidos.Item("NUMVENTA"))
                            End If
                            Deshabilitar_Reimpresion()
                            sentVentas.Deshabilitar_Reimpresion(drPedidos.Item("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                        Else
                            ' A sale without a stamp is counted among those not printed.
                            cont2 = cont2 + 1
                            If cadenanofue = "" Then cadenanofue = drPedidos.Item("NUMVENTA") Else cadenanofue = cadenanofue & " - " & drPedidos.Item("NUMVENTA")
                        End If
                    End If

                End While
            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                drPedidos.Close()
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión", Nothing)
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas", Nothing)
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If cont2 > 0 Then
                    Mensaje("No fueron impresas:  " & cont2 & " Facturas porque no estan autorizadas o no poseen Nro. de Timbrado", Nothing)
                End If
                Label14.Text = "No fueron impresas:  " & cadenanofue & " "
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Prints one sale and returns whether it did. It first stores codventa for
    ''' Deshabilitar_Reimpresion. A collector linked to the sale through the cash tables must be
    ''' found, otherwise it shows an error and returns False, which makes Imprimir skip the row. The
    ''' print routine depends on the voucher text: GIRC prints the giro slip, RC the giro receipt,
    ''' and any other value the sale ticket.
    ''' </summary>
    Public Function Impfactura(ByVal nomImpresora As String, ByVal codventa As Long, ByVal numventa As String) As Boolean
        codVentaActual = codventa
        Dim Cobrador As String = ""
        Cobrador = funcion.Descripcion_Tabla("CO.DESCOBRADOR", "COBRADOR CO, CAJA CA, CAJAINGRESOS CI, CAJAFACTURASCOBRADAS CB, VENTAS V", "V.CODVENTA = " & codventa & " AND CA.CODCOBRADOR = CO.CODCOBRADOR AND CI.NUMCAJA = CA.NUMCAJA AND CI.CODINGRESO = CB.CODINGRESO AND CB.CODVENTA = V.CODVENTA AND V.CODEMPRESA = " & EmpCodigo & " -----", "PEDRO RAMOS VERA", "" & EmpCodigo)
        Dim impuesto As Decimal = 0
        impuesto = CDec(funcion.Descripcion_Tabla("'') AS NADA, SUM((CFC.IMPORTE*CFC.COTIZACION1)/CI.COTIZACION1", "CAJAINGRESOS CI, CAJAFORMACOBRO CFC, VENTAS V, CAJAFACTURASCOBRADAS CF ", "V.CODVENTA = " & codventa & " AND V.CODEMPRESA = " & EmpCodigo & " AND CFC.CODINGRESO = CI.CODINGRESO AND CI.CODINGRESO = CF.CODINGRESO AND CF.CODVENTA = V.CODVENTA ------------", "PEDRO RAMOS VERA", "" & EmpCodigo))
        ' A collector name that is empty after trimming stops the print.
        If Cobrador.Trim = String.Empty Then
            MsgBox("Cobrador no esta definido o fue eliminado...Verifique!!!", MsgBoxStyle.Critical, "Cobrador")
            Return False
        Else
            ' The two giro routines receive CANDECIMALESIMPORTE directly. Only the sale ticket
            ' uses the per-currency candecimales chosen by Imprimir.
            If TextBox4.Text = "GIRC" Then
                informe.ImprimirBoletaGiros(nomImpresora, codventa, SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, "", "", "", "", "", "", "", "", "", "", "")
            Else
                If TextBox4.Text = "RC" Then
                    informe.ImprimirBoletaGirosRecibo(nomImpresora, codventa, SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, "", "", "", "", "", "", "")
                Else
                    informe.ImprimirBoletaVenta(nomImpresora, codventa, SucCodigo, DesCobrador, candecimales, EmpCodigo, "0", PuertoTicket, "", "", " ", "", "")
                End If
            End If

            ' Refresh forces the progress text to be drawn immediately, because the print loop
            ' runs on the UI thread without giving control back.
            Label7.Text = "Cargando Factura Nº " & numventa & " "
            Label7.Refresh()
        End If
        Return True

    End Function

    ''' <summary>
    ''' Resolves the vendor number into Label13 and shows the message returned by descripcion_rango.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Same as TextBox11_Validated for the second vendor box and Label12.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Up and Down move focus, and Handled keeps the text box from also acting on the arrow key.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True

        End Select
    End Sub
    ''' <summary>
    ''' Down goes to the print button, which ends the vendor part of the focus chain.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True

            Case Keys.Down
                cmdImprimir.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Any character missing from StringCadena is turned into 0 and swallowed, so Enter and the
    ''' asterisk work only if StringCadena contains them. Keys.Enter has value 13, the same as the
    ''' carriage-return character.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = Keys.Enter Then TextBox12.Focus()
        End If

        ' The asterisk opens the vendor search. A chosen vendor fills the code into Tag, the
        ' number into the text box and the name into Label13. The asterisk itself is always
        ' swallowed.
        If tecla = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Like TextBox11_KeyPress, except that Enter focuses whichever print button is currently
    ''' enabled.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = Keys.Enter Then
                If cmdImprimir.Enabled = True Then
                    cmdImprimir.Focus()
                Else
                    cmdimpgiros.Focus()
                End If

            End If
        End If

        If tecla = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Acts on codVentaActual, so it must run after Impfactura has set it for the current sale.
    ''' </summary>
    Private Sub Deshabilitar_Reimpresion()
        sentVentas.Deshabilitar_Reimpresion(codVentaActual, SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
    End Sub

    ''' <summary>
    ''' Same validation and condition building as the transfer button, followed by the invoice-range
    ''' flow.
    ''' </summary>
    Private Sub cmdimpgiros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdimpgiros.Click
        If Validaciones() Then
            condicion = ArmarCondicion()
            GIROSTIGO()
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation. While no printer is set it offers retries: OK looks up the DETPC
    ''' printer for this branch, voucher and machine and checks it, and Cancel leaves the loop with
    ''' an empty name. Only a valid name leads to Imprimir.
    ''' </summary>
    Private Sub GIROSTIGO()
        Dim f As New frmMensaje
        f.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Facturas"
        f.ShowDialog()
        If f.DialogResult = DialogResult.Yes Then
            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora", Nothing)
                Dim result As MsgBoxResult = MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Factura")

                If result = MsgBoxResult.Ok Then
                    ' This lookup also filters on the branch Tag, so a branch must have been
                    ' validated for it to find a printer.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, "" & EmpCodigo)
                    ' set the printer name
                    Dim pd As New System.Drawing.Printing.PrintDocument()
                    pd.PrinterSettings.PrinterName = nomImpresora
                    ' An invalid name is reset to "", which repeats the prompt.
                    If Not pd.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida", Nothing)
                        nomImpresora = ""
                    End If
                    pd.Dispose()
                Else
                    Exit While
                End If
            End While
            If nomImpresora = "" Then
                Mensaje("Factura no impresa", Nothing)
            Else
                Mensaje("Imprimiendo Facturas", Nothing)
                Imprimir()
            End If
        Else
            Mensaje("Factura no impresa", Nothing)
        End If
        f.Dispose()

    End Sub
    ''' <summary>
    ''' Prints a giro slip with two sets of party details entered by hand: first in a ClienteGirosR
    ''' dialog, then in a ClienteGiros dialog. Cancelling the first dialog keeps the prefilled
    ''' values. Cancelling the second stops without printing.
    ''' </summary>
    Private Sub ImprimirComprobantegiros(ByVal codventa As Long)
        Dim TCIUDAD As String
        Dim TDIRECCION As String
        Dim TRUC As String
        Dim TTELEFONO As String
        Dim TRCIUDAD As String
        Dim TRDIRECCION As String
        Dim TRRUC As String
        Dim TRTELEFONO As String
        Dim clientegiro As New ClienteGirosR
        ' The form is disabled while each modal dialog is open and enabled again after it closes.
        Enabled = False
        clientegiro.TextBox2.Text = TRCIUDAD
        clientegiro.TextBox4.Text = TRDIRECCION
        clientegiro.TextBox6.Text = TRRUC
        clientegiro.TextBox5.Text = TRTELEFONO
        If clientegiro.ShowDialog() = DialogResult.OK Then
            TRCIUDAD = clientegiro.TextBox2.Text
            TRDIRECCION = clientegiro.TextBox4.Text
            TRRUC = clientegiro.TextBox6.Text
            TRTELEFONO = clientegiro.TextBox5.Text
        End If
        clientegiro.Dispose()
        Enabled = True

        Dim CLIENTE As New ClienteGiros

        Enabled = False

        CLIENTE.TextBox2.Text = TCIUDAD
        CLIENTE.TextBox4.Text = TDIRECCION
        CLIENTE.TextBox6.Text = TRUC
        CLIENTE.TextBox5.Text = TTELEFONO

        ' Only OK on the second dialog leads to printing. Enabled is restored on both paths before
        ' the Sub continues or exits.
        If CLIENTE.ShowDialog() = DialogResult.OK Then
            TCIUDAD = CLIENTE.TextBox2.Text
            TDIRECCION = CLIENTE.TextBox4.Text
            TRUC = CLIENTE.TextBox6.Text
            TTELEFONO = CLIENTE.TextBox5.Text
            CLIENTE.Dispose()
            Enabled = True
        Else
            Mensaje("Comprobante no impreso", Nothing)
            CLIENTE.Dispose()
            Enabled = True
            Exit Sub
        End If
        ' The first dialog's values go to the TR* slots and the second dialog's to the T* slots of
        ' the giro slip.
        informe.ImprimirBoletaGiros(nomImpresora, codventa, SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, "", TRCIUDAD, TRDIRECCION, TRRUC, TRTELEFONO, TCIUDAD, TDIRECCION, TRUC, TTELEFONO, "", "")
    End Sub

    Private Sub PrintReport(ByVal printerName As String)
    End Sub
    ''' <summary>
    ''' Called by the ImpTransferencia Sub with a transfer number as its argument. It creates a new
    ''' VerInformes in the shared Ver, which the caller disposes after printing, and returns the
    ''' dataset for the transfer report.
    ''' </summary>
    Public Function ImpTransferencia(ByVal condicion As String) As DataSet
        Ver = New VerInformes
        Return informe.ImpRangoTransferencia(condicion, TARJETAS, ESN, SIMCARD, CARGAEXPRES)
    End Function

    ''' <summary>
    ''' Same as ImpTransferencia but returns the remission-note dataset, again creating the Ver that
    ''' the caller disposes.
    ''' </summary>
    Public Function Impcomprobante1(ByVal condicion As String) As DataSet
        Ver = New VerInformes
        Return informe.ImpRangoNotaRemisión(condicion, TARJETAS, ESN, SIMCARD, CARGAEXPRES)
    End Function
    ''' <summary>
    ''' Transfer-range printing. It reads the transfers matching condicion and prints those whose
    ''' ESTADO is 0. The others are reported as already printed and listed. Example: transfer 10
    ''' with ESTADO 0 and transfer 11 with ESTADO 1 give Cont 1, cont2 1 and a list of "11".
    ''' </summary>
    Private Sub ImprimirTransferencia()
        Cont = 0
        Dim cont2 As Decimal = 0
        Dim cadenanofue As String = ""
        ' The reader is closed in Finally, also when an exception is rethrown.
        Dim drPedidos As SqlClient.SqlDataReader = sentTransferencia.ObtenerTransferencias(condicion, EmpCodigo)
        Try
            While drPedidos.Read()
                ' Label16 is used to hold the ESTADO value, which is then compared with 0.
                Label16.Text = funcion.Validar_Tabla("ESTADO", "TRANFERENCIA", "CODTRANSFERENCIA", drPedidos.Item("CODTRANSFERENCIA"), "" & EmpCodigo)
                If Label16.Text = 0 Then

                    ' The three-argument ImpTransferencia Sub picks and prints the report.
                    ImpTransferencia(nomImpresora, drPedidos.Item("CODTRANSFERENCIA"), drPedidos.Item("NUMTRANSFERENCIA"))
                    Cont = Cont + 1
                Else

                    Mensaje("Esta Transferencia ya fue impresa " & drPedidos.Item("NUMTRANSFERENCIA"), Nothing)
                    cont2 = cont2 + 1
                    If cadenanofue = "" Then cadenanofue = drPedidos.Item("NUMTRANSFERENCIA") Else cadenanofue = cadenanofue & " - " & drPedidos.Item("NUMTRANSFERENCIA")
                End If
            End While
        Catch ex As Exception
            ' The error is rethrown with only its description, after Finally has closed the reader
            ' and reported the counts.
            Throw New Exception(Err.Description)
        Finally
            drPedidos.Close()
            If Cont = 0 Then
                Mensaje("No existen rangos de Transferencias para la impresión", Nothing)
                Label7.Text = ""
            Else
                Mensaje("Fueron Cargadas " & Cont & " Transferencias", Nothing)
                Label7.Text = "Cantidad de Transferencias a Imprimir : " & Cont & " "
            End If
            If cont2 > 0 Then
                Mensaje("No fueron impresas " & cont2 & " Transferencias", Nothing)
            End If
            ' The label is set even when nothing was skipped, ending with an empty list.
            Label14.Text = "No fueron impresas las Transferencias con número: " & cadenanofue & " "
        End Try
    End Sub

    ''' <summary>
    ''' Picks a report by the form's caption. The exact caption "Transferencia con Impresión de
    ''' Comprobante" prints the transfer report. The remission caption, or a Tag of 1, prints the
    ''' remission note. Any other caption prints nothing but still updates the progress label.
    ''' </summary>
    Public Sub ImpTransferencia(ByVal nomImpresora As String, ByVal codtransferencia As Long, ByVal numtransferencia As String)

        ' The caption comparison is exact, so a change in spelling or accents switches the report
        ' or skips printing.
        If Me.Text = "Transferencia con Impresión de Comprobante" Then
            reporte = New Reportes.imptransferencia()
            ' Margins are read from the report, set to 350 on all four sides and applied back.
            Dim Margenes As PageMargins = Nothing
            Margenes = reporte.PrintOptions.PageMargins
            Margenes.bottomMargin = 350
            Margenes.leftMargin = 350
            Margenes.rightMargin = 350
            Margenes.topMargin = 350
            reporte.PrintOptions.ApplyPageMargins(Margenes)
            ' The one-argument ImpTransferencia sets Ver and returns the data. SetDataSource must
            ' run before Ver.Dispose below.
            reporte.SetDataSource(ImpTransferencia(numtransferencia))
            reporte.PrintOptions.PrinterName = nomImpresora
            ' Prints one copy, uncollated, with start and end page both 0, to the printer chosen
            ' earlier.
            reporte.PrintToPrinter(1, False, 0, 0)
            reporte.Dispose()
            ' Disposes the Ver created by the data function called above, once per transfer.
            Ver.Dispose()
        ElseIf Me.Text = "Transferencia con Impresión de Nota de Remisión" Or Me.Tag = 1 Then
            reporte = New Reportes.impRangoNotaRemisión()
            Dim Margenes As PageMargins = Nothing
            Margenes = reporte.PrintOptions.PageMargins
            Margenes.bottomMargin = 350
            Margenes.leftMargin = 350
            Margenes.rightMargin = 350
            Margenes.topMargin = 350
            reporte.PrintOptions.ApplyPageMargins(Margenes)
            reporte.SetDataSource(Impcomprobante1(numtransferencia))
            reporte.PrintOptions.PrinterName = nomImpresora
            reporte.PrintToPrinter(1, False, 0, 0)
            reporte.Dispose()
            Ver.Dispose()

        End If
        ' Progress text shown after each transfer. Refresh draws it at once while the loop keeps
        ' the UI thread busy.
        Label7.Text = "Cargando Transferencia Nº " & numtransferencia & " "
        Label7.Refresh()

    End Sub
#End Region
End Class
