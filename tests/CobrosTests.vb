Imports Xunit
Imports System.Windows.Forms
Imports System.Reflection

''' <summary>Customer receipts: a sale with instalments pending, collected through CobroCliente.</summary>
Public Class CobrosTests
    ''' <summary>A customer and a credit sale of two instalments of 100000; gives CODVENTA.</summary>
    Private Shared Function Venta(ByRef codCli As Long, ByRef codCompro As Long, ByRef numVenta As String) As Long
        ' The session is started before the first insert; every test here that builds a sale calls
        ' Venta before it opens any screen.
        Sesion.Iniciar()
        ' The key from Cod is used twice: as CODCOMPROBANTE and inside the number "F" & key, which
        ' Pantalla and Cuota type back into TextBox4 and TextBox17.
        codCompro = Cod("TIPOCOMPROBANTE", "CODCOMPROBANTE")
        BD.ABD.Ejecutar("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, VENTAS, CODEMPRESA) VALUES (" & codCompro & ", 'F" & codCompro & "', 'FACTURA', 1, 1)")
        ' The customer's number is likewise "C" & key; Pantalla types that same text into
        ' TextBox3, and the Ultimo test expects to read it back.
        codCli = Cod("CLIENTES", "CODCLIENTE")
        BD.ABD.Ejecutar("INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, APELLIDO, NOMBRE, CODEMPRESA) VALUES (" & codCli & ", 'C" & codCli & "', 'PEREZ', 'JUAN', 1)")
        Dim cv As Long = Cod("VENTAS", "CODVENTA")
        numVenta = "V" & cv
        ' The sale totals 200000, the sum of the two instalments inserted below. Its number "V" &
        ' key goes back through numVenta so Cuota can type it into TextBox18.
        BD.ABD.Ejecutar("INSERT INTO VENTAS (CODVENTA, NUMVENTA, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODMONEDA, FECHAVENTA, TOTALVENTA, MODALIDADPAGO, CODEMPRESA) VALUES (" & cv & ", '" & numVenta & "', " & codCompro & ", 1, " & codCli & ", 1, GETDATE(), 200000, 1, 1)")
        ' Instalment i falls due 30 * i days from today: instalment 1 at 30 days and instalment 2
        ' at 60, so 1 is the older one when the automatic receipt spreads money by due date. Both
        ' start with SALDOCUOTA equal to IMPORTECUOTA, which is why balances are compared against
        ' 200000 in total.
        For i As Integer = 1 To 2
            BD.ABD.Ejecutar("INSERT INTO FACTURACOBRAR (CODVENTA, NUMEROCUOTA, CODCLIENTE, CODMONEDA, IMPORTECUOTA, SALDOCUOTA, FECHAVENCIMIENTO, CODEMPRESA) VALUES (" & cv & ", " & i & ", " & codCli & ", 1, 100000, 100000, DATEADD(DAY, " & 30 * i & ", GETDATE()), 1)")
        Next
        Return cv
    End Function

    ''' <summary>
    ''' Fills the header of a new CobroCliente receipt. Each box that carries a code gets both its
    ''' text and its Tag directly, and no Validated handler is run, so the codes go in exactly as
    ''' given. importe is the receipt's total amount.
    ''' </summary>
    Private Shared Function Pantalla(ByVal codCli As Long, ByVal codCompro As Long, ByVal importe As String) As Stock.CobroCliente
        Dim f = Sesion.Abrir(Of Stock.CobroCliente)()
        f.Nuevo()
        Dim hoy As String = Date.Today.ToString("dd/MM/yyyy")
        f.TextBox2.Text = "1" : f.TextBox2.Tag = 1
        f.TextBox3.Text = "C" & codCli : f.TextBox3.Tag = codCli
        f.TextBox4.Text = "F" & codCompro : f.TextBox4.Tag = codCompro
        ' The receipt number is "R" & codCli. Rendicion_ListaElCobroDelDia filters the rendering
        ' on NUMCOMPROBANTE equal to that text.
        f.TextBox5.Text = "R" & codCli
        f.TextBox6.Text = "1" : f.TextBox6.Tag = 1
        f.TxtMoneda25.Text = "1" : f.TxtMoneda26.Text = "1"
        ' CobroCliente_UltimoMuestraElCobroGuardado later reads this total back from TxtMoneda1.
        f.TxtMoneda1.Text = importe
        f.TextBox9.Text = hoy : f.TextBox30.Text = hoy
        f.TextBox10.Text = "1"
        ' Picks the list's first entry; setting SelectedIndex to 0 throws if the list holds no
        ' items.
        f.CheckedListBox1.SelectedIndex = 0
        Return f
    End Function

    ''' <summary>Adds instalment cuota of the sale through the debit panel, for importe.</summary>
    Private Shared Sub Cuota(ByVal f As Stock.CobroCliente, ByVal codCompro As Long, ByVal numVenta As String, ByVal cuota As String, ByVal importe As String)
        ' The order matters. The voucher and sale number are set before TextBox18_Validated runs,
        ' and the instalment number before TextBox19_Validated, so each handler sees the values it
        ' looks up.
        f.TextBox17.Text = "F" & codCompro : f.TextBox17.Tag = codCompro
        f.TextBox18.Text = numVenta
        ' Setting Text from code does not raise Validated, so the handler is invoked by name
        ' through Llamar.
        Llamar(f, "TextBox18_Validated")
        f.TextBox19.Text = cuota
        Llamar(f, "TextBox19_Validated")
        ' The amount is set after both handlers have run, so whatever they may have put in
        ' TxtMoneda9 is replaced by the part of the instalment this receipt pays.
        f.TxtMoneda9.Text = importe
        f.AgregarFactura()
    End Sub

    Private Shared Sub Efectivo(ByVal f As Stock.CobroCliente, ByVal importe As String)
        ' "EFE" with Tag 1 is the code that FormaTecleada shows the lookup resolving from typed
        ' text; here it is set directly.
        f.TextBox51.Text = "EFE" : f.TextBox51.Tag = 1
        f.TextBox50.Text = "1" : f.TextBox50.Tag = 1
        f.TxtMoneda5.Text = "1" : f.TxtMoneda6.Text = "1"
        f.TxtMoneda4.Text = importe
        f.AgregarFP()
    End Sub

    ' A receipt of 150000 pays instalment 1 whole and 50000 of instalment 2: the balances go down.
    <Fact>
    Public Sub CobroCliente_CobraCuotasYBajaSaldo()
        Dim codCli, codCompro As Long, numVenta As String = ""
        Dim cv = Venta(codCli, codCompro, numVenta)
        ' 150000 is 100000 for instalment 1 plus 50000 for instalment 2, and the cash line below
        ' carries the same 150000.
        Dim f = Pantalla(codCli, codCompro, "150000")
        Cuota(f, codCompro, numVenta, "1", "100000")
        Cuota(f, codCompro, numVenta, "2", "50000")
        Efectivo(f, "150000")
        f.Grabar()
        Assert.Equal("Registro guardado correctamente", f.WinPopup1.WinPopupMensaje)
        ' After a successful Grabar, TextBox1 holds the new receipt's code, which is used as
        ' CODCOBRANZA in the queries below.
        Dim cod = CLng(f.TextBox1.Text)
        ' Worked balances: instalment 1 is 100000 - 100000 = 0, and instalment 2 is 100000 - 50000
        ' = 50000.
        Assert.Equal(0D, CDec(Sesion.Consultar("SELECT SALDOCUOTA FROM FACTURACOBRAR WHERE CODVENTA = " & cv & " AND NUMEROCUOTA = 1")))
        Assert.Equal(50000D, CDec(Sesion.Consultar("SELECT SALDOCUOTA FROM FACTURACOBRAR WHERE CODVENTA = " & cv & " AND NUMEROCUOTA = 2")))
        Assert.Equal(codCli, CLng(Sesion.Consultar("SELECT CODCLIENTE FROM COBRANZAS WHERE CODCOBRANZA = " & cod)))
        Assert.Equal(150000D, CDec(Sesion.Consultar("SELECT SUM(IMPORTECOBRO) FROM COBRANZASFORMACOBRO WHERE CODCOBRANZA = " & cod)))
        f.Dispose()
    End Sub

    ' Without a payment form nothing is saved and the balances stay as they were.
    <Fact>
    Public Sub CobroCliente_SinFormaDeCobroNoGraba()
        Dim codCli, codCompro As Long, numVenta As String = ""
        Dim cv = Venta(codCli, codCompro, numVenta)
        Dim f = Pantalla(codCli, codCompro, "100000")
        Cuota(f, codCompro, numVenta, "1", "100000")
        ' Efectivo is not called, so the receipt has an instalment but no payment line.
        f.Grabar()
        Assert.Equal("Ingrese la Forma de Cobro", f.WinPopup1.WinPopupMensaje)
        ' Untouched balances sum to 2 × 100000 = 200000.
        Assert.Equal(200000D, CDec(Sesion.Consultar("SELECT SUM(SALDOCUOTA) FROM FACTURACOBRAR WHERE CODVENTA = " & cv)))
        f.Dispose()
    End Sub
    ' After a receipt is saved, the day's rendering lists its cash income with the customer.
    <Fact>
    Public Sub Rendicion_ListaElCobroDelDia()
        Dim codCli, codCompro As Long, numVenta As String = ""
        Dim cv = Venta(codCli, codCompro, numVenta)
        Dim f = Pantalla(codCli, codCompro, "100000")
        Cuota(f, codCompro, numVenta, "1", "100000")
        Efectivo(f, "100000")
        f.Grabar()
        f.Dispose()
        Dim r = Sesion.Abrir(Of Stock.RendiciionDiariaIngresosEgresos)()
        ' Both ends of the range are today, the day of the sale and of the receipt Pantalla dated.
        r.Fecha1.Text = Date.Today.ToString("dd/MM/yyyy") : r.Fecha2.Text = r.Fecha1.Text
        r.TextBox1.Text = "1" : r.TextBox1.Tag = 1
        r.TxtMoneda1.Text = "1" : r.TxtMoneda2.Text = "1"
        ' cmdMostrar leaves its report in Stock.Principal.reporte. Its DataSource is read as a
        ' DataSet and its first table is searched.
        r.cmdMostrar.PerformClick()
        Dim ds As DataSet = CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource
        ' NOMBRE 'JUAN' is the customer name Venta inserts, and 'R' & codCli is the receipt number
        ' Pantalla typed.
        Dim filas = ds.Tables(0).Select("NOMBRE = 'JUAN' AND NUMCOMPROBANTE = 'R" & codCli & "' AND TIPO = 'INGRESO'")
        Assert.NotEmpty(filas)
        ' If several rows match, only the last one is checked for the 100000 paid.
        Assert.Equal(100000D, CDec(filas(filas.Length - 1)("IMPORTEMONEDA")))
        r.Dispose()
    End Sub
    ''' <summary>A new automatic receipt of 150000 in cash from a new sale's client, saved; the form stays open.</summary>
    Private Shared Function CobroAutomaticoGrabado(ByRef cv As Long) As Stock.CobroAutomaticoCliente
        ' Builds a new sale the same way the CobroCliente tests do. cv goes back through ByRef so
        ' callers can check its instalments.
        Dim codCli, codCompro As Long, numVenta As String = ""
        cv = Venta(codCli, codCompro, numVenta)
        Dim f = Sesion.Abrir(Of Stock.CobroAutomaticoCliente)()
        f.Nuevo()
        Dim hoy As String = Date.Today.ToString("dd/MM/yyyy")
        f.TextBox2.Text = "1" : f.TextBox2.Tag = 1
        f.TextBox3.Text = "C" & codCli : f.TextBox3.Tag = codCli
        f.TextBox4.Text = "F" & codCompro : f.TextBox4.Tag = codCompro
        ' The automatic screen's receipt number is "RA" & codCli, not the "R" used on
        ' CobroCliente.
        f.TextBox5.Text = "RA" & codCli
        f.TextBox6.Text = "1" : f.TextBox6.Tag = 1
        f.TxtMoneda25.Text = "1" : f.TxtMoneda26.Text = "1"
        f.TextBox9.Text = hoy : f.TextBox30.Text = hoy
        f.TextBox10.Text = "1"
        ' No instalment is added by hand. With the amount typed, TxtMoneda1_Validated runs so the
        ' screen loads the debits it will pay; CobroAutomatico_ImporteVacioNoCargaDebitos checks
        ' that an empty amount loads none.
        f.TxtMoneda1.Text = "150000"
        Llamar(f, "TxtMoneda1_Validated")
        f.TextBox51.Text = "EFE" : f.TextBox51.Tag = 1
        f.TextBox50.Text = "1" : f.TextBox50.Tag = 1
        f.TxtMoneda5.Text = "1" : f.TxtMoneda6.Text = "1"
        f.TxtMoneda4.Text = "150000"
        f.AgregarFP()
        ' The form is returned still open after Grabar, so the caller can read its message or keep
        ' working with it, and the caller must Dispose it.
        f.Grabar()
        Return f
    End Function
    ' The automatic receipt spreads 150000 over the oldest instalments: the first is paid, the second keeps 50000.
    <Fact>
    Public Sub CobroAutomatico_RepartePorVencimiento()
        Dim cv As Long
        Dim f = CobroAutomaticoGrabado(cv)
        Assert.Equal("Registro guardado correctamente", f.WinPopup1.WinPopupMensaje)
        ' With due dates 30 and 60 days away, 150000 covers instalment 1's 100000 in full. That
        ' leaves 50000 for instalment 2, whose balance drops to 100000 - 50000 = 50000.
        Assert.Equal(0D, CDec(Sesion.Consultar("SELECT SALDOCUOTA FROM FACTURACOBRAR WHERE CODVENTA = " & cv & " AND NUMEROCUOTA = 1")))
        Assert.Equal(50000D, CDec(Sesion.Consultar("SELECT SALDOCUOTA FROM FACTURACOBRAR WHERE CODVENTA = " & cv & " AND NUMEROCUOTA = 2")))
        f.Dispose()
    End Sub
    ' An automatic receipt shown again, Modificar and Grabar: it is not refused as existing, the form goes back to browsing.
    <Fact>
    Public Sub CobroAutomatico_ModificarNoLoRechazaComoExistente()
        ' A literal passed to a ByRef parameter reaches the function as a temporary, so the sale
        ' code it writes is discarded here.
        Dim f = CobroAutomaticoGrabado(0)
        ' Ultimo reloads the last saved receipt, the one just made, before Modificar opens it for
        ' editing.
        f.Ultimo()
        f.Modificar()
        f.TextBox10.Text = "1"
        f.Grabar()
        Assert.NotEqual("Comprobante ya Existe", f.WinPopup1.WinPopupMensaje)
        ' A disabled cmdGrabar is how the test sees that the form has left editing after the save.
        Assert.False(f.cmdGrabar.Enabled)
        f.Dispose()
    End Sub
    ' Deleting a receipt gives its amount back to the instalments it paid.
    <Fact>
    Public Sub CobroCliente_EliminarDevuelveSaldo()
        Dim codCli, codCompro As Long, numVenta As String = ""
        Dim cv = Venta(codCli, codCompro, numVenta)
        Dim f = Pantalla(codCli, codCompro, "100000")
        Cuota(f, codCompro, numVenta, "1", "100000")
        Efectivo(f, "100000")
        f.Grabar()
        Dim cod = CLng(f.TextBox1.Text)
        ' The Yes answer is queued before Eliminar so it is ready when Eliminar asks for
        ' confirmation.
        Sesion.Responder(DialogResult.Yes)
        f.Eliminar()
        Assert.Equal("Registro Eliminado", f.WinPopup1.WinPopupMensaje)
        ' The total is back to 2 × 100000 = 200000, because the receipt had paid instalment 1 in
        ' full.
        Assert.Equal(200000D, CDec(Sesion.Consultar("SELECT SUM(SALDOCUOTA) FROM FACTURACOBRAR WHERE CODVENTA = " & cv)))
        Assert.Equal(0L, CLng(Sesion.Consultar("SELECT COUNT(*) FROM COBRANZAS WHERE CODCOBRANZA = " & cod)))
        f.Dispose()
    End Sub
    ' A saved receipt shown again (Ultimo) brings back its customer, amount, instalments and payment form.
    <Fact>
    Public Sub CobroCliente_UltimoMuestraElCobroGuardado()
        Dim codCli, codCompro As Long, numVenta As String = ""
        Dim cv = Venta(codCli, codCompro, numVenta)
        Dim f = Pantalla(codCli, codCompro, "100000")
        Cuota(f, codCompro, numVenta, "1", "100000")
        Efectivo(f, "100000")
        f.Grabar()
        ' The raw text is kept. Only the reloaded value is trimmed below, so padding around the
        ' code shown after Ultimo does not fail the match.
        Dim cod = f.TextBox1.Text
        ' Cancelar leaves the new receipt before Ultimo reloads it from the database.
        f.Cancelar()
        f.Ultimo()
        Assert.Equal(cod, f.TextBox1.Text.Trim)
        Assert.Equal("C" & codCli, f.TextBox3.Text)
        Assert.Equal(100000D, CDec(f.TxtMoneda1.Text))
        ' One instalment line and one payment line, as added before Grabar.
        Assert.Equal(1, CType(f.dgFacturas.DataSource, DataTable).Rows.Count)
        Assert.Equal(1, CType(f.dgformas.DataSource, DataTable).Rows.Count)
        f.Dispose()
    End Sub
    ''' <summary>
    ''' The payment line typed in the panel of either collection screen: a wrong form is refused,
    ''' then EFE and currency 1 are looked up and the panel proposes what the receipt still owes
    ''' (importe), which cmdGrabar2 takes as the line.
    ''' </summary>
    Private Shared Sub FormaTecleada(ByVal f As Form, ByVal importe As Decimal)
        ' Finds a control by name anywhere in the form's tree (True searches children of children)
        ' and takes the first match. The result is Object, so late binding reaches Text, Tag and
        ' WinPopupMensaje on either screen type. A missing name throws on the index.
        Dim c = Function(nombre As String) As Object
                    Return f.Controls.Find(nombre, True)(0)
                End Function
        c("TextBox51").Text = "XYZ"
        Llamar(f, "TextBox51_Validated")
        Assert.Equal("Codigo no existe...Verifique!!!", c("WinPopup1").WinPopupMensaje)
        ' A refused code leaves the Tag at 0.
        Assert.Equal(0L, CLng(c("TextBox51").Tag))
        ' The code is typed in lowercase: the test expects the lookup to find EFE regardless of
        ' case and to put its description in TextBox24.
        c("TextBox51").Text = "efe"
        Llamar(f, "TextBox51_Validated")
        Assert.Equal(1L, CLng(c("TextBox51").Tag))
        Assert.Equal("EFECTIVO", c("TextBox24").Text)
        c("TextBox50").Text = "1"
        ' Validating currency 1 is expected to fill TxtMoneda5 with 1 and TxtMoneda4 with what the
        ' receipt still owes, which the caller passes as importe.
        Llamar(f, "TextBox50_Validated")
        Assert.Equal(1L, CLng(c("TextBox50").Tag))
        Assert.Equal(1D, CDec(c("TxtMoneda5").Text))
        Assert.Equal(importe, CDec(c("TxtMoneda4").Text))
        ' cmdGrabar2 is clicked with the proposed amount left as it is.
        c("cmdGrabar2").PerformClick()
    End Sub

    ' CobroCliente: the payment typed in the panel is saved as the receipt's payment line.
    <Fact>
    Public Sub CobroCliente_FormaDeCobroTecleada()
        Dim codCli, codCompro As Long, numVenta As String = ""
        Dim cv = Venta(codCli, codCompro, numVenta)
        Dim f = Pantalla(codCli, codCompro, "100000")
        ' Finally closes and disposes the form even when an assertion fails, so a failed test
        ' leaves no screen open.
        Try
            Cuota(f, codCompro, numVenta, "1", "100000")
            FormaTecleada(f, 100000D)
            f.Grabar()
            Assert.Equal("Registro guardado correctamente", f.WinPopup1.WinPopupMensaje)
            Dim cod = CLng(f.TextBox1.Text)
            ' One COBRANZASFACTURA row ties the receipt to the sale, since only instalment 1 was
            ' added.
            Assert.Equal(1, Contar("COBRANZASFACTURA WHERE CODCOBRANZA = " & cod & " AND CODVENTA = " & cv))
            Assert.Equal(1, Contar("COBRANZASFORMACOBRO WHERE CODCOBRANZA = " & cod & " AND CODFORCOBRO = 1 AND CODMONEDA = 1 AND IMPORTECOBRO = 100000"))
            ' 200000 - 100000 = 100000 is left across both instalments.
            Assert.Equal(100000D, Valor("SELECT SUM(SALDOCUOTA) FROM FACTURACOBRAR WHERE CODVENTA = " & cv))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' CobroAutomaticoCliente: the payment typed in the panel is saved with the spread instalments.
    <Fact>
    Public Sub CobroAutomatico_FormaDeCobroTecleada()
        Dim codCli, codCompro As Long, numVenta As String = ""
        Dim cv = Venta(codCli, codCompro, numVenta)
        Dim f = Sesion.Abrir(Of Stock.CobroAutomaticoCliente)()
        Try
            f.Nuevo()
            Dim hoy As String = Date.Today.ToString("dd/MM/yyyy")
            f.TextBox2.Text = "1" : f.TextBox2.Tag = 1
            f.TextBox3.Text = "C" & codCli : f.TextBox3.Tag = codCli
            f.TextBox4.Text = "F" & codCompro : f.TextBox4.Tag = codCompro
            f.TextBox5.Text = "RA" & codCli
            f.TextBox6.Text = "1" : f.TextBox6.Tag = 1
            f.TxtMoneda25.Text = "1" : f.TxtMoneda26.Text = "1"
            f.TextBox9.Text = hoy : f.TextBox30.Text = hoy
            f.TextBox10.Text = "1"
            f.TxtMoneda1.Text = "150000"
            ' As in CobroAutomaticoGrabado, the amount's handler runs before the payment line so
            ' the debits are loaded; FormaTecleada then expects the panel to propose the full
            ' 150000.
            Llamar(f, "TxtMoneda1_Validated")
            FormaTecleada(f, 150000D)
            f.Grabar()
            Assert.Equal("Registro guardado correctamente", f.WinPopup1.WinPopupMensaje)
            Dim cod = CLng(f.TextBox1.Text)
            ' There are two rows because 150000 reaches both instalments: 100000 to the first and
            ' 50000 to the second.
            Assert.Equal(2, Contar("COBRANZASFACTURA WHERE CODCOBRANZA = " & cod & " AND CODVENTA = " & cv))
            Assert.Equal(1, Contar("COBRANZASFORMACOBRO WHERE CODCOBRANZA = " & cod & " AND CODFORCOBRO = 1 AND CODMONEDA = 1 AND IMPORTECOBRO = 150000"))
            ' 200000 - 150000 = 50000.
            Assert.Equal(50000D, Valor("SELECT SUM(SALDOCUOTA) FROM FACTURACOBRAR WHERE CODVENTA = " & cv))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' CobroAutomaticoCliente: leaving the amount box empty loads no debits.
    <Fact>
    Public Sub CobroAutomatico_ImporteVacioNoCargaDebitos()
        Dim f = Sesion.Abrir(Of Stock.CobroAutomaticoCliente)()
        Try
            f.Nuevo()
            f.TxtMoneda1.Text = ""
            Llamar(f, "TxtMoneda1_Validated")
            ' detFactura is a private instance field and is read by reflection. If the name does
            ' not match, GetField returns Nothing and this line throws.
            Assert.Equal(0, CType(f.GetType().GetField("detFactura", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), DataTable).Rows.Count)
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' A payment form that TIPOFORMACOBRO does not hold is refused by both collection screens: Aceptar adds no line.
    <Fact>
    Public Sub Cobros_FormaDeCobroInexistenteNoSeAgrega()
        Dim a = Sesion.Abrir(Of Stock.CobroAutomaticoCliente)()
        ' Only the automatic screen needs its TxtMoneda25 set here; Pantalla already sets it for
        ' CobroCliente.
        a.Nuevo() : a.TxtMoneda25.Text = "1"
        ' Pantalla(0, 0, ...) gives a CobroCliente with no real customer or voucher. The same
        ' steps then run on each of the two screens.
        For Each f As Form In New Form() {Pantalla(0, 0, "100000"), a}
            Dim c = Function(nombre As String) As Object
                        Return f.Controls.Find(nombre, True)(0)
                    End Function
            ' "zzz" is refused by the lookup, while the currency and amounts are filled in
            ' directly below.
            c("TextBox51").Text = "zzz" : Llamar(f, "TextBox51_Validated")
            c("TextBox50").Text = "1" : c("TextBox50").Tag = 1
            c("TxtMoneda5").Text = "1" : c("TxtMoneda6").Text = "1" : c("TxtMoneda4").Text = "100000"
            c("cmdGrabar2").PerformClick()
            Assert.Equal("Ingrese Forma de Cobro", c("WinPopup1").WinPopupMensaje)
            ' No source was bound to the payment grid, so no line was added.
            Assert.Null(c("dgformas").DataSource)
            f.Dispose()
        Next
    End Sub

    ' CobroCliente: Aceptar on a payment line left without its amount asks for the amount.
    <Fact>
    Public Sub CobroCliente_FormaDeCobroSinImportePideImporte()
        Dim f = Pantalla(0, 0, "100000")
        Try
            f.TextBox51.Text = "EFE" : f.TextBox51.Tag = 1
            f.TextBox50.Text = "1" : f.TextBox50.Tag = 1
            f.TxtMoneda5.Text = "1" : f.TxtMoneda4.Text = ""
            f.cmdGrabar2.PerformClick()
            Assert.Equal("Ingrese Importe de Forma de Cobro", f.WinPopup1.WinPopupMensaje)
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' A promissory note's instalment, typed by the note's number, is collected as an invoice's:
    ' its balance falls, and the receipt shown again lists it.
    <Fact>
    Public Sub CobroCliente_CobraCuotaDePagare()
        Dim codCli, codCompro As Long, numVenta As String = ""
        ' The sale is built only for its customer and voucher type; its code is not kept.
        Venta(codCli, codCompro, numVenta)
        ' A promissory note of the same customer and voucher type, numbered "P" & key, with one
        ' instalment of 300000 due in 30 days. Sql runs the two inserts in order.
        Dim cp = Cod("PAGARE", "CODPAGARE")
        Sql("INSERT INTO PAGARE (CODPAGARE, NUMPAGARE, CODCOMPROBANTE, CODCLIENTE, CODMONEDA, COTIZACION1, CODEMPRESA) VALUES (" & cp & ", 'P" & cp & "', " & codCompro & ", " & codCli & ", 1, 1, 1)",
            "INSERT INTO PAGARECUOTAS (CODPAGARE, NUMEROCUOTA, IMPORTECUOTA, SALDO, FECHAVCTO, CODEMPRESA) VALUES (" & cp & ", 1, 300000, 300000, DATEADD(DAY, 30, GETDATE()), 1)")
        Dim f = Pantalla(codCli, codCompro, "120000")
        Try
            ' The note's number goes where Cuota types the sale number, so TextBox18_Validated has
            ' to find the note by it.
            Cuota(f, codCompro, "P" & cp, "1", "120000")
            Efectivo(f, "120000")
            f.Grabar()
            Assert.Equal("Registro guardado correctamente", f.WinPopup1.WinPopupMensaje)
            ' 300000 - 120000 = 180000.
            Assert.Equal(180000D, Valor("SELECT SALDO FROM PAGARECUOTAS WHERE CODPAGARE = " & cp & " AND NUMEROCUOTA = 1"))
            ' The payment is recorded in COBRANZASPAGARE with the 120000 paid, keyed by the
            ' receipt code in TextBox1.
            Assert.Equal(1, Contar("COBRANZASPAGARE WHERE CODCOBRANZA = " & f.TextBox1.Text & " AND CODPAGARE = " & cp & " AND IMPORTEPAGARE = 120000"))
            f.Cancelar()
            f.Ultimo()
            ' Once reloaded, the first instalment line shows the note's number in the NumVenta
            ' column.
            Assert.Equal("P" & cp, CType(f.dgFacturas.DataSource, DataTable).Rows(0)("NumVenta"))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub
End Class
