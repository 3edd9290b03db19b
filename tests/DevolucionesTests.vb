Imports Xunit
Imports System.Windows.Forms

Public Class DevolucionesTests
    ''' <summary>
    ''' Each fixture multiplies a five-digit draw by 10, so n ends in 0. The offsets used from it
    ''' (n+1, n+2, n+3, n+5) therefore never reach another draw's n. For example, 12345 gives n
    ''' 123450, products 123451 and 123452, and invoice type 123455.
    ''' </summary>
    Private Shared ReadOnly azar As New Random

    ' Voiding a return marks it voided and takes its returned units out of the branch's stock.
    <Fact>
    Public Sub AnularDevolucion_MarcaAnuladaYDescuentaStock()
        Sesion.Iniciar()
        Dim n As Integer = azar.Next(10000, 99999) * 10
        ' The rows are written straight to the tables: a credit-note type, a customer, two
        ' products holding 10 units each, and a return n with lines of p+1 units. That is 2 units
        ' for n+1 and 3 for n+2.
        Sql("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, CODEMPRESA) VALUES (" & n & ", 'NC" & n & "', 'NOTA CREDITO', 1)")
        Sql("INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, APELLIDO, FECHAINGRESO, CODEMPRESA) VALUES (" & n & ", '" & n & "', 'CLIENTE', GETDATE(), 1)")
        For p As Integer = 1 To 2
            Sql("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODLINEA, FECHAINGRESO, CODEMPRESA) VALUES (" & n + p & ", 'D" & n + p & "', 'PRODUCTO " & p & "', " & n & ", GETDATE(), 1)")
            Sql("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, CODEMPRESA) VALUES (" & n + p & ", 1, 10, 1)")
            Sql("INSERT INTO DEVOLUCIONDETALLE (CODDEVOLUCION, LINEA, CODPRODUCTO, CODSUCURSAL, CANTIDADDEVOLUCION, CODEMPRESA) VALUES (" & n & ", " & p & ", " & n + p & ", 1, " & p + 1 & ", 1)")
        Next
        Sql("INSERT INTO DEVOLUCION (CODDEVOLUCION, NUMDEVOLUCION, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODMONEDA, FECHADEVOLUCION, TOTALDEVOLUCION, CODEMPRESA) VALUES (" & _
            n & ", 'NC-" & n & "', " & n & ", 1, " & n & ", 1, GETDATE(), 5000, 1)")
        Dim f = Sesion.Abrir(Of Stock.AnularDevolucionVenta)()
        f.TextBox3.Text = "NC" & n
        ' The Validated handlers are private, so they are invoked by reflection with the form as
        ' sender. Setting Text alone does not raise Validated, so each handler is called right
        ' after its box is filled.
        f.GetType().GetMethod("TextBox3_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {f, EventArgs.Empty})
        f.TextBox4.Text = "NC-" & n
        f.GetType().GetMethod("TextBox4_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {f, EventArgs.Empty})
        ' PerformClick runs the void synchronously, so the database can be checked immediately
        ' afterwards.
        f.cmdAnular.PerformClick()
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT ESTADO FROM DEVOLUCION WHERE CODDEVOLUCION = " & n)))
        ' Voiding takes the returned units back out of stock: 10 - 2 = 8 for n+1 and 10 - 3 = 7
        ' for n+2.
        Assert.Equal(8D, CDec(Sesion.Consultar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & n + 1)))
        Assert.Equal(7D, CDec(Sesion.Consultar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & n + 2)))
        f.Close()
    End Sub
    ''' <summary>
    ''' Finds a member by name, public or not, trying a property first and then a field. A name
    ''' matching neither makes GetField return Nothing, and the call throws. The result is an
    ''' Object, so callers reach .Text and methods through late binding.
    ''' </summary>
    Private Shared Function C(ByVal f As Object, ByVal nombre As String) As Object
        Const b As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        Dim pr = f.GetType().GetProperty(nombre, b)
        Return If(pr IsNot Nothing, pr.GetValue(f, Nothing), f.GetType().GetField(nombre, b).GetValue(f))
    End Function

    ' A customer with a seller whose credit-note range is valid, two products in stock 10 each, and a sale of 3 and 2 of them
    ' (gravada: taxed at the default rate, 10%).
    Private Shared Function Venta(Optional ByVal gravada As Boolean = False) As Integer
        ' Builds two voucher types: the credit note at code n, and the invoice at n+5 numbered
        ' "FV" & n. It also builds a seller whose note range runs 1 to 999999 with ULTIMO 10 and
        ' stays valid for a year, plus a customer tied to that seller.
        Dim n As Integer = azar.Next(10000, 99999) * 10
        Sql("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, CODEMPRESA) VALUES (" & n & ", 'NC" & n & "', 'NOTA CREDITO', 1)")
        Sql("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, CODEMPRESA) VALUES (" & n + 5 & ", 'FV" & n & "', 'FACTURA', 1)")
        Sql("INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, CODSUCURSALPERTENECE, CODEMPRESA) VALUES (" & n & ", 'V" & n & "', 'VENDEDOR', 1, 1)")
        Sql("INSERT INTO RANGOVENDEDOR (CODVENDEDOR, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, PUNTOEXPEDISION, NROTIMBRADO, FECHAVALIDEZ, CODEMPRESA) VALUES (" & n & ", " & n & ", 1, 999999, 10, '1', 'T" & n & "', DATEADD(DAY, 365, GETDATE()), 1)")
        Sql("INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, APELLIDO, NOMBRE, CODVENDEDOR, FECHAINGRESO, CODEMPRESA) VALUES (" & n & ", '" & n & "', 'CLIENTE', 'DEVOLUCION', " & n & ", GETDATE(), 1)")
        ' The sale "FV-" & n totals 5000. Its lines are 4 - p units at 1000 each, all exempt: 3
        ' units (3000) of n+1 and 2 units (2000) of n+2.
        Sql("INSERT INTO VENTAS (CODVENTA, NUMVENTA, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODMONEDA, FECHAVENTA, TOTALVENTA, CODEMPRESA) VALUES (" & n & ", 'FV-" & n & "', " & n + 5 & ", 1, " & n & ", " & n & ", 1, GETDATE(), 5000, 1)")
        For p As Integer = 1 To 2
            Sql("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODLINEA, FECHAINGRESO, CODEMPRESA) VALUES (" & n + p & ", 'D" & n + p & "', 'PRODUCTO " & p & "', " & n & ", GETDATE(), 1)")
            Sql("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, CODEMPRESA) VALUES (" & n + p & ", 1, 10, 1)")
            Sql("INSERT INTO VENTASDETALLE (CODVENTA, LINEA, CODPRODUCTO, CODSUCURSAL, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, EXENTA, CODEMPRESA) VALUES (" & _
                n & ", " & p & ", " & n + p & ", 1, 1, " & 4 - p & ", 1000, 1000, 1000, " & (4 - p) * 1000 & ", 1)")
        Next
        ' A priority-1 rate at 10% with coefficient 1.1 is created only when none exists. The
        ' products of line n then take the highest priority-1 code, and each sale line moves its
        ' exempt amount to taxed at 10%. The total stays at 5000.
        If gravada Then
            If Valor("SELECT COUNT(*) FROM IVA WHERE PRIORIDAD = 1 AND CODEMPRESA = 1") = 0 Then
                Sql("INSERT INTO IVA (CODIVA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD, CODEMPRESA) VALUES (" & Cod("IVA", "CODIVA") & ", 'D" & n & "', 'IVA 10', 10, 1.1, 1, 1)")
            End If
            Sql("UPDATE PRODUCTOS SET CODIVA = (SELECT MAX(CODIVA) FROM IVA WHERE PRIORIDAD = 1 AND CODEMPRESA = 1) WHERE CODLINEA = " & n, _
                "UPDATE VENTASDETALLE SET PORIVA = 10, GRAVADA = EXENTA, EXENTA = 0 WHERE CODVENTA = " & n)
        End If
        Return n
    End Function

    ' Fills a new return for the sale n and its two products, as a user types it.
    Private Shared Function Cargar(ByVal f As Object, ByVal n As Integer) As Object
        ' These are shared on Principal and set before Nuevo, so the working period spans every
        ' date these fixtures create with GETDATE.
        Stock.Principal.PERIODO1 = "01/01/2000"
        Stock.Principal.PERIODO2 = "31/12/2099"
        ' The steps follow a user's typing order: New, customer, note type, the TextBox13 handler
        ' with nothing typed, invoice type, invoice number, then each product's barcode followed
        ' by agregarDetalle to add its line.
        CType(C(f, "cmdNuevo"), Button).PerformClick()
        C(f, "TextBox2").Text = CStr(n) : Llamar(f, "TextBox2_Validated")
        C(f, "TextBox3").Text = "NC" & n : Llamar(f, "TextBox3_Validated")
        Llamar(f, "TextBox13_Validated")
        C(f, "TextBox8").Text = "FV" & n : Llamar(f, "TextBox8_Validated")
        C(f, "TextBox7").Text = "FV-" & n : Llamar(f, "TextBox7_Validated")
        For p As Integer = 1 To 2
            C(f, "TextBox9").Text = "D" & n + p : Llamar(f, "TextBox9_Validated")
            f.agregarDetalle()
        Next
        Return f
    End Function

    ' Returning what was sold puts the units back in stock and saves the return against the sale.
    <Fact>
    Public Sub Devolucion_DevuelveVentaYRepone()
        Sesion.Iniciar()
        Dim n As Integer = Venta()
        Dim f = Cargar(Sesion.Abrir(Of Stock.Devolucion)(), n)
        ' The answer is arranged before the click because PerformClick runs the whole save before
        ' returning.
        Sesion.Responder(DialogResult.No)
        CType(C(f, "cmdGrabar"), Button).PerformClick()
        ' ISNULL gives 0 when nothing was saved. The next assertion then fails with the screen's
        ' popup, labels, tags and totals as its message, rather than with a cast error on a null.
        Dim cod As Integer = CInt(Sesion.Consultar("SELECT ISNULL(MAX(CODDEVOLUCION), 0) FROM DEVOLUCION WHERE CODVENTA = " & n))
        Assert.True(cod > 0, C(f, "WinPopup1").WinPopupMensaje & " | " & C(f, "Label61").Text & " | " & CStr(C(f, "TextBox2").Tag) & " | " & CStr(C(f, "TextBox7").Tag) & " | " & C(f, "TxtMoneda12").Text & " | " & C(f, "TxtMoneda1").Text & " | " & C(f, "TextBox1").Text)
        ' The seller's ULTIMO was 10, so this note takes 11. It is zero-padded to seven digits
        ' after the six-character prefix, and ULTIMO then reads 11.
        Assert.Equal("001001" & "0000011", CStr(Sesion.Consultar("SELECT NUMDEVOLUCION FROM DEVOLUCION WHERE CODDEVOLUCION = " & cod)).Trim)
        Assert.Equal(2, CInt(Sesion.Consultar("SELECT COUNT(*) FROM DEVOLUCIONDETALLE WHERE CODDEVOLUCION = " & cod)))
        Assert.Equal(11, CInt(Sesion.Consultar("SELECT ULTIMO FROM RANGOVENDEDOR WHERE CODVENDEDOR = " & n)))
        ' Returning restocks what was sold: 10 + 3 = 13 for n+1 and 10 + 2 = 12 for n+2.
        Assert.Equal(13D, CDec(Sesion.Consultar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & n + 1)))
        Assert.Equal(12D, CDec(Sesion.Consultar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & n + 2)))
        ' ImpDevolucion is reached by late binding and returns the print data set, which holds the
        ' saved header total and both lines.
        Dim ds As DataSet = f.ImpDevolucion()
        Assert.Equal(5000D, CDec(ds.Tables("DEVOLUCION").Rows(0)("TOTALDEVOLUCION")))
        Assert.Equal(2, ds.Tables("DEVOLUCIONDETALLE").Rows.Count)
        f.Close()
    End Sub

    ' DevolucionTORVELIX saves the same return of a sale.
    <Fact>
    Public Sub DevolucionTorvelix_DevuelveVentaYRepone()
        Sesion.Iniciar()
        Dim n As Integer = Venta()
        Dim f = Cargar(Sesion.Abrir(Of Stock.DevolucionTORVELIX)(), n)
        Sesion.Responder(DialogResult.No)
        Try
            CType(C(f, "cmdGrabar"), Button).PerformClick()
        Catch ex As NullReferenceException When ex.StackTrace.Contains("DataGrid.OnLeave")
            ' Mono's DataGrid throws when it loses the focus after the save cleared its rows (Nuevo); the save is done by then.
        End Try
        Dim cod As Integer = CInt(Sesion.Consultar("SELECT ISNULL(MAX(CODDEVOLUCION), 0) FROM DEVOLUCION WHERE CODVENTA = " & n))
        Assert.True(cod > 0, C(f, "WinPopup1").WinPopupMensaje & " | " & C(f, "Label61").Text & " | " & CStr(C(f, "TextBox7").Tag) & " | " & C(f, "TxtMoneda12").Text)
        Assert.Equal(5000D, CDec(Sesion.Consultar("SELECT TOTALDEVOLUCION FROM DEVOLUCION WHERE CODDEVOLUCION = " & cod)))
        Assert.Equal(13D, CDec(Sesion.Consultar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & n + 1)))
        Assert.Equal(12D, CDec(Sesion.Consultar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & n + 2)))
        f.Close()
    End Sub

    ' A product that is not in the sale is refused, and a return without lines is not saved.
    <Fact>
    Public Sub Devolucion_ProductoFueraDeLaVenta_NoGraba()
        Sesion.Iniciar()
        Dim n As Integer = Venta()
        Stock.Principal.PERIODO1 = "01/01/2000"
        Stock.Principal.PERIODO2 = "31/12/2099"
        Dim f = Sesion.Abrir(Of Stock.Devolucion)()
        f.cmdNuevo.PerformClick()
        f.TextBox2.Text = CStr(n) : Llamar(f, "TextBox2_Validated")
        f.TextBox3.Text = "NC" & n : Llamar(f, "TextBox3_Validated")
        Llamar(f, "TextBox13_Validated")
        f.TextBox8.Text = "FV" & n : Llamar(f, "TextBox8_Validated")
        f.TextBox7.Text = "FV-" & n : Llamar(f, "TextBox7_Validated")
        ' This product is inserted after the sale is loaded into the screen, under line n but with
        ' no sale line. Validating its barcode is therefore refused.
        Sql("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODLINEA, FECHAINGRESO, CODEMPRESA) VALUES (" & n + 3 & ", 'D" & n + 3 & "', 'NO VENDIDO', " & n & ", GETDATE(), 1)")
        f.TextBox9.Text = "D" & n + 3 : Llamar(f, "TextBox9_Validated")
        Assert.Equal("Este producto no se encuentra en la venta especificada...!", f.WinPopup1.WinPopupMensaje)
        Sesion.Responder(DialogResult.No)
        ' With no lines added, the save stops with a message and writes no DEVOLUCION row for the
        ' sale.
        f.cmdGrabar.PerformClick()
        Assert.Contains("no contiene lineas de Detalle", f.WinPopup1.WinPopupMensaje)
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM DEVOLUCION WHERE CODVENTA = " & n)))
        f.Close()
    End Sub

    ' Applied to a credit sale, the return pays its amount off the invoice through an automatic receipt.
    <Fact>
    Public Sub Devolucion_AplicaALaFacturaACredito()
        Sesion.Iniciar()
        Dim n As Integer = Venta()
        ' The sale is switched to MODALIDADPAGO 1 and given one instalment of 8000 still owing.
        Sql("UPDATE VENTAS SET MODALIDADPAGO = 1 WHERE CODVENTA = " & n)
        Sql("INSERT INTO FACTURACOBRAR (CODVENTA, NUMEROCUOTA, CODCLIENTE, CODMONEDA, IMPORTECUOTA, SALDOCUOTA, FECHAVENCIMIENTO, CODEMPRESA) VALUES (" & n & ", 1, " & n & ", 1, 8000, 8000, GETDATE(), 1)")
        Dim f = Cargar(Sesion.Abrir(Of Stock.Devolucion)(), n)
        Sesion.Responder(DialogResult.No)
        ' Confirms the message window that opens during the save. The return of 5000 then leaves
        ' 8000 - 5000 = 3000 on the instalment.
        Sesion.AlAbrir("frmMensaje", Sub(m) CType(m, Stock.frmMensaje).cmdSi.PerformClick())
        CType(C(f, "cmdGrabar"), Button).PerformClick()
        Assert.Equal(3000D, CDec(Sesion.Consultar("SELECT SALDOCUOTA FROM FACTURACOBRAR WHERE CODVENTA = " & n)))
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT COUNT(*) FROM DEVOLUCION WHERE CODVENTA = " & n)))
        f.Close()
    End Sub

    ' The screen as the menu's "Devolución con Aplicación por Factura" opens it, with a return of sale n's products keyed
    ' without the invoice, for its customer, who owes its first instalment (8000).
    Private Shared Function SinFactura(Of T As {Form, New})(ByVal n As Integer) As Form
        ' Unlike Cargar, this path types no invoice. Quantities (3 and 2) and the price 1000 go
        ' straight into the line boxes, so the lines still total 5000.
        Sql("INSERT INTO FACTURACOBRAR (CODVENTA, NUMEROCUOTA, CODCLIENTE, CODMONEDA, IMPORTECUOTA, SALDOCUOTA, FECHAVENCIMIENTO, CODEMPRESA) VALUES (" & n & ", 1, " & n & ", 1, 8000, 8000, GETDATE(), 1)")
        Dim f As New T
        ' The Tag is set before Show, just as the menu would set it. The form is shown directly
        ' and then left to settle with Esperar.
        f.Tag = "AplicaciónFactura"
        f.Show()
        Sesion.Esperar()
        Stock.Principal.PERIODO1 = "01/01/2000"
        Stock.Principal.PERIODO2 = "31/12/2099"
        CType(C(f, "cmdNuevo"), Button).PerformClick()
        C(f, "TextBox2").Text = CStr(n) : Llamar(f, "TextBox2_Validated")
        C(f, "TextBox3").Text = "NC" & n : Llamar(f, "TextBox3_Validated")
        Llamar(f, "TextBox13_Validated")
        C(f, "TxtMoneda1").Text = "1" : C(f, "TxtMoneda2").Text = "1"
        For p As Integer = 1 To 2
            C(f, "TextBox9").Text = "D" & n + p : Llamar(f, "TextBox9_Validated")
            C(f, "TxtMoneda3").Text = CStr(4 - p) : C(f, "TxtMoneda4").Text = "1000"
            ' f is typed as Form, so CObj makes agregarDetalle a late-bound call.
            CObj(f).agregarDetalle()
        Next
        Return f
    End Function

    ' A return applied by Factura as the user does it in the receipt: Débitos, the instalment keyed and added with Enter,
    ' Grabar, and the receipt closed (its close box calls Close): it closes, and the return finishes and is saved.
    <Fact>
    Public Sub DevolucionesPorFactura_CobroCerradoPorElUsuario()
        ' Both screens run the same steps through delegates to the generic opener, and each pass
        ' starts a fresh session and sale.
        For Each abrir As Func(Of Integer, Form) In New Func(Of Integer, Form)() {AddressOf SinFactura(Of Stock.Devolucion), AddressOf SinFactura(Of Stock.DevolucionTORVELIX)}
            Sesion.Iniciar()
            Dim n As Integer = Venta()
            Dim f As Form = abrir(n)
            ' Captured by the receipt handler and read only after Grabar returns, which is how the
            ' test learns whether the receipt closed.
            Dim abierto As Boolean
            Sesion.Responder(DialogResult.No)
            Sesion.AlAbrir("frmMensaje", Sub(m) CType(m, Stock.frmMensaje).cmdSi.PerformClick())
            Sesion.AlAbrir("CobroCliente", Sub(m)
                                               Dim c = CType(m, Stock.CobroCliente)
                                               ' The program waits for input before the user acts (the first Application.Idle since the receipt showed).
                                               Application.RaiseIdle(EventArgs.Empty)
                                               c.cmdDebitos.PerformClick()
                                               c.TextBox17.Text = "FV" & n : Llamar(c, "TextBox17_Validated")
                                               c.TextBox18.Text = "FV-" & n : Llamar(c, "TextBox18_Validated")
                                               c.TextBox19.Text = "1" : Llamar(c, "TextBox19_Validated")
                                               ' Enter is delivered through the box's KeyPress
                                               ' handler, with the box as sender, to add the
                                               ' instalment row.
                                               c.TxtMoneda9.Text = "5000" : Llamar(c, "TxtMoneda9_KeyPress", c.TxtMoneda9, New KeyPressEventArgs(ChrW(13)))
                                               c.cmdGrabar.PerformClick()
                                               c.Close()
                                               ' If Close did not take effect, Visible is still
                                               ' True after it.
                                               abierto = c.Visible
                                               ' Left open, it is ended as Windows would have closed it, so that the run goes on.
                                               If abierto Then c.DialogResult = DialogResult.Cancel
                                           End Sub)
            Try
                ' The save opens CobroCliente, which is where the handler registered above runs.
                ' Its effects are checked only after this click returns.
                CType(C(f, "cmdGrabar"), Button).PerformClick()
            Catch ex As NullReferenceException When ex.StackTrace.Contains("DataGrid.OnLeave")
            End Try
            f.Dispose()
            Assert.False(abierto, f.GetType().Name & ": CobroCliente stayed open")
            ' The receipt applied the note's 5000 to the 8000 instalment.
            Assert.Equal(3000D, Valor("SELECT SALDOCUOTA FROM FACTURACOBRAR WHERE CODVENTA = " & n))
            Assert.Equal(5000D, Valor("SELECT TOTALDEVOLUCION FROM DEVOLUCION WHERE CODCLIENTE = " & n))
        Next
    End Sub

    ' "Aplicación por Factura" (the menu's Tag): a return with no invoice, for a customer who owes, opens the
    ' customer's receipt prefilled with the credit note; the user applies it to the invoice and saves it.
    Private Shared Sub PorFactura(Of T As {Form, New})()
        Sesion.Iniciar()
        Dim n As Integer = Venta()
        Dim f As Form = SinFactura(Of T)(n)
        ' The title shows that the screen took the Tag that was set before Show.
        Assert.Equal("Devolución con Aplicación por Factura", f.Text)
        Sesion.Responder(DialogResult.No)
        Sesion.AlAbrir("frmMensaje", Sub(m) CType(m, Stock.frmMensaje).cmdSi.PerformClick())
        Sesion.AlAbrir("CobroCliente", Sub(m)
                                           Dim c = CType(m, Stock.CobroCliente)
                                           ' Here the invoice type's code (n+5 from Venta) goes
                                           ' straight into the Tag instead of passing through
                                           ' TextBox17's handler. The invoice is then added and
                                           ' the receipt saved by direct calls rather than by
                                           ' buttons.
                                           c.TextBox17.Text = "FV" & n : c.TextBox17.Tag = n + 5
                                           c.TextBox18.Text = "FV-" & n : c.GetType().GetMethod("TextBox18_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {c, EventArgs.Empty})
                                           c.TextBox19.Text = "1" : c.GetType().GetMethod("TextBox19_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {c, EventArgs.Empty})
                                           c.TxtMoneda9.Text = "5000"
                                           c.AgregarFactura()
                                           c.Grabar()
                                           c.Close()
                                       End Sub)
        Try
            CType(C(f, "cmdGrabar"), Button).PerformClick()
        Catch ex As NullReferenceException When ex.StackTrace.Contains("DataGrid.OnLeave")
        End Try
        Assert.Equal(3000D, CDec(Sesion.Consultar("SELECT SALDOCUOTA FROM FACTURACOBRAR WHERE CODVENTA = " & n)))
        ' The customer's receipt payment lines add up to exactly the return's amount.
        Assert.Equal(5000D, CDec(Sesion.Consultar("SELECT SUM(F.IMPORTECOBRO) FROM COBRANZASFORMACOBRO F INNER JOIN COBRANZAS C ON C.CODCOBRANZA = F.CODCOBRANZA WHERE C.CODCLIENTE = " & n)))
        Assert.Equal(5000D, CDec(Sesion.Consultar("SELECT TOTALDEVOLUCION FROM DEVOLUCION WHERE CODCLIENTE = " & n)))
        f.Close()
    End Sub

    <Fact>
    Public Sub DevolucionPorFactura_AplicaConElCobroDelCliente()
        PorFactura(Of Stock.Devolucion)()
    End Sub

    <Fact>
    Public Sub DevolucionTorvelixPorFactura_AplicaConElCobroDelCliente()
        PorFactura(Of Stock.DevolucionTORVELIX)()
    End Sub

    ' Saves the TORVELIX return typed for sale n and browses back to it (Último); gives its code.
    Private Shared Function GrabarYVolver(ByVal f As Stock.DevolucionTORVELIX, ByVal n As Integer) As Integer
        ' The save may throw the DataGrid focus error after it has finished, so that error is
        ' ignored. MAX picks this sale's newest return, and Ultimo then browses the screen back to
        ' it.
        Try
            f.cmdGrabar.PerformClick()
        Catch ex As NullReferenceException When ex.StackTrace.Contains("DataGrid.OnLeave")
        End Try
        Dim cod As Integer = CInt(Sesion.Consultar("SELECT MAX(CODDEVOLUCION) FROM DEVOLUCION WHERE CODVENTA = " & n))
        f.Ultimo()
        Return cod
    End Function

    ' DevolucionTORVELIX's own Modificar and Eliminar: a saved return is browsed to, its date changed and
    ' saved; then deleted, which takes its units out of stock again.
    <Fact>
    Public Sub DevolucionTorvelix_ModificaYElimina()
        Sesion.Iniciar()
        Dim n As Integer = Venta()
        Dim f As Stock.DevolucionTORVELIX = Cargar(Sesion.Abrir(Of Stock.DevolucionTORVELIX)(), n)
        Sesion.Responder(DialogResult.No)
        Dim cod As Integer = GrabarYVolver(f, n)
        Assert.Equal(CStr(cod), f.TextBox1.Text)
        Sesion.AlAbrir("frmMensaje", Sub(m) CType(m, Stock.frmMensaje).cmdSi.PerformClick())
        ' Modificar is private and asks for confirmation; once answered, the Grabar button's
        ' caption shows modify mode.
        Llamar(f, "Modificar")
        Assert.Equal("&GrabarMod.", f.cmdGrabar.Text)
        ' Style 103 in SQL Server's CONVERT is dd/mm/yyyy, the same form as this string, so the
        ' two compare directly.
        Dim ayer As String = Today.AddDays(-1).ToString("dd/MM/yyyy")
        f.Fecha1.Text = ayer
        Try
            f.cmdGrabar.PerformClick()
        Catch ex As NullReferenceException When ex.StackTrace.Contains("DataGrid.OnLeave")
        End Try
        Assert.Equal(ayer, CStr(Sesion.Consultar("SELECT CONVERT(VARCHAR(10), FECHADEVOLUCION, 103) FROM DEVOLUCION WHERE CODDEVOLUCION = " & cod)))
        Assert.Equal(2, CInt(Sesion.Consultar("SELECT COUNT(*) FROM DEVOLUCIONDETALLE WHERE CODDEVOLUCION = " & cod)))
        ' Modifying leaves the stock at 13, so the earlier restock is not applied a second time.
        Assert.Equal(13D, CDec(Sesion.Consultar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & n + 1)))
        ' The saved return is browsed to again before Eliminar.
        f.Ultimo()
        Sesion.AlAbrir("frmMensaje", Sub(m) CType(m, Stock.frmMensaje).cmdSi.PerformClick())
        Llamar(f, "Eliminar")
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM DEVOLUCION WHERE CODDEVOLUCION = " & cod)))
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM DEVOLUCIONDETALLE WHERE CODDEVOLUCION = " & cod)))
        ' Deleting takes the 2 returned units of n+2 out of stock again, back to 10.
        Assert.Equal(10D, CDec(Sesion.Consultar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & n + 2)))
        f.Close()
    End Sub
    ' A return of a sale taxed at 10% (the default rate) is saved with its VAT, printed, and the screen is left new for the next one.
    <Fact>
    Public Sub DevolucionTorvelix_GravadaGrabaImprimeYQuedaParaLaSiguiente()
        Sesion.Iniciar()
        Dim n As Integer = Venta(True)
        ' A print range is registered for this machine's IP with printer 'PDF'. The PDF count is
        ' taken before saving so that Impresa only examines files written afterwards.
        Sql("INSERT INTO DETPC (CODEMPRESA, CODSUCURSAL, IP, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, IMPRESORA) VALUES (1, 1, '" & Stock.Principal.IpMaquina & "', " & n & ", 1, 9999, 0, 'PDF')")
        Dim pdfs As Integer = Tests.Venta.Pdfs().Length
        Dim f = Sesion.Abrir(Of Stock.DevolucionTORVELIX)()
        Try
            Cargar(f, n)
            Sesion.Responder(DialogResult.Yes)
            Try
                f.cmdGrabar.PerformClick()
            Catch ex As NullReferenceException When ex.StackTrace.Contains("DataGrid.OnLeave")
            End Try
            Dim cod As Integer = CInt(Sesion.Consultar("SELECT ISNULL(MAX(CODDEVOLUCION), 0) FROM DEVOLUCION WHERE CODVENTA = " & n))
            Assert.Equal(5000D, Valor("SELECT TOTALGRAVADA FROM DEVOLUCION WHERE CODDEVOLUCION = " & cod))
            ' A taxed gross amount of 5000 at 10% holds 5000 / 11, which is about 454.5 of VAT; it
            ' is stored as 454.
            Assert.Equal(454D, Valor("SELECT TOTALIVA FROM DEVOLUCION WHERE CODDEVOLUCION = " & cod))
            Assert.True(Impresa(pdfs, "FV-" & n), "no PDF of the return of FV-" & n)
            ' After printing, the screen is left new: Grabar enabled, no code shown, and an empty
            ' line table.
            Assert.True(f.cmdGrabar.Enabled)
            Assert.Equal("", f.TextBox1.Text)
            Assert.Equal(0, CType(C(f, "detDevolucion"), DataTable).Rows.Count)
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' Two taxed returns saved on each screen reload with their lines and VAT: by Buscar on a freshly opened screen, and
    ' after Nuevo and Cancelar by Último and Anterior.
    <Fact>
    Public Sub Devoluciones_RecarganTrasCancelar()
        Recargar(Of Stock.Devolucion)()
        Recargar(Of Stock.DevolucionTORVELIX)()
    End Sub
    Private Shared Sub Recargar(Of T As {Form, New})()
        Sesion.Iniciar()
        ' One screen saves both returns. It is disposed afterwards and a fresh one opened, so the
        ' reload has to come from the database.
        Dim f As Object = Sesion.Abrir(Of T)()
        Dim cod(1) As Integer
        For i As Integer = 0 To 1
            Dim n As Integer = Venta(True)
            ' Nuevo is focused first, as a click does: Mono's grid fails to leave once Nuevo has emptied it.
            CType(C(f, "cmdNuevo"), Button).Focus()
            Cargar(f, n)
            Sesion.Responder(DialogResult.No)
            Try
                CType(C(f, "cmdGrabar"), Button).PerformClick()
            Catch ex As NullReferenceException When ex.StackTrace.Contains("DataGrid.OnLeave")
            End Try
            cod(i) = CInt(Sesion.Consultar("SELECT MAX(CODDEVOLUCION) FROM DEVOLUCION WHERE CODVENTA = " & n))
        Next
        f.Dispose()
        ' Ver captures the variable f, not its value, so after f is reassigned below it checks the
        ' newly opened screen. The line VAT is summed and rounded to match the stored TOTALIVA.
        Dim Ver = Sub(d As Integer)
                      Assert.Equal(CStr(d), C(f, "TextBox1").Text)
                      Assert.Equal(2, CType(C(f, "detDevolucion"), DataTable).Rows.Count)
                      Assert.Equal(Valor("SELECT TOTALIVA FROM DEVOLUCION WHERE CODDEVOLUCION = " & d), Math.Round(CType(C(f, "detDevolucion"), DataTable).Rows.Cast(Of DataRow)().Sum(Function(r) CDec(r("Iva")))))
                  End Sub
        f = Sesion.Abrir(Of T)()
        Try
            ' The search is called with the code as a Long after the code box is filled.
            C(f, "TextBox1").Text = CStr(cod(0)) : Llamar(f, "AsignarDataBindsBuscar", CLng(cod(0)))
            Ver(cod(0))
            CType(C(f, "cmdNuevo"), Button).Focus()
            CType(C(f, "cmdNuevo"), Button).PerformClick()
            ' This answer is arranged before Cancelar, whose confirmation it meets.
            Sesion.Responder(DialogResult.Yes)
            CType(C(f, "cmdCancelar"), Button).PerformClick()
            ' Último reaches the later of the two returns, and Anterior steps back to the first.
            f.Ultimo()
            Ver(cod(1))
            f.Anterior()
            Ver(cod(0))
        Finally
            f.Dispose()
        End Try
    End Sub

    ' A return of a cash sale applied as an advance receipt stores that receipt with the NC payment form.
    <Fact>
    Public Sub Devoluciones_AplicadaComoReciboConFormaNC()
        ' Both screens are tried, each opened fresh by its own lambda in every pass.
        For Each nueva As Func(Of Form) In New Func(Of Form)() {Function() Sesion.Abrir(Of Stock.Devolucion)(), Function() Sesion.Abrir(Of Stock.DevolucionTORVELIX)()}
            Sesion.Iniciar()
            Dim n As Integer = Venta()
            Dim f As Object = Cargar(nueva(), n)
            Sesion.Responder(DialogResult.No)
            Sesion.AlAbrir("frmMensaje", Sub(m) CType(m, Stock.frmMensaje).cmdSi.PerformClick())
            Try
                CType(C(f, "cmdGrabar"), Button).PerformClick()
            Catch ex As NullReferenceException When ex.StackTrace.Contains("DataGrid.OnLeave")
            End Try
            f.Dispose()
            ' Contar takes the FROM and WHERE part of a query. Exactly one receipt of the customer
            ' must carry an NC payment of 5000.
            Assert.Equal(1, Contar("COBRANZAS C INNER JOIN COBRANZASFORMACOBRO F ON F.CODCOBRANZA = C.CODCOBRANZA INNER JOIN TIPOFORMACOBRO P ON P.CODFORCOBRO = F.CODFORCOBRO" & _
                                   " WHERE P.NUMFORCOBRO = 'NC' AND F.IMPORTECOBRO = 5000 AND C.CODCLIENTE = " & n))
        Next
    End Sub

    ' A DevolucionTORVELIX return applied as a receipt carries the return's number, so Eliminar refuses it once reloaded.
    <Fact>
    Public Sub DevolucionTorvelix_AplicadaNoSeElimina()
        Sesion.Iniciar()
        Dim n As Integer = Venta()
        Dim f As Stock.DevolucionTORVELIX = Cargar(Sesion.Abrir(Of Stock.DevolucionTORVELIX)(), n)
        Try
            Sesion.Responder(DialogResult.No)
            Sesion.AlAbrir("frmMensaje", Sub(m) CType(m, Stock.frmMensaje).cmdSi.PerformClick())
            ' The frmMensaje answer above lets the save apply the return as a receipt.
            ' GrabarYVolver then reloads the return before Eliminar is tried.
            Dim cod As Integer = GrabarYVolver(f, n)
            Sesion.Responder(DialogResult.Yes)
            Llamar(f, "Eliminar")
            Assert.Equal("Esta Devolución no se puede eliminar porque ya fue aplicada.", f.WinPopup1.WinPopupMensaje)
            Assert.Equal(1, Contar("DEVOLUCION WHERE CODDEVOLUCION = " & cod))
            ' The refused delete leaves the row in place and the restock at 13.
            Assert.Equal(13D, Valor("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & n + 1))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' A SIM card line of a saved return, reloaded and deleted, goes and the other line is renumbered.
    <Fact>
    Public Sub DevolucionTorvelix_EliminaSimcardCargada()
        Sesion.Iniciar()
        Dim n As Integer = Venta()
        Dim f As Stock.DevolucionTORVELIX = Cargar(Sesion.Abrir(Of Stock.DevolucionTORVELIX)(), n)
        Try
            Sesion.Responder(DialogResult.No)
            Dim cod As Integer = GrabarYVolver(f, n)
            For l As Integer = 1 To 2
                ' Two SIM lines for product n+1 are written after the save, so Último reloads them
                ' from the database.
                Sql("INSERT INTO DEVOLUCIONSERIE (CODDEVOLUCION, TIPO, LINEA, CODIGO, CODPRODUCTO, NUMERO, CODEMPRESA) VALUES (" & cod & ", 'S', " & l & ", '" & l & "', " & n + 1 & ", 'SIM" & l & "', 1)")
            Next
            f.Ultimo()
            f.GetType().GetField("Linea_7", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, 1)
            Sesion.AlAbrir("frmMensaje", Sub(m) CType(m, Stock.frmMensaje).cmdSi.PerformClick())
            Llamar(f, "EliminarSimCard")
            Dim d As DataTable = CType(C(f, "detSimcard"), DataTable)
            Assert.Equal(1, d.Rows.Count)
            Assert.Equal("SIM2", CStr(d.Rows(0)("NUMSIMCARD")))
            Assert.Equal(1, CInt(d.Rows(0)("Lin")))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ''' <summary>Whether a PDF the printer wrote after its first desde holds texto (waits up to 20 s; others print to the same queue).</summary>
    Private Shared Function Impresa(ByVal desde As Integer, ByVal texto As String) As Boolean
        ' Makes 40 attempts, 500 ms apart, about 20 s in all. Each pass converts every PDF after
        ' the first desde to text with pdftotext -layout, written to standard output, and searches
        ' it for texto.
        For i As Integer = 1 To 40
            For Each pdf In Tests.Venta.Pdfs().Skip(desde)
                Dim pr As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf.FullName & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim t As String = pr.StandardOutput.ReadToEnd
                pr.WaitForExit()
                If t.Contains(texto) Then Return True
            Next
            Sesion.Esperar(500)
        Next
        Return False
    End Function
End Class
