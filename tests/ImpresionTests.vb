Imports Xunit
Imports System.Windows.Forms

''' <summary>
''' Each test fills a print-range or closing form through its controls, answers the form's dialogs
''' through Sesion.Responder and Venta.Impresora, and then checks three things: the popups collected
''' by Venta, the data set bound to Stock.Principal.reporte, and the VENTAS or CIERRETICKET rows in
''' the database.
''' </summary>
Public Class ImpresionTests
    ''' <summary>A till of branch 1 with its collector; the sales made meanwhile are paid at it.</summary>
    Private Shared Function Caja() As String
        ' The same generated string num is used as both the collector's number and the till's
        ' NUMEROCAJA, so the closing test can later find the till again by that string.
        Dim cob As Long = Cod("COBRADOR", "CODCOBRADOR"), caj As Long = Cod("CAJA", "NUMCAJA"), num As String = Venta.Nuevo("K")
        Sql("INSERT INTO COBRADOR (CODCOBRADOR, NUMCOBRADOR, DESCOBRADOR, CODEMPRESA) VALUES (" & cob & ", '" & num & "', 'CAJERO " & num & "', 1)")
        Sql("INSERT INTO CAJA (NUMCAJA, NUMEROCAJA, DESCAJA, CODCOBRADOR, CODSUCURSAL, CODEMPRESA) VALUES (" & caj & ", '" & num & "', 'CAJA " & num & "', " & cob & ", 1, 1)")
        ' Sales recorded while NumCaja holds this code are the ones the summary calls paid at this
        ' till, so callers record their sales right after this call.
        Stock.Principal.NumCaja = caj
        ' The caller gets the till's number as text, not its code; this is what the closing forms'
        ' till box expects.
        Return num
    End Function

    Private Shared Function Numero(ByVal cod As Long) As String
        ' The range boxes take sale numbers rather than CODVENTA codes, so every range is typed
        ' through this lookup.
        Return CStr(Sesion.Consultar("SELECT NUMVENTA FROM VENTAS WHERE CODVENTA = " & cod))
    End Function

    <Fact>
    Public Sub RangoImpresionFacturas_ImprimeElRangoEnFormularioYEnTresCopias()
        Dim d As New Venta.Datos
        ' Both sales share d, so they have the same voucher type and fall in one range.
        Dim v1 = Venta.Grabada(d), v2 = Venta.Grabada(d)
        Dim f = Sesion.Abrir(Of Stock.RangoImpresionFacturas)()
        ' Called before any input, so that the popups the form raises from here on can be checked
        ' through Venta.Popups.
        Venta.Escuchar(f)
        ' The branch is entered and validated before the voucher type, in the same order on every
        ' form in this class.
        f.TextBox1.Text = "1" : Venta.Validar(f, "TextBox1")
        f.TextBox4.Text = d.Comprobante : Venta.Validar(f, "TextBox4")
        f.TextBox2.Text = Numero(v1) : f.TextBox3.Text = Numero(v2)
        ' PDF count taken before printing: the offsets below select files made by the clicks that
        ' follow. With two invoices, pdfs + 2 is the second, which holds v2; printing three copies
        ' adds 2 × 3 = 6 more, so pdfs + 8 is the last copy of v2.
        Dim pdfs = Venta.Pdfs().Length
        ' The answer is set before the click because the confirmation appears during the click.
        Sesion.Responder(DialogResult.Yes)
        f.cmdImprimir.PerformClick()
        ' Puts the OK answer back for the dialogs of later steps.
        Sesion.Responder(DialogResult.OK)
        Assert.Contains("Fueron Cargadas 2 Facturas", Venta.Popups)
        Dim impreso As DataSet = CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource
        ' The report left bound afterwards holds the last invoice of the range, v2, not v1.
        Assert.Equal(Numero(v2), impreso.Tables("Factura").Rows(0)("NUMVENTA"))
        Assert.Contains(Numero(v2), Venta.TextoPdf(pdfs + 2))
        ' This button marks both sales as printed (ESTADOIMPRESION = 1), and the last report it
        ' binds has the triplicate title.
        f.cmdImprimirFactura.PerformClick()
        Assert.Equal(2L, CLng(Sesion.Consultar("SELECT COUNT(*) FROM VENTAS WHERE ESTADOIMPRESION = 1 AND CODVENTA IN (" & v1 & ", " & v2 & ")")))
        Assert.Equal("T R I P L I C A D O", CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource.Tables("Factura").Rows(0)("TITULO"))
        Assert.Contains(Numero(v2), Venta.TextoPdf(pdfs + 8))
        ' With the branch box empty, the range button refuses to print and shows the branch
        ' warning.
        f.TextBox1.Text = ""
        f.cmdImprimir.PerformClick()
        Assert.Contains("Ingrese una Sucursal...", Venta.Popups)
        f.Close()
    End Sub

    <Fact>
    Public Sub RangoImpresionTicket_ImprimeLosTicketsDelCajero()
        Dim d As New Venta.Datos
        Dim numCaja = Caja()
        Dim v1 = Venta.Grabada(d)
        ' Only v1 was recorded with the till current; the form is then opened with no current
        ' till.
        Stock.Principal.NumCaja = 0
        Dim f = Sesion.Abrir(Of Stock.RangoImpresionTicket)()
        Venta.Escuchar(f)
        f.TextBox1.Text = "1" : Venta.Validar(f, "TextBox1")
        f.TextBox4.Text = d.Comprobante : Venta.Validar(f, "TextBox4")
        ' The seller range runs from d's seller to d's seller, so it contains only this sale's
        ' seller.
        f.TextBox11.Text = d.Vendedor : f.TextBox12.Text = d.Vendedor
        f.TextBox2.Text = Numero(v1) : f.TextBox3.Text = Numero(v1)
        Dim pdfs = Venta.Pdfs().Length
        f.cmdImprimir.PerformClick()
        Assert.Contains("Fueron Cargadas 1 Facturas", Venta.Popups)
        Dim ticket As DataTable = CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource.Tables("Ticket")
        ' 27.500 is one sale of d, written with a dot as the thousands separator; the closing test
        ' below totals two such sales at 55000.
        Assert.Contains(ticket.Rows.Cast(Of DataRow), Function(r) CStr(r("LINEA")).StartsWith("TOTAL: 27.500"))
        Assert.Contains("TOTAL: 27.500", Venta.TextoPdf(pdfs + 1))
        ' Printing a ticket also marks the sale as printed.
        Assert.Equal(1L, CLng(Sesion.Consultar("SELECT ESTADOIMPRESION FROM VENTAS WHERE CODVENTA = " & v1)))
        f.Close()
    End Sub

    ''' <summary>Clicks the print button, confirms, and cancels the print dialog and the printer question after it.</summary>
    Private Shared Sub ImprimirCancelando(ByVal boton As Button)
        ' Sets the answer for the printer dialog; the Finally block below resets it.
        Venta.Impresora = DialogResult.Cancel
        ' Yes confirms the print; the OK/Cancel printer question then does not get OK.
        Sesion.Responder(DialogResult.Yes)
        ' The Finally block restores the OK answers even if the click throws, so no later test
        ' inherits Cancel.
        Try
            boton.PerformClick()
        Finally
            Venta.Impresora = DialogResult.OK
            Sesion.Responder(DialogResult.OK)
        End Try
    End Sub

    <Fact>
    Public Sub RangoImpresionFacturas_ImpresoraCanceladaNoImprime()
        Dim d As New Venta.Datos
        Dim v1 = Venta.Grabada(d)
        Dim f = Sesion.Abrir(Of Stock.RangoImpresionFacturas)()
        Venta.Escuchar(f)
        f.TextBox1.Text = "1" : Venta.Validar(f, "TextBox1")
        f.TextBox4.Text = d.Comprobante : Venta.Validar(f, "TextBox4")
        f.TextBox2.Text = Numero(v1) : f.TextBox3.Text = Numero(v1)
        ' A cancelled printer dialog leaves the sale at ESTADOIMPRESION 0 and only shows the
        ' not-printed popup.
        ImprimirCancelando(f.cmdImprimirFactura)
        Assert.Contains("Comprobante no impreso", Venta.Popups)
        Assert.Equal(0L, CLng(Sesion.Consultar("SELECT ESTADOIMPRESION FROM VENTAS WHERE CODVENTA = " & v1)))
        f.Close()
    End Sub

    <Fact>
    Public Sub RangoImpresionTicket_ImpresoraCanceladaNoImprime()
        Dim d As New Venta.Datos
        Dim v1 = Venta.Grabada(d)
        Dim f = Sesion.Abrir(Of Stock.RangoImpresionTicket)()
        Venta.Escuchar(f)
        f.TextBox1.Text = "1" : Venta.Validar(f, "TextBox1")
        f.TextBox4.Text = d.Comprobante : Venta.Validar(f, "TextBox4")
        f.TextBox11.Text = d.Vendedor : f.TextBox12.Text = d.Vendedor
        f.TextBox2.Text = Numero(v1) : f.TextBox3.Text = Numero(v1)
        ' The export's folder dialog cancelled: nothing is exported.
        ImprimirCancelando(f.cmdExportar)
        Assert.Contains("No ha Seleccionado directorio para exportar", Venta.Popups)
        ' A cancelled export leaves the print state unchanged.
        Assert.Equal(0L, CLng(Sesion.Consultar("SELECT ESTADOIMPRESION FROM VENTAS WHERE CODVENTA = " & v1)))
        ' The same form then prints directly with the printer dialog cancelled.
        ImprimirCancelando(f.cmdImprimirFactura)
        Assert.Contains("Comprobante no impreso", Venta.Popups)
        Assert.Equal(0L, CLng(Sesion.Consultar("SELECT ESTADOIMPRESION FROM VENTAS WHERE CODVENTA = " & v1)))
        f.Close()
    End Sub

    <Fact>
    Public Sub CierreTicket_CierraLosTicketsDelDiaYReImpresionLoMuestra()
        Dim d As New Venta.Datos
        Dim numCaja = Caja()
        ' Two sales of d at this till: 2 × 27500 = 55000 is the TOTAL expected in the close.
        Dim v1 = Venta.Grabada(d), v2 = Venta.Grabada(d)
        Stock.Principal.NumCaja = 0
        Dim f = Sesion.Abrir(Of Stock.CierreTicket)()
        Venta.Escuchar(f)
        f.TextBox1.Text = "1" : Venta.Validar(f, "TextBox1")
        f.TextBox4.Text = d.Comprobante : Venta.Validar(f, "TextBox4")
        ' The till number is validated after the branch and the voucher type are entered.
        f.TextBox3.Text = numCaja : Venta.Validar(f, "TextBox3")
        f.Fecha3.Text = Now.ToString("dd/MM/yyyy")
        f.cmdProcesar.PerformClick()
        Assert.Contains("Cierre de Ticket Finalizado exitosamente...", Venta.Popups)
        ' The newest close of this till is found through the till's NUMEROCAJA, since the test
        ' knows only the till's number string.
        Dim cierre As Long = CLng(Sesion.Consultar("SELECT MAX(CODIGO) FROM CIERRETICKET WHERE NUMCAJA = (SELECT NUMCAJA FROM CAJA WHERE NUMEROCAJA = '" & numCaja & "')"))
        Assert.Equal(2L, CLng(Sesion.Consultar("SELECT CANTIDAD FROM CIERRETICKET WHERE CODIGO = " & cierre)))
        Assert.Equal(55000D, CDec(Sesion.Consultar("SELECT TOTAL FROM CIERRETICKET WHERE CODIGO = " & cierre)))
        ' Each closed sale is linked to the close through a VENTASCIERRE row.
        Assert.Equal(2L, CLng(Sesion.Consultar("SELECT COUNT(*) FROM VENTASCIERRE WHERE CODIGO = " & cierre & " AND CODVENTA IN (" & v1 & ", " & v2 & ")")))
        ' The same inputs a second time: a till can be closed only once per date, and the refusal
        ' names the date and the till, ending with a space.
        f.TextBox1.Text = "1" : Venta.Validar(f, "TextBox1")
        f.TextBox4.Text = d.Comprobante : Venta.Validar(f, "TextBox4")
        f.TextBox3.Text = numCaja : Venta.Validar(f, "TextBox3")
        f.Fecha3.Text = Now.ToString("dd/MM/yyyy")
        f.cmdProcesar.PerformClick()
        Assert.Contains("Ya se hizo un Cierre en la Fecha " & Now.ToString("dd/MM/yyyy") & " para la CAJA " & numCaja & " ", Venta.Popups)
        f.Close()

        Dim r = Sesion.Abrir(Of Stock.ReImpresiónTicket)()
        r.Fecha1.Text = Now.ToString("dd/MM/yyyy")
        r.TextBox3.Text = numCaja : Venta.Validar(r, "TextBox3")
        ' PDF is picked by its text among the combo's items.
        r.ComboBox1.SelectedIndex = r.ComboBox1.Items.IndexOf("PDF")
        r.cmdImprimir.PerformClick()
        ' The till is new, so the reprint shows its close as ticket number 1.
        Assert.Equal("Imprimiendo Ticket Nº 1 ", r.Label7.Text)
        r.Close()
    End Sub

    ''' <summary>Branches s (origin) and s+1, voucher type t, a product and transfers numbered num + 1, 2 … (estado 1: already printed).</summary>
    Private Shared Sub Transferencias(ByVal t As String, ByVal num As String, ByVal ParamArray estados() As Integer)
        ' s is the origin branch and s + 1 the destination. The branch and the voucher type both
        ' get the number t, so one string fills both boxes in Abrir.
        Dim s As Long = Cod("SUCURSAL", "CODSUCURSAL"), c As Long = Cod("TIPOCOMPROBANTE", "CODCOMPROBANTE"), p As Long = Cod("PRODUCTOS", "CODPRODUCTO")
        Sql("INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODEMPRESA) VALUES (" & s & ", '" & t & "', 'ORIGEN', 1), (" & s + 1 & ", '" & t & "D', 'DESTINO', 1)")
        Sql("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, CODEMPRESA) VALUES (" & c & ", '" & t & "', 'REMISION', 1)")
        Sql("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, COSTOPROMEDIO, ULTIMOCOSTO, FECHAINGRESO, CODEMPRESA) VALUES (" & p & ", '" & t & "', 'PRODUCTO " & t & "', 100, 100, GETDATE(), 1)")
        ' Transfer i gets number num & (i + 1), state estados(i) and one line of i + 3 units. For
        ' example, (0, 1, 0) gives num1 with 3 units, num2 with 4 units already printed, and num3
        ' with 5 units.
        For i As Integer = 0 To estados.Length - 1
            Dim tr As Long = Cod("TRANSFERENCIAS", "CODTRANSFERENCIA")
            Sql("INSERT INTO TRANSFERENCIAS (CODTRANSFERENCIA, NUMTRANSFERENCIA, CODSUCURSAL, SUCURSALDESTINO, CODCOMPROBANTE, FECHATRANSFERENCIA, ESTADO, CODEMPRESA) VALUES (" & tr & ", '" & num & i + 1 & "', " & s & ", " & s + 1 & ", " & c & ", GETDATE(), " & estados(i) & ", 1)")
            Sql("INSERT INTO TRANSFERENCIASDETALLE (CODTRANSFERENCIA, LINEA, CODPRODUCTO, CANTIDADTRANFERENCIA) VALUES (" & tr & ", 1, " & p & ", " & i + 3 & ")")
        Next
    End Sub

    ''' <summary>
    ''' t is entered as both the branch and the voucher type, as set up by Transferencias, each
    ''' validated in turn.
    ''' </summary>
    Private Shared Function Abrir(ByVal t As String) As Stock.RangoImpresionTransferencia
        Dim f = Sesion.Abrir(Of Stock.RangoImpresionTransferencia)()
        Venta.Escuchar(f)
        f.TextBox1.Text = t : Venta.Validar(f, "TextBox1")
        f.TextBox4.Text = t : Venta.Validar(f, "TextBox4")
        Return f
    End Function

    <Fact>
    Public Sub RangoImpresionTransferencia_ImprimeLasNotasDeRemisionDelRango()
        Dim t = Venta.Nuevo("R"), num = t & "-"
        ' The middle transfer is already printed, so only 1 and 3 are loaded.
        Transferencias(t, num, 0, 1, 0)
        Dim f = Abrir(t)
        f.TextBox2.Text = num & "1" : f.TextBox3.Text = num & "3"
        Dim pdfs = Venta.Pdfs().Length
        Sesion.Responder(DialogResult.Yes)
        f.cmdImprimir.PerformClick()
        Assert.Contains("Fueron Cargadas 2 Transferencias", Venta.Popups)
        Assert.Contains("Esta Transferencia ya fue impresa " & num & "2", Venta.Popups)
        ' Besides the popup, transfers that were skipped are listed on the form itself.
        Assert.Equal("No fueron impresas las Transferencias con número: " & num & "2 ", f.Label14.Text)
        Dim nota As DataSet = CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource
        Assert.Equal(num & "3", nota.Tables("Remision").Rows(0)("NUMTRANSFERENCIA"))
        Assert.Equal("DESTINO", nota.Tables("Remision").Rows(0)("DESTINO"))
        ' num3 is the third transfer, with i + 3 = 5 units.
        Assert.Equal(5D, CDec(nota.Tables("Detalle").Rows(0)("CANTIDAD")))
        Assert.Contains("PRODUCTO " & t, Venta.TextoPdf(pdfs + 2))
        ' The viewer form is disposed once the range has been printed.
        Assert.True(Stock.Principal.Ver.IsDisposed)
        f.Close()
    End Sub

    <Fact>
    Public Sub RangoImpresionTransferencia_ImpresoraCanceladaNoImprime()
        Dim t = Venta.Nuevo("R"), num = t & "-"
        Transferencias(t, num, 0)
        ' Assigns the printer 'PDF' to this machine's IP, to branch 1 and to the new voucher type,
        ' before the form is opened.
        Sql("INSERT INTO DETPC (CODEMPRESA, CODSUCURSAL, IP, CODCOMPROBANTE, IMPRESORA) SELECT 1, 1, '" & Stock.Principal.IpMaquina & "', CODCOMPROBANTE, 'PDF' FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = '" & t & "'")
        Dim f = Abrir(t)
        f.TextBox2.Text = num & "1" : f.TextBox3.Text = num & "1"
        ' Cleared so that the Null check below proves no report was bound by the cancelled print.
        Stock.Principal.reporte = Nothing
        ImprimirCancelando(f.cmdImprimir)
        Assert.Contains("Transferencia no impresa", Venta.Popups)
        Assert.Null(Stock.Principal.reporte)
        f.Close()
    End Sub

    <Fact>
    Public Sub RangoImpresionTransferencia_SinRangoNiFecha_NoImprime()
        Dim t = Venta.Nuevo("R")
        Transferencias(t, t & "-", 0)
        Dim f = Abrir(t)
        Stock.Principal.reporte = Nothing
        Sesion.Responder(DialogResult.Yes)
        f.cmdImprimir.PerformClick()
        Assert.Contains("Ingrese un número de comprobante... o una fecha ", Venta.Popups)
        ' Only the popup appears: the Yes answer set above is not consumed by any message box.
        Assert.Empty(Sesion.Mensajes)
        Assert.Null(Stock.Principal.reporte)
        f.Close()
    End Sub
End Class
