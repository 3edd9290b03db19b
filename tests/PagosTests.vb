Imports Xunit
Imports System.Windows.Forms
Imports System.Reflection

''' <summary>Supplier payments: a purchase with instalments owed, paid through Paganzas.</summary>
Public Class PagosTests
    ''' <summary>A supplier and a purchase of two instalments of 100000; gives CODCOMPRA.</summary>
    Private Shared Function Compra(ByRef codProv As Long, ByRef codCompro As Long, ByRef numCompra As String) As Long
        ' Every test that builds a purchase reaches the session through this call, so none of
        ' those tests starts it on its own.
        Sesion.Iniciar()
        ' The voucher type's code also becomes its number text, 'P' followed by the code, which is
        ' what Pantalla types into TextBox4 and Cuota into TextBox17.
        codCompro = Cod("TIPOCOMPROBANTE", "CODCOMPROBANTE")
        BD.ABD.Ejecutar("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, COMPRAS, CODEMPRESA) VALUES (" & codCompro & ", 'P" & codCompro & "', 'FACTURA COMPRA', 1, 1)")
        ' The supplier's number is 'PR' followed by its code, the text Pantalla later types into
        ' TextBox3 with the code in its Tag.
        codProv = Cod("PROVEEDOR", "CODPROVEEDOR")
        BD.ABD.Ejecutar("INSERT INTO PROVEEDOR (CODPROVEEDOR, NUMPROVEEDOR, APELLIDO, NOMBRE, CODEMPRESA) VALUES (" & codProv & ", 'PR" & codProv & "', 'ACME', 'ACME SA', 1)")
        Dim cc As Long = Cod("COMPRAS", "CODCOMPRA")
        ' Handed back through the ByRef parameter so Cuota can type it into TextBox18 as a user
        ' would.
        numCompra = "C" & cc
        ' TOTALCOMPRA is 200000, the sum of the two instalments of 100000 inserted below.
        BD.ABD.Ejecutar("INSERT INTO COMPRAS (CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, FECHACOMPRA, TOTALCOMPRA, MODALIDADPAGO, CODEMPRESA) VALUES (" & cc & ", '" & numCompra & "', " & codCompro & ", 1, " & codProv & ", 1, GETDATE(), 200000, 1, 1)")
        For i As Integer = 1 To 2
            ' Instalment i falls due 30 × i days from today, 30 days for the first and 60 for the
            ' second, so the first is the older; SALDOCUOTA starts equal to IMPORTECUOTA, and each
            ' test measures payments against that 100000.
            BD.ABD.Ejecutar("INSERT INTO FACTURAPAGAR (CODCOMPRA, NUMEROCUOTA, CODPROVEEDOR, CODMONEDA, IMPORTECUOTA, SALDOCUOTA, FECHAVENCIMIENTO, CODEMPRESA) VALUES (" & cc & ", " & i & ", " & codProv & ", 1, 100000, 100000, DATEADD(DAY, " & 30 * i & ", GETDATE()), 1)")
        Next
        ' Payment type 1 is inserted only when it is missing, so later runs on the same database
        ' find it already there; the tests refer to it as 'EFE' with Tag 1.
        If CLng(Sesion.Consultar("SELECT COUNT(*) FROM TIPOPAGO WHERE CODTIPOPAGO = 1")) = 0 Then
            BD.ABD.Ejecutar("INSERT INTO TIPOPAGO (CODTIPOPAGO, NUMTIPOPAGO, DESTIPOPAGO, CODEMPRESA) VALUES (1, 'EFE', 'EFECTIVO', 1)")
        End If
        ' The purchase code is what the asserts use to read FACTURAPAGAR back.
        Return cc
    End Function

    ''' <summary>
    ''' Opens a Paganzas form in new mode and fills its header for the given supplier and voucher
    ''' type; importe is the receipt total that the invoice lines must match when Grabar runs.
    ''' </summary>
    Private Shared Function Pantalla(ByVal codProv As Long, ByVal codCompro As Long, ByVal importe As String) As Stock.Paganzas
        Dim f = Sesion.Abrir(Of Stock.Paganzas)()
        f.Nuevo()
        ' The payment date is today, written day first.
        Dim hoy As String = Date.Today.ToString("dd/MM/yyyy")
        f.TextBox2.Text = "1" : f.TextBox2.Tag = 1
        f.TextBox3.Text = "PR" & codProv : f.TextBox3.Tag = codProv
        f.TextBox4.Text = "P" & codCompro : f.TextBox4.Tag = codCompro
        f.TextBox5.Text = "OP" & codProv
        f.TextBox6.Text = "1" : f.TextBox6.Tag = 1
        f.TxtMoneda25.Text = "1" : f.TxtMoneda26.Text = "1"
        f.TxtMoneda1.Text = importe
        f.TextBox9.Text = hoy
        f.CheckedListBox1.SelectedIndex = 0
        Return f
    End Function

    ''' <summary>
    ''' The Validated handlers run in the order a user would trigger them: purchase number first,
    ''' then instalment number; only then is the amount typed and the line added.
    ''' </summary>
    Private Shared Sub Cuota(ByVal f As Stock.Paganzas, ByVal codCompro As Long, ByVal numCompra As String, ByVal cuota As String, ByVal importe As String)
        f.TextBox17.Text = "P" & codCompro : f.TextBox17.Tag = codCompro
        f.TextBox18.Text = numCompra
        ' Setting Text does not raise Validated in Windows Forms, so the handler is called by
        ' name.
        Llamar(f, "TextBox18_Validated")
        f.TextBox19.Text = cuota
        Llamar(f, "TextBox19_Validated")
        f.TxtMoneda9.Text = importe
        f.AgregarFactura()
        ' TotalFacturas is not public, so it is invoked through reflection with NonPublic and
        ' Instance after every added line.
        f.GetType().GetMethod("TotalFacturas", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
    End Sub

    ' A payment of 150000 settles instalment 1 and 50000 of instalment 2: the balances go down.
    <Fact>
    Public Sub Paganzas_PagaCuotasYBajaSaldo()
        ' The lines pay 100000 of instalment 1 and 50000 of instalment 2, 150000 in all, equal to
        ' the receipt total; the balances become 100000 − 100000 = 0 and 100000 − 50000 = 50000.
        Dim codProv, codCompro As Long, numCompra As String = ""
        Dim cc = Compra(codProv, codCompro, numCompra)
        Dim f = Pantalla(codProv, codCompro, "150000")
        Cuota(f, codCompro, numCompra, "1", "100000")
        Cuota(f, codCompro, numCompra, "2", "50000")
        ' One cash payment form: 'EFE' with Tag 1 is the TIPOPAGO row that Compra makes sure
        ' exists.
        f.TextBox51.Text = "EFE" : f.TextBox51.Tag = 1
        f.TextBox50.Text = "1" : f.TextBox50.Tag = 1
        f.TxtMoneda5.Text = "1" : f.TxtMoneda6.Text = "1"
        ' The payment form's amount matches the receipt total of 150000.
        f.TxtMoneda4.Text = "150000"
        f.AgregarFP()
        f.Grabar()
        Assert.Equal("Registro guardado correctamente", f.WinPopup1.WinPopupMensaje)
        ' After saving, TextBox1 holds the code that the asserts look up as CODPAGANZAS.
        Dim cod = CLng(f.TextBox1.Text)
        Assert.Equal(0D, CDec(Sesion.Consultar("SELECT SALDOCUOTA FROM FACTURAPAGAR WHERE CODCOMPRA = " & cc & " AND NUMEROCUOTA = 1")))
        Assert.Equal(50000D, CDec(Sesion.Consultar("SELECT SALDOCUOTA FROM FACTURAPAGAR WHERE CODCOMPRA = " & cc & " AND NUMEROCUOTA = 2")))
        Assert.Equal(codProv, CLng(Sesion.Consultar("SELECT CODPROVEEDOR FROM PAGANZAS WHERE CODPAGANZAS = " & cod)))
        f.Dispose()
    End Sub

    ' Invoices that do not add up to the payment are refused and nothing is saved.
    <Fact>
    Public Sub Paganzas_TotalDistintoNoGraba()
        Dim codProv, codCompro As Long, numCompra As String = ""
        Dim cc = Compra(codProv, codCompro, numCompra)
        Dim f = Pantalla(codProv, codCompro, "150000")
        ' Only instalment 1 is entered: 100000 against a receipt of 150000, which leaves it 50000
        ' short.
        Cuota(f, codCompro, numCompra, "1", "100000")
        f.TextBox51.Text = "EFE" : f.TextBox51.Tag = 1
        f.TextBox50.Text = "1" : f.TextBox50.Tag = 1
        f.TxtMoneda5.Text = "1" : f.TxtMoneda6.Text = "1"
        f.TxtMoneda4.Text = "150000"
        f.AgregarFP()
        f.Grabar()
        Assert.Equal("Total de Comprobantes a pagar es distinto al importe Total del recibo", f.WinPopup1.WinPopupMensaje)
        ' Both instalments still owe 100000 each, 200000 in all, so the refused save left
        ' FACTURAPAGAR unchanged.
        Assert.Equal(200000D, CDec(Sesion.Consultar("SELECT SUM(SALDOCUOTA) FROM FACTURAPAGAR WHERE CODCOMPRA = " & cc)))
        f.Dispose()
    End Sub
    ''' <summary>A new automatic payment of 150000 in cash to a new purchase's supplier, saved; the form stays open.</summary>
    Private Shared Function PagoAutomaticoGrabado(ByRef cc As Long) As Stock.PagoAutomaticoProveedor
        ' No invoice lines are entered: only the amount is given, and its Validated handler is
        ' left to pick the instalments.
        Dim codProv, codCompro As Long, numCompra As String = ""
        cc = Compra(codProv, codCompro, numCompra)
        Dim f = Sesion.Abrir(Of Stock.PagoAutomaticoProveedor)()
        f.Nuevo()
        f.TextBox2.Text = "1" : f.TextBox2.Tag = 1
        f.TextBox3.Text = "PR" & codProv : f.TextBox3.Tag = codProv
        f.TextBox4.Text = "P" & codCompro : f.TextBox4.Tag = codCompro
        f.TextBox5.Text = "OA" & codProv
        f.TextBox6.Text = "1" : f.TextBox6.Tag = 1
        f.TxtMoneda25.Text = "1" : f.TxtMoneda26.Text = "1"
        f.TextBox9.Text = Date.Today.ToString("dd/MM/yyyy")
        f.TxtMoneda1.Text = "150000"
        ' The handler runs by name with the amount already in the box; the spreading over
        ' instalments is expected from here, before any payment form is added.
        Llamar(f, "TxtMoneda1_Validated")
        f.TextBox51.Text = "EFE" : f.TextBox51.Tag = 1
        f.TextBox50.Text = "1" : f.TextBox50.Tag = 1
        f.TxtMoneda5.Text = "1" : f.TxtMoneda6.Text = "1"
        f.TxtMoneda4.Text = "150000"
        f.AgregarFP()
        f.Grabar()
        ' The form is returned still open so callers can read its message or go on browsing and
        ' modifying.
        Return f
    End Function
    ' The automatic payment spreads 150000 over the oldest instalments: the first is paid, the second keeps 50000.
    <Fact>
    Public Sub PagoAutomatico_RepartePorVencimiento()
        Dim cc As Long
        Dim f = PagoAutomaticoGrabado(cc)
        Assert.Equal("Registro guardado correctamente", f.WinPopup1.WinPopupMensaje)
        ' 150000 goes over the two instalments by due date: the 30-day one takes 100000 and is
        ' paid off, and the 60-day one takes the remaining 50000 and keeps 50000.
        Assert.Equal(0D, CDec(Sesion.Consultar("SELECT SALDOCUOTA FROM FACTURAPAGAR WHERE CODCOMPRA = " & cc & " AND NUMEROCUOTA = 1")))
        Assert.Equal(50000D, CDec(Sesion.Consultar("SELECT SALDOCUOTA FROM FACTURAPAGAR WHERE CODCOMPRA = " & cc & " AND NUMEROCUOTA = 2")))
        f.Dispose()
    End Sub
    ' An automatic payment shown again, Modificar and Grabar: it is not refused as existing, the form goes back to browsing.
    <Fact>
    Public Sub PagoAutomatico_ModificarNoLoRechazaComoExistente()
        ' A literal passed to a ByRef parameter is passed as a temporary, so the purchase code is
        ' discarded; this test needs only the saved form.
        Dim f = PagoAutomaticoGrabado(0)
        f.Ultimo()
        f.Modificar()
        f.Grabar()
        ' Only the duplicate message is ruled out; the disabled save button checked below is the
        ' positive check.
        Assert.NotEqual("Comprobante ya Existe", f.WinPopup1.WinPopupMensaje)
        Assert.False(f.cmdGrabar.Enabled)
        f.Dispose()
    End Sub
    ' A saved payment shown again (Ultimo) brings back its supplier, amount, instalments and payment form.
    <Fact>
    Public Sub Paganzas_UltimoMuestraElPagoGuardado()
        Dim codProv, codCompro As Long, numCompra As String = ""
        Dim cc = Compra(codProv, codCompro, numCompra)
        Dim f = Pantalla(codProv, codCompro, "100000")
        Cuota(f, codCompro, numCompra, "1", "100000")
        f.TextBox51.Text = "EFE" : f.TextBox51.Tag = 1
        f.TextBox50.Text = "1" : f.TextBox50.Tag = 1
        f.TxtMoneda5.Text = "1" : f.TxtMoneda6.Text = "1"
        f.TxtMoneda4.Text = "100000"
        f.AgregarFP()
        f.Grabar()
        ' The code is read before Cancelar so it can be compared once Ultimo has loaded the last
        ' payment.
        Dim cod = f.TextBox1.Text
        f.Cancelar()
        f.Ultimo()
        ' The shown code is trimmed before comparing, as the box may hold it padded.
        Assert.Equal(cod, f.TextBox1.Text.Trim)
        Assert.Equal("PR" & codProv, f.TextBox3.Text)
        Assert.Equal(100000D, CDec(f.TxtMoneda1.Text))
        ' One invoice line and one payment form, as they were entered before saving.
        Assert.Equal(1, CType(f.dgFacturas.DataSource, DataTable).Rows.Count)
        Assert.Equal(1, CType(f.dgformas.DataSource, DataTable).Rows.Count)
        f.Dispose()
    End Sub

    ' A saved payment shown again, Modificar and Grabar: it is not refused as existing, the form goes back to browsing.
    <Fact>
    Public Sub Paganzas_ModificarNoLoRechazaComoExistente()
        Dim codProv, codCompro As Long, numCompra As String = ""
        ' The purchase code is not needed here; only the supplier and voucher codes are.
        Compra(codProv, codCompro, numCompra)
        Dim f = Pantalla(codProv, codCompro, "100000")
        Cuota(f, codCompro, numCompra, "1", "100000")
        f.TextBox51.Text = "EFE" : f.TextBox51.Tag = 1
        f.TextBox50.Text = "1" : f.TextBox50.Tag = 1
        f.TxtMoneda5.Text = "1" : f.TxtMoneda6.Text = "1"
        f.TxtMoneda4.Text = "100000"
        f.AgregarFP()
        f.Grabar()
        ' Unlike the test above, Ultimo follows Grabar directly, with no Cancelar between them.
        f.Ultimo()
        f.Modificar()
        f.Grabar()
        Assert.NotEqual("Comprobante ya Existe", f.WinPopup1.WinPopupMensaje)
        Assert.False(f.cmdGrabar.Enabled)
        f.Dispose()
    End Sub

    ' A line clicked and saved again keeps its own purchase: each instalment paid is the one entered.
    <Fact>
    Public Sub Paganzas_LineaEditadaConservaSuCompra()
        Dim codProv, codCompro As Long, numCompra As String = ""
        Dim cc = Compra(codProv, codCompro, numCompra)
        ' A second purchase of the same supplier and voucher type, with a single instalment of
        ' 100000.
        Dim cc2 As Long = Cod("COMPRAS", "CODCOMPRA")
        Sql("INSERT INTO COMPRAS (CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, FECHACOMPRA, TOTALCOMPRA, MODALIDADPAGO, CODEMPRESA) VALUES (" & cc2 & ", 'C" & cc2 & "', " & codCompro & ", 1, " & codProv & ", 1, GETDATE(), 100000, 1, 1)",
            "INSERT INTO FACTURAPAGAR (CODCOMPRA, NUMEROCUOTA, CODPROVEEDOR, CODMONEDA, IMPORTECUOTA, SALDOCUOTA, FECHAVENCIMIENTO, CODEMPRESA) VALUES (" & cc2 & ", 1, " & codProv & ", 1, 100000, 100000, DATEADD(DAY, 30, GETDATE()), 1)")
        Dim f = Pantalla(codProv, codCompro, "150000")
        Cuota(f, codCompro, numCompra, "1", "100000")
        ' The second line pays 50000 of the second purchase, so the lines total 150000.
        Cuota(f, codCompro, "C" & cc2, "1", "50000")
        ' These are the cell bounds of row 0, column 0; the click lands 2 pixels inside them so
        ' the grid hits that cell.
        Dim celda = f.dgFacturas.GetCellBounds(0, 0)
        Llamar(f, "dgFacturas_MouseUp", f.dgFacturas, New MouseEventArgs(MouseButtons.Left, 1, celda.X + 2, celda.Y + 2, 0))
        Llamar(f, "CmdGrabar1_Click")
        f.TextBox51.Text = "EFE" : f.TextBox51.Tag = 1
        f.TextBox50.Text = "1" : f.TextBox50.Tag = 1
        f.TxtMoneda5.Text = "1" : f.TxtMoneda6.Text = "1"
        f.TxtMoneda4.Text = "150000"
        f.AgregarFP()
        f.Grabar()
        Assert.Equal("Registro guardado correctamente", f.WinPopup1.WinPopupMensaje)
        ' cc's instalment is paid off (0), and cc2's instalment keeps 100000 − 50000 = 50000.
        Assert.Equal(0D, Valor("SELECT SALDOCUOTA FROM FACTURAPAGAR WHERE CODCOMPRA = " & cc & " AND NUMEROCUOTA = 1"))
        Assert.Equal(50000D, Valor("SELECT SALDOCUOTA FROM FACTURAPAGAR WHERE CODCOMPRA = " & cc2 & " AND NUMEROCUOTA = 1"))
        f.Dispose()
    End Sub

    ' A payment form loaded with its amount left empty asks for the amount.
    <Fact>
    Public Sub Paganzas_FormaPagoSinImportePideImporte()
        ' Codes 1 and 1 are typed without building a purchase; the test stops at the payment-form
        ' check and saves nothing.
        Dim f = Pantalla(1, 1, "100000")
        f.TextBox51.Text = "EFE" : f.TextBox51.Tag = 1
        f.TextBox50.Text = "1" : f.TextBox50.Tag = 1
        f.TxtMoneda5.Text = "1" : f.TxtMoneda6.Text = "1"
        f.TxtMoneda4.Text = ""
        ' The load button's handler runs with TxtMoneda4 empty.
        Llamar(f, "CmdCargar1_Click")
        Assert.Equal("Ingrese Importe de Forma de Pago", f.WinPopup1.WinPopupMensaje)
        f.Dispose()
    End Sub

    ' Leaving the automatic payment's amount box empty asks for the amount.
    <Fact>
    Public Sub PagoAutomatico_ImporteVacioPideImporte()
        Dim f = Sesion.Abrir(Of Stock.PagoAutomaticoProveedor)()
        f.Nuevo()
        f.TextBox51.Text = "EFE" : f.TextBox51.Tag = 1
        f.TextBox50.Text = "1" : f.TextBox50.Tag = 1
        f.TxtMoneda5.Text = "1" : f.TxtMoneda6.Text = "1"
        f.TxtMoneda4.Text = ""
        ' The amount box's Validated handler runs on the empty text.
        Llamar(f, "TxtMoneda4_Validated")
        Assert.Equal("Ingrese Importe", f.WinPopup1.WinPopupMensaje)
        f.Dispose()
    End Sub
End Class
