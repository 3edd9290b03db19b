Imports Xunit
Imports System.Windows.Forms

' Compras: purchase orders numbered by the machine's range and printed, returns to suppliers that
' take the goods out of stock, scanned purchase documents assigned to their purchase, and the
' returns' report. Every test makes its own supplier, products and purchase.
Public Class ComprasTests
    ''' <summary>
    ''' Setting Text from code moves no focus, so WinForms raises no Validated event; each box's
    ''' handler is called by name instead, in the order given, so later boxes can see what earlier
    ''' handlers filled in.
    ''' </summary>
    Private Shared Sub Validar(ByVal f As Form, ByVal ParamArray cajas() As String)
        For Each c In cajas
            Llamar(f, c & "_Validated", Nothing, EventArgs.Empty)
        Next
    End Sub

    ''' <summary>A supplier "PC" + n, the default currency's second rate, a voucher type "C" + n; returns n.</summary>
    Private Shared Function Proveedor() As Long
        ' Each test calls this first, so the session is started before any query or form runs.
        Sesion.Iniciar()
        ' n keys the supplier and also tags every other row the test makes: supplier "PC" + n,
        ' voucher type "C" + n, and in Compra the purchase "F" + n and "OP" + n.
        Dim n = Cod("PROVEEDOR", "CODPROVEEDOR")
        Sql("INSERT INTO PROVEEDOR (CODPROVEEDOR, NUMPROVEEDOR, APELLIDO, NOMBRE, CODEMPRESA) VALUES (" & n & ", 'PC" & n & "', 'PROVEEDOR', 'COMPRAS', 1)", _
            "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, COMPRAS, CODEMPRESA) VALUES (" & Cod("TIPOCOMPROBANTE", "CODCOMPROBANTE") & ", 'C" & n & "', 'COMPROBANTE " & n & "', 1, 1)")
        ' The currency 2 rate row is added only when no rate dated up to now exists, so repeated
        ' runs do not pile up rates; it is dated in the past so it always counts as current.
        If Valor("SELECT COUNT(*) FROM COTIZACION WHERE CODMONEDA = 2 AND FECHAMOVIMIENTO <= GETDATE()") = 0 Then
            Sql("INSERT INTO COTIZACION (CODCOTIZACION, CODMONEDA, FECHAMOVIMIENTO, VENTA, COBRO, CODEMPRESA) VALUES (" & Cod("COTIZACION", "CODCOTIZACION") & ", 2, CONVERT(DATETIME, '01/01/2020', 103), 7000, 7000, 1)")
        End If
        Return n
    End Function
    ''' <summary>A product "PRC" + code of a line of its own with its cost and 10% IVA, and the stock held in branch 1.</summary>
    Private Shared Function Producto(ByVal costo As Decimal, ByVal stock As Decimal) As Long
        ' The product code p also names the product's barcode, "PRC" + p, which is what the
        ' screens are given to find it.
        Dim p = Cod("PRODUCTOS", "CODPRODUCTO")
        ' The 10% IVA row is created only when missing; its coefficient 1.1 is what turns a cost
        ' of 1100 into 1210 in the order test.
        If Valor("SELECT COUNT(*) FROM IVA WHERE PORCENTAJEIVA = 10") = 0 Then
            Sql("INSERT INTO IVA (CODIVA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD, CODEMPRESA) VALUES (" & Cod("IVA", "CODIVA") & ", 'I10', 'IVA 10', 10, 1.1, 0, 1)")
        End If
        Dim l = Cod("LINEA", "CODLINEA")
        ' The product takes MIN(CODIVA) among the 10% rows, so it still gets exactly one row if
        ' several such IVA rows exist. Stock is seeded only for branch 1, which Existencia reads.
        Sql("INSERT INTO LINEA (CODLINEA, NUMLINEA, DESLINEA, CODEMPRESA) VALUES (" & l & ", 'LC" & l & "', 'LINEA COMPRAS', 1)", _
            "INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODLINEA, CODMONEDA, ULTIMOCOSTO, COSTOPROMEDIO, CODIVA, CODEMPRESA) SELECT " & p & ", 'PRC" & p & "', 'ARTICULO " & p & "', " & l & ", 1, " & costo & ", " & costo & ", MIN(CODIVA), 1 FROM IVA WHERE PORCENTAJEIVA = 10", _
            "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, CODEMPRESA) VALUES (" & p & ", 1, " & stock & ", 1)")
        Return p
    End Function
    Private Shared Function Existencia(ByVal p As Long) As Decimal
        ' Reads branch 1 only, the branch Producto seeds and Compra books, so stock changes from
        ' returns show up here.
        Return Valor("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & p & " AND CODSUCURSAL = 1")
    End Function
    ''' <summary>A purchase of the supplier with voucher "C" + n and number "F" + n: (product, units, cost) per line, exempt of IVA.</summary>
    Private Shared Function Compra(ByVal n As Long, ByVal fecha As String, ByVal ParamArray lineas()() As Object) As Long
        ' total accumulates units × cost over all lines: for lines (p, 3, 1100) and (q, 1, 2200)
        ' it is 3300 + 2200 = 5500. IVA is written as 0 on each line.
        Dim c = Cod("COMPRAS", "CODCOMPRA"), total As Decimal = 0
        For i As Integer = 0 To lineas.Length - 1
            total += CDec(lineas(i)(1)) * CDec(lineas(i)(2))
            ' Detail lines are numbered from 1, as i + 1.
            Sql("INSERT INTO COMPRASDETALLE (CODCOMPRA, LINEA, CODPRODUCTO, CODSUCURSAL, CANTIDADCOMPRA, COSTOBRUTO, IVA, CODEMPRESA) VALUES (" & c & ", " & i + 1 & ", " & lineas(i)(0) & ", 1, " & lineas(i)(1) & ", " & lineas(i)(2) & ", 0, 1)")
        Next
        ' The header is inserted through a SELECT on the voucher type "C" + n, so it gets no row
        ' unless Proveedor made that type. Date style 103 reads fecha as dd/mm/yyyy.
        Sql("INSERT INTO COMPRAS (CODCOMPRA, NUMCOMPRA, NROORDEN, CODCOMPROBANTE, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, FECHACOMPRA, TOTALCOMPRA, CODEMPRESA) SELECT " & c & ", 'F" & n & "', 'OP" & n & "', CODCOMPROBANTE, 1, " & n & _
            ", 1, CONVERT(DATETIME, '" & fecha & "', 103), " & total & ", 1 FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'C" & n & "'")
        Return c
    End Function

#Region "Orden de compra"
    <Fact>
    Public Sub OrdenCompra_GrabaConElNumeroDelRangoEImprime()
        ' Both products start with no stock; an order only records what is requested.
        Dim n = Proveedor(), p = Producto(1100, 0), q = Producto(550, 0)
        Dim t = Cod("TIPOTRANSPORTE", "CODTRANSPORTE")
        Sql("INSERT INTO TIPOTRANSPORTE (CODTRANSPORTE, NUMTRANSPORTE, DESTRANSPORTE, CODEMPRESA) VALUES (" & t & ", 'T" & t & "', 'CAMION', 1)", _
            "INSERT INTO DETPC (CODEMPRESA, CODSUCURSAL, IP, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, IMPRESORA) SELECT 1, 1, '" & Stock.Principal.IpMaquina & "', CODCOMPROBANTE, 1, 999, 41, 'PDF' FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'C" & n & "'")
        Dim f = Sesion.Abrir(Of Stock.OrdenCompra)()
        f.cmdNuevo.PerformClick()
        f.TextBox2.Text = "PC" & n : f.TextBox3.Text = "C" & n : f.TextBox7.Text = "T" & t : f.TextBox5.Text = "RESP"
        Validar(f, "TextBox2", "TextBox3", "TextBox7")
        ' The transport code is written to the Tag after the validations ran, so the form holds
        ' this code whatever the handler left there.
        f.TextBox7.Tag = t
        f.TxtMoneda2.Text = "1"
        ' 42 is ULTIMO 41 + 1 from the range row above, shown as soon as the voucher is validated.
        Assert.Equal("42", f.Textbox4.Text)
        ' Each pair is (product, units): p × 2 and q × 4.
        For Each x In New Object() {New Object() {p, "2"}, New Object() {q, "4"}}
            f.TextBox9.Text = "PRC" & x(0)
            Validar(f, "TextBox9")
            f.TxtMoneda3.Text = x(1)
            Validar(f, "txtmoneda4")
            f.agregarDetalle()
        Next
        ' The answer is set before the click that asks the question.
        Sesion.Responder(DialogResult.Yes)
        f.cmdGrabar.PerformClick()
        ' The highest order code is taken as the one just saved.
        Dim o = Valor("SELECT MAX(CODORDENCOMPRA) FROM ORDENCOMPRA")
        Assert.Equal("42", CStr(Sesion.Consultar("SELECT NUMORDENCOMPRA FROM ORDENCOMPRA WHERE CODORDENCOMPRA = " & o)))
        Assert.Equal(2D, Valor("SELECT COUNT(*) FROM ORDENCOMPRADETALLE WHERE CODORDENCOMPRA = " & o))
        ' The stored cost includes IVA: 1100 × 1.1 = 1210.
        Assert.Equal(1210D, Valor("SELECT COSTO FROM ORDENCOMPRADETALLE WHERE CODORDENCOMPRA = " & o & " AND CODPRODUCTO = " & p))
        ' Saving moves the range's last number to 42, so the next order would take 43.
        Assert.Equal(42D, Valor("SELECT ULTIMO FROM DETPC D INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE T.NUMTIPOCOMPRO = 'C" & n & "'"))
        Dim impreso = CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource.Tables("Detalle")
        Assert.Equal(2, impreso.Rows.Count)
        ' The printed total is 1210 × 2 + 605 × 4 = 2420 + 2420 = 4840.
        Assert.Equal(4840D, CDec(impreso.Compute("SUM(TOTAL)", "")))
        f.Close()
    End Sub

    <Fact>
    Public Sub OrdenCompra_SinProveedorNoGraba()
        Sesion.Iniciar()
        Dim antes = Valor("SELECT COUNT(*) FROM ORDENCOMPRA")
        Dim f = Sesion.Abrir(Of Stock.OrdenCompra)()
        f.cmdNuevo.PerformClick()
        ' Saving with no supplier entered leaves the order count unchanged.
        f.cmdGrabar.PerformClick()
        Assert.Equal(antes, Valor("SELECT COUNT(*) FROM ORDENCOMPRA"))
        ' The save button stays enabled, so the form remains in editing mode after the refusal.
        Assert.True(f.cmdGrabar.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub OrdenCompra_AceptadaNoSeElimina()
        Dim n = Proveedor(), p = Producto(100, 0)
        Dim o = Cod("ORDENCOMPRA", "CODORDENCOMPRA")
        ' The order is written with ESTADO 1 and number '7'; cmdUltimo then reaches it as the
        ' highest code.
        Sql("INSERT INTO ORDENCOMPRA (CODORDENCOMPRA, NUMORDENCOMPRA, CODCOMPROBANTE, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, FECHAORDEN, ESTADO, CODEMPRESA) SELECT " & o & ", '7', CODCOMPROBANTE, 1, " & n & ", 1, GETDATE(), 1, 1 FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'C" & n & "'", _
            "INSERT INTO ORDENCOMPRADETALLE (CODORDENCOMPRA, LINEA, CODPRODUCTO, CANTIDAD, COSTO, CODEMPRESA) VALUES (" & o & ", 1, " & p & ", 1, 100, 1)")
        Dim f = Sesion.Abrir(Of Stock.OrdenCompra)()
        f.cmdUltimo.PerformClick()
        Assert.Equal(CStr(o), f.TextBox1.Text)
        Assert.Equal("PC" & n, f.TextBox2.Text)
        Sesion.Responder(DialogResult.Yes)
        ' Deletion is confirmed with Yes, yet the row count stays 1: an order in this state is not
        ' deleted.
        f.cmdEliminar.PerformClick()
        Assert.Equal(1D, Valor("SELECT COUNT(*) FROM ORDENCOMPRA WHERE CODORDENCOMPRA = " & o))
        f.Close()
    End Sub

    ' A product priced in a currency that has no rate: its code is refused with a message, the line stays empty.
    <Fact>
    Public Sub OrdenCompra_ProductoEnMonedaSinCotizacionNoCargaLaLinea()
        Dim n = Proveedor(), p = Producto(100, 0)
        Dim m = Cod("MONEDA", "CODMONEDA")
        ' The new currency has no COTIZACION rows, and the product is moved to it.
        Sql("INSERT INTO MONEDA (CODMONEDA, NUMMONEDA, DESMONEDA, CODEMPRESA) VALUES (" & m & ", 'M" & m & "', 'MONEDA SIN COTIZACION', 1)", _
            "UPDATE PRODUCTOS SET CODMONEDA = " & m & " WHERE CODPRODUCTO = " & p)
        Dim f = Sesion.Abrir(Of Stock.OrdenCompra)()
        Try
            f.cmdNuevo.PerformClick()
            f.TextBox2.Text = "PC" & n : f.TextBox3.Text = "C" & n
            Validar(f, "TextBox2", "TextBox3")
            f.TextBox9.Text = "PRC" & p
            Validar(f, "TextBox9")
            ' Validating the code clears both the code box and TxtMoneda4, and the popup names the
            ' missing rate.
            Assert.Equal("", f.TextBox9.Text)
            Assert.Equal("", f.TxtMoneda4.Text)
            Assert.Contains("cotización", f.WinPopup1.WinPopupMensaje)
        Finally
            ' Closing and disposing sit in Finally so a failed assertion does not leave the form
            ' open for later tests.
            f.Close()
            f.Dispose()
        End Try
    End Sub
#End Region

#Region "Devoluciones"
    ''' <summary>Opens the return screen with a new return of the supplier's purchase typed in (its whole detail taken).</summary>
    Private Shared Function Devolver(ByVal n As Long, ByVal numero As String) As Stock.DevolucionCompra
        Dim f = Sesion.Abrir(Of Stock.DevolucionCompra)()
        f.cmdNuevo.PerformClick()
        ' The voucher "C" + n goes into both TextBox3 and TextBox8, and the return number is given
        ' by the caller, so each call can save a return with its own number.
        f.TextBox2.Text = "PC" & n : f.TextBox3.Text = "C" & n : f.TextBox4.Text = numero : f.TextBox8.Text = "C" & n
        Validar(f, "TextBox2", "TextBox3", "TextBox4", "TextBox8")
        f.TextBox7.Text = "F" & n
        ' Yes is answered before the purchase number is validated, which takes the purchase's
        ' whole detail into the grid.
        Sesion.Responder(DialogResult.Yes)
        Validar(f, "TextBox7")
        f.TxtMoneda2.Text = "1"
        Return f
    End Function

    <Fact>
    Public Sub DevolucionCompra_DevuelveLaFacturaYSacaDelStock()
        Dim n = Proveedor(), p = Producto(1100, 10), q = Producto(2200, 5)
        ' Stock starts at 10 for p and 5 for q; the purchase rows themselves leave
        ' PRODUCTOSUCURSAL untouched.
        Compra(n, "02/03/2024", New Object() {p, 3, 1100}, New Object() {q, 1, 2200})
        Dim f = Devolver(n, "9" & n)
        Assert.Equal(2, f.dgDetalle.DataSource.Rows.Count)
        ' No is answered to the question the save asks.
        Sesion.Responder(DialogResult.No)
        f.cmdGrabar.PerformClick()
        Dim d = Valor("SELECT MAX(CODDEVOLUCION) FROM DEVOLUCIONCOMPRA WHERE NUMDEVOLUCION = '9" & n & "'")
        ' The total is 3 × 1100 + 1 × 2200 = 5500, and stock drops by the returned units: p 10 − 3
        ' = 7, q 5 − 1 = 4.
        Assert.Equal(5500D, Valor("SELECT TOTALDEVOLUCION FROM DEVOLUCIONCOMPRA WHERE CODDEVOLUCION = " & d))
        Assert.Equal(3D, Valor("SELECT CANTIDADDEVUELTA FROM DEVOLUCIONCOMPRADETALLE WHERE CODDEVOLUCION = " & d & " AND CODPRODUCTO = " & p))
        Assert.Equal(7D, Existencia(p))
        Assert.Equal(4D, Existencia(q))

        ' Deleted: the goods come back.
        Sesion.Responder(DialogResult.Yes)
        ' Cancel and then Ultimo reload the saved return, the last one, before it is deleted with
        ' the Yes already set.
        f.cmdCancelar.PerformClick()
        f.cmdUltimo.PerformClick()
        Assert.Equal("9" & n, f.TextBox4.Text)
        f.cmdEliminar.PerformClick()
        Assert.Equal(0D, Valor("SELECT COUNT(*) FROM DEVOLUCIONCOMPRA WHERE CODDEVOLUCION = " & d))
        ' Deleting the return puts p back to 10.
        Assert.Equal(10D, Existencia(p))
        f.Close()
    End Sub

    <Fact>
    Public Sub DevolucionCompra_FacturaYaDevueltaNoCargaLineas()
        Dim n = Proveedor(), p = Producto(500, 10)
        ' After the first return of 2 units, stock is 10 − 2 = 8.
        Compra(n, "03/03/2024", New Object() {p, 2, 500})
        Dim f = Devolver(n, "9" & n)
        Sesion.Responder(DialogResult.No)
        f.cmdGrabar.PerformClick()
        f.Close()
        ' A second return of the same purchase brings no lines: the purchase number is cleared,
        ' the grid gets no source, and stock stays at 8.
        Dim g = Devolver(n, "8" & n)
        Assert.Equal("", g.TextBox7.Text)
        Assert.Null(g.dgDetalle.DataSource)
        Assert.Equal(8D, Existencia(p))
        g.Close()
    End Sub

    ' A product already returned in part is offered with what is left, and its amount is that of what is left.
    <Fact>
    Public Sub DevolucionCompra_ProductoDevueltoEnParteTotalizaElSaldo()
        Dim n = Proveedor(), p = Producto(1100, 10)
        Dim c = Compra(n, "04/03/2024", New Object() {p, 3, 1100}), d = Cod("DEVOLUCIONCOMPRA", "CODDEVOLUCION")
        ' A return of 1 of the 3 units is written straight into the tables, tied to the purchase
        ' by CODCOMPRA.
        Sql("INSERT INTO DEVOLUCIONCOMPRA (CODDEVOLUCION, NUMDEVOLUCION, CODCOMPROBANTE, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, CODCOMPRA, FECHADEVOLUCION, TOTALDEVOLUCION, CODEMPRESA) SELECT " & d & ", '7" & n & "', CODCOMPROBANTE, 1, " & n & ", 1, " & c & ", GETDATE(), 1100, 1 FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'C" & n & "'", _
            "INSERT INTO DEVOLUCIONCOMPRADETALLE (CODDEVOLUCION, LINEA, CODPRODUCTO, CODSUCURSAL, CANTIDADDEVUELTA, CODEMPRESA) VALUES (" & d & ", 1, " & p & ", 1, 1, 1)")
        Dim f = Devolver(n, "9" & n)
        f.TextBox9.Text = "PRC" & p : Validar(f, "TextBox9")
        ' What is left to return is 3 − 1 = 2 units, and its amount is 2 × 1100 = 2200.
        Assert.Equal(2D, CDec(f.TxtMoneda3.Text))
        Assert.Equal(2200D, CDec(f.TxtMoneda5.Text))
        f.Close()
    End Sub

    <Fact>
    Public Sub MovimientoDevolucionCompra_LineasDelProveedorEnElPeriodo()
        Dim n = Proveedor(), p = Producto(1000, 10), q = Producto(300, 10)
        ' The purchase is 2 × 1000 + 5 × 300 = 3500, all of it returned through Devolver.
        Compra(n, "04/03/2024", New Object() {p, 2, 1000}, New Object() {q, 5, 300})
        Dim d = Devolver(n, "7" & n)
        Sesion.Responder(DialogResult.No)
        d.cmdGrabar.PerformClick()
        d.Close()
        Dim f = Sesion.Abrir(Of Stock.MovimientoDevolucionCompra)()
        ' The Tag is set along with the Text, as the form is not validated here.
        f.TextBox19.Text = "1" : f.TextBox19.Tag = 1L : f.TxtMoneda1.Text = "1"
        f.TextBox3.Text = "PC" & n : f.TextBox4.Text = "PC" & n
        ' The period runs from yesterday to tomorrow, so a return saved today falls inside it.
        f.Fecha1.Text = Now.AddDays(-1).ToString("dd/MM/yyyy") : f.Fecha2.Text = Now.AddDays(1).ToString("dd/MM/yyyy")
        f.cmdMostrar.PerformClick()
        Dim t = CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource.Tables("Detalle")
        Assert.Equal(2, t.Rows.Count)
        ' The report lists both returned lines, summing to 3500.
        Assert.Equal(3500D, CDec(t.Compute("SUM(TOTAL)", "")))
        ' OpenForms is copied to a list first, because closing a form while enumerating the live
        ' collection would change it mid-loop.
        For Each v As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If TypeOf v Is Stock.VerInformes Then v.Close()
        Next
        f.Close()
    End Sub
#End Region

#Region "Digitalización"
    <Fact>
    Public Sub DigCompra_AsignaLaImagenALaCompraBuscada()
        Dim n = Proveedor(), p = Producto(100, 0)
        ' The purchase is dated today.
        Dim c = Compra(n, Now.ToString("dd/MM/yyyy"), New Object() {p, 1, 100})
        Dim i = Cod("MOVIIMAGENDET", "CODIMAGEN")
        Dim png As Byte()
        ' A 4×4 PNG is built in memory and inserted as a hex literal: BitConverter gives
        ' "AA-BB-…", and dropping the dashes yields the 0x… form SQL Server accepts.
        Using b As New Drawing.Bitmap(4, 4), ms As New IO.MemoryStream
            b.Save(ms, Drawing.Imaging.ImageFormat.Png)
            png = ms.ToArray
        End Using
        Sql("INSERT INTO MOVIIMAGENDET (CODIMAGEN, NOMBRE, IMAGEN, CODEMPRESA) VALUES (" & i & ", 'factura" & i & ".png', 0x" & BitConverter.ToString(png).Replace("-", "") & ", 1)")
        Dim f As New Stock.DigCompra_Ultimo
        f.Show()
        Sesion.Esperar()
        ' The image count without a MOVIIMAGENMOVI row bounds the stepping loop, so it ends even
        ' if image i is never reached.
        Dim hasta = CInt(Valor("SELECT COUNT(*) FROM MOVIIMAGENDET D WHERE NOT EXISTS (SELECT 1 FROM MOVIIMAGENMOVI M WHERE M.CODIMAGEN = D.CODIMAGEN)"))
        For k As Integer = 1 To hasta
            If f.TextBox9.Text = CStr(i) Then Exit For
            f.Button5.PerformClick()
        Next
        Assert.Equal(CStr(i), f.TextBox9.Text)
        Assert.NotNull(f.PictureBox1.Image)

        ' Without a purchase it is not saved.
        f.Button2.PerformClick()
        Assert.Equal(0D, Valor("SELECT COUNT(*) FROM MOVIIMAGENMOVI WHERE CODIMAGEN = " & i))

        ' The handler runs when the search form opens. It searches by the fourth option for "F" +
        ' n, waits until the result at 0, 6 is that number, copies the values at Item(0, k) into
        ' the form's fields by name, and marks the result as found before closing.
        Sesion.AlAbrir("BuscadoresGrilla2", Sub(b)
                                                 Dim g = CType(b, Stock.BuscadoresGrilla2)
                                                 g.optCampo4.Checked = True
                                                 g.TxtBuscar.Text = "F" & n
                                                 Sesion.Esperar(1500)
                                                 ' Under load the search's timer and query can take longer: wait until the first row is the purchase.
                                                 Dim limite As Date = Now.AddSeconds(10)
                                                 Do While Now < limite AndAlso CatalogoProductoTests.Celda(g.dgResultado, 0, 6) <> "F" & n
                                                     Sesion.Esperar()
                                                 Loop
                                                 Dim campos() As String = {"Codigo", "NumCodigo", "Descripcion", "Campo1_clave", "Campo2_clave", "Campo3_clave", "Campo4_clave", "Campo5_clave"}
                                                 For k As Integer = 0 To 7
                                                     ' campos(k) and the value at Item(0, k) are paired
                                                     ' by index, so the order of the array matters.
                                                     ComisionesTests.Campo(g, campos(k)).SetValue(g, g.dgResultado.Item(0, k).ToString.Trim)
                                                 Next
                                                 ComisionesTests.Campo(g, "encontrado").SetValue(g, True)
                                                 g.Close()
                                             End Sub)
        f.Button1.PerformClick()
        ' Button1 opens the search; after it closes, the supplier "PC" + n and the purchase code
        ' in TextBox5's Tag come from the copied fields.
        Assert.Equal("PC" & n, f.TextBox1.Text)
        Assert.Equal(CStr(c), CStr(f.TextBox5.Tag))
        f.Button2.PerformClick()
        Assert.Equal(CDec(c), Valor("SELECT CODCOMPRA FROM MOVIIMAGENMOVI WHERE CODIMAGEN = " & i))
        f.Close()
    End Sub

    ' An order number typed in Digitalizar Compra finds its purchase and the supplier its payment
    ' order was made to.
    <Fact>
    Public Sub DigCompra_EncuentraLaCompraPorElNumeroDeOrden()
        Dim n = Proveedor(), p = Producto(100, 0)
        Dim c = Compra(n, Now.ToString("dd/MM/yyyy"), New Object() {p, 1, 100})
        ' The order number is derived from the purchase code, e.g. c = 15 gives 90015, so each run
        ' gets its own number.
        Dim orden = 90000 + c
        ' Payment orders come from outside the program: written here.
        Sql("UPDATE COMPRAS SET NROORDEN = '" & orden & "' WHERE CODCOMPRA = " & c, _
            "INSERT INTO ORDENPAGO (NROORDEN, CODPROVEEDOR, CODCOMPRA, CODEMPRESA) VALUES (" & orden & ", " & n & ", " & c & ", 1)")
        Dim f As New Stock.DigCompra_Ultimo
        Try
            f.Show()
            Sesion.Esperar()
            f.TextBox10.Text = CStr(orden)
            ' Validating the order number looks up the purchase and fills the supplier, the
            ' purchase code in the Tag and its number "F" + n.
            Validar(f, "TextBox10")
            Assert.Equal("PC" & n, f.TextBox1.Text)
            Assert.Equal(CStr(c), CStr(f.TextBox5.Tag))
            Assert.Equal("F" & n, f.TextBox6.Text)
        Finally
            f.Close() : f.Dispose()
        End Try
    End Sub
#End Region
    ' A purchase taxed at 10% is returned: its line is taken with the purchase's VAT and saved with it.
    <Fact>
    Public Sub DevolucionCompra_LineaGravadaGrabaConSuIva()
        Dim n = Proveedor(), p = Producto(1100, 10)
        ' The purchase line is marked 10% after Compra wrote it with IVA 0, which makes the return
        ' take that rate.
        Sql("UPDATE COMPRASDETALLE SET IVA = 10 WHERE CODCOMPRA = " & Compra(n, "05/03/2024", New Object() {p, 3, 1100}))
        Dim f = Devolver(n, "5" & n)
        Try
            Assert.Equal(1, f.dgDetalle.DataSource.Rows.Count)
            Sesion.Responder(DialogResult.No)
            f.cmdGrabar.PerformClick()
            Dim d = Valor("SELECT MAX(CODDEVOLUCION) FROM DEVOLUCIONCOMPRA WHERE NUMDEVOLUCION = '5" & n & "'")
            ' The 3300 returned is split with IVA included: 3300 / 1.1 = 3000 taxed, and 3300 −
            ' 3000 = 300 IVA.
            Assert.Equal(3000D, Valor("SELECT TOTALGRAVADA FROM DEVOLUCIONCOMPRA WHERE CODDEVOLUCION = " & d))
            Assert.Equal(300D, Valor("SELECT TOTALIVA FROM DEVOLUCIONCOMPRA WHERE CODDEVOLUCION = " & d))
            Assert.Equal(7D, Existencia(p))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub
End Class
