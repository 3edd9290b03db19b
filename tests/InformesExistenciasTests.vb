Imports Xunit
Imports System.Windows.Forms

''' <summary>
''' Each test takes a base n = Unico() * 10 and makes its branches, products, suppliers and
''' documents at n and small offsets from it. It then opens a report form, fills its boxes, presses
''' cmdMostrar and reads the rows through Detalle or Datos.
''' </summary>
Public Class InformesExistenciasTests
    Inherits InformesBase

    ''' <summary>A branch (deposito 0) or a central depot of the branch perteneceA.</summary>
    Private Shared Sub Sucursal(ByVal cod As Integer, ByVal nombre As String, Optional ByVal perteneceA As Integer = 0)
        ' A top-level branch gets a NULL parent and ESTADO2 0. For example, Sucursal(n + 1,
        ' "DEPOSITO NORTE", n) stores parent n with ESTADO2 1. NUMSUCURSAL is cod as text.
        Sql("INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODSUCURSALPERTENECE, ESTADO2, CODEMPRESA) VALUES (" & _
            cod & ", '" & cod & "', '" & nombre & "', " & If(perteneceA = 0, "NULL", CStr(perteneceA)) & ", " & If(perteneceA = 0, 0, 1) & ", 1)")
    End Sub
    ''' <summary>A business line numbered cod, given to the products listed.</summary>
    Private Shared Sub LineaNegocio(ByVal cod As Integer, ByVal ParamArray productos() As Integer)
        ' The description LINEA cod is what the business-line tests later read back in the report
        ' header.
        Sql("INSERT INTO LINEANEGOCIO (CODLINEANEGOCIO, NUMLINEANEGOCIO, DESLINEANEGOCIO, CODEMPRESA) VALUES (" & cod & ", '" & cod & "', 'LINEA " & cod & "', 1)")
        For Each p As Integer In productos
            Sql("UPDATE PRODUCTOS SET CODLINEANEGOCIO = " & cod & " WHERE CODPRODUCTO = " & p)
        Next
    End Sub
    ''' <summary>
    ''' costo is stored as both the last and the average cost, and is 0 when omitted.
    ''' </summary>
    Private Shared Sub Existencia(ByVal producto As Integer, ByVal deposito As Integer, ByVal cantidad As Decimal, Optional ByVal costo As Decimal = 0)
        Sql("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, ULTIMOCOSTO, COSTOPROMEDIO, CODEMPRESA) VALUES (" & _
            producto & ", " & deposito & ", " & N(cantidad) & ", " & N(costo) & ", " & N(costo) & ", 1)")
    End Sub

    ' Two products in two depots valued at their last cost, by branch, with the totals.
    <Fact>
    Public Sub StockValorizado_CantidadPorCostoYResumen()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sucursal(n, "CENTRAL") : Sucursal(n + 1, "DEPOSITO NORTE", n)
        Producto(n + 1, "ALFA") : Producto(n + 2, "BETA")
        ' ALFA has 4 at 1000 in CENTRAL, giving 4000, and 2 at 1500 in the depot, giving 3000.
        ' BETA has 0 units; only the two ALFA rows reach the detail.
        Existencia(n + 1, n, 4, 1000) : Existencia(n + 1, n + 1, 2, 1500) : Existencia(n + 2, n + 1, 0, 700)
        Dim f = Sesion.Abrir(Of Stock.StockValorizado)()
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 2)
        f.TxtMoneda1.Text = "1"
        f.RadioButton3.Checked = True : f.FlatCheckBox2.Checked = False : f.FlatCheckBox3.Checked = True
        f.FlatRadioButton2.Checked = True
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal("CENTRAL", d.Rows(0)("Campo13"))
        Assert.Equal(4000D, CDec(d.Rows(0)("Numero2")))
        Assert.Equal(1500D, CDec(d.Rows(1)("Numero4")))
        Dim r = Datos().Tables("Resumen")
        Assert.Equal(1, r.Rows.Count)
        ' The single summary row adds both branches: 4000 + 3000 = 7000.
        Assert.Equal(7000D, CDec(r.Rows(0)("Numero2")))
        Cerrar(f)
    End Sub
    ' Desde Proveedor (TextBox13) is the lower bound of the supplier range, Hasta (TextBox12) the upper.
    <Fact>
    Public Sub StockValorizado_RangoDeProveedor()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sucursal(n, "CENTRAL") : Producto(n + 1, "ALFA") : Producto(n + 2, "BETA")
        Existencia(n + 1, n, 1, 100) : Existencia(n + 2, n, 1, 100)
        ' Suppliers n + 1 and n + 5; only n + 1 falls inside the range n to n + 2 entered below.
        For Each p In New Integer() {n + 1, n + 5}
            Sql("INSERT INTO PROVEEDOR (CODPROVEEDOR, NUMPROVEEDOR, APELLIDO, CODEMPRESA) VALUES (" & p & ", '" & p & "', 'PROVEEDOR', 1)")
        Next
        ' Sql takes several statements: ALFA goes to supplier n + 1 and BETA to n + 5.
        Sql("UPDATE PRODUCTOS SET CODPROVEEDOR = " & n + 1 & " WHERE CODPRODUCTO = " & n + 1, "UPDATE PRODUCTOS SET CODPROVEEDOR = " & n + 5 & " WHERE CODPRODUCTO = " & n + 2)
        Dim f = Sesion.Abrir(Of Stock.StockValorizado)()
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 2) : f.TxtMoneda1.Text = "1"
        f.TextBox13.Text = CStr(n) : f.TextBox12.Text = CStr(n + 2)
        f.RadioButton3.Checked = True : f.FlatRadioButton2.Checked = True
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(1, d.Rows.Count)
        ' BETA's supplier n + 5 is outside the range, so ALFA is the only row.
        Assert.Equal("ALFA", d.Rows(0)("Campo2"))
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub ExistenciaDetallado_StockPorDeposito()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sucursal(n, "CENTRAL") : Sucursal(n + 1, "DEPOSITO", n)
        Producto(n + 1, "ALFA") : Producto(n + 2, "BETA")
        ' BETA's −1 in the depot fails the POSITIVO filter, leaving BETA's 3 in CENTRAL and ALFA's
        ' 5 in the depot.
        Existencia(n + 1, n + 1, 5) : Existencia(n + 2, n + 1, -1) : Existencia(n + 2, n, 3)
        Dim f = Sesion.Abrir(Of Stock.RangoExistenciaProductosDetallado)()
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 2)
        f.Fecha1.Text = "" : f.Fecha2.Text = ""
        f.FlatComboBox1.SelectedItem = "POSITIVO"
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        ' The CENTRAL row, numbered n, comes before the depot row numbered n + 1.
        Assert.Equal(CStr(n), d.Rows(0)("Campo9"))
        Assert.Equal("BETA", d.Rows(0)("Campo2"))
        Assert.Equal(5D, CDec(d.Rows(1)("Numero1")))
        Cerrar(f)
    End Sub

    ' A supplier range, Desde in the first supplier box and Hasta in the second: the products of those suppliers.
    <Fact>
    Public Sub ExistenciaDetallado_RangoDeProveedores()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sucursal(n, "CENTRAL")
        ' Supplier, product and stock share the index i: product n + i comes from supplier n + i
        ' and has i units in CENTRAL.
        For i As Integer = 1 To 3
            Sql("INSERT INTO PROVEEDOR (CODPROVEEDOR, NUMPROVEEDOR, APELLIDO, CODEMPRESA) VALUES (" & n + i & ", '" & n + i & "', 'PROVEEDOR " & i & "', 1)")
            Producto(n + i, "PRODUCTO " & i)
            Sql("UPDATE PRODUCTOS SET CODPROVEEDOR = " & n + i & " WHERE CODPRODUCTO = " & n + i)
            Existencia(n + i, n, i)
        Next
        Dim f = Sesion.Abrir(Of Stock.RangoExistenciaProductosDetallado)()
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 3)
        ' The product range covers all three products, but the supplier range n + 1 to n + 2 drops
        ' PRODUCTO 3.
        f.TextBox13.Text = CStr(n + 1) : f.TextBox12.Text = CStr(n + 2)
        f.Fecha1.Text = "" : f.Fecha2.Text = ""
        f.FlatComboBox1.SelectedItem = "TODOS"
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal(0, d.Select("Campo2 = 'PRODUCTO 3'").Length)
        Cerrar(f)
    End Sub

    ' Orden Numerico sorts the codes as numbers (9n before 1n0), Orden Alfabético as text, in the
    ' detailed stock report and its twins.
    <Fact>
    Public Sub ExistenciaDetallado_OrdenNumerico()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        ' n is a multiple of 10. For example, n = 50 gives "950" and "1500": as numbers 950 comes
        ' first, as text "1500" comes first.
        Dim nueve As String = "9" & n, diez As String = "1" & n & "0"
        Sucursal(n, "CENTRAL") : Sucursal(n + 1, "DEPOSITO", n)
        For Each p As Integer In New Integer() {n + 1, n + 2}
            Producto(p, "PRODUCTO") : Existencia(p, n + 1, 1)
            ' Each product also gets a TPYSTOCK row in the depot, with state 0 and a fixed date.
            Sql("UPDATE PRODUCTOS SET CODIGOBARRA = '" & If(p = n + 1, nueve, diez) & "' WHERE CODPRODUCTO = " & p, _
                "INSERT INTO TPYSTOCK (CODTPY, NUMPTY, CODPRODUCTO, CODSUCURSAL, ESTADO, FECGRA, CODEMPRESA) VALUES (" & p & ", 'TPY" & p & "', " & p & ", " & n + 1 & ", 0, CONVERT(DATETIME, '01/01/2024', 103), 1)")
        Next
        LineaNegocio(n, n + 1, n + 2)
        ' The same check is run on three forms, each built inside the loop and closed at its end.
        For Each abrir As Func(Of Form) In New Func(Of Form)() {Function() Sesion.Abrir(Of Stock.RangoExistenciaProductosDetallado)(), _
                Function() Sesion.Abrir(Of Stock.RangoExistenciaProductosDetallado2)(), Function() Sesion.Abrir(Of Stock.RangoExistenciaProductosDetalladoReconstruido)()}
            Dim f As Form = abrir()
            ' Controls are found by name through every nested container, because the three forms
            ' are handled as plain Form; the first match is used.
            Dim c = Function(nombre As String) f.Controls.Find(nombre, True)(0)
            c("TextBox11").Text = CStr(n) : c("Fecha1").Text = "" : c("Fecha2").Text = ""
            ' The Reconstruido form has this box as TextBox12, while the other two use TextBox14.
            c(If(TypeOf f Is Stock.RangoExistenciaProductosDetalladoReconstruido, "TextBox12", "TextBox14")).Text = CStr(n)
            CType(c("FlatComboBox3"), ComboBox).SelectedItem = "CODIGO" : CType(c("RadioButton2"), RadioButton).Checked = True
            CType(c("cmdMostrar"), Button).PerformClick()
            ' Distinct keeps one entry per code even if a code spans several rows. RadioButton2 is
            ' expected to sort numerically and RadioButton1 as text.
            Assert.Equal({nueve, diez}, Detalle().Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Campo1"))).Distinct().ToArray())
            CType(c("RadioButton1"), RadioButton).Checked = True
            CType(c("cmdMostrar"), Button).PerformClick()
            Assert.Equal({diez, nueve}, Detalle().Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Campo1"))).Distinct().ToArray())
            Cerrar(f)
        Next
    End Sub

    ' Per branch: the stock of its central depots added up; a product without stock shows 0.
    <Fact>
    Public Sub ExistenciaDetallado2_SumaLosDepositosDeLaSucursal()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sucursal(n, "CENTRAL") : Sucursal(n + 1, "DEPOSITO A", n) : Sucursal(n + 2, "DEPOSITO B", n)
        Producto(n + 1, "ALFA") : Producto(n + 2, "BETA")
        ' ALFA is 5 + 2 = 7 across both depots of branch n. BETA has no PRODUCTOSUCURSAL row and
        ' is still listed, with 0.
        Existencia(n + 1, n + 1, 5) : Existencia(n + 1, n + 2, 2)
        Dim f = Sesion.Abrir(Of Stock.RangoExistenciaProductosDetallado2)()
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 2)
        f.TextBox9.Text = CStr(n) : f.TextBox10.Text = CStr(n)
        f.Fecha1.Text = "" : f.Fecha2.Text = ""
        f.FlatComboBox1.SelectedItem = "TODOS"
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal(7D, CDec(d.Rows(0)("Numero1")))
        Assert.Equal(0D, CDec(d.Rows(1)("Numero1")))
        Cerrar(f)
    End Sub

    ' Handsets at a depot on a past day: the one sold after that day still counts, the one sold
    ' before does not, and one is still there.
    <Fact>
    Public Sub ExistenciaReconstruida_EquiposALaFecha()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sucursal(n, "CENTRAL")
        Producto(n + 1, "CELULAR") : Cliente(n, "CLIENTE") : Vendedor(n, "VENDEDOR")
        Venta(n + 1, "10/01/2024", n, n, {n + 1, 1, 1100, 0})
        Venta(n + 2, "20/03/2024", n, n, {n + 1, 1, 1100, 0})
        ' Each entry is an offset, a state and a CODVENTA. ESN n+1 was never sold, ESN n+2 went in
        ' the 10/01 sale, and ESN n+3 in the 20/03 sale. All of them were registered on
        ' 02/01/2024.
        For Each e In New Object() {New Object() {1, 0, "NULL"}, New Object() {2, 1, CStr(n + 1)}, New Object() {3, 1, CStr(n + 2)}}
            Sql("INSERT INTO EQUIPOSSTOCK (CODEQUIPO, ESN, CODPRODUCTO, CODSUCURSAL, ESTADO, CODVENTA, FECGRA, CODEMPRESA) VALUES (" & _
                n + e(0) & ", 'ESN" & n + e(0) & "', " & n + 1 & ", " & n & ", " & e(1) & ", " & e(2) & ", CONVERT(DATETIME, '02/01/2024', 103), 1)")
        Next
        Dim f = Sesion.Abrir(Of Stock.RangoExistenciaProductosDetalladoReconstruido)()
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 1)
        ' On 15/02/2024 ESN n+2 was already sold and ESN n+3 not yet, so n+1 and n+3 are listed.
        f.Fecha1.Text = "" : f.Fecha2.Text = "" : f.Fecha3.Text = "15/02/2024"
        f.RadioButton4.Checked = True : f.FlatCheckBox5.Checked = True
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal("ESN" & n + 1, d.Rows(0)("Campo16"))
        Assert.Equal("ESN" & n + 3, d.Rows(1)("Campo16"))
        ' Without the per-handset option, the same two handsets come back as a quantity of 2.
        f.FlatCheckBox5.Checked = False
        f.cmdMostrar.PerformClick()
        Assert.Equal(2D, CDec(Detalle().Rows(0)("Numero1")))
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub ExistenciaTotalVendedores_StockDeCadaVendedor()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sucursal(n + 1, "MOVIL ANA") : Sucursal(n + 2, "MOVIL BETO")
        ' Each seller is passed the branch with the same number, and the report reads the seller's
        ' stock there: ANA 3 and BETO 4.
        Vendedor(n + 1, "ANA", n + 1) : Vendedor(n + 2, "BETO", n + 2)
        Producto(n + 1, "ALFA")
        Existencia(n + 1, n + 1, 3) : Existencia(n + 1, n + 2, 4)
        Dim f = Sesion.Abrir(Of Stock.RangoExistenciaTotalVendedores)()
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 1)
        f.TextBox9.Text = CStr(n + 1) : f.TextBox10.Text = CStr(n + 2)
        f.Fecha1.Text = "" : f.Fecha2.Text = ""
        f.FlatComboBox1.SelectedItem = "TODOS"
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal("ANA", d.Rows(0)("VENDEDOR"))
        Assert.Equal(4D, CDec(d.Rows(1)("CANTIDAD")))
        ' The Total table adds the sellers: 3 + 4 = 7.
        Assert.Equal(7D, CDec(Datos().Tables("Total").Rows(0)("CANTIDAD")))
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub MovimientoVenta_LineasVendidasDelProducto()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Producto(n + 1, "ALFA") : Producto(n + 2, "BETA") : Cliente(n, "CLIENTE") : Vendedor(n, "VENDEDOR")
        ' Each array is a sale line. Only ALFA is in the product range, so its lines from both
        ' sales are listed: 2 units given as 22000, and 1 unit as 11000.
        Venta(n, "05/02/2024", n, n, {n + 1, 2, 22000, 0}, {n + 2, 1, 5000, 0})
        Venta(n + 1, "06/02/2024", n, n, {n + 1, 1, 11000, 0})
        Dim f = Sesion.Abrir(Of Stock.MovimientoVenta)()
        f.TextBox7.Text = CStr(n + 1) : f.TextBox8.Text = CStr(n + 1)
        f.Fecha1.Text = "01/02/2024" : f.Fecha2.Text = "29/02/2024" : f.TxtMoneda1.Text = "1"
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal("05/02/2024", d.Rows(0)("FECHA"))
        ' The asserts expect a unit PRICE of 11000 on the two-unit line and an IMPORTE of 11000 on
        ' the one-unit line.
        Assert.Equal(11000D, CDec(d.Rows(0)("PRECIO")))
        Assert.Equal(11000D, CDec(d.Rows(1)("IMPORTE")))
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub MovimientoInventario_LineasContadas()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sucursal(n, "CENTRAL") : Producto(n + 1, "ALFA") : Producto(n + 2, "BETA")
        ' One count of type 1 in branch n: ALFA 6 at 100 and BETA 2 at 50, giving IMPORTE values
        ' of 600 and 100. The report labels this type GENERAL.
        Sql("INSERT INTO INVENTARIO (CODINVENTARIO, NUMINVENTARIO, CODSUCURSAL, FECHAINVENTARIO, TIPOINVENTARIO, CODEMPRESA) VALUES (" & n & ", '" & n & "', " & n & ", CONVERT(DATETIME, '03/04/2024', 103), 1, 1)", _
            "INSERT INTO INVENTARIODETALLE (CODINVENTARIO, LINEA, CODPRODUCTO, CANTIDAD, COSTOPROMEDIO, CODEMPRESA) VALUES (" & n & ", 1, " & n + 1 & ", 6, 100, 1)", _
            "INSERT INTO INVENTARIODETALLE (CODINVENTARIO, LINEA, CODPRODUCTO, CANTIDAD, COSTOPROMEDIO, CODEMPRESA) VALUES (" & n & ", 2, " & n + 2 & ", 2, 50, 1)")
        Dim f = Sesion.Abrir(Of Stock.MovimientoInventario)()
        f.TextBox1.Text = CStr(n) : f.TextBox2.Text = CStr(n)
        f.Fecha1.Text = "01/04/2024" : f.Fecha2.Text = "30/04/2024" : f.TxtMoneda1.Text = "1"
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal("GENERAL", d.Rows(0)("TIPO"))
        Assert.Equal(600D, CDec(d.Rows(0)("IMPORTE")))
        Assert.Equal(100D, CDec(d.Rows(1)("IMPORTE")))
        Cerrar(f)
    End Sub

    ' The business-line range (third and fourth boxes) keeps the lines of that line's products.
    <Fact>
    Public Sub MovimientoInventario_RangoDeLineaDeNegocio()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sucursal(n, "CENTRAL") : Producto(n + 1, "ALFA") : Producto(n + 2, "BETA") : LineaNegocio(n, n + 1)
        Sql("INSERT INTO INVENTARIO (CODINVENTARIO, NUMINVENTARIO, CODSUCURSAL, FECHAINVENTARIO, TIPOINVENTARIO, CODEMPRESA) VALUES (" & n & ", '" & n & "', " & n & ", CONVERT(DATETIME, '03/04/2024', 103), 1, 1)", _
            "INSERT INTO INVENTARIODETALLE (CODINVENTARIO, LINEA, CODPRODUCTO, CANTIDAD, COSTOPROMEDIO, CODEMPRESA) VALUES (" & n & ", 1, " & n + 1 & ", 6, 100, 1)", _
            "INSERT INTO INVENTARIODETALLE (CODINVENTARIO, LINEA, CODPRODUCTO, CANTIDAD, COSTOPROMEDIO, CODEMPRESA) VALUES (" & n & ", 2, " & n + 2 & ", 2, 50, 1)")
        Dim f = Sesion.Abrir(Of Stock.MovimientoInventario)()
        ' Only ALFA belongs to line n, so the BETA count line is dropped.
        f.TextBox3.Text = CStr(n) : f.TextBox4.Text = CStr(n)
        f.Fecha1.Text = "01/04/2024" : f.Fecha2.Text = "30/04/2024" : f.TxtMoneda1.Text = "1"
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(1, d.Rows.Count)
        Assert.Equal(CStr(n + 1), d.Rows(0)("CODIGO"))
        Cerrar(f)
    End Sub

    ' The business-line range keeps the sale lines of that line's products, whatever the customer's number.
    <Fact>
    Public Sub MovimientoVenta_RangoDeLineaDeNegocio()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Producto(n + 1, "ALFA") : Producto(n + 2, "BETA") : Cliente(n, "CLIENTE") : Vendedor(n, "VENDEDOR") : LineaNegocio(n, n + 1)
        Venta(n, "05/02/2024", n, n, {n + 1, 2, 22000, 0}, {n + 2, 1, 5000, 0})
        Dim f = Sesion.Abrir(Of Stock.MovimientoVenta)()
        f.TextBox9.Text = CStr(n) : f.TextBox10.Text = CStr(n)
        ' The header's LineaNegocio field is built from these two labels, joined by " - ", so they
        ' are set directly along with the range boxes.
        f.Label19.Text = "LINEA " & n : f.Label20.Text = "LINEA " & n
        f.Fecha1.Text = "01/02/2024" : f.Fecha2.Text = "29/02/2024" : f.TxtMoneda1.Text = "1"
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(1, d.Rows.Count)
        Assert.Equal(CStr(n + 1), d.Rows(0)("CODIGO"))
        Assert.Equal("LINEA " & n & " - LINEA " & n, Datos().Tables("Cabecera").Rows(0)("LineaNegocio"))
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub ControlCargaAjustes_TotalesYDetalle()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sucursal(n, "CENTRAL") : Producto(n + 1, "ALFA") : Producto(n + 2, "BETA")
        ' One adjustment of type 0, which the report shows as EN MENOS: ALFA 2 at an average cost
        ' of 100 and a last cost of 120, BETA 1 at 50 and 60.
        Sql("INSERT INTO AJUSTE (CODAJUSTE, NUMAJUSTE, CODSUCURSAL, CODMONEDA, FECHAAJUSTE, TIPOAJUSTE, CODEMPRESA) VALUES (" & n & ", '" & n & "', " & n & ", 1, CONVERT(DATETIME, '03/05/2024', 103), 0, 1)", _
            "INSERT INTO AJUSTEDETALLE (CODAJUSTE, LINEA, CODPRODUCTO, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, CODEMPRESA) VALUES (" & n & ", 1, " & n + 1 & ", 2, 100, 120, 1)", _
            "INSERT INTO AJUSTEDETALLE (CODAJUSTE, LINEA, CODPRODUCTO, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, CODEMPRESA) VALUES (" & n & ", 2, " & n + 2 & ", 1, 50, 60, 1)")
        Dim f = Sesion.Abrir(Of Stock.ControlCargaAjustes)()
        f.TextBox1.Text = CStr(n) : f.TextBox2.Text = CStr(n)
        f.Fecha1.Text = "01/05/2024" : f.Fecha2.Text = "31/05/2024" : f.TxtMoneda1.Text = "1"
        f.CheckBox2.Checked = False : f.RadioButton3.Checked = True
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(1, d.Rows.Count)
        Assert.Equal("EN MENOS", d.Rows(0)("TIPO"))
        ' The summary prices at average cost: 2 × 100 + 1 × 50 = 250.
        Assert.Equal(250D, CDec(d.Rows(0)("IMPORTE")))
        f.CheckBox2.Checked = True : f.RadioButton4.Checked = True
        f.cmdMostrar.PerformClick()
        d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        ' The detail view prices at last cost, so ALFA's line is 2 × 120 = 240.
        Assert.Equal(240D, CDec(d.Rows(0)("IMPORTE")))
        Cerrar(f)
    End Sub

    ' A report currency with no rate up to today, while the rate box is empty, brings the warning.
    <Fact>
    Public Sub ControlCargaAjustes_MonedaSinCotizacionAvisa()
        Sesion.Iniciar()
        ' A new currency with no rate rows; the empty rate box is what lets the warning appear.
        Dim n As Integer = Unico()
        Sql("INSERT INTO MONEDA (CODMONEDA, NUMMONEDA, DESMONEDA, CODEMPRESA) VALUES (" & n & ", '" & n & "', 'SIN COTIZACION', 1)")
        Dim f = Sesion.Abrir(Of Stock.ControlCargaAjustes)()
        f.TextBox19.Text = CStr(n) : f.TxtMoneda1.Text = ""
        ' The Validated handler is called directly, with the box as the sender, rather than by
        ' moving focus.
        Sesion.Llamar(f, "TextBox19_Validated", f.TextBox19, EventArgs.Empty)
        Assert.StartsWith("No existe una cotización cargada", Stock.Principal.MDI.WinPopup1.WinPopupMensaje)
        Cerrar(f)
    End Sub

    ' Movimiento de Inventario: after another currency's rate, a currency with no rate empties the box and warns.
    <Fact>
    Public Sub MovimientoInventario_MonedaSinCotizacionNoDejaLaAnterior()
        Sesion.Iniciar()
        Dim n As Integer = Unico()
        Sql("INSERT INTO MONEDA (CODMONEDA, NUMMONEDA, DESMONEDA, CODEMPRESA) VALUES (" & n & ", '" & n & "', 'SIN COTIZACION', 1)")
        Dim f = Sesion.Abrir(Of Stock.MovimientoInventario)()
        ' A rate left over from another currency.
        f.TxtMoneda1.Text = "7000"
        ' The popup text is cleared so that the check below can pass only on a message raised by
        ' this validation.
        Stock.Principal.MDI.WinPopup1.WinPopupMensaje = ""
        f.TextBox19.Text = CStr(n)
        Sesion.Llamar(f, "TextBox19_Validated", f.TextBox19, EventArgs.Empty)
        Assert.Equal("", f.TxtMoneda1.Text)
        Assert.StartsWith("No existe una cotización cargada", Stock.Principal.MDI.WinPopup1.WinPopupMensaje)
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub ControlCargaInventario_SoloElTipoElegido()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sucursal(n, "CENTRAL") : Producto(n + 1, "ALFA")
        ' Count n has type 0 with 3 units, and count n + 1 has type 1 with 4 units, both at cost
        ' 10.
        For Each i In New Integer() {0, 1}
            Sql("INSERT INTO INVENTARIO (CODINVENTARIO, NUMINVENTARIO, CODSUCURSAL, FECHAINVENTARIO, TIPOINVENTARIO, CODEMPRESA) VALUES (" & n + i & ", '" & n + i & "', " & n & ", CONVERT(DATETIME, '03/06/2024', 103), " & i & ", 1)", _
                "INSERT INTO INVENTARIODETALLE (CODINVENTARIO, LINEA, CODPRODUCTO, CANTIDAD, COSTOPROMEDIO, CODEMPRESA) VALUES (" & n + i & ", 1, " & n + 1 & ", " & 3 + i & ", 10, 1)")
        Next
        Dim f = Sesion.Abrir(Of Stock.ControlCargaInventario)()
        f.TextBox1.Text = CStr(n) : f.TextBox2.Text = CStr(n)
        f.Fecha1.Text = "01/06/2024" : f.Fecha2.Text = "30/06/2024" : f.TxtMoneda1.Text = "1"
        f.RadioButton1.Checked = True
        f.cmdMostrar.PerformClick()
        Assert.Equal(2, Detalle().Rows.Count)
        f.RadioButton4.Checked = True
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(1, d.Rows.Count)
        ' Only the type-1 count remains: 4 × 10 = 40.
        Assert.Equal(40D, CDec(d.Rows(0)("IMPORTE")))
        Cerrar(f)
    End Sub
    ' The Excel button writes the detail to the workbook the user names.
    <Fact>
    Public Sub StockValorizado_ExcelConElDetalle()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sucursal(n, "CENTRAL") : Producto(n + 1, "ALFA") : Existencia(n + 1, n, 3, 200)
        ' The workbook path is set in the form's export dialog, and GuardarComo runs before the
        ' click.
        Dim archivo As String = ArchivoNuevo("StockValorizado.xlsx")
        Dim f = Sesion.Abrir(Of Stock.StockValorizado)()
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 1) : f.TxtMoneda1.Text = "1"
        f.RadioButton3.Checked = True
        f.dlExportar.FileName = archivo
        GuardarComo()
        f.cmdExcel.PerformClick()
        ' Waits after the click before the messages and the workbook are read.
        Sesion.Esperar()
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("El libro de Excel se guardó"))
        Dim hoja = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(archivo).Worksheets(1)
        Assert.Equal("Articulo", CStr(hoja.Cells(1, 4).Value))
        Assert.Equal(CStr(n + 1), CStr(hoja.Cells(2, 4).Value))
        ' Row 1 holds the headers and row 2 the first item; column 10 is 3 × 200 = 600.
        Assert.Equal(600D, CDec(hoja.Cells(2, 10).Value))
        f.Close()
    End Sub
    <Fact>
    Public Sub ControlCargaCompras_VerificadasYDetalle()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Producto(n + 1, "ALFA") : Producto(n + 2, "BETA")
        ' The two purchases differ in the fourth argument, 1 for purchase n and 0 for n + 1. With
        ' the options below, only purchase n is kept, at 2 × 1100 + 1 × 500 = 2700.
        Compra(n, "05/07/2024", n, 1, {n + 1, 2, 1100, 10}, {n + 2, 1, 500, 0})
        Compra(n + 1, "06/07/2024", n, 0, {n + 1, 1, 1100, 10})
        Dim f = Sesion.Abrir(Of Stock.ControlCargaCompras)()
        f.TextBox3.Text = CStr(n) : f.TextBox4.Text = CStr(n)
        f.Fecha1.Text = "01/07/2024" : f.Fecha2.Text = "31/07/2024" : f.TxtMoneda1.Text = "1"
        f.RadioButton2.Checked = True : f.RadioButton4.Checked = True : f.CheckBox2.Checked = False
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(1, d.Rows.Count)
        Assert.Equal(CStr(n), d.Rows(0)("NUMCOMPRA"))
        Assert.Equal(2700D, CDec(d.Rows(0)("IMPORTE")))
        f.RadioButton5.Checked = True : f.CheckBox2.Checked = True
        f.cmdMostrar.PerformClick()
        ' The detail view lists every line of both purchases: 2 + 1 = 3.
        Assert.Equal(3, Detalle().Rows.Count)
        Cerrar(f)
    End Sub
    ' Before closing, an open count against the stock now; after, a closed count against the stock
    ' its close replaced.
    <Fact>
    Public Sub DiferenciaInventario_PreYPostCierre()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sucursal(n, "CENTRAL") : Producto(n + 1, "ALFA") : Existencia(n + 1, n, 5)
        ' Count n is open (ESTADO 0), 8 units, with no previous stock. Count n + 1 is closed
        ' (ESTADO 1), 7 units, having replaced a stock of 10.
        For Each i In New Object() {New Object() {0, 0, 8, "NULL"}, New Object() {1, 1, 7, "10"}}
            Sql("INSERT INTO INVENTARIO (CODINVENTARIO, NUMINVENTARIO, CODSUCURSAL, FECHAINVENTARIO, ESTADO, CODEMPRESA) VALUES (" & n + i(0) & ", '" & n + i(0) & "', " & n & ", CONVERT(DATETIME, '03/08/2024', 103), " & i(1) & ", 1)", _
                "INSERT INTO INVENTARIODETALLE (CODINVENTARIO, LINEA, CODPRODUCTO, CANTIDAD, COSTOPROMEDIO, STOCKANTERIOR, CODEMPRESA) VALUES (" & n + i(0) & ", 1, " & n + 1 & ", " & i(2) & ", 100, " & i(3) & ", 1)")
        Next
        Dim f = Sesion.Abrir(Of Stock.RangoDiferenciaInventario)()
        f.TextBox1.Text = CStr(n) : f.TextBox2.Text = CStr(n)
        f.Fecha1.Text = "01/08/2024" : f.Fecha2.Text = "31/08/2024"
        f.RadioButton3.Checked = True
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(1, d.Rows.Count)
        ' Open count against current stock: 8 − 5 = 3, and 3 × 100 = 300.
        Assert.Equal(3D, CDec(d.Rows(0)("DIFERENCIA")))
        Assert.Equal(300D, CDec(d.Rows(0)("IMPORTE")))
        f.RadioButton4.Checked = True
        f.cmdMostrar.PerformClick()
        d = Detalle()
        Assert.Equal(1, d.Rows.Count)
        ' Closed count against the stock it replaced: 7 − 10 = −3.
        Assert.Equal(-3D, CDec(d.Rows(0)("DIFERENCIA")))
        Cerrar(f)
    End Sub
    ' Only the serialized items: one row per SIM card in stock, each with its number, to Excel.
    <Fact>
    Public Sub ExistenciaDetallado_SoloConSerieAExcel()
        Sesion.Iniciar()
        Dim n As Integer = Unico() * 10
        Sucursal(n, "CENTRAL") : Producto(n + 1, "CHIP") : Existencia(n + 1, n, 2)
        For i As Integer = 1 To 3
            ' SIM cards 1 and 2 have state 0; the third has state 1 and is not expected in the
            ' sheet.
            Sql("INSERT INTO SIMCCARDSTOCK (CODSIMCARD, NUMSINCARD, CODPRODUCTO, CODSUCURSAL, ESTADO, CODEMPRESA) VALUES (" & n + i & ", 'SIM" & n + i & "', " & n + 1 & ", " & n & ", " & If(i = 3, 1, 0) & ", 1)")
        Next
        Dim archivo As String = ArchivoNuevo("Existencia.xlsx")
        Dim f = Sesion.Abrir(Of Stock.RangoExistenciaProductosDetallado)()
        f.TextBox1.Text = CStr(n + 1) : f.TextBox2.Text = CStr(n + 1)
        f.Fecha1.Text = "" : f.Fecha2.Text = ""
        f.FlatComboBox1.SelectedItem = "TODOS" : f.FlatCheckBox5.Checked = True
        f.dlExportar.FileName = archivo
        GuardarComo()
        f.cmdExcel.PerformClick()
        Sesion.Esperar()
        Dim hoja = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(archivo).Worksheets(1)
        Assert.Equal("SERIE", CStr(hoja.Cells(1, 6).Value))
        Assert.Equal("SIM" & n + 1, CStr(hoja.Cells(2, 6).Value))
        Assert.Equal("SIM" & n + 2, CStr(hoja.Cells(3, 6).Value))
        ' Row 4 is empty because the state-1 card is left out, so each of the two rows carries a
        ' quantity of 1.
        Assert.True(String.IsNullOrEmpty(CStr(hoja.Cells(4, 6).Value)))
        Assert.Equal(1D, CDec(hoja.Cells(2, 7).Value))
        f.Close()
    End Sub
End Class
