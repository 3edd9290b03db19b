' Printing and export routines of the Ventas sales form. Each entry point confirms with the user
' through frmMensaje and settles a printer name in the shared nomImpresora field, using a print
' dialog or a repeated prompt that fetches the name with funcion.Descripcion_Tabla. It then
' branches on the shared TipoImpresion field to a ticket routine on informe or to a Crystal
' Reports invoice. Invoices load a new report into the shared reporte field, take their data from
' informe using the voucher number in TextBox1, and are then printed, exported to PDF or
' previewed. nomImpresora outlives each call, so the giros routines reuse an existing name without
' prompting.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient

Partial Public Class Ventas
    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "
#End Region
    ''' <summary>
    ''' Prints the current sale voucher. It sets TipoImpresion itself, and the two giros routines
    ''' read that value later without setting it.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim Dialogo As New frmMensaje
        Dialogo.lblMensaje.Text = "Desea imprimir el Comprobante " & TextBox3.Text & " - " & TextBox4.Text
        Dialogo.ShowDialog()
        ' Any answer other than Yes skips all printing and only reports the voucher as not
        ' printed.
        If Dialogo.DialogResult = DialogResult.Yes Then
            Mensajes("Seleccione una impresora")
            Dim objImpresion As New PrintDialog
            Dim pd As New Printing.PrintDocument
            ' Setting the stored name on the document lets the dialog below open with that
            ' printer's settings.
            pd.PrinterSettings.PrinterName = nomImpresora
            If Not pd.PrinterSettings.IsValid Then
                Mensajes("La impresora especificada no es válida")
                nomImpresora = ""
            End If
            objImpresion.Document = pd
            objImpresion.UseEXDialog = True
            ' The printer chosen in the dialog replaces the stored name; a cancelled dialog leaves it
            ' empty. The loop below runs only if this name is empty.
            If objImpresion.ShowDialog() = DialogResult.OK Then nomImpresora = objImpresion.PrinterSettings.PrinterName Else nomImpresora = ""
            pd.Dispose()
            ' Each OK repeats the same lookup. If the name it returns fails IsValid, it is cleared
            ' and the prompt appears again. Cancel leaves the loop with the name empty, which
            ' leads to the "not printed" branch.
            Do While nomImpresora = ""
                Mensajes("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", _
                 MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then

                    ' The filter combines the branch code from TextBox17.Tag with the voucher type
                    ' from TextBox3.Tag and ends in " AND IP". IpMaquina and EmpCodigo are passed
                    ' as separate arguments.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & _
                     TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    pd.PrinterSettings.PrinterName = nomImpresora

                    If Not pd.PrinterSettings.IsValid Then
                        Mensajes("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    pd.Dispose()
                Else
                    Exit Do
                End If
            Loop
            ' The counter is reset on every call, so after one successful branch below it holds 1.
            contImpresion = 0
            ' Only the voucher type equal to RANGOTICKET prints as a ticket. Every other type
            ' takes the three-copy invoice path.
            If TextBox3.Tag = RANGOTICKET Then
                TipoImpresion = "Ticket"
            Else
                TipoImpresion = "Factura"
            End If
            If nomImpresora = "" Then
                Mensajes("Comprobante no impreso")
            Else
                Mensajes("Imprimiendo Comprobante")
                If TipoImpresion = "Ticket" Then
                    ' The voucher number goes through Val and then CLng. "00123" becomes 123, and
                    ' text with no leading digits becomes 0.
                    informe.ImprimirBoletaVenta(nomImpresora, CLng(Val(TextBox1.Text)), SucCodigo, DesCobrador, canDecimales, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, FechaInicioValidez, " ", "")
                    contImpresion = contImpresion + 1
                ElseIf TipoImpresion = "Factura" Then
                    ImpfacturaTorvelix(nomImpresora)
                    contImpresion = contImpresion + 1
                End If
                ' TextBox42 is marked 1 whenever a printer name exists, even if the print call
                ' then fails inside its own Try.
                TextBox42.Text = 1
            End If
            ' Reprinting is disabled after any confirmed attempt, including one that ends without
            ' a printer.
            Deshabilitar_Reimpresion()

        Else
            Mensajes("Comprobante no impreso")
        End If
        Dialogo.Dispose()
    End Sub


    ''' <summary>
    ''' Prints a giros voucher. It opens no print dialog and does not recheck a stored printer; it
    ''' prompts only when nomImpresora is empty. If TipoImpresion is neither "Ticket" nor "Factura",
    ''' nothing prints after the "Imprimiendo" message. Declining the first question shows no
    ''' message here.
    ''' </summary>
    Private Sub ImprimirComprobantegiros()
        ' All eight strings start as Nothing on each call, so both client dialogs open with empty
        ' fields. The plain set is filled by ClienteGirosR and the G-suffixed set by ClienteGiros.
        Dim sNroCredencialG, sNroCedulaG, sNroCedula, sTelefonoG, sTelefono, sNombreRemitenteG, sNombreRemitente, sNroCredencial As String
        Dim Dialogo As New frmMensaje
        Dialogo.lblMensaje.Text = "Desea imprimir el Comprobante " & TextBox3.Text & " - " & TextBox4.Text
        Dialogo.ShowDialog()
        If Dialogo.DialogResult = DialogResult.Yes Then

            Do While nomImpresora = ""
                Mensajes("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", _
                 MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then

                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & _
                     TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    Dim pd As New Printing.PrintDocument
                    pd.PrinterSettings.PrinterName = nomImpresora
                    If Not pd.PrinterSettings.IsValid Then
                        Mensajes("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    pd.Dispose()
                Else
                    Exit Do
                End If
            Loop
            If nomImpresora = "" Then
                Mensajes("Comprobante no impreso")
            Else
                Mensajes("Imprimiendo Comprobante")
                If TipoImpresion = "Ticket" Then
                    Dim datos_clienteR As New ClienteGirosR

                    ' The form stays disabled while each modal client dialog is open and is
                    ' re-enabled right after it closes.
                    Me.Enabled = False
                    datos_clienteR.TextBox2.Text = sNroCredencial
                    datos_clienteR.TextBox4.Text = sNroCedula
                    datos_clienteR.TextBox6.Text = sTelefono
                    datos_clienteR.TextBox5.Text = sNombreRemitente
                    ' Cancelling ClienteGirosR does not abort the print; its four values stay
                    ' empty and the routine moves on to the second dialog.
                    If datos_clienteR.ShowDialog = Windows.Forms.DialogResult.OK Then
                        sNroCredencial = datos_clienteR.TextBox2.Text
                        sNroCedula = datos_clienteR.TextBox4.Text
                        sTelefono = datos_clienteR.TextBox6.Text
                        sNombreRemitente = datos_clienteR.TextBox5.Text
                    End If
                    datos_clienteR.Dispose()
                    Me.Enabled = True

                    Dim datos_cliente As New ClienteGiros
                    Me.Enabled = False
                    datos_cliente.TextBox2.Text = sNroCredencialG
                    datos_cliente.TextBox4.Text = sNroCedulaG
                    datos_cliente.TextBox6.Text = sTelefonoG
                    datos_cliente.TextBox5.Text = sNombreRemitenteG
                    ' Only a cancel on this second dialog stops the print.
                    If datos_cliente.ShowDialog = Windows.Forms.DialogResult.OK Then
                        sNroCredencialG = datos_cliente.TextBox2.Text
                        sNroCedulaG = datos_cliente.TextBox4.Text
                        sTelefonoG = datos_cliente.TextBox6.Text
                        sNombreRemitenteG = datos_cliente.TextBox5.Text
                        datos_cliente.Dispose()
                        Me.Enabled = True
                    Else
                        Mensajes("Comprobante no impreso")
                        ' This early exit skips the final Dispose, so it disposes Dialogo and the
                        ' client dialog itself and re-enables the form.
                        Dialogo.Dispose()
                        datos_cliente.Dispose()
                        Me.Enabled = True
                        Exit Sub
                    End If
                    ' Tickets for giros take CANDECIMALESIMPORTE as the decimal count, not
                    ' canDecimales. Both client sets and TextBox18 go into the ticket.
                    informe.ImprimirBoletaGiros(nomImpresora, CLng(Val(TextBox1.Text)), SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, "", sNroCredencial, sNroCedula, sTelefono, sNombreRemitente, sNroCredencialG, sNroCedulaG, sTelefonoG, sNombreRemitenteG, TextBox18.Text, "")
                ElseIf TipoImpresion = "Factura" Then
                    ' For giros the invoice path prints one impFactura copy, not the three copies
                    ' made by ImpfacturaTorvelix.
                    Impfactura(nomImpresora)
                End If
            End If
        End If
        Dialogo.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as ImprimirComprobantegiros, but with a single ClienteGiros dialog whose cancel
    ''' aborts the receipt. Declining the first question reports "not printed".
    ''' </summary>
    Private Sub ImprimirComprobantegiros_recibo()
        Dim numero_credencial, numero, telefono, nombre_completo As String
        Dim Dialogo As New frmMensaje
        Dialogo.lblMensaje.Text = "Desea imprimir el Comprobante " & TextBox3.Text & " - " & TextBox4.Text
        Dialogo.ShowDialog()
        If Dialogo.DialogResult = DialogResult.Yes Then
            Do While nomImpresora = ""
                Mensajes("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", _
                 MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then

                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & _
                     TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    Dim pd As New Printing.PrintDocument
                    pd.PrinterSettings.PrinterName = nomImpresora
                    If Not pd.PrinterSettings.IsValid Then
                        Mensajes("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    pd.Dispose()
                Else
                    Exit Do
                End If
            Loop
            If nomImpresora = "" Then
                Mensajes("Comprobante no impreso")
            Else
                Mensajes("Imprimiendo Comprobante")
                If TipoImpresion = "Ticket" Then
                    Dim datos_cliente As New ClienteGiros

                    Me.Enabled = False
                    datos_cliente.TextBox2.Text = numero_credencial
                    datos_cliente.TextBox4.Text = numero
                    datos_cliente.TextBox6.Text = telefono
                    datos_cliente.TextBox5.Text = nombre_completo
                    If datos_cliente.ShowDialog = Windows.Forms.DialogResult.OK Then
                        numero_credencial = datos_cliente.TextBox2.Text
                        numero = datos_cliente.TextBox4.Text
                        telefono = datos_cliente.TextBox6.Text
                        nombre_completo = datos_cliente.TextBox5.Text
                        datos_cliente.Dispose()
                        Me.Enabled = True
                    Else
                        Mensajes("Comprobante no impreso")
                        Dialogo.Dispose()
                        datos_cliente.Dispose()
                        Me.Enabled = True
                        Exit Sub
                    End If
                    informe.ImprimirBoletaGirosRecibo(nomImpresora, CLng(Val(TextBox1.Text)), SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, "", numero_credencial, numero, telefono, nombre_completo, TextBox18.Text, "")
                ElseIf TipoImpresion = "Factura" Then
                    Impfactura(nomImpresora)
                End If
            End If
        Else
            Mensajes("Comprobante no impreso")
        End If
        Dialogo.Dispose()
    End Sub
    ''' <summary>
    ''' Prints one impFactura copy with data from ImpfacturaFenlazo. PrintToPrinter is asked for one
    ''' uncollated copy with page range 0 to 0, which Crystal treats as all pages.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String)
        reporte = New Reportes.impFactura
        reporte.SetDataSource(informe.ImpfacturaFenlazo(TextBox1.Text, canDecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES))
        reporte.PrintOptions.PrinterName = nomImpresora
        Try
            reporte.PrintToPrinter(1, False, 0, 0)
        Catch myException As Exception
            ' A print failure is shown in full text, and the "Imprimiendo Factura" message below
            ' still appears afterwards.
            MsgBox(myException.ToString)
        End Try
        Mensajes("Imprimiendo Factura...")
    End Sub
    ''' <summary>
    ''' Exports the invoice to PDF. A printer name must still be chosen, because an empty name skips
    ''' the export, but the export call writes a file and does not use the name.
    ''' </summary>
    Private Sub ImprimirComprobantePDF()
        Dim Dialogo As New frmMensaje
        Dialogo.lblMensaje.Text = "Esta seguro que desea exportar la Factura"
        Dialogo.ShowDialog()
        If Dialogo.DialogResult = DialogResult.Yes Then
            BuscarDireccion()
            ' This message reflects nomImpresora as it stands after BuscarDireccion. The dialog
            ' result below replaces the name either way.
            If nomImpresora = "" Then
                Mensaje("Factura no exportada")
            Else
                Mensaje("Exportando Factura")

            End If
            Dialogo.Dispose()
            Dim objImpresion As New PrintDialog
            Dim pd As New Printing.PrintDocument
            objImpresion.Document = pd
            ' Here the dialog opens without the stored printer preset on the document.
            If objImpresion.ShowDialog() = DialogResult.OK Then nomImpresora = objImpresion.PrinterSettings.PrinterName Else nomImpresora = ""
            pd.Dispose()
            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", _
                 MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then

                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & _
                     TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    pd.PrinterSettings.PrinterName = nomImpresora

                    If Not pd.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    pd.Dispose()
                Else
                    Exit Do
                End If
            Loop
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                ImpfacturaTorvelixAutoPDF(nomImpresora)
                contImpresion = contImpresion + 1
            End If
            ' TextBox42 is set to 1 after any confirmed run, even when no export took place.
            TextBox42.Text = 1
        End If

    End Sub
    Public Sub ImpfacturaTorvelixAutoPDF(ByVal nomImpresora As String)
        ' The loop runs once, so only the "O R I G I N A L" label is produced. That label feeds
        ' both the report data and the file name.
        For i = 1 To 1
            Dim v As String
            Select Case i
                Case 1
                    v = "O R I G I N A L"
            End Select

            reporte = New Reportes.impFacturaAuto
            Try
                Ver = New VerInformes
                reporte = New Reportes.impFacturaAuto
                reporte.SetDataSource(informe.ImpfacturaTorvelixAuto(TextBox1.Text, canDecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES, v))
                ' The file name joins two labels and the copy label with hyphens. Label61 "001"
                ' and Label19 "0000123" give "001-0000123-O R I G I N A L.PDF".
                Dim Nombre_Factura As String = Me.Label61.Text & "-" & Me.Label19.Text & "-" & v & ".PDF"
                ' TextBox43 supplies the export location, and the returned string is not checked.
                Dim ok As String = funcion.ExportToPDF(reporte, Nombre_Factura, Me.TextBox43.Text)
            Catch myException As Exception
                MsgBox(myException.ToString)
            End Try
            ' These two lines sit outside the Try, so reprinting is disabled and "Factura
            ' exportada" is shown even after an exception.
            Deshabilitar_Reimpresion()
            Mensajes("Factura exportada")
        Next
    End Sub
    ''' <summary>
    ''' Prints three invoice copies, each with its own new report and its own data source. The copy
    ''' label v is passed to ImpfacturaTorvelix and differs per pass.
    ''' </summary>
    Public Sub ImpfacturaTorvelix(ByVal nomImpresora As String)
        Mensajes("Imprimiendo Factura...")
        For i = 1 To 3
            Dim v As String
            Select Case i
                Case 1
                    v = "O R I G I N A L"
                Case 2
                    v = "D U P L I C A D O"
                Case 3
                    v = "T R I P L I C A D O"
            End Select

            reporte = New Reportes.impFacturaAuto
            reporte.SetDataSource(informe.ImpfacturaTorvelix(TextBox1.Text, canDecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES, v))
            reporte.PrintOptions.PrinterName = nomImpresora
            ' A failure on one copy shows a message and the loop still continues with the
            ' remaining copies.
            Try
                reporte.PrintToPrinter(1, False, 0, 0)
            Catch myException As Exception
                MsgBox(myException.ToString)
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Shows the same impFactura report as Impfactura in a maximized VerInformes viewer, with the
    ''' group tree hidden. Show is non-modal, so the sale form stays usable.
    ''' </summary>
    Public Sub ControlCargaAjustes()
        Ver = New VerInformes
        reporte = New Reportes.impFactura
        reporte.SetDataSource(informe.ImpfacturaFenlazo(TextBox1.Text, canDecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    ''' <summary>
    ''' Opens the product search over products joined to family, line and rubro. It filters to
    ''' families marked for sale and active products, and starts from the trimmed text in TextBox6.
    ''' </summary>
    Public Sub buscar()
        MdBuscador.Buscar_Tabla("PRODUCTOS P INNER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO", _
                                          "P.DESPRODUCTO", _
                                          "P.CODPRODUCTO", _
                                          "P.CODIGOBARRA", _
                                          "Buscar Productos", "F.VENTA = 1 AND P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA =", _
                                          "", "", _
                                          "RTRIM(L.DESLINEA)", "Linea", _
                                          "RTRIM(R.DESRUBRO)", "Rubro", "", "", "", "", _
                                          TextBox6.Text.Trim)


        ' Nothing compared as a Double is 0, so this checks for a nonzero key. "0" leaves TextBox9
        ' untouched, "15" stores 15 in its Tag, and a non-numeric key makes CDbl throw.
        If CDbl(Campo_clave_tablas) <> Nothing Then
            TextBox9.Tag = Campo_clave_tablas
            TextBox9.Text = Campo_numero_tablas
        End If
    End Sub

End Class
