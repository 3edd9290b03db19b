Imports Xunit
Imports System.Windows.Forms

Public Class ModificacionVentasTests
    ''' <summary>
    ''' Turns a CODVENTA into the NUMVENTA text the forms take as typed input, since the tests hold
    ''' only the code Venta.Grabada returns.
    ''' </summary>
    Private Shared Function Numero(ByVal cod As Long) As String
        Return CStr(Sesion.Consultar("SELECT NUMVENTA FROM VENTAS WHERE CODVENTA = " & cod))
    End Function

    <Fact>
    Public Sub Anular_AnulaLaFacturaYDevuelveElStock()
        Dim d As New Venta.Datos
        Dim cod = Venta.Grabada(d)
        Dim f = Sesion.Abrir(Of Stock.Anular)()
        ' Escuchar is attached before any action so the popup messages the form raises are
        ' gathered into Venta.Popups for the asserts.
        Venta.Escuchar(f)
        ' The voucher type is validated before the number, in the order a user fills them.
        f.TextBox3.Text = d.Comprobante : Venta.Validar(f, "TextBox3")
        f.TextBox4.Text = Numero(cod) : Venta.Validar(f, "TextBox4")
        ' The loaded sale shows its total, 27.500,00, with dot thousands and comma decimals.
        Assert.Equal("27.500,00", f.TxtMoneda4.Text)
        f.cmdAnular.PerformClick()
        Assert.Contains("Comprobante anulado correctamente", Venta.Popups)
        Assert.Equal(1L, CLng(Sesion.Consultar("SELECT ESTADO FROM VENTAS WHERE CODVENTA = " & cod)))
        ' After annulling, the product's stock at branch 1 is back at 10, and the cash receipt
        ' linked through CAJAFACTURASCOBRADAS also gets ESTADO 1.
        Assert.Equal(10D, CDec(Sesion.Consultar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & d.CodProductos(0))))
        Assert.Equal(1L, CLng(Sesion.Consultar("SELECT I.ESTADO FROM CAJAINGRESOS I, CAJAFACTURASCOBRADAS C WHERE I.CODINGRESO = C.CODINGRESO AND C.CODVENTA = " & cod)))
        ' Loading the same sale again and annulling it a second time must be refused with its own
        ' message.
        f.TextBox3.Text = d.Comprobante : Venta.Validar(f, "TextBox3")
        f.TextBox4.Text = Numero(cod) : Venta.Validar(f, "TextBox4")
        f.cmdAnular.PerformClick()
        Assert.Contains("Esta factura ya fue anulada", Venta.Popups)
        f.Close()
    End Sub

    ' A second number typed after a first invoice was shown is the one annulled.
    <Fact>
    Public Sub Anular_OtroNumeroEscritoAnulaEseComprobante()
        Dim d As New Venta.Datos
        ' Both sales are saved from the same data, so they differ only by code and number.
        Dim cod1 = Venta.Grabada(d), cod2 = Venta.Grabada(d)
        Dim f = Sesion.Abrir(Of Stock.Anular)()
        Venta.Escuchar(f)
        f.TextBox3.Text = d.Comprobante : Venta.Validar(f, "TextBox3")
        f.TextBox4.Text = Numero(cod1) : Venta.Validar(f, "TextBox4")
        ' The second number replaces the first in the same box; only the sale validated last is
        ' annulled, and the first keeps ESTADO 0.
        f.TextBox4.Text = Numero(cod2) : Venta.Validar(f, "TextBox4")
        f.cmdAnular.PerformClick()
        Assert.Equal(0L, CLng(Sesion.Consultar("SELECT ESTADO FROM VENTAS WHERE CODVENTA = " & cod1)))
        Assert.Equal(1L, CLng(Sesion.Consultar("SELECT ESTADO FROM VENTAS WHERE CODVENTA = " & cod2)))
        f.Close()
    End Sub

    <Fact>
    Public Sub Anular_SinNumeroNoAnula()
        Dim f = Sesion.Abrir(Of Stock.Anular)()
        Venta.Escuchar(f)
        ' With a type but no number, the form asks for a number instead of annulling.
        f.TextBox3.Text = "X" : f.TextBox4.Text = ""
        f.cmdAnular.PerformClick()
        Assert.Contains("Ingrese un Número", Venta.Popups)
        f.Close()
    End Sub

    <Fact>
    Public Sub AutorizarImpresion_HabilitaLaReimpresionDeLoImpreso()
        Dim d As New Venta.Datos
        Dim cod = Venta.Grabada(d)
        ' The printed mark set here is what the authorization clears back to 0, while it records
        ' an authorized REIMPRESIONVENTA row.
        Sql("UPDATE VENTAS SET ESTADOIMPRESION = 1 WHERE CODVENTA = " & cod)
        Dim f = Sesion.Abrir(Of Stock.AutorizarImpresión)()
        Venta.Escuchar(f)
        f.TextBox3.Text = d.Comprobante : Venta.Validar(f, "TextBox3")
        f.TextBox6.Text = d.Vendedor : Venta.Validar(f, "TextBox6")
        f.TextBox4.Text = Numero(cod) : Venta.Validar(f, "TextBox4")
        f.TextBox5.Text = Numero(cod) : Venta.Validar(f, "TextBox5")
        ' On this form the button named cmdAnular is the one that authorizes the reprint.
        f.cmdAnular.PerformClick()
        Assert.Contains("Comprobante autorizado para reimprimir correctamente", Venta.Popups)
        Assert.Equal(0L, CLng(Sesion.Consultar("SELECT ESTADOIMPRESION FROM VENTAS WHERE CODVENTA = " & cod)))
        Assert.Equal(1L, CLng(Sesion.Consultar("SELECT COUNT(*) FROM REIMPRESIONVENTA WHERE AUTORIZADO = 1 AND CODVENTA = " & cod)))
        f.Close()
    End Sub

    <Fact>
    Public Sub AutorizarImpresion_SinVendedorNoAutoriza()
        Dim f = Sesion.Abrir(Of Stock.AutorizarImpresión)()
        Venta.Escuchar(f)
        ' Only the type is filled, so the missing vendor is reported.
        f.TextBox3.Text = "X"
        f.cmdAnular.PerformClick()
        Assert.Contains("Ingrese un vendedor...", Venta.Popups)
        f.Close()
    End Sub

    <Fact>
    Public Sub CambiarDatosFactura_CambiaLaFechaYElVendedor()
        Dim d As New Venta.Datos
        Dim cod = Venta.Grabada(d)
        ' A second Datos supplies another vendor to switch the sale to.
        Dim otro As New Venta.Datos
        Dim f = Sesion.Abrir(Of Stock.CambiarDatosFactura)()
        Venta.Escuchar(f)
        f.TextBox3.Text = d.Comprobante : Venta.Validar(f, "TextBox3")
        f.TextBox4.Text = Numero(cod) : Venta.Validar(f, "TextBox4")
        ' RadioButton1 picks the date change and RadioButton2 the vendor change; the date is typed
        ' as dd/MM/yyyy and read back with SQL Server style 103 in the same form.
        f.RadioButton1.Checked = True
        f.Fecha2.Text = "02/01/2021"
        f.cmdCambiar.PerformClick()
        Assert.Contains("Comprobante Cambiado correctamente", Venta.Popups)
        Assert.Equal("02/01/2021", CStr(Sesion.Consultar("SELECT CONVERT(VARCHAR(10), FECHAVENTA, 103) FROM VENTAS WHERE CODVENTA = " & cod)))
        ' The sale is loaded again before the vendor change, and an empty new vendor is refused
        ' before a real one is given.
        f.TextBox3.Text = d.Comprobante : Venta.Validar(f, "TextBox3")
        f.TextBox4.Text = Numero(cod) : Venta.Validar(f, "TextBox4")
        f.RadioButton2.Checked = True
        f.TextBox2.Text = "" 
        f.cmdCambiar.PerformClick()
        Assert.Contains("Ingrese el Nuevo Vendedor...", Venta.Popups)
        f.TextBox2.Text = otro.Vendedor : Venta.Validar(f, "TextBox2")
        f.cmdCambiar.PerformClick()
        Assert.Equal(otro.CodVendedor, CLng(Sesion.Consultar("SELECT CODVENDEDOR FROM VENTAS WHERE CODVENTA = " & cod)))
        f.Close()
    End Sub
    ' A sale picked with the lookup, then another number typed over it: the typed sale is changed.
    <Fact>
    Public Sub CambiarDatosFactura_CambiaLaVentaTecleadaTrasLaBuscada()
        Dim d As New Venta.Datos
        Dim buscada = Venta.Grabada(d)
        Dim tecleada = Venta.Grabada(d)
        Dim f = Sesion.Abrir(Of Stock.CambiarDatosFactura)()
        Venta.Escuchar(f)
        f.TextBox3.Text = d.Comprobante : Venta.Validar(f, "TextBox3")
        ' Setting Tag without validating stands for a lookup pick; the number typed and validated
        ' next must win over that Tag.
        f.TextBox4.Text = Numero(buscada) : f.TextBox4.Tag = buscada
        f.TextBox4.Text = Numero(tecleada) : Venta.Validar(f, "TextBox4")
        f.RadioButton1.Checked = True
        f.Fecha2.Text = "03/01/2021"
        f.cmdCambiar.PerformClick()
        Assert.Equal("03/01/2021", CStr(Sesion.Consultar("SELECT CONVERT(VARCHAR(10), FECHAVENTA, 103) FROM VENTAS WHERE CODVENTA = " & tecleada)))
        ' The looked-up sale keeps its old date.
        Assert.NotEqual("03/01/2021", CStr(Sesion.Consultar("SELECT CONVERT(VARCHAR(10), FECHAVENTA, 103) FROM VENTAS WHERE CODVENTA = " & buscada)))
        f.Close()
    End Sub
    ' A sale given a row of one grid (fila: sale, product), then a sale without: the rows the grid shows for the second.
    Private Shared Function FilasDeLaVentaSiguiente(ByVal grilla As Func(Of Stock.Ventas_modifica, DataGrid), ByVal fila As Func(Of Long, Long, String)) As Integer
        Dim d As New Venta.Datos
        Dim con = Venta.Grabada(d), sin = Venta.Grabada(d)
        Sql(fila(con, d.CodProductos(0)))
        Dim f = Sesion.Abrir(Of Stock.Ventas_modifica)()
        For Each v As Long In New Long() {con, sin}
            f.TextBox1.Text = v.ToString
            Llamar(f, "AsignarDataBindsBuscar", v)
        Next
        Dim tabla = CType(grilla(f).DataSource, DataTable)
        f.Close()
        Return If(tabla Is Nothing, 0, tabla.Rows.Count)
    End Function

    <Fact>
    Public Sub VentasModifica_VentaSinRangosNoMuestraLosDeLaAnterior()
        ' The first sale gets a range 1000 to 1009 of 10 units; the second, which has none, must
        ' show an empty grid.
        Assert.Equal(0, FilasDeLaVentaSiguiente(Function(f) f.dgRangosGenerados, Function(v, p) "INSERT INTO VENTASTARJETAS (CODVENTA, LIN, CODPRODUCTO, CODSUCURSAL, RANGO1, RANGO2, CANTIDAD, CODEMPRESA) VALUES (" & v & ", 1, " & p & ", 1, '1000', '1009', 10, 1)"))
    End Sub

    <Fact>
    Public Sub VentasModifica_VentaSinSimcardsNoMuestraLasDeLaAnterior()
        ' Cod supplies a free key for each inserted SIM card or handset row.
        Assert.Equal(0, FilasDeLaVentaSiguiente(Function(f) f.dgSimcard, Function(v, p) "INSERT INTO SIMCCARDSTOCK (CODSIMCARD, NUMSINCARD, CODPRODUCTO, CODSUCURSAL, ESTADO, CODVENTA, CODEMPRESA) VALUES (" & Cod("SIMCCARDSTOCK", "CODSIMCARD") & ", 'S" & v & "', " & p & ", 1, 1, " & v & ", 1)"))
    End Sub

    <Fact>
    Public Sub VentasModifica_VentaSinEsnNoMuestraLosDeLaAnterior()
        Assert.Equal(0, FilasDeLaVentaSiguiente(Function(f) f.dgDsn, Function(v, p) "INSERT INTO EQUIPOSSTOCK (CODEQUIPO, ESN, CODPRODUCTO, CODSUCURSAL, ESTADO, CODVENTA, CODEMPRESA) VALUES (" & Cod("EQUIPOSSTOCK", "CODEQUIPO") & ", 'E" & v & "', " & p & ", 1, 1, " & v & ", 1)"))
    End Sub

    <Fact>
    Public Sub VentasModifica_CambiaLaFormaDeCobroDeUnaVentaContado()
        Dim d As New Venta.Datos
        Dim cod = Venta.Grabada(d)
        Dim f = Sesion.Abrir(Of Stock.Ventas_modifica)()
        Venta.Escuchar(f)
        f.TextBox1.Text = cod.ToString
        Llamar(f, "AsignarDataBindsBuscar", cod)
        Assert.Equal(d.Cliente, f.TextBox2.Text)
        ' The Yes answer is set before cmdModificar so the question it asks is answered; the
        ' caption then shows the edit mode.
        Sesion.Responder(DialogResult.Yes)
        f.cmdModificar.PerformClick()
        Assert.Equal("&GrabarMod.", f.cmdGrabar.Text)
        Llamar(f, "cmdCobro_Click", Nothing, EventArgs.Empty)
        ' Setting lineaCobro to 0 selects the first stored payment, which EliminarFormaCobro
        ' removes before one cash payment of 30000 is entered.
        Venta.Campo(f, "lineaCobro", 0)
        Llamar(f, "EliminarFormaCobro")
        f.TextBox23.Text = "EFE" : Venta.Validar(f, "TextBox23")
        f.TextBox24.Text = "1" : Venta.Validar(f, "TextBox24")
        ' Val of an empty box is 0, so a missing value is set to 1.
        If Val(f.TxtMoneda29.Text) = 0 Then f.TxtMoneda29.Text = "1"
        f.TxtMoneda28.Text = "30000"
        Llamar(f, "cmdAceptaFormaCobro_Click", Nothing, EventArgs.Empty)
        Llamar(f, "cmdSalirFormaCobro_Click", Nothing, EventArgs.Empty)
        If Val(f.TxtMoneda2.Text) = 0 Then f.TxtMoneda2.Text = "1"
        f.cmdGrabar.PerformClick()
        Sesion.Responder(DialogResult.OK)
        Assert.Contains("Registro Modificado", Venta.Popups)
        ' Only the new cash line remains, so the payments linked to the sale sum to 30000.
        Assert.Equal(30000D, CDec(Sesion.Consultar("SELECT SUM(F.IMPORTE) FROM CAJAFORMACOBRO F, CAJAFACTURASCOBRADAS C WHERE F.CODINGRESO = C.CODINGRESO AND C.CODVENTA = " & cod)))
        ' The 30000 paid against the 27500 total leaves 30000 - 27500 = 2500 as VUELTO.
        Assert.Equal(2500D, CDec(Sesion.Consultar("SELECT VUELTO FROM VENTAS WHERE CODVENTA = " & cod)))
        f.Close()
    End Sub

    ' Three payments, the first removed, then one more: the new line gets a Linea of its own and all are stored.
    <Fact>
    Public Sub VentasModifica_CobroAgregadoTrasBorrarElPrimeroSeGuarda()
        Dim d As New Venta.Datos
        Dim cod = Venta.Grabada(d)
        Dim f = Sesion.Abrir(Of Stock.Ventas_modifica)()
        Venta.Escuchar(f)
        f.TextBox1.Text = cod.ToString
        Llamar(f, "AsignarDataBindsBuscar", cod)
        Sesion.Responder(DialogResult.Yes)
        f.cmdModificar.PerformClick()
        Llamar(f, "cmdCobro_Click", Nothing, EventArgs.Empty)
        Venta.Campo(f, "lineaCobro", 0)
        Llamar(f, "EliminarFormaCobro")
        For Each importe In New String() {"5000", "10000", "10000", "-", "10000"}
            If importe = "-" Then
                Venta.Campo(f, "lineaCobro", 0)
                Llamar(f, "EliminarFormaCobro")
                Continue For
            End If
            f.TextBox23.Text = "EFE" : Venta.Validar(f, "TextBox23")
            f.TextBox24.Text = "1" : Venta.Validar(f, "TextBox24")
            If Val(f.TxtMoneda29.Text) = 0 Then f.TxtMoneda29.Text = "1"
            f.TxtMoneda28.Text = importe
            Llamar(f, "cmdAceptaFormaCobro_Click", Nothing, EventArgs.Empty)
        Next
        Llamar(f, "cmdSalirFormaCobro_Click", Nothing, EventArgs.Empty)
        If Val(f.TxtMoneda2.Text) = 0 Then f.TxtMoneda2.Text = "1"
        f.cmdGrabar.PerformClick()
        Sesion.Responder(DialogResult.OK)
        Assert.Contains("Registro Modificado", Venta.Popups)
        Assert.Equal(3, Contar("CAJAFORMACOBRO F, CAJAFACTURASCOBRADAS C WHERE F.CODINGRESO = C.CODINGRESO AND C.CODVENTA = " & cod))
        Assert.Equal(30000D, CDec(Sesion.Consultar("SELECT SUM(F.IMPORTE) FROM CAJAFORMACOBRO F, CAJAFACTURASCOBRADAS C WHERE F.CODINGRESO = C.CODINGRESO AND C.CODVENTA = " & cod)))
        f.Close()
    End Sub

    ' Ventas, Modificar of a saved credit sale: VentasTipoIngreso opens with the customer's DEBE line
    ' and a HABER line for each product's sales account, Aceptar, and GrabarMod stores them.
    <Fact>
    Public Sub Ventas_ModificarUnaVentaCreditoGuardaSusLineasDeIngreso()
        ' Two products at 10000 and 5000; the setup gives both an IVA of 10 with coefficient 1.1
        ' and one cost centre, puts the customer on account 3 and the products' sales on accounts
        ' 5 and 6.
        Dim d As New Venta.Datos(New Decimal() {10000, 5000}, limite:=1000000)
        Dim iva = Cod("IVA", "CODIVA"), centro = Cod("CENTROCOSTO", "CODCENTRO"), grupo = Cod("TIPOGASTO", "CODTIPOGASTO"), ingreso = Cod("TIPOGASTODET", "CODTIPOGASTODET")
        Sql("INSERT INTO IVA (CODIVA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD, CODEMPRESA) VALUES (" & iva & ", 'G" & iva & "', 'IVA 10', 10, 1.1, 0, 1)",
            "INSERT INTO CENTROCOSTO (CODCENTRO, NUMCENTRO, DESCENTRO, CODEMPRESA) VALUES (" & centro & ", 'CC" & centro & "', 'CENTRAL', 1)",
            "INSERT INTO TIPOGASTO (CODTIPOGASTO, NUMTIPOGASTO, DESTIPOGASTO, CODEMPRESA) VALUES (" & grupo & ", 'IV" & grupo & "', 'INGRESOS POR VENTAS', 1)",
            "INSERT INTO TIPOGASTODET (CODTIPOGASTODET, CODTIPOGASTO, NUMTIPOGASTODET, DESTIPOGASTODET, CODPLANCUENTA, CODEMPRESA) VALUES (" & ingreso & ", " & grupo & ", 'VM" & ingreso & "', 'VENTA DE MERCADERIAS', 5, 1)",
            "UPDATE CLIENTES SET CODPLANCUENTA = 3 WHERE CODCLIENTE = " & d.CodCliente,
            "INSERT INTO TIPOGASTODET (CODTIPOGASTODET, CODTIPOGASTO, NUMTIPOGASTODET, DESTIPOGASTODET, CODPLANCUENTA, CODEMPRESA) VALUES (" & ingreso + 1 & ", " & grupo & ", 'VS" & ingreso & "', 'VENTA DE SERVICIOS', 6, 1)",
            "UPDATE PRODUCTOS SET CODIVA = " & iva & ", CUENTAVENTAPUBLICO = 5, CODCENTRO = " & centro & " WHERE CODPRODUCTO = " & d.CodProductos(0),
            "UPDATE PRODUCTOS SET CODIVA = " & iva & ", CUENTAVENTAPUBLICO = 6, CODCENTRO = " & centro & " WHERE CODPRODUCTO = " & d.CodProductos(1))
        Dim f = Venta.Empezar(d, credito:=True)
        Try
            Venta.Linea(f, d.Productos(0), 1)
            Venta.Linea(f, d.Productos(1), 1)
            Llamar(f, "Opciones", f, New KeyEventArgs(Keys.F11))
            Sesion.Responder(DialogResult.No)
            f.cmdGrabar.PerformClick()
            f.btAceptar.PerformClick()
            Sesion.Esperar()
            ' The saved sale's code is read back from TextBox1 after Aceptar.
            Dim cod As Long = CLng(Val(f.TextBox1.Text))
            Dim lineas As Integer = 0
            Sesion.Responder(DialogResult.Yes)
            ' The handler counts the lines VentasTipoIngreso opens with, then accepts them; 3 is
            ' one DEBE line for the customer plus a HABER line for each product account.
            Sesion.AlAbrir("VentasTipoIngreso", Sub(t)
                                                    lineas = CType(t, Stock.VentasTipoIngreso).dtDetalle.Rows.Count
                                                    CType(t, Stock.VentasTipoIngreso).cmdAceptar.PerformClick()
                                                End Sub)
            f.cmdModificar.PerformClick()
            Assert.Equal(3, lineas)
            Venta.Escuchar(f)
            Sesion.Responder(DialogResult.No)
            f.cmdGrabar.PerformClick()
            Sesion.Responder(DialogResult.OK)
            Assert.Contains("Registro Modificado", Venta.Popups)
            ' The DEBE line, MOVIMIENTO 0 on account 3, holds (10000 + 5000) x 1.1 = 16500; the
            ' HABER lines on accounts 5 and 6 keep 10000 and 5000.
            Assert.Equal(16500D, Valor("SELECT IMPORTEGRAVADA FROM VENTASTIPOINGRESO WHERE MOVIMIENTO = 0 AND CODPLANCUENTA = 3 AND CODVENTA = " & cod))
            Assert.Equal(10000D, Valor("SELECT IMPORTEGRAVADA FROM VENTASTIPOINGRESO WHERE MOVIMIENTO = 1 AND CODPLANCUENTA = 5 AND CODCENTRO = " & centro & " AND CODVENTA = " & cod))
            Assert.Equal(5000D, Valor("SELECT IMPORTEGRAVADA FROM VENTASTIPOINGRESO WHERE MOVIMIENTO = 1 AND CODPLANCUENTA = 6 AND CODCENTRO = " & centro & " AND CODVENTA = " & cod))
        Finally
            ' Closed and disposed in Finally so a failed assert leaves no form open for later
            ' tests.
            f.Close()
            f.Dispose()
        End Try
    End Sub
End Class
