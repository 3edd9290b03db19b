Imports Xunit
Imports System.Windows.Forms

''' <summary>Orders (Pedidos) made through their screen, on a customer, list and products of the test's own.</summary>
Public Class PedidosTests
    ''' <summary>A customer, a voucher type, a price list and two products; returns their codes.</summary>
    Private Shared Function Datos() As Long()
        ' The customer, voucher type and list codes come first; each code also builds the number
        ' text typed later, 'PC', 'PE' or 'L' followed by the code.
        Dim cli = Sesion.Cod("CLIENTES", "CODCLIENTE"), comp = Sesion.Cod("TIPOCOMPROBANTE", "CODCOMPROBANTE"), lista = Sesion.Cod("TIPOLISTA", "CODLISTA")
        ' The surname GOMEZ is what the Planilla de Acopio test finds in its CLIENTE column.
        BD.ABD.Ejecutar("INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, APELLIDO, NOMBRE, CODEMPRESA) VALUES (" & cli & ", 'PC" & cli & "', 'GOMEZ', 'ANA', 1)")
        BD.ABD.Ejecutar("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, CODEMPRESA) VALUES (" & comp & ", 'PE" & comp & "', 'PEDIDO', 1)")
        BD.ABD.Ejecutar("INSERT INTO TIPOLISTA (CODLISTA, NUMLISTA, DESLISTA, CODEMPRESA) VALUES (" & lista & ", 'L" & lista & "', 'LISTA PEDIDO', 1)")
        Dim p1 = Sesion.Cod("PRODUCTOS", "CODPRODUCTO")
        ' Products are typed on screen by CODIGOBARRA, 'PB' followed by the code; the ARROZ
        ' description is what the Reparto report test looks for.
        BD.ABD.Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODEMPRESA) VALUES (" & p1 & ", 'PB" & p1 & "', 'ARROZ " & p1 & "', 1, 1)")
        ' The second product takes the code right after the first, without another Cod call.
        BD.ABD.Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODEMPRESA) VALUES (" & p1 + 1 & ", 'PB" & p1 + 1 & "', 'FIDEO " & p1 + 1 & "', 1, 1)")
        ' Every test relies on this array's layout: 0 customer, 1 voucher type, 2 list, 3 first
        ' product, 4 second product.
        Return New Long() {cli, comp, lista, p1, p1 + 1}
    End Function

    ''' <summary>Fills the header as the user's picks leave it.</summary>
    Friend Shared Sub Cabecera(ByVal f As Stock.Pedidos, ByVal d As Long())
        ' Text holds the number the user sees and Tag holds the code; both come from the array
        ' Datos returns.
        f.TextBox2.Text = "PC" & d(0) : f.TextBox2.Tag = d(0)
        f.TextBox3.Text = "PE" & d(1) : f.TextBox3.Tag = d(1)
        ' TextBox4 is the order number box; in the numbering test, TextBox3_Validated replaces
        ' this "1" with the range's next number.
        f.TextBox4.Text = "1"
        f.TextBox6.Tag = 1
        f.TxtMoneda1.Text = "1" : f.TxtMoneda2.Text = "1"
        f.TextBox21.Text = "L" & d(2) : f.TextBox21.Tag = d(2)
    End Sub

    ''' <summary>One product line as the entry boxes leave it before it is added.</summary>
    Friend Shared Sub Linea(ByVal f As Stock.Pedidos, ByVal cod As Long, ByVal cantidad As String, ByVal precio As String, ByVal lista As Long)
        ' TextBox5 carries the list on each line, as well as the header's TextBox21.
        f.TextBox9.Text = "PB" & cod : f.TextBox9.Tag = cod
        f.TextBox10.Text = "PRODUCTO " & cod
        f.TextBox5.Tag = lista : f.TextBox5.Text = "L" & lista
        f.TxtMoneda3.Text = cantidad : f.TxtMoneda4.Text = precio
        ' Seven amount boxes are zeroed, among them TxtMoneda19, which the taxed tests fill with
        ' the VAT percentage 10.
        For Each t In New Global.TxtMoneda.TxtMoneda() {f.TxtMoneda5, f.TxtMoneda6, f.TxtMoneda18, f.TxtMoneda19, f.TxtMoneda28, f.TxtMoneda29, f.TxtMoneda30}
            t.Text = "0"
        Next
        ' TxtMoneda20 gets 1 where the taxed tests put the coefficient 1.1.
        f.TxtMoneda20.Text = "1"
        ' MakeDataSet is reached by name; Agregar below adds lines through agregarDetalle instead.
        Llamar(f, "MakeDataSet")
    End Sub

    ''' <summary>An order of two lines saved through the screen (left open); returns its code.</summary>
    Private Shared Function Pedido(ByVal d As Long(), ByRef f As Stock.Pedidos) As Long
        ' f is ByRef, so the caller keeps the open form and can browse it after the save.
        f = Sesion.Abrir(Of Stock.Pedidos)()
        Cabecera(f, d)
        ' Two lines are added: 3 × 2500 of the first product and 2 × 1000 of the second, both on
        ' the test's list.
        Linea(f, d(3), "3", "2500", d(2))
        Linea(f, d(4), "2", "1000", d(2))
        f.cmdGrabar.PerformClick()
        Sesion.Esperar()
        ' The newest order of this test's customer is taken as the one just saved; ISNULL makes
        ' the result 0 if none was saved.
        Return CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODPEDIDO), 0) FROM PEDIDO WHERE CODCLIENTE = " & d(0)))
    End Function

    ' Job "Cargar Pedido": an order of two lines is saved, read back and shown again on the screen.
    <Fact>
    Public Sub CargarPedido_GrabaCabeceraYLineas()
        Sesion.Iniciar()
        Dim d = Datos()
        Dim f As Stock.Pedidos = Nothing
        Dim cod = Pedido(d, f)
        Assert.Equal(2, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PEDIDODETALLE WHERE CODPEDIDO = " & cod)))
        ' Quantity 3 belongs to the first product's line.
        Assert.Equal(3D, CDec(Sesion.Consultar("SELECT CANTIDADPEDIDO FROM PEDIDODETALLE WHERE CODPEDIDO = " & cod & " AND CODPRODUCTO = " & d(3))))
        ' Line number 2 belongs to the second product, priced at 1000.
        Assert.Equal(1000D, CDec(Sesion.Consultar("SELECT PRECIOVENTABRUTO FROM PEDIDODETALLE WHERE CODPEDIDO = " & cod & " AND LINEANUMERO = 2")))
        Assert.Equal(CLng(d(2)), CLng(Sesion.Consultar("SELECT CODLISTA FROM PEDIDO WHERE CODPEDIDO = " & cod)))
        ' Browsing to the last order shows it back with its customer and lines.
        Llamar(f, "Cancelar")
        Llamar(f, "Ultimo")
        Assert.Equal(CStr(cod), f.TextBox1.Text)
        Assert.Equal("PC" & d(0), f.TextBox2.Text.Trim)
        ' dtDetalle is a private field, read by reflection; it holds the lines that Ultimo loaded
        ' back.
        Assert.Equal(2, CType(f.GetType().GetField("dtDetalle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), DataTable).Rows.Count)
        f.Close()
    End Sub

    ' The checks before saving: an order without a customer is not saved.
    <Fact>
    Public Sub CargarPedido_SinClienteNoGraba()
        Sesion.Iniciar()
        Dim d = Datos()
        Dim f = Sesion.Abrir(Of Stock.Pedidos)()
        Cabecera(f, d)
        ' The customer's text stays but its code is cleared, which shows that the check on saving
        ' goes by the Tag.
        f.TextBox2.Tag = 0
        Linea(f, d(3), "1", "500", d(2))
        f.cmdGrabar.PerformClick()
        Sesion.Esperar()
        ' A refused save leaves no order code, so orders are counted by the test's own list
        ' instead.
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PEDIDO WHERE CODLISTA = " & d(2))))
        ' The save button stays enabled because the form is still in edit mode.
        Assert.True(f.cmdGrabar.Enabled)
        f.Close()
    End Sub

    ' Job "Planilla de Acopio": filtering by the customer lists the order saved for him, unmarked.
    <Fact>
    Public Sub PlanillaAcopio_FiltraElPedidoDelCliente()
        Sesion.Iniciar()
        ' Branch 1 is made to belong to itself only where the column is still NULL, so the update
        ' changes nothing once it has been done.
        BD.ABD.Ejecutar("UPDATE SUCURSAL SET CODSUCURSALPERTENECE = CODSUCURSAL WHERE CODSUCURSAL = 1 AND CODSUCURSALPERTENECE IS NULL")
        Dim d = Datos()
        Dim p As Stock.Pedidos = Nothing
        Dim cod = Pedido(d, p)
        p.Close()
        Dim f = Sesion.Abrir(Of Stock.PlanillaAcopio)()
        ' The filter takes branch 1, this customer, and today as both ends of the date range, the
        ' day Pedido saved the order.
        f.TextBox2.Text = "1" : f.TextBox2.Tag = 1
        f.TextBox1.Text = "PC" & d(0) : f.TextBox1.Tag = d(0)
        f.TextBox6.Text = Today.ToString("dd/MM/yyyy") : f.TextBox3.Text = Today.ToString("dd/MM/yyyy")
        f.cmdFiltrar.PerformClick()
        ' detConci is looked up as either public or non-public; the filter fills it with one row
        ' per order.
        Dim conci = CType(f.GetType().GetField("detConci", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(f), DataTable)
        Assert.Equal(1, conci.Rows.Count)
        Assert.Equal(CStr(cod), CStr(conci.Rows(0)("CODPEDIDO")))
        Assert.Contains("GOMEZ", CStr(conci.Rows(0)("CLIENTE")))
        Assert.False(CBool(conci.Rows(0)("ACOPIO")))
        ' The user marks the order, picks delivery man, driver and voucher, and saves the sheet.
        Dim ven = Sesion.Cod("VENDEDOR", "CODVENDEDOR"), cho = Sesion.Cod("CHOFERES", "CODCHOFER")
        BD.ABD.Ejecutar("INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, CODEMPRESA) VALUES (" & ven & ", 'R" & ven & "', 'REPARTIDOR', 1)")
        BD.ABD.Ejecutar("INSERT INTO CHOFERES (CODCHOFER, NUMCHOFER, DESCHOFER, CODEMPRESA) VALUES (" & cho & ", 'CH" & cho & "', 'CHOFER', 1)")
        ' The voucher range 1–999 for this machine's IP starts at ULTIMO 40, so the sheet saved
        ' below takes number 41.
        BD.ABD.Ejecutar("INSERT INTO DETPC (CODEMPRESA, CODSUCURSAL, IP, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO) VALUES (1, 1, '" & Stock.Principal.IpMaquina & "', " & d(1) & ", 1, 999, 40)")
        ' A click 2 pixels inside row 0, column 1 reaches the mouse-up handler, which marks the
        ' order so that the row's ACOPIO turns true.
        Dim celda = f.dgDetalle.GetCellBounds(0, 1)
        f.GetType().GetMethod("dgDetalle_MouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {f.dgDetalle, New MouseEventArgs(MouseButtons.Left, 1, celda.X + 2, celda.Y + 2, 0)})
        Assert.True(CBool(conci.Rows(0)("ACOPIO")))
        f.TextBox7.Text = "R" & ven : f.TextBox7.Tag = ven
        f.TextBox8.Text = "CH" & cho : f.TextBox8.Tag = cho
        f.TextBox4.Text = "PE" & d(1) : f.TextBox4.Tag = d(1)
        ' Button1 saves the sheet with the delivery man, driver and voucher typed above.
        f.Button1.PerformClick()
        Sesion.Esperar()
        ' The sheet is found through its detail row for this order; the newest such code is taken,
        ' or 0 if there is none.
        Dim aco = CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODACOPIO), 0) FROM ACOPIODETALLE WHERE CODPEDIDO = " & cod))
        Assert.True(aco > 0)
        ' The number is 40 + 1 from DETPC, trimmed before comparing in case the column is padded.
        Assert.Equal("41", CStr(Sesion.Consultar("SELECT NUMACOPIO FROM ACOPIO WHERE CODACOPIO = " & aco)).Trim)
        Assert.Equal(CLng(cho), CLng(Sesion.Consultar("SELECT CODCHOFER FROM ACOPIO WHERE CODACOPIO = " & aco)))
        ' Neither product has stock in the branch: both lines are kept as not covered, and printed.
        Assert.Equal(2, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PEDIDONOCUBIERTO WHERE CODACOPIO = " & aco)))
        ' (The sheet as browsing leaves it: its code in Label10.Tag.)
        f.Label10.Tag = aco
        ' Button8 prints the sheet; the report is then read through Stock.Principal.reporte.
        f.Button8.PerformClick()
        ' The report's DataSource is cast to a DataSet; its first table holds one row per line not
        ' covered, 2 here.
        Dim ds = CType(CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource, DataSet)
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        f.Close()
    End Sub

    ' Job "Planilla de Acopio de Reparto": the report of a sheet lists its orders' product lines.
    <Fact>
    Public Sub PlanillaAcopioReparto_MuestraLasLineasDeLaPlanilla()
        Sesion.Iniciar()
        Dim d = Datos()
        Dim p As Stock.Pedidos = Nothing
        Dim cod = Pedido(d, p)
        p.Close()
        Dim aco = Sesion.Cod("ACOPIO", "CODACOPIO")
        ' The sheet is written straight to the tables, numbered 'A' followed by its code and dated
        ' today in yyyy-MM-dd, and ACOPIODETALLE links it to the order.
        BD.ABD.Ejecutar("INSERT INTO ACOPIO (CODACOPIO, NUMACOPIO, CODCOMPROBANTE, CODSUCURSAL, FECHAACOPIO, CODEMPRESA) VALUES (" & aco & ", 'A" & aco & "', " & d(1) & ", 1, '" & Today.ToString("yyyy-MM-dd") & "', 1)")
        BD.ABD.Ejecutar("INSERT INTO ACOPIODETALLE (CODACOPIO, CODPEDIDO) VALUES (" & aco & ", " & cod & ")")
        Dim f = Sesion.Abrir(Of Stock.PlanillaAcopioReparto)()
        f.TextBox19.Text = "1" : f.TextBox19.Tag = 1 : f.TxtMoneda1.Text = "1"
        ' The from and to boxes hold the same sheet number, so only this sheet is shown.
        f.TextBox11.Text = "A" & aco : f.TextBox12.Text = "A" & aco
        f.cmdMostrar.PerformClick()
        Dim ds = CType(CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource, DataSet)
        Dim t = ds.Tables("Planilla")
        Assert.Equal(2, t.Rows.Count)
        Assert.Contains("ARROZ", CStr(t.Rows(0)("DESPRODUCTO")))
        ' The ARROZ line's amount is 3 × 2500 = 7500, from the first line that Pedido saved.
        Assert.Equal(7500D, CDec(t.Rows(0)("IMPORTE")))
        f.Close()
    End Sub

    ' Job "Pedidos No Cubiertos" (opened from Ventas with the customer in TextBox2.Tag): it lists the
    ' lines still pending of his order; the user marks one to leave out.
    <Fact>
    Public Sub PedidoNoCubierto_ListaLoPendienteDelCliente()
        Sesion.Iniciar()
        Dim d = Datos()
        Dim p As Stock.Pedidos = Nothing
        Dim cod = Pedido(d, p)
        p.Close()
        ' The first line (3 units of ARROZ) is marked with 1 delivered, which leaves 3 − 1 = 2
        ' pending.
        BD.ABD.Ejecutar("UPDATE PEDIDODETALLE SET CANTIDADENTREGADA = 1 WHERE CODPEDIDO = " & cod & " AND LINEANUMERO = 1")
        ' The form is created with New rather than Sesion.Abrir, and the customer's code goes into
        ' TextBox2.Tag before Show so that loading finds it.
        Dim f As New Stock.frmPedidoNoCubierto
        f.TextBox2.Tag = d(0)
        f.Show()
        Sesion.Esperar()
        Assert.Equal(2, f.detPedidoNo.Rows.Count)
        ' Select compares CodProducto with the code as text.
        Dim arroz = f.detPedidoNo.Select("CodProducto = '" & d(3) & "'")(0)
        Assert.Equal(2D, CDec(arroz("CantidadPen")))
        ' Linea is a private field set by reflection; the value 2 picks the second row, Rows(1),
        ' which then shows state "E".
        f.GetType().GetField("Linea", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, 2)
        f.cmdEliminar.PerformClick()
        Assert.Equal("E", CStr(f.detPedidoNo.Rows(1)("Estado")))
        f.Close()
    End Sub

    ' Deleting: an order already gathered in an acopio sheet is refused; once free, it goes with its lines.
    <Fact>
    Public Sub EliminarPedido_SoloSiNoEstaEnAcopio()
        Sesion.Iniciar()
        ' The Yes answer is given before Eliminar asks for confirmation.
        Sesion.Responder(DialogResult.Yes)
        Dim d = Datos()
        Dim f As Stock.Pedidos = Nothing
        Dim cod = Pedido(d, f)
        Llamar(f, "Cancelar")
        f.Ultimo()
        Assert.Equal(CStr(cod), f.TextBox1.Text)
        ' Only an ACOPIODETALLE row is added, with no ACOPIO header, and that alone is enough for
        ' the refusal.
        Dim aco = Sesion.Cod("ACOPIODETALLE", "CODACOPIO")
        BD.ABD.Ejecutar("INSERT INTO ACOPIODETALLE (CODACOPIO, CODPEDIDO) VALUES (" & aco & ", " & cod & ")")
        Llamar(f, "Eliminar")
        ' The first Eliminar was refused, so the order is still there.
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PEDIDO WHERE CODPEDIDO = " & cod)))
        ' Removing the detail row frees the order, and the second Eliminar removes it together
        ' with its lines.
        BD.ABD.Ejecutar("DELETE FROM ACOPIODETALLE WHERE CODACOPIO = " & aco)
        Llamar(f, "Eliminar")
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PEDIDO WHERE CODPEDIDO = " & cod)))
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PEDIDODETALLE WHERE CODPEDIDO = " & cod)))
        f.Close()
    End Sub

    ' Changing a saved order: a new delivery address is kept, and its lines stay.
    <Fact>
    Public Sub ModificarPedido_GuardaLosCambios()
        Sesion.Iniciar()
        Sesion.Responder(DialogResult.Yes)
        Dim d = Datos()
        Dim f As Stock.Pedidos = Nothing
        Dim cod = Pedido(d, f)
        Llamar(f, "Cancelar")
        f.Ultimo()
        Llamar(f, "Modificar")
        ' In modify mode the save button's caption changes to GrabarMod.; the & marks its access
        ' key.
        Assert.Equal("&GrabarMod.", f.cmdGrabar.Text)
        ' TextBox18 holds the delivery address, which is saved as DIRENVIO.
        f.TextBox18.Text = "AVDA. ESPAÑA 123"
        f.cmdGrabar.PerformClick()
        Sesion.Esperar()
        Assert.Equal("AVDA. ESPAÑA 123", CStr(Sesion.Consultar("SELECT DIRENVIO FROM PEDIDO WHERE CODPEDIDO = " & cod)))
        Assert.Equal(2, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PEDIDODETALLE WHERE CODPEDIDO = " & cod)))
        f.Close()
    End Sub

    ' Browsing the saved sheets: the last one shows its number, delivery man and orders; Primero goes to the first.
    <Fact>
    Public Sub PlanillaAcopio_UltimoYPrimeroMuestranLaPlanilla()
        Sesion.Iniciar()
        Dim d = Datos()
        Dim p As Stock.Pedidos = Nothing
        Dim cod = Pedido(d, p)
        p.Close()
        Dim aco = Sesion.Cod("ACOPIO", "CODACOPIO"), ven = Sesion.Cod("VENDEDOR", "CODVENDEDOR")
        BD.ABD.Ejecutar("INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, CODEMPRESA) VALUES (" & ven & ", 'R" & ven & "', 'REPARTIDOR', 1)")
        ' The sheet carries the delivery man, whose number ('R' followed by his code) is what
        ' TextBox7 shows after Ultimo.
        BD.ABD.Ejecutar("INSERT INTO ACOPIO (CODACOPIO, NUMACOPIO, CODCOMPROBANTE, CODSUCURSAL, CODVENDEDOR, FECHAACOPIO, CODEMPRESA) VALUES (" & aco & ", 'A" & aco & "', " & d(1) & ", 1, " & ven & ", '" & Today.ToString("yyyy-MM-dd") & "', 1)")
        BD.ABD.Ejecutar("INSERT INTO ACOPIODETALLE (CODACOPIO, CODPEDIDO) VALUES (" & aco & ", " & cod & ")")
        Dim f = Sesion.Abrir(Of Stock.PlanillaAcopio)()
        Dim conci = CType(f.GetType().GetField("detConci", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(f), DataTable)
        f.VerificarDatos()
        f.Ultimo()
        Assert.Equal("A" & aco, f.Label10.Text.Trim)
        Assert.Equal("R" & ven, f.TextBox7.Text.Trim)
        ' The shown sheet lists the one order linked to it, already marked.
        Assert.Equal(1, conci.Rows.Count)
        Assert.Equal(CStr(cod), CStr(conci.Rows(0)("CODPEDIDO")))
        Assert.True(CBool(conci.Rows(0)("ACOPIO")))
        f.Primero()
        ' Other sheets of branch 1 may exist, so the sheet Primero shows is compared with the
        ' lowest CODACOPIO of branch 1 rather than with this sheet.
        Assert.Equal(CLng(Sesion.Consultar("SELECT MIN(CODACOPIO) FROM ACOPIO WHERE CODSUCURSAL = 1")), CLng(f.Label10.Tag))
        f.Close()
    End Sub

    ' Two orders in a row are offered the range's next numbers (DETPC), one after the other.
    <Fact>
    Public Sub CargarPedido_DosSeguidosTomanNumerosConsecutivos()
        Sesion.Iniciar()
        Dim d = Datos()
        ' ULTIMO 40 in the range 1–999 for this machine's IP and voucher type means the two orders
        ' are offered 41 and then 42.
        BD.ABD.Ejecutar("INSERT INTO DETPC (CODEMPRESA, CODSUCURSAL, IP, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO) VALUES (1, 1, '" & Stock.Principal.IpMaquina & "', " & d(1) & ", 1, 999, 40)")
        Dim f = Sesion.Abrir(Of Stock.Pedidos)()
        Try
            For Each numero In {"41", "42"}
                ' Cabecera puts "1" back into TextBox4 on each pass, so the number asserted below
                ' can only come from TextBox3_Validated.
                Cabecera(f, d)
                f.TextBox17.Text = "1" : f.TextBox17.Tag = 1
                Llamar(f, "TextBox3_Validated")
                Assert.Equal(numero, f.TextBox4.Text)
                Linea(f, d(3), "1", "500", d(2))
                f.cmdGrabar.PerformClick()
                Sesion.Esperar()
            Next
        Finally
            ' The Finally closes and disposes the form even when an assert inside the loop fails.
            f.Close() : f.Dispose()
        End Try
        ' Both numbers were saved for this voucher type.
        Assert.Equal(2, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PEDIDO WHERE CODCOMPROBANTE = " & d(1) & " AND NUMPEDIDO IN ('41', '42')")))
    End Sub

    ' The seller's commission percentage is offered on the product line and saved with the order.
    <Fact>
    Public Sub CargarPedido_LlevaLaComisionDelVendedor()
        Sesion.Iniciar()
        Dim d = Datos()
        Dim ven = Sesion.Cod("VENDEDOR", "CODVENDEDOR")
        ' No screen sets a seller's commission: it is written here.
        BD.ABD.Ejecutar("INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, PORCENCOMI, CODEMPRESA) VALUES (" & ven & ", 'V" & ven & "', 'VENDEDOR', 5, 1)")
        Dim f = Sesion.Abrir(Of Stock.Pedidos)()
        Try
            ' The seller is typed by his number, and his Validated handler runs before the header
            ' is filled.
            f.TextBox7.Text = "V" & ven
            Llamar(f, "TextBox7_Validated")
            Cabecera(f, d)
            f.TextBox9.Text = "PB" & d(3)
            ' The product is picked by its barcode text through its Validated handler, which is
            ' where the seller's commission is expected to reach the line.
            Llamar(f, "TextBox9_Validated")
            f.TextBox5.Tag = d(2) : f.TextBox5.Text = "L" & d(2)
            f.TxtMoneda3.Text = "2" : f.TxtMoneda4.Text = "1000"
            ' Only three amount boxes are zeroed here, fewer than in Linea.
            For Each t In New Global.TxtMoneda.TxtMoneda() {f.TxtMoneda5, f.TxtMoneda6, f.TxtMoneda29}
                t.Text = "0"
            Next
            Llamar(f, "MakeDataSet")
            f.cmdGrabar.PerformClick()
            Sesion.Esperar()
        Finally
            f.Close() : f.Dispose()
        End Try
        Dim cod = CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODPEDIDO), 0) FROM PEDIDO WHERE CODCLIENTE = " & d(0)))
        Assert.Equal(CLng(ven), CLng(Sesion.Consultar("SELECT CODVENDEDOR FROM PEDIDO WHERE CODPEDIDO = " & cod)))
        ' The seller's 5% reaches the saved line as PORCENCOMI.
        Assert.Equal(5D, CDec(Sesion.Consultar("SELECT PORCENCOMI FROM PEDIDODETALLE WHERE CODPEDIDO = " & cod)))
    End Sub

    ' An order of two lines taxed at 10% is saved with their VAT; browsed to, modified and saved again, it keeps it.
    <Fact>
    Public Sub CargarPedido_GravadoConservaSuIvaAlModificar()
        Sesion.Iniciar()
        Dim d = Datos()
        Dim iva = Sesion.Cod("IVA", "CODIVA")
        ' A VAT row of 10% with coefficient 1.1 is created and given to both products.
        BD.ABD.Ejecutar("INSERT INTO IVA (CODIVA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD, CODEMPRESA) VALUES (" & iva & ", 'P" & iva & "', 'IVA 10', 10, 1.1, 0, 1)")
        BD.ABD.Ejecutar("UPDATE PRODUCTOS SET CODIVA = " & iva & " WHERE CODPRODUCTO IN (" & d(3) & ", " & d(4) & ")")
        Dim f = Sesion.Abrir(Of Stock.Pedidos)()
        Try
            Cabecera(f, d)
            ' Each entry is product, quantity and unit price: 2 × 5500 = 11000 and 3 × 4400 =
            ' 13200.
            For Each l In New Long()() {New Long() {d(3), 2, 5500}, New Long() {d(4), 3, 4400}}
                f.TextBox9.Text = "PB" & l(0) : f.TextBox9.Tag = l(0)
                f.TextBox10.Text = "PRODUCTO " & l(0)
                f.TextBox5.Tag = d(2) : f.TextBox5.Text = "L" & d(2)
                f.TxtMoneda3.Text = CStr(l(1)) : f.TxtMoneda4.Text = CStr(l(2))
                For Each t In New Global.TxtMoneda.TxtMoneda() {f.TxtMoneda5, f.TxtMoneda18, f.TxtMoneda28, f.TxtMoneda29, f.TxtMoneda30}
                    t.Text = "0"
                Next
                ' The percentage 10, the coefficient 1.1 and the line amount (quantity × price) go
                ' into the boxes the line is built from.
                f.TxtMoneda19.TextoSQL(10) : f.TxtMoneda20.TextoSQL(1.1D) : f.TxtMoneda6.TextoSQL(l(1) * l(2))
                Llamar(f, "MakeDataSet")
            Next
            f.cmdGrabar.PerformClick()
            Dim cod = CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODPEDIDO), 0) FROM PEDIDO WHERE CODCLIENTE = " & d(0)))
            ' The amounts include the tax: 24200 / 1.1 = 22000 taxable and 24200 − 22000 = 2200
            ' VAT, that is 1000 from 11000 and 1200 from 13200.
            Assert.Equal(22000D, CDec(Sesion.Consultar("SELECT TOTALGRAVADA FROM PEDIDO WHERE CODPEDIDO = " & cod)))
            Assert.Equal(2200D, CDec(Sesion.Consultar("SELECT TOTALIVA FROM PEDIDO WHERE CODPEDIDO = " & cod)))
            ' Yes is set before Cancelar, for any question it asks.
            Sesion.Responder(DialogResult.Yes)
            Llamar(f, "Cancelar")
            f.Ultimo()
            Assert.Equal(CStr(cod), f.TextBox1.Text)
            Llamar(f, "Modificar")
            f.cmdGrabar.PerformClick()
            Assert.Equal(22000D, CDec(Sesion.Consultar("SELECT TOTALGRAVADA FROM PEDIDO WHERE CODPEDIDO = " & cod)))
            Assert.Equal(2200D, CDec(Sesion.Consultar("SELECT TOTALIVA FROM PEDIDO WHERE CODPEDIDO = " & cod)))
            ' After the second save, the lines' VAT still adds up to the header's 2200.
            Assert.Equal(2200D, CDec(Sesion.Consultar("SELECT SUM(IVA) FROM PEDIDODETALLE WHERE CODPEDIDO = " & cod)))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' Lines 5.500 and 11.000 at 10% and 2.000 exempt, of one subcategory and then of none: deleting
    ' the first removes that line only, and the others keep their VAT or stay exempt.
    <Fact>
    Public Sub CargarPedido_BorrarUnaLineaDejaLasDemasComoEstaban()
        Sesion.Iniciar()
        Dim d = Datos()
        ' Four more products, p to p + 3, are created; precios gives each line's amount in order.
        Dim p = Sesion.Cod("PRODUCTOS", "CODPRODUCTO"), precios = New Decimal() {5500, 11000, 2000}
        For i = p To p + 3
            BD.ABD.Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODEMPRESA) VALUES (" & i & ", 'PB" & i & "', 'SAL " & i & "', 1, 1)")
        Next
        ' The first pass's three products (d(3), d(4) and p) share one subcategory; the second
        ' pass uses p + 1 to p + 3, which have none.
        BD.ABD.Ejecutar("UPDATE PRODUCTOS SET CODSUBCATEGORIA = " & 900000 + p & " WHERE CODPRODUCTO IN (" & d(3) & ", " & d(4) & ", " & p & ")")
        For Each cods In New Long()() {New Long() {d(3), d(4), p}, New Long() {p + 1, p + 2, p + 3}}
            Dim f = Sesion.Abrir(Of Stock.Pedidos)()
            Try
                ' Each pass opens its own form and starts a new order.
                f.cmdNuevo.PerformClick()
                Cabecera(f, d)
                For i = 0 To 2
                    f.TextBox9.Text = "PB" & cods(i) : f.TextBox9.Tag = cods(i) : f.TextBox10.Text = "PRODUCTO " & cods(i)
                    f.TextBox5.Tag = d(2) : f.TextBox5.Text = "L" & d(2)
                    For Each t In New Global.TxtMoneda.TxtMoneda() {f.TxtMoneda18, f.TxtMoneda28, f.TxtMoneda29, f.TxtMoneda30}
                        t.Text = "0"
                    Next
                    f.TxtMoneda3.Text = "1" : f.TxtMoneda4.TextoSQL(precios(i))
                    ' The third line (i = 2) is exempt, at 0% with coefficient 1 and its 2000 in
                    ' TxtMoneda5; the other two are at 10% and 1.1 with their amount in
                    ' TxtMoneda6.
                    f.TxtMoneda19.TextoSQL(If(i = 2, 0, 10)) : f.TxtMoneda20.TextoSQL(If(i = 2, 1D, 1.1D))
                    f.TxtMoneda5.TextoSQL(If(i = 2, precios(i), 0)) : f.TxtMoneda6.TextoSQL(If(i = 2, 0, precios(i)))
                    f.agregarDetalle()
                Next
                ' The first line clicked, then Borrar and Yes.
                f.dgDetalle.CurrentRowIndex = 0
                ' The row is chosen through CurrentRowIndex, so the click point is 0, 0.
                Llamar(f, "dgDetalle_MouseUp", f.dgDetalle, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                Sesion.Responder(DialogResult.Yes)
                Llamar(f, "Borrar2_Click")
                Dim dt = CType(f.dgDetalle.DataSource, DataTable)
                ' The first line (5500) is gone, and the 11000 and 2000 lines stay in order.
                Assert.Equal(New Long() {cods(1), cods(2)}, dt.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("CodProducto"))))
                ' The 11000 line keeps its VAT of 11000 − 11000 / 1.1 = 1000, and the 2000 line
                ' stays exempt with no VAT.
                Assert.Equal(New Decimal() {0, 11000, 1000, 2000, 0, 0}, New Decimal() {dt.Rows(0)("Exenta"), dt.Rows(0)("Gravada"), dt.Rows(0)("Iva"), dt.Rows(1)("Exenta"), dt.Rows(1)("Gravada"), dt.Rows(1)("Iva")})
            Finally
                f.Close()
                f.Dispose()
            End Try
        Next
    End Sub

    ''' <summary>Lines of these products added through the screen's own path (agregarDetalle, as Enter on the price does).</summary>
    Private Shared Sub Agregar(ByVal f As Stock.Pedidos, ByVal lista As Long, ByVal ParamArray cods() As Long)
        ' Each product goes in as 1 unit at 1000, with coefficient 1 and the other amount boxes at
        ' 0.
        For Each c In cods
            f.TextBox9.Text = "PB" & c : f.TextBox9.Tag = c : f.TextBox10.Text = "PRODUCTO " & c
            f.TextBox5.Tag = lista : f.TextBox5.Text = "L" & lista
            f.TxtMoneda3.Text = "1" : f.TxtMoneda4.Text = "1000" : f.TxtMoneda20.Text = "1"
            For Each t In New Global.TxtMoneda.TxtMoneda() {f.TxtMoneda5, f.TxtMoneda6, f.TxtMoneda18, f.TxtMoneda28, f.TxtMoneda29, f.TxtMoneda30}
                t.Text = "0"
            Next
            f.agregarDetalle()
        Next
    End Sub

    ''' <summary>A click on the line: mouse down and up on its first cell, through the grid's own handlers.</summary>
    Private Shared Sub Clic(ByVal f As Stock.Pedidos, ByVal fila As Integer)
        ' The click goes to row fila, column 1, 2 pixels inside the cell.
        Dim celda = f.dgDetalle.GetCellBounds(fila, 1)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, celda.X + 2, celda.Y + 2, 0)
        ' OnMouseDown and OnMouseUp are protected members of the grid, reached by name; they raise
        ' the grid's own MouseDown and MouseUp events, so the form's handlers run as they would on
        ' a real click.
        Llamar(f.dgDetalle, "OnMouseDown", e)
        Llamar(f.dgDetalle, "OnMouseUp", e)
    End Sub

    ' Three lines, the third clicked and deleted: lines 1 and 2 are left (the grid's current row
    ' used to stay on line 1 under Mono once a second line was added).
    <Fact>
    Public Sub CargarPedido_ClicEnLaTerceraLineaYBorrarDejaLas2Primeras()
        Sesion.Iniciar()
        Dim d = Datos()
        ' The third product takes the code right after the second's.
        BD.ABD.Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODEMPRESA) VALUES (" & d(4) + 1 & ", 'PB" & d(4) + 1 & "', 'SAL', 1, 1)")
        Dim f = Sesion.Abrir(Of Stock.Pedidos)()
        Try
            Cabecera(f, d)
            Agregar(f, d(2), d(3), d(4), d(4) + 1)
            ' Row 2 is the third line, and the click loads its barcode into TextBox9.
            Clic(f, 2)
            Assert.Equal("PB" & d(4) + 1, f.TextBox9.Text)
            Sesion.Responder(DialogResult.Yes)
            Llamar(f, "Borrar2_Click")
            Dim dt = CType(f.dgDetalle.DataSource, DataTable)
            ' The third line is the one deleted, and the first two stay in order.
            Assert.Equal(New Long() {d(3), d(4)}, dt.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("CodProducto"))))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' A new order with no lines yet: the line delete button does nothing (it used to throw).
    <Fact>
    Public Sub CargarPedido_BorrarSinLineasNoHaceNada()
        ' No session start or data is set up, since only a new, empty order is needed.
        Dim f = Sesion.Abrir(Of Stock.Pedidos)()
        Try
            f.cmdNuevo.PerformClick()
            Llamar(f, "Borrar2_Click")
            ' The detail table stays empty, and no exception reaches the test.
            Assert.Equal(0, CType(f.GetType().GetField("dtDetalle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), DataTable).Rows.Count)
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' Products without subcategory: line 1 clicked, quantity 3, Enter changes that line only.
    <Fact>
    Public Sub CargarPedido_CambiarUnaLineaSinSubcategoriaDejaLasDemas()
        Sesion.Iniciar()
        Dim d = Datos()
        Dim f = Sesion.Abrir(Of Stock.Pedidos)()
        Try
            Cabecera(f, d)
            Agregar(f, d(2), d(3), d(4))
            ' With row 0 clicked, its quantity is changed to 3, and running agregarDetalle again
            ' replaces that line instead of adding a third.
            Clic(f, 0)
            f.TxtMoneda3.Text = "3"
            f.agregarDetalle()
            Dim dt = CType(f.GetType().GetField("dtDetalle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), DataTable)
            ' Each line is read as barcode and quantity: the first is now 3 and the second still
            ' 1.
            Assert.Equal(New String() {"PB" & d(3) & " 3", "PB" & d(4) & " 1"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("Codigo") & " " & CDec(r("Cantidad"))))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' The second product has a 10% discount promotion: its line clicked, quantity 3, Enter gives that
    ' line 3 × 1.000 with 300 off, and the first line keeps 1.000 with no discount.
    <Fact>
    Public Sub CargarPedido_CambiarUnaLineaEnPromocionDescuentaEsaLinea()
        Sesion.Iniciar()
        Dim d = Datos()
        Dim pr = Sesion.Cod("PROMOCIONES", "CODPROMOCION")
        ' Both products share one subcategory; the promotion applies to the second product alone,
        ' 10% from 1 unit, valid from 2000 to 2099.
        BD.ABD.Ejecutar("UPDATE PRODUCTOS SET CODSUBCATEGORIA = " & 900000 + d(3) & " WHERE CODPRODUCTO IN (" & d(3) & ", " & d(4) & ")")
        BD.ABD.Ejecutar("INSERT INTO PROMOCIONES (CODPROMOCION, CODPRODUCTO, CODSUCURSAL, FECHADESDE, FECHAHASTA, CANTIDADPRO, PORCENTAJEDESCUENTO, CODEMPRESA) VALUES (" & pr & ", " & d(4) & ", 1, CONVERT(DATETIME, '01/01/2000', 103), CONVERT(DATETIME, '31/12/2099', 103), 1, 10, 1)")
        Dim f = Sesion.Abrir(Of Stock.Pedidos)()
        Try
            f.cmdNuevo.PerformClick()
            Cabecera(f, d)
            Agregar(f, d(2), d(3), d(4))
            Clic(f, 1)
            f.TxtMoneda3.Text = "3"
            f.agregarDetalle()
            Dim dt = CType(f.GetType().GetField("dtDetalle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), DataTable)
            ' The clicked line is 3 × 1000 = 3000 with 10% off, which is 300; with no VAT code on
            ' either product, the amount is read from Exenta. The first line stays at 1000 with no
            ' discount.
            Assert.Equal(New String() {"PB" & d(3) & " 1000 0 0", "PB" & d(4) & " 3000 10 300"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("Codigo") & " " & CDbl(r("Exenta")) & " " & CDbl(r("PorDesc")) & " " & CDbl(r("Descuento"))))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' The first product brings a bonus line; the next two reach their subcategory's 10% on 2 units.
    ' Deleting the last drops that promotion: the one left loses its discount past the bonus line.
    <Fact>
    Public Sub CargarPedido_BorrarDejaSinPromocionAunConUnaLineaBonificada()
        Sesion.Iniciar()
        Dim d = Datos()
        Dim p = Sesion.Cod("PRODUCTOS", "CODPRODUCTO"), pr = Sesion.Cod("PROMOCIONES", "CODPROMOCION")
        For i = p To p + 1
            ' p and p + 1 share subcategory 900000 + p.
            BD.ABD.Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODSUBCATEGORIA, CODEMPRESA) VALUES (" & i & ", 'PB" & i & "', 'SAL " & i & "', 1, " & 900000 + p & ", 1)")
        Next
        ' The first product gets a subcategory of its own.
        BD.ABD.Ejecutar("UPDATE PRODUCTOS SET CODSUBCATEGORIA = " & 900000 + d(3) & " WHERE CODPRODUCTO = " & d(3))
        ' Buying 1 of the first product brings 1 of the second (CODPRODUCTOREF) as a bonus, up to
        ' a limit of 100.
        BD.ABD.Ejecutar("INSERT INTO PROMOCIONES (CODPROMOCION, CODPRODUCTO, CODSUCURSAL, FECHADESDE, FECHAHASTA, CODPRODUCTOREF, CANTIDADPRO, CANTIDADBON, CANTIDADLIMITE, CODEMPRESA) VALUES (" & pr & ", " & d(3) & ", 1, CONVERT(DATETIME, '01/01/2000', 103), CONVERT(DATETIME, '31/12/2099', 103), " & d(4) & ", 1, 1, 100, 1)")
        ' The subcategory 900000 + p gets 10% off from 2 units.
        BD.ABD.Ejecutar("INSERT INTO PROMOCIONES (CODPROMOCION, CODSUBCATEGORIA, CODSUCURSAL, FECHADESDE, FECHAHASTA, CANTIDADPRO, PORCENTAJEDESCUENTO, CODEMPRESA) VALUES (" & pr + 1 & ", " & 900000 + p & ", 1, CONVERT(DATETIME, '01/01/2000', 103), CONVERT(DATETIME, '31/12/2099', 103), 2, 10, 1)")
        Dim f = Sesion.Abrir(Of Stock.Pedidos)()
        Try
            f.cmdNuevo.PerformClick()
            Cabecera(f, d)
            Agregar(f, d(2), d(3), p, p + 1)
            Dim dt = CType(f.dgDetalle.DataSource, DataTable)
            ' Three products added give four rows: the second product's bonus line follows the
            ' first at 100%, and p and p + 1 make 2 units of the subcategory, each at 10%.
            Assert.Equal(New String() {"PB" & d(3) & " 0", "PB" & d(4) & " 100", "PB" & p & " 10", "PB" & p + 1 & " 10"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("Codigo") & " " & CDbl(r("PorDesc"))))
            ' Row 3 is p + 1, the last line.
            Clic(f, 3)
            Sesion.Responder(DialogResult.Yes)
            Llamar(f, "Borrar2_Click")
            dt = CType(f.dgDetalle.DataSource, DataTable)
            Assert.Equal(New Long() {d(3), d(4), p}, dt.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("CodProducto"))))
            ' p alone is 1 unit, under the 2 the promotion needs, so it drops to 0% with no
            ' discount; the bonus line does not count toward the promotion.
            Assert.Equal(New Decimal() {0, 0}, New Decimal() {CDec(dt.Rows(2)("PorDesc")), CDec(dt.Rows(2)("Descuento"))})
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' The first product brings a bonus line: that line clicked (it cannot be changed, the boxes are
    ' cleared) and deleted goes alone, the first and third lines stay.
    <Fact>
    Public Sub CargarPedido_BorrarLaLineaBonificadaDejaLasDemas()
        Sesion.Iniciar()
        Dim d = Datos()
        Dim p = Sesion.Cod("PRODUCTOS", "CODPRODUCTO"), pr = Sesion.Cod("PROMOCIONES", "CODPROMOCION")
        ' p has no subcategory and no promotion.
        BD.ABD.Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODEMPRESA) VALUES (" & p & ", 'PB" & p & "', 'SAL " & p & "', 1, 1)")
        BD.ABD.Ejecutar("UPDATE PRODUCTOS SET CODSUBCATEGORIA = " & 900000 + d(3) & " WHERE CODPRODUCTO = " & d(3))
        BD.ABD.Ejecutar("INSERT INTO PROMOCIONES (CODPROMOCION, CODPRODUCTO, CODSUCURSAL, FECHADESDE, FECHAHASTA, CODPRODUCTOREF, CANTIDADPRO, CANTIDADBON, CANTIDADLIMITE, CODEMPRESA) VALUES (" & pr & ", " & d(3) & ", 1, CONVERT(DATETIME, '01/01/2000', 103), CONVERT(DATETIME, '31/12/2099', 103), " & d(4) & ", 1, 1, 100, 1)")
        Dim f = Sesion.Abrir(Of Stock.Pedidos)()
        Try
            f.cmdNuevo.PerformClick()
            Cabecera(f, d)
            Agregar(f, d(2), d(3), p)
            ' The second product's bonus line comes in right after the first product, so two added
            ' products give three rows.
            Assert.Equal(New Long() {d(3), d(4), p}, CType(f.dgDetalle.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CLng(r("CodProducto"))))
            ' Row 1 is the bonus line.
            Clic(f, 1)
            Sesion.Responder(DialogResult.Yes)
            Llamar(f, "Borrar2_Click")
            Dim dt = CType(f.GetType().GetField("dtDetalle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), DataTable)
            ' Read from dtDetalle: only the bonus line is gone.
            Assert.Equal(New Long() {d(3), p}, dt.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("CodProducto"))))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub
End Class
