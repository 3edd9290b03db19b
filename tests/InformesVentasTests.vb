Imports Xunit
Imports System.Windows.Forms

''' <summary>What the report tests of both report areas share: data made by the test and the report it got.</summary>
Public MustInherit Class InformesBase
    ''' <summary>
    ''' A single shared generator serves every call, so successive calls draw from one sequence
    ''' instead of each building a generator of its own.
    ''' </summary>
    Private Shared ReadOnly azar As New Random
    ''' <summary>A number no other test run uses, for codes and typed numbers.</summary>
    Protected Shared Function Unico() As Integer
        ' The upper bound of Next is exclusive, so the result is a six-digit number from 100000 to
        ' 999998. Tests that multiply it by 10 get a base ending in 0, which leaves the codes n +
        ' 1 to n + 9 free for their own rows.
        Return azar.Next(100000, 999999)
    End Function
    ''' <summary>
    ''' Each statement is run in the order given, one call each. Later statements can rely on rows
    ''' inserted by earlier ones in the same call.
    ''' </summary>
    Protected Shared Sub Sql(ByVal ParamArray sentencias() As String)
        For Each s As String In sentencias
            BD.ABD.Ejecutar(s)
        Next
    End Sub
    ''' <summary>A product whose code (CODIGOBARRA) is its number as text.</summary>
    Protected Shared Sub Producto(ByVal cod As Integer, ByVal descripcion As String, Optional ByVal costo As Decimal = 0, Optional ByVal familia As Integer = 0)
        ' The same number is written as the numeric key and as the text code, so screens that ask
        ' for a product code accept CStr(cod). The cost goes to both the average and the last
        ' cost. A family of 0 is stored as NULL. The description is pasted into the SQL between
        ' quotes, so it must not contain a quote.
        Sql("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, COSTOPROMEDIO, ULTIMOCOSTO, CODFAMILIA, FECHAINGRESO, CODEMPRESA) VALUES (" & _
            cod & ", '" & cod & "', '" & descripcion & "', " & costo & ", " & costo & ", " & If(familia = 0, "NULL", familia) & ", GETDATE(), 1)")
    End Sub
    Protected Shared Sub Cliente(ByVal cod As Integer, ByVal apellido As String)
        ' The entry date is fixed at 10 January 2024, parsed with style 103 (dd/mm/yyyy).
        ' RangoCliente_ListaLosClientesDelRango expects it back as "10/01/2024".
        Sql("INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, APELLIDO, FECHAINGRESO, CODEMPRESA) VALUES (" & cod & ", '" & cod & "', '" & apellido & "', CONVERT(DATETIME, '10/01/2024', 103), 1)")
    End Sub
    Protected Shared Sub Vendedor(ByVal cod As Integer, ByVal nombre As String, Optional ByVal deposito As Integer = 0)
        ' A depot of 0 is stored as NULL. Otherwise its number is written into
        ' CODSUCURSALPRODUCTO.
        Sql("INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, CODSUCURSALPRODUCTO, CODEMPRESA) VALUES (" & cod & ", '" & cod & "', '" & nombre & "', " & If(deposito = 0, "NULL", CStr(deposito)) & ", 1)")
    End Sub
    ''' <summary>A valid cash sale in guaraníes at branch 1; each line is {product, units, amount with IVA 10%, unit cost}.</summary>
    Protected Shared Sub Venta(ByVal cod As Integer, ByVal fecha As String, ByVal cliente As Integer, ByVal vendedor As Integer, ByVal ParamArray lineas()() As Decimal)
        ' The running total of the line amounts (IVA included) becomes the header totals once the
        ' loop ends.
        Dim total As Decimal = 0
        For i As Integer = 0 To lineas.Length - 1
            Dim l = lineas(i)
            total += l(2)
            ' Lines are numbered from 1. The amount with IVA goes into GRAVADA as given, and its
            ' IVA is derived as amount / 11. For example, 22000 gives 2000. N writes each value
            ' with a dot as the decimal separator.
            Sql("INSERT INTO VENTASDETALLE (CODVENTA, LINEA, CODPRODUCTO, CODSUCURSAL, CANTIDADVENTA, GRAVADA, IMPORTEIVA, COSTOPROMEDIO, CODEMPRESA) VALUES (" & _
                cod & ", " & i + 1 & ", " & l(0) & ", 1, " & N(l(1)) & ", " & N(l(2)) & ", " & N(l(2) / 11) & ", " & N(l(3)) & ", 1)")
        Next
        ' The header is inserted after its detail lines. Its invoice number is "001001" followed
        ' by the code. The totals split the IVA-inclusive sum: lines of 22000 and 11000 give
        ' TOTALVENTA 33000, TOTALGRAVADA 30000 and TOTALIVA 3000. The comprobante, branch and
        ' currency are all fixed at 1.
        Sql("INSERT INTO VENTAS (CODVENTA, NUMVENTA, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODMONEDA, FECHAVENTA, TOTALGRAVADA, TOTALIVA, TOTALVENTA, CODEMPRESA) VALUES (" & _
            cod & ", '001001" & cod & "', 1, 1, " & cliente & ", " & vendedor & ", 1, CONVERT(DATETIME, '" & fecha & "', 103), " & N(total * 10 / 11) & ", " & N(total / 11) & ", " & N(total) & ", 1)")
    End Sub
    ''' <summary>A supplier and a purchase from it at branch 1 in guaraníes; each line is {product, units, cost with IVA, IVA %}.</summary>
    Protected Shared Sub Compra(ByVal cod As Integer, ByVal fecha As String, ByVal proveedor As Integer, ByVal verificado As Integer, ByVal ParamArray lineas()() As Decimal)
        ' The supplier row is created only when its code is not yet present. Several purchases
        ' from one supplier therefore share it, and the insert is not repeated.
        If CInt(Consultar("SELECT COUNT(*) FROM PROVEEDOR WHERE CODPROVEEDOR = " & proveedor)) = 0 Then
            Sql("INSERT INTO PROVEEDOR (CODPROVEEDOR, NUMPROVEEDOR, APELLIDO, CODEMPRESA) VALUES (" & proveedor & ", '" & proveedor & "', 'PROVEEDOR " & proveedor & "', 1)")
        End If
        ' The header is written before its lines. VERIFICADO is passed through as given, and every
        ' test here passes 1.
        Sql("INSERT INTO COMPRAS (CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, FECHACOMPRA, VERIFICADO, CODEMPRESA) VALUES (" & _
            cod & ", '" & cod & "', 1, 1, " & proveedor & ", 1, CONVERT(DATETIME, '" & fecha & "', 103), " & verificado & ", 1)")
        For i As Integer = 0 To lineas.Length - 1
            ' Each line stores units, cost with IVA and the IVA percentage as given. The reports
            ' derive the net cost: 1100 at 10% is 1000 per unit.
            Sql("INSERT INTO COMPRASDETALLE (CODCOMPRA, LINEA, CODPRODUCTO, CANTIDADCOMPRA, COSTOBRUTO, IVA, CODEMPRESA) VALUES (" & _
                cod & ", " & i + 1 & ", " & lineas(i)(0) & ", " & N(lineas(i)(1)) & ", " & N(lineas(i)(2)) & ", " & N(lineas(i)(3)) & ", 1)")
        Next
    End Sub
    ''' <summary>
    ''' All reads go through Sesion. The caller converts the returned scalar, for example with CInt
    ''' on a COUNT(*).
    ''' </summary>
    Protected Shared Function Consultar(ByVal sql As String) As Object
        Return Sesion.Consultar(sql)
    End Function
    ''' <summary>A number as SQL writes it.</summary>
    Protected Shared Function N(ByVal valor As Decimal) As String
        ' The value is rounded to five decimals and written with the invariant culture. This keeps
        ' the decimal point a dot whatever the machine culture is. For example, 1000 / 11 becomes
        ' "90.90909".
        Return Math.Round(valor, 5).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>The data of the report in the report window opened last (for screens that keep their report to themselves).</summary>
    Protected Shared Function Visor() As DataSet
        ' Last throws when no report window is open, so this must only be called after a Mostrar
        ' that opens one.
        Dim v = Application.OpenForms.OfType(Of Stock.VerInformes)().Last()
        ' The viewer's source is cast to ReportDocument to reach the DataSet the screen gave the
        ' report.
        Return CType(v.MyCrystalReportViewer1.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource
    End Function
    ''' <summary>The data the last report shown was given.</summary>
    Protected Shared Function Datos() As DataSet
        ' This reads the report that Principal keeps in its shared field. It reflects whichever
        ' screen showed a report most recently.
        Return CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource
    End Function
    ''' <summary>
    ''' Every report checked here puts its rows in a table named "Detalle". A different name gives
    ''' Nothing.
    ''' </summary>
    Protected Shared Function Detalle() As DataTable
        Return Datos().Tables("Detalle")
    End Function
    ''' <summary>The save dialog that opens next takes the file name already set: its Save button is pressed.</summary>
    ''' <summary>A file in a folder of its own, empty: the save dialog lists nothing there (Mono's dialog can hang
    ''' making thumbnails of a full folder).</summary>
    Protected Shared Function ArchivoNuevo(ByVal nombre As String) As String
        ' Unico makes the folder name differ between calls. The folder is created before the path
        ' is returned, so the dialog can open inside it.
        Dim carpeta As String = IO.Path.Combine(IO.Path.GetTempPath(), "informes" & Unico())
        IO.Directory.CreateDirectory(carpeta)
        Return IO.Path.Combine(carpeta, nombre)
    End Function
    Protected Shared Sub GuardarComo()
        ' This registers, for the next window named DialogForm, a click on the button whose text
        ' is "Save". First throws if the dialog has no such button.
        Sesion.AlAbrir("DialogForm", Sub(d) d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick())
    End Sub
    ''' <summary>Closes the screen and the report windows it opened.</summary>
    Protected Shared Sub Cerrar(ByVal f As Form)
        ' OpenForms is copied into a list first, because closing a form removes it from that
        ' collection. Enumerating the live collection while closing would throw.
        For Each v As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If TypeOf v Is Stock.VerInformes Then v.Close()
        Next
        ' The screen itself is closed last, after every report window, whichever screen opened
        ' them.
        f.Close()
    End Sub
End Class

''' <summary>
''' Each test builds its own rows with fresh codes, fills a report screen's boxes as a user would,
''' presses Mostrar, then checks the rows of the report's Detalle table.
''' </summary>
Public Class InformesVentasTests
    Inherits InformesBase
    <Fact>
    Public Sub CobranzasPOS_SumaPorFechaFacturadorYEquipo()
        ' Sesion.Iniciar runs before any data is written or screen opened, in every test that
        ' inserts rows.
        Sesion.Iniciar()
        Dim n As Integer = Unico()
        ' Two POS terminals and one cashier are created under this run's number. The terminal
        ' codes "E" & n and "E" & n + 1 are what the range boxes take.
        Sql("INSERT INTO EQUIPOSPOS (CODEQUIPO, NUMEQUIPO, DESEQUIPO, CODEMPRESA) VALUES (" & n & ", 'E" & n & "', 'POS A', 1)", _
            "INSERT INTO EQUIPOSPOS (CODEQUIPO, NUMEQUIPO, DESEQUIPO, CODEMPRESA) VALUES (" & n + 1 & ", 'E" & n + 1 & "', 'POS B', 1)", _
            "INSERT INTO FACTURADOR (CODFACTURADOR, NUMFACTURADOR, DESFACTURADOR, CODEMPRESA) VALUES (" & n & ", 'F" & n & "', 'CAJERA', 1)")
        ' Each entry is {suffix, terminal, amount}. Collection codes are n * 10 plus 0, 1 and 2,
        ' and all share the cashier and the date 2 March.
        For Each c In New Object() {New Object() {0, n, "100"}, New Object() {1, n, "50"}, New Object() {2, n + 1, "30"}}
            Sql("INSERT INTO COBRANZASPOS (CODCOBRANZA, CODEQUIPO, CODFACTURADOR, FECHAPROCESO, IMPORTE, CODEMPRESA) VALUES (" & n * 10 + c(0) & ", " & c(1) & ", " & n & ", CONVERT(DATETIME, '02/03/2024', 103), " & c(2) & ", 1)")
        Next
        Dim f = Sesion.Abrir(Of Stock.RangoCobranzasPOS)()
        f.TextBox3.Text = "E" & n
        f.TextBox4.Text = "E" & n + 1
        f.TextBox1.Text = "01/03/2024"
        f.TextBox2.Text = "31/03/2024"
        ' RadioButton1 is chosen before Mostrar. The checks that follow expect one row per date,
        ' cashier and terminal.
        f.RadioButton1.Checked = True
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        ' 100 and 50 on terminal n merge into one row with a count of 2 and a total of 150. The 30
        ' on terminal n + 1 stays a row of its own.
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal("02/03/2024", d.Rows(0)("FECHA"))
        Assert.Equal("CAJERA", d.Rows(0)("DESFACTURADOR"))
        Assert.Equal(2, CInt(d.Rows(0)("CANTIDAD")))
        Assert.Equal(150D, CDec(d.Rows(0)("IMPORTE")))
        Assert.Equal(30D, CDec(d.Rows(1)("IMPORTE")))
        Cerrar(f)
    End Sub
    ' Two products sold in January and March: units per month and the year's total.
    <Fact>
    Public Sub EstadisticoVentasCantidad_UnidadesPorProductoYMes()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        ' Several statements sit on one line separated by colons. The customer and seller share
        ' the code n, which does not clash with the products' n + 1 and n + 2.
        Producto(n + 1, "ALFA") : Producto(n + 2, "BETA") : Cliente(n, "CLIENTE") : Vendedor(n, "VENDEDOR")
        Venta(n, "15/01/2024", n, n, {n + 1, 2, 22000, 0}, {n + 2, 1, 11000, 0})
        Venta(n + 1, "20/03/2024", n, n, {n + 1, 3, 33000, 0})
        Dim f = Sesion.Abrir(Of Stock.EstadisticoVentasCantidad)()
        ' The range is given by product code, which Producto made equal to the product number.
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 2)
        f.Fecha1.Text = "01/01/2024" : f.Fecha2.Text = "31/12/2024"
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        ' ALFA sold 2 in January (Numero1) and 3 in March (Numero3). Numero13 holds the year's 5.
        ' BETA's single unit gives its total of 1.
        Assert.Equal("ALFA", d.Rows(0)("Campo2"))
        Assert.Equal(2D, CDec(d.Rows(0)("Numero1")))
        Assert.Equal(3D, CDec(d.Rows(0)("Numero3")))
        Assert.Equal(5D, CDec(d.Rows(0)("Numero13")))
        Assert.Equal(1D, CDec(d.Rows(1)("Numero13")))
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub EstadisticoVentasImporte_NetoDeIva()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Producto(n + 1, "ALFA") : Cliente(n, "CLIENTE") : Vendedor(n, "VENDEDOR")
        ' Both sales fall in February and together reach 33000 with IVA.
        Venta(n, "15/02/2024", n, n, {n + 1, 2, 22000, 0})
        Venta(n + 1, "16/02/2024", n, n, {n + 1, 1, 11000, 0})
        Dim f = Sesion.Abrir(Of Stock.EstadisticoVentasImporte)()
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 1)
        f.Fecha1.Text = "01/01/2024" : f.Fecha2.Text = "31/12/2024"
        f.TxtMoneda1.Text = "1"
        ' RadioButton3 asks for amounts net of IVA: 33000 * 10 / 11 = 30000, found in the February
        ' column Numero2.
        f.RadioButton3.Checked = True
        f.cmdMostrar.PerformClick()
        Assert.Equal(30000D, CDec(Detalle().Rows(0)("Numero2")))
        ' RadioButton4 switches to amounts with IVA. The same data then gives 33000 in the year
        ' total Numero13, after a second Mostrar on the same open screen.
        f.RadioButton4.Checked = True
        f.cmdMostrar.PerformClick()
        Assert.Equal(33000D, CDec(Detalle().Rows(0)("Numero13")))
        Cerrar(f)
    End Sub

    ' A range that runs backwards is refused and no report is made.
    <Fact>
    Public Sub EstadisticoVentas_RangoAlRevesNoMuestra()
        ' No Sesion.Iniciar or data is needed, because validation refuses the range before any
        ' query.
        Dim f = Sesion.Abrir(Of Stock.EstadisticoVentasCantidad)()
        ' The shared report is cleared first, so the Null check below proves this click made no
        ' report rather than finding an old one.
        Stock.Principal.reporte = Nothing
        ' The Hasta value of 9 is lower than the Desde value of 1, which is the case Mostrar
        ' rejects.
        f.TextBox1.Text = "9" : f.TextBox2.Text = "1"
        f.cmdMostrar.PerformClick()
        ' Sesion.Esperar runs before the popup text is read, since the warning may appear after
        ' the click returns.
        Sesion.Esperar()
        Assert.Contains("El Hasta no puede ser menor al desde", Stock.Principal.MDI.WinPopup1.WinPopupMensaje)
        Assert.Null(Stock.Principal.reporte)
        f.Close()
    End Sub

    <Fact>
    Public Sub EstadisticoVentasVendedor_ImportePorVendedorYMes()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        ' Two sellers, ANA and BETO, are created, and the range n + 1 to n + 2 covers both.
        Producto(n + 1, "ALFA") : Cliente(n, "CLIENTE") : Vendedor(n + 1, "ANA") : Vendedor(n + 2, "BETO")
        Venta(n, "10/04/2024", n, n + 1, {n + 1, 1, 11000, 0})
        Venta(n + 1, "11/05/2024", n, n + 2, {n + 1, 2, 22000, 0})
        Venta(n + 2, "12/05/2024", n, n + 2, {n + 1, 1, 11000, 0})
        Dim f = Sesion.Abrir(Of Stock.EstadisticoVentasVendedor)()
        f.TextBox13.Text = CStr(n + 1) : f.TextBox14.Text = CStr(n + 2)
        f.Fecha1.Text = "01/01/2024" : f.Fecha2.Text = "31/12/2024"
        f.TxtMoneda1.Text = "1"
        ' Net amounts are chosen together with RadioButton2, and the checks read one column per
        ' month.
        f.RadioButton3.Checked = True : f.RadioButton2.Checked = True
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal("ANA", d.Rows(0)("Campo2"))
        ' ANA's April sale of 11000 is 10000 net in Numero4. BETO's two May sales of 22000 and
        ' 11000 are 33000, or 30000 net, in Numero5.
        Assert.Equal(10000D, CDec(d.Rows(0)("Numero4")))
        Assert.Equal(30000D, CDec(d.Rows(1)("Numero5")))
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub ProductosVendidos_LosMasVendidosConGrafico()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Producto(n + 1, "ALFA") : Producto(n + 2, "BETA") : Producto(n + 3, "GAMA") : Cliente(n, "CLIENTE") : Vendedor(n, "VENDEDOR")
        ' One invoice sells 1 ALFA, 5 BETA and 3 GAMA.
        Venta(n, "10/06/2024", n, n, {n + 1, 1, 1100, 0}, {n + 2, 5, 5500, 0}, {n + 3, 3, 3300, 0})
        Dim f = Sesion.Abrir(Of Stock.ProductosVendidos)()
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 3)
        f.Fecha1.Text = "01/01/2024" : f.Fecha2.Text = "31/12/2024"
        ' Only the top 2 are kept, so ALFA with the fewest units is left out. BETA takes position
        ' 1 and GAMA position 2.
        f.NumericUpDown1.Value = 2
        ' FlatCheckBox2 is checked, and the checks then expect a Grafico table with as many rows
        ' as Detalle.
        f.RadioButton3.Checked = True : f.FlatCheckBox2.Checked = True
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal("BETA", d.Rows(0)("DESCRIPCION"))
        Assert.Equal(1, d.Rows(0)("POSICION"))
        Assert.Equal("GAMA", d.Rows(1)("DESCRIPCION"))
        Assert.Equal(2, Datos().Tables("Grafico").Rows.Count)
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub VendedoresUtilidad_RankingPorImporte()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Producto(n + 1, "ALFA") : Cliente(n, "CLIENTE") : Vendedor(n + 1, "ANA") : Vendedor(n + 2, "BETO") : Vendedor(n + 3, "CARLOS")
        ' The fourth value is the unit cost. ANA sells 1 unit: 10000 net minus 6000 = 4000.
        Venta(n, "10/07/2024", n, n + 1, {n + 1, 1, 11000, 6000})
        ' BETO sells 2 units: 20000 net minus 2 * 6000 = 8000, which ranks him first.
        Venta(n + 1, "11/07/2024", n, n + 2, {n + 1, 2, 22000, 6000})
        Dim f = Sesion.Abrir(Of Stock.VendedoresUtilidad)()
        f.TextBox11.Text = CStr(n + 1) : f.TextBox12.Text = CStr(n + 3)
        f.Fecha1.Text = "01/01/2024" : f.Fecha2.Text = "31/12/2024"
        ' Three places are asked for, and CARLOS has no sales. He still appears, third, with a
        ' value of 0.
        f.NumericUpDown1.Value = 3
        f.RadioButton2.Checked = True : f.RadioButton3.Checked = True
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(3, d.Rows.Count)
        Assert.Equal("BETO", d.Rows(0)("DESCRIPCION"))
        Assert.Equal(8000D, CDec(d.Rows(0)("VALOR")))
        Assert.Equal(4000D, CDec(d.Rows(1)("VALOR")))
        Assert.Equal(0D, CDec(d.Rows(2)("VALOR")))
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub FacturasEmitidasYAnuladas_SeparanLasAnuladas()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        ' The year is 2200 plus n Mod 700. Since n is a multiple of 10, this gives one of 70 years
        ' from 2200 to 2890, so the August of this run rarely holds invoices from other runs. For
        ' example, n = 1234560 gives 2660.
        Dim anio As String = CStr(2200 + n Mod 700)
        Producto(n + 1, "ALFA") : Cliente(n, "CLIENTE") : Vendedor(n, "VENDEDOR")
        Venta(n, "10/08/" & anio, n, n, {n + 1, 1, 11000, 0})
        Venta(n + 1, "11/08/" & anio, n, n, {n + 1, 2, 22000, 0})
        Venta(n + 2, "12/08/" & anio, n, n, {n + 1, 3, 33000, 0})
        ' The third invoice is annulled by user 1. That user is expected to appear as "ADMIN" in
        ' the annulled report.
        Sql("UPDATE VENTAS SET ESTADO = 1, FECHAANULACION = GETDATE(), CODUSUARIOANULA = 1 WHERE CODVENTA = " & n + 2)
        Dim f = Sesion.Abrir(Of Stock.RangoFacturasEmitidas)()
        f.Fecha1.Text = "01/08/" & anio : f.Fecha2.Text = "31/08/" & anio : f.TxtMoneda1.Text = "1"
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        ' The emitted report leaves the annulled invoice out. Its rows follow invoice order, and
        ' the first number is "001001" & n.
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal("001001" & n, d.Rows(0)("NUMFACTURA"))
        Assert.Equal(22000D, CDec(d.Rows(1)("TOTAL")))
        Cerrar(f)
        ' The first screen has already been closed. The annulled report, asked for over the same
        ' dates, lists only the invoice of 33000.
        Dim a = Sesion.Abrir(Of Stock.RangoFacturasAnuladas)()
        a.Fecha1.Text = "01/08/" & anio : a.Fecha2.Text = "31/08/" & anio : a.TxtMoneda1.Text = "1"
        a.cmdMostrar.PerformClick()
        d = Detalle()
        Assert.Equal(1, d.Rows.Count)
        Assert.Equal(33000D, CDec(d.Rows(0)("TOTAL")))
        Assert.Equal("ADMIN", d.Rows(0)("ANULADOPOR"))
        Cerrar(a)
    End Sub

    ' With no rate for the end date the rate box stays empty: Mostrar warns instead of failing.
    <Fact>
    Public Sub FacturasEmitidas_SinCotizacionAvisa()
        Sesion.Iniciar()
        Dim f = Sesion.Abrir(Of Stock.RangoFacturasEmitidas)()
        ' The currency rate box is left empty, which is the state Mostrar must catch.
        f.Fecha1.Text = "01/08/2024" : f.Fecha2.Text = "31/08/2024" : f.TxtMoneda1.Text = ""
        ' The popup text is cleared so that StartsWith can only match a message from this click.
        Stock.Principal.MDI.WinPopup1.WinPopupMensaje = ""
        f.cmdMostrar.PerformClick()
        Assert.StartsWith("No existe una cotización cargada", Stock.Principal.MDI.WinPopup1.WinPopupMensaje)
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub ResumenComprasCliente_FacturasYUnidadesPorCliente()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Producto(n + 1, "ALFA") : Cliente(n + 1, "ZAPATA") : Cliente(n + 2, "ACOSTA") : Vendedor(n, "VENDEDOR")
        Venta(n, "10/09/2024", n + 1, n, {n + 1, 1, 11000, 0})
        Venta(n + 1, "11/09/2024", n + 1, n, {n + 1, 2, 22000, 0})
        ' ZAPATA has two invoices (1 + 2 units, 33000). ACOSTA has one (4 units, 44000).
        Venta(n + 2, "12/09/2024", n + 2, n, {n + 1, 4, 44000, 0})
        Dim f = Sesion.Abrir(Of Stock.RangoResumenCompraCliente)()
        f.TextBox5.Text = CStr(n + 1) : f.TextBox6.Text = CStr(n + 2)
        f.Fecha1.Text = "01/01/2024" : f.Fecha2.Text = "31/12/2024" : f.TxtMoneda1.Text = "1"
        ' The checks expect ACOSTA first and amounts with IVA: 11000 + 22000 = 33000 for ZAPATA.
        f.CheckBox1.Checked = True : f.RadioButton1.Checked = True
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal("ACOSTA", d.Rows(0)("CLIENTE"))
        Assert.Equal(4D, CDec(d.Rows(0)("CANTIDAD")))
        Assert.Equal(2, CInt(d.Rows(1)("FACTURAS")))
        Assert.Equal(33000D, CDec(d.Rows(1)("IMPORTE")))
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub RangoCliente_ListaLosClientesDelRango()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        ' FUERA is given code n + 3, outside the range n + 1 to n + 2, so it must not be listed.
        Cliente(n + 1, "BRITEZ") : Cliente(n + 2, "ARCE") : Cliente(n + 3, "FUERA")
        Dim f = Sesion.Abrir(Of Stock.RangoCliente)()
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 2)
        ' The last entry of each of the first two combos is picked before Mostrar.
        f.FlatComboBox1.SelectedIndex = f.FlatComboBox1.Items.Count - 1
        f.FlatComboBox2.SelectedIndex = f.FlatComboBox2.Items.Count - 1
        f.RadioButton1.Checked = True
        ' The listing is ordered by name, so ARCE comes before BRITEZ even though BRITEZ has the
        ' lower code.
        f.FlatComboBox3.SelectedItem = "RAZÓN SOCIAL"
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal("ARCE", d.Rows(0)("DESCLIENTE"))
        Assert.Equal("10/01/2024", d.Rows(0)("FECHAINGRESO"))
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub RangoProveedor_ListaLosProveedoresDelRango()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        ' Each entry is {code suffix, name}, and the RUC is "800-" plus the suffix. FUERA again
        ' lies outside the range.
        For Each p In New Object() {New Object() {1, "GAMA SA"}, New Object() {2, "ALFA SRL"}, New Object() {3, "FUERA"}}
            Sql("INSERT INTO PROVEEDOR (CODPROVEEDOR, NUMPROVEEDOR, APELLIDO, RUC, FECGRA, CODEMPRESA) VALUES (" & n + p(0) & ", '" & n + p(0) & "', '" & p(1) & "', '800-" & p(0) & "', GETDATE(), 1)")
        Next
        Dim f = Sesion.Abrir(Of Stock.RangoProveedor)()
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 2)
        f.FlatComboBox1.SelectedIndex = f.FlatComboBox1.Items.Count - 1
        f.FlatComboBox2.SelectedIndex = f.FlatComboBox2.Items.Count - 1
        f.RadioButton1.Checked = True
        ' The listing is ordered by code, so GAMA SA (n + 1) comes before ALFA SRL (n + 2), and
        ' the second row's RUC is "800-2".
        f.FlatComboBox3.SelectedItem = "CÓDIGO"
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal("GAMA SA", d.Rows(0)("DESPROVEEDOR"))
        Assert.Equal("800-2", d.Rows(1)("RUC"))
        Cerrar(f)
    End Sub
    <Fact>
    Public Sub EstadisticoComprasCantidad_UnidadesPorMes()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Producto(n + 1, "ALFA") : Producto(n + 2, "BETA")
        ' Both purchases come from supplier n, which Compra creates only once. ALFA gets 10 units
        ' in January and 6 in February. BETA gets 4 in January.
        Compra(n, "05/01/2024", n, 1, {n + 1, 10, 1100, 10}, {n + 2, 4, 500, 0})
        Compra(n + 1, "05/02/2024", n, 1, {n + 1, 6, 1100, 10})
        Dim f = Sesion.Abrir(Of Stock.EstadisticoComprasCantidad)()
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 2)
        f.Fecha1.Text = "01/01/2024" : f.Fecha2.Text = "31/12/2024"
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal(10D, CDec(d.Rows(0)("Numero1")))
        Assert.Equal(6D, CDec(d.Rows(0)("Numero2")))
        ' ALFA's year total is 10 + 6 = 16 in Numero13, and BETA's is 4.
        Assert.Equal(16D, CDec(d.Rows(0)("Numero13")))
        Assert.Equal(4D, CDec(d.Rows(1)("Numero13")))
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub EstadisticoComprasImporte_NetoYBruto()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Producto(n + 1, "ALFA")
        ' Ten units at 1100 with 10% IVA come to 11000 gross and 10000 net, all in March.
        Compra(n, "05/03/2024", n, 1, {n + 1, 10, 1100, 10})
        Dim f = Sesion.Abrir(Of Stock.EstadisticoComprasImporte)()
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 1)
        f.Fecha1.Text = "01/01/2024" : f.Fecha2.Text = "31/12/2024" : f.TxtMoneda1.Text = "1"
        f.RadioButton3.Checked = True
        f.cmdMostrar.PerformClick()
        ' With net amounts (RadioButton3), March's Numero3 holds 10000. Gross amounts give the
        ' 11000 checked next.
        Assert.Equal(10000D, CDec(Detalle().Rows(0)("Numero3")))
        f.RadioButton4.Checked = True
        f.cmdMostrar.PerformClick()
        Assert.Equal(11000D, CDec(Detalle().Rows(0)("Numero13")))
        Cerrar(f)
    End Sub
    ' A currency with no rate for the end date does not keep the rate of the one chosen before; the warning shows.
    <Fact>
    Public Sub EstadisticosImporte_MonedaSinCotizacionAvisa()
        Sesion.Iniciar()
        Dim n As Integer = Unico()
        ' A currency is created with no rate at all, so no end date can find one for it.
        Sql("INSERT INTO MONEDA (CODMONEDA, NUMMONEDA, DESMONEDA, PRIORIDAD, DECIMALES, CODEMPRESA) VALUES (" & n & ", 'M" & n & "', 'SIN COTIZACION', 0, 0, 1)")
        ' The same check runs on both screens, each passing its own rate and currency boxes. The
        ' lambda closes the screen it was given.
        Dim probar = Sub(f As Form, cotizacion As Control, moneda As Control)
                         ' The rate box is filled first, so the check proves validation empties it
                         ' rather than keeping an earlier rate.
                         cotizacion.Text = "7000"
                         moneda.Text = "M" & n
                         ' The Validated handler is invoked by name through Sesion, as leaving the
                         ' box would do. Val of an empty box is 0.
                         Sesion.Llamar(f, "TextBox19_Validated")
                         Assert.Equal(0.0, Val(cotizacion.Text))
                         Assert.Contains("No existe una cotización", Stock.Principal.MDI.WinPopup1.WinPopupMensaje)
                         Cerrar(f)
                     End Sub
        Dim c = Sesion.Abrir(Of Stock.EstadisticoComprasImporte)()
        probar(c, c.TxtMoneda1, c.TextBox19)
        Dim v = Sesion.Abrir(Of Stock.EstadisticoVentasImporte)()
        probar(v, v.TxtMoneda1, v.TextBox19)
    End Sub

    ' Sales, their cost and an expense (a product that keeps no stock) at a branch of its own:
    ' the profit by group, then saved with Guardar Datos.
    <Fact>
    Public Sub ControlRentabilidad_VentasCostoYGastosYGuardar()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        ' A branch of its own means the report, filtered to branch n, sees only this test's
        ' movements.
        Sql("INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODEMPRESA) VALUES (" & n & ", '" & n & "', 'RENTA', 1)")
        Producto(n + 1, "ALFA") : Producto(n + 2, "LUZ") : Cliente(n, "CLIENTE") : Vendedor(n, "VENDEDOR")
        ' With ACTUALIZARSTOCK at 0, the purchase of LUZ is taken as an expense, not as stock.
        Sql("UPDATE PRODUCTOS SET ACTUALIZARSTOCK = 0 WHERE CODPRODUCTO = " & n + 2)
        Venta(n, "10/05/2024", n, n, {n + 1, 2, 22000, 6000})
        Compra(n, "11/05/2024", n, 1, {n + 2, 1, 3300, 10})
        ' Venta and Compra always write branch 1, so both movements are moved to branch n after
        ' insertion.
        Sql("UPDATE VENTAS SET CODSUCURSAL = " & n & " WHERE CODVENTA = " & n, "UPDATE COMPRAS SET CODSUCURSAL = " & n & " WHERE CODCOMPRA = " & n)
        Dim f = Sesion.Abrir(Of Stock.ControlRentabilidad)()
        f.TextBox1.Text = CStr(n) : f.TextBox2.Text = CStr(n)
        f.Fecha1.Text = "01/05/2024" : f.Fecha2.Text = "31/05/2024" : f.TxtMoneda1.Text = "1"
        f.RadioButton9.Checked = True : f.RadioButton21.Checked = True : f.FlatCheckBox2.Checked = True
        f.cmdMostrar.PerformClick()
        ' This screen shows its report in a viewer window, so the data is read from the window
        ' rather than from Principal.reporte.
        Dim d = Visor().Tables("Detalle")
        Assert.Equal(3, d.Rows.Count)
        ' The sales are 22000 with IVA, or 20000 net. The cost is 2 * 6000 = -12000. The expense
        ' is 3300 with IVA, or -3000 net.
        Assert.Equal(20000D, CDec(d.Rows(0)("IMPORTE")))
        Assert.Equal(-12000D, CDec(d.Rows(1)("IMPORTE")))
        Assert.Equal(-3000D, CDec(d.Rows(2)("IMPORTE")))
        ' The answer OK is set before Button2 is pressed, so the confirmation it asks for is
        ' accepted.
        Sesion.Responder(DialogResult.OK)
        f.Button2.PerformClick()
        Sesion.Esperar()
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("Datos guardados"))
        ' Both tables are counted for user 1 only, and each holds the same three groups that were
        ' shown.
        Assert.Equal(3, CInt(Consultar("SELECT COUNT(*) FROM DWRENTA WHERE CODUSUARIO = 1")))
        Assert.Equal(3, CInt(Consultar("SELECT COUNT(*) FROM DWRENTADETALLE WHERE CODUSUARIO = 1")))
        Cerrar(f)
    End Sub

    ' Mostrar after Guardar Datos shows the summary again, not the detailed movements that were saved.
    <Fact>
    Public Sub ControlRentabilidad_TrasGuardarMuestraElResumen()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sql("INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODEMPRESA) VALUES (" & n & ", '" & n & "', 'RENTA', 1)")
        Producto(n + 1, "ALFA") : Cliente(n, "CLIENTE") : Vendedor(n, "VENDEDOR")
        Venta(n, "10/05/2024", n, n, {n + 1, 2, 22000, 6000})
        Sql("UPDATE VENTAS SET CODSUCURSAL = " & n & " WHERE CODVENTA = " & n)
        Dim f = Sesion.Abrir(Of Stock.ControlRentabilidad)()
        f.TextBox1.Text = CStr(n) : f.TextBox2.Text = CStr(n)
        f.Fecha1.Text = "01/05/2024" : f.Fecha2.Text = "31/05/2024" : f.TxtMoneda1.Text = "1"
        f.RadioButton9.Checked = True : f.RadioButton21.Checked = True : f.FlatCheckBox2.Checked = True
        f.cmdMostrar.PerformClick()
        Sesion.Responder(DialogResult.OK)
        f.Button2.PerformClick()
        Sesion.Esperar()
        ' Mostrar runs a second time after the save. The IMPORTE2 column marks the summary layout,
        ' as opposed to the saved movements.
        f.cmdMostrar.PerformClick()
        Dim d = Visor().Tables("Detalle")
        Assert.True(d.Columns.Contains("IMPORTE2"))
        Assert.Equal(20000D, CDec(d.Rows(0)("IMPORTE")))
        Cerrar(f)
    End Sub

    ' Guardar Datos with Sin Detalle de Gasto unchecked saves the summary of the filters it is run
    ' with, not the one an earlier Mostrar left behind.
    <Fact>
    Public Sub ControlRentabilidad_GuardarConDetalleGuardaElResumenActual()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sql("INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODEMPRESA) VALUES (" & n & ", '" & n & "', 'RENTA', 1)")
        Producto(n + 1, "ALFA") : Cliente(n, "CLIENTE") : Vendedor(n, "VENDEDOR")
        Venta(n, "10/05/2024", n, n, {n + 1, 2, 22000, 6000})
        ' Two sales fall in May: 22000 on the 10th and 11000 on the 20th, 30000 net together.
        Venta(n + 1, "20/05/2024", n, n, {n + 1, 1, 11000, 6000})
        Sql("UPDATE VENTAS SET CODSUCURSAL = " & n & " WHERE CODVENTA IN (" & n & ", " & n + 1 & ")")
        Dim f = Sesion.Abrir(Of Stock.ControlRentabilidad)()
        f.TextBox1.Text = CStr(n) : f.TextBox2.Text = CStr(n)
        f.Fecha1.Text = "01/05/2024" : f.Fecha2.Text = "31/05/2024" : f.TxtMoneda1.Text = "1"
        f.RadioButton9.Checked = True : f.RadioButton21.Checked = True : f.FlatCheckBox2.Checked = True
        f.cmdMostrar.PerformClick()
        ' After Mostrar, the detail box is unchecked and the end date moved to 15 May. Only the
        ' first sale, 20000 net, is within that range.
        f.FlatCheckBox2.Checked = False : f.Fecha2.Text = "15/05/2024"
        Sesion.Responder(DialogResult.OK)
        f.Button2.PerformClick()
        Sesion.Esperar()
        ' The saved sales group must hold 20000, the current filters, not the 30000 that the
        ' earlier Mostrar covered.
        Assert.Equal(20000D, CDec(Consultar("SELECT SUM(IMPORTE) FROM DWRENTA WHERE CODUSUARIO = 1 AND GRUPO = '1 VENTAS'")))
        Cerrar(f)
    End Sub
End Class
