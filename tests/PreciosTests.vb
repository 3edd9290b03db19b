Imports Xunit
Imports System.Windows.Forms

Public Class PreciosTests
    ''' <summary>
    ''' Delegates to ProductoTests.Unico with the given prefix. The result becomes the code of each
    ''' new row, and the priority and discount tests keep only its characters from index 4 on.
    ''' </summary>
    Private Shared Function Unico(ByVal p As String) As String
        Return ProductoTests.Unico(p)
    End Function

    ''' <summary>
    ''' Reads the message last shown by the popup of the MDI main form. The tests compare it after
    ''' each save to tell a saved record from a refused one. The Promociones tests read the form's
    ''' own WinPopup1 instead.
    ''' </summary>
    Private Shared Function Aviso() As String
        Return Stock.Principal.MDI.WinPopup1.WinPopupMensaje
    End Function

    ''' <summary>
    ''' Returns the single value of a query through Sesion.Consultar. Each caller converts it with
    ''' CLng, CInt, CDec or CStr to the type its assertion compares.
    ''' </summary>
    Private Shared Function Valor(ByVal sql As String) As Object
        Return Sesion.Consultar(sql)
    End Function

    ' Runs a handler of the screen the way its event would (a box left, a picture clicked).
    Private Shared Sub Evento(ByVal f As Form, ByVal metodo As String, Optional ByVal sender As Object = Nothing)
        ' GetMethod searches public and non-public instance methods by exact name and passes
        ' (sender, EventArgs.Empty). A handler with another name finds nothing and the Invoke call
        ' fails with a NullReferenceException. A handler that does not take those two arguments
        ' makes Invoke throw.
        f.GetType().GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {sender, EventArgs.Empty})
    End Sub

    ' Types a number in a box and leaves it, so its Validated lookup fills Tag and label.
    Private Shared Sub Escribir(ByVal f As Form, ByVal caja As TextBox, ByVal texto As String)
        ' The text is set first because the handler reads the box when it runs.
        caja.Text = texto
        ' The handler name is built from the control's Name, so renaming the box in the designer
        ' breaks this lookup.
        Evento(f, caja.Name & "_Validated", caja)
    End Sub

    ' A product with IVA 10% (coefficient 1.1) and its stock row in branch 1; returns key and code.
    Private Shared Function Producto() As Object()
        ' Sesion.Iniciar runs here because the tests that start with Producto do not call it
        ' themselves.
        Sesion.Iniciar()
        Dim codigo = Unico("PP")
        ' The next key is one past the highest. With an empty table ISNULL turns the missing
        ' maximum into 0, so the first key is 1.
        Dim cod = CLng(Valor("SELECT ISNULL(MAX(CODPRODUCTO), 0) + 1 FROM PRODUCTOS"))
        ' Both costs start at 1000. The cost tests rely on this: the average typed as 1100 divided
        ' by 1.1 gives back the same 1000, and a row whose last cost is changed keeps its average
        ' of 1000. CODIVA is the first column of the row Catalogo returns.
        BD.ABD.Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODIVA, CODMONEDA, CODLINEANEGOCIO, ULTIMOCOSTO, COSTOPROMEDIO, CODEMPRESA) VALUES (" & cod & ", '" & codigo & "', 'PRODUCTO " & codigo & "', " & _
            ProductoTests.Catalogo("IVA")(0) & ", 1, 3, 1000, 1000, 1)")
        ' The stock row in branch 1 starts at quantity 0. The recount test computes its expected 6
        ' from that 0, and the cost screens update this same row.
        BD.ABD.Ejecutar("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, ULTIMOCOSTO, COSTOPROMEDIO, CODEMPRESA) VALUES (" & cod & ", 1, 0, 1000, 1000, 1)")
        ' Index 0 is the numeric key that the SQL checks use. Index 1 is the code typed into the
        ' screens' boxes.
        Return New Object() {cod, codigo}
    End Function

    Private Shared Function Lista(Optional ByVal base As Long = 0, Optional ByVal porcentaje As Decimal = 0) As Object()
        ' The percentage is formatted with the invariant culture, so it always reaches SQL with a
        ' dot. With a comma it would be read as two values, because the screens here use a comma
        ' (for example "0,5"). Lista(b, 20D) produces ", 1, b, 20, 0" for CODMONEDA, CODLISTABASE,
        ' PORCENTAJE and REDONDEO.
        Return ProductoTests.Fila("TIPOLISTA", "CODLISTA", "NUMLISTA", "DESLISTA", ", CODMONEDA, CODLISTABASE, PORCENTAJE, REDONDEO", ", 1, " & base & ", " & porcentaje.ToString(Globalization.CultureInfo.InvariantCulture) & ", 0")
    End Function

    Private Shared Function Prioridad() As Object()
        ' The new priority takes the order after the highest one in company 1, so it goes last.
        ' The priority test then checks that putting another one first moves this one down by one.
        Dim orden = CLng(Valor("SELECT ISNULL(MAX(ORDEN), 0) + 1 FROM PRECIOPRIORIDAD WHERE CODEMPRESA = 1"))
        Return ProductoTests.Fila("PRECIOPRIORIDAD", "CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", ", ORDEN", ", " & orden)
    End Function

    Private Shared Function Precio(ByVal producto As Object, ByVal lista As Object) As Decimal
        ' Looks up the stored price by product and list only, so it assumes a single PRECIO row
        ' for that pair.
        Return CDec(Valor("SELECT PRECIOVENTA FROM PRECIO WHERE CODPRODUCTO = " & producto & " AND CODLISTA = " & lista))
    End Function

    ' A purchase of cantidad units of the product into branch 1 on that day.
    Private Shared Sub Compra(ByVal producto As Object, ByVal fecha As String, ByVal cantidad As Integer)
        ' Compras take the next free key the same way as products. The number is "F" followed by
        ' that key.
        Dim c = CLng(Valor("SELECT ISNULL(MAX(CODCOMPRA), 0) + 1 FROM COMPRAS"))
        ' Style 103 makes SQL Server read the date as dd/mm/yyyy, the same order the screens' date
        ' boxes use.
        BD.ABD.Ejecutar("INSERT INTO COMPRAS (CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, FECHACOMPRA, CODEMPRESA) VALUES (" & c & ", 'F" & c & "', 0, 1, 0, 1, CONVERT(DATETIME, '" & fecha & "', 103), 1)")
        BD.ABD.Ejecutar("INSERT INTO COMPRASDETALLE (CODCOMPRA, LINEA, CODPRODUCTO, CODSUCURSAL, CANTIDADCOMPRA, COSTOBRUTO, CODEMPRESA) VALUES (" & c & ", 1, " & producto & ", 1, " & cantidad & ", 1000, 1)")
    End Sub

    Private Shared Function Reporte(ByVal tabla As Integer) As DataTable
        ' Casts the main form's reporte to a Crystal ReportDocument and reads a table of its data
        ' source. It is only meaningful right after a screen has built that report.
        Return CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource.Tables(tabla)
    End Function

    ' Lista de Precios: the gross price typed is kept net of IVA; the same key again is an update.
    <Fact>
    Public Sub MantenimientoPrecio_GrabaYModificaElPrecioDeLaLista()
        ' 11000 typed with IVA 10% is stored as 11000 / 1.1 = 10000. The second save of 12100
        ' becomes 12100 / 1.1 = 11000.
        Dim p = Producto(), l = Lista(), pr = Prioridad()
        Dim f = Sesion.Abrir(Of Stock.MantenimientoPrecio)()
        Escribir(f, f.TextBox1, p(1))
        Escribir(f, f.TextBox6, l(1))
        Escribir(f, f.TextBox7, pr(1))
        ' All four amount boxes are filled, so the save reads zeros rather than leftover text in
        ' the ones not under test.
        f.TxtMoneda1.Text = "11000" : f.TxtMoneda2.Text = "0" : f.TxtMoneda3.Text = "0" : f.TxtMoneda4.Text = "0"
        f.GrabarPrecio()
        Assert.Equal("Se ha guardado correctamente el Precio", Aviso())
        Assert.Equal(10000D, Precio(p(0), l(0)))
        ' The grid is rebound after the save and shows exactly the one price of this fresh
        ' product.
        Assert.Equal(1, CType(f.dGPrecio.DataSource, DataTable).Rows.Count)
        ' TextBox5, the list and the priority are entered again, which brings back the same key.
        ' That is why the second save reports a modification instead of adding a row.
        Escribir(f, f.TextBox5, "1")
        Escribir(f, f.TextBox6, l(1))
        Escribir(f, f.TextBox7, pr(1))
        f.TxtMoneda1.Text = "12100" : f.TxtMoneda2.Text = "0" : f.TxtMoneda3.Text = "0" : f.TxtMoneda4.Text = "0"
        f.GrabarPrecio()
        Assert.Equal("Se ha modificado correctamente el Precio", Aviso())
        Assert.Equal(11000D, Precio(p(0), l(0)))
        f.Close()
    End Sub

    <Fact>
    Public Sub MantenimientoPrecio_SinListaNoGraba()
        ' Product, priority and amount are given and only the list is missing, so the refusal
        ' message is caused by the list alone.
        Dim p = Producto(), pr = Prioridad()
        Dim f = Sesion.Abrir(Of Stock.MantenimientoPrecio)()
        Escribir(f, f.TextBox1, p(1))
        Escribir(f, f.TextBox7, pr(1))
        f.TxtMoneda1.Text = "5000"
        f.GrabarPrecio()
        Assert.Equal("Ingrese un Tipo de Lista", Aviso())
        ' The product is new, so any PRECIO row for it would have come from this refused save.
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM PRECIO WHERE CODPRODUCTO = " & p(0))))
        f.Close()
    End Sub

    ' Lista de Precios (telefonía): a price per customer type, with no list.
    <Fact>
    Public Sub MantenimientoPrecioTelefonia_GrabaElPrecioPorTipoDeCliente()
        Dim p = Producto(), pr = Prioridad()
        ' Fila creates a customer type row and returns its key at index 0 and its number at index
        ' 1.
        Dim tc = ProductoTests.Fila("TIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "DESTIPOCLIENTE")
        Dim f = Sesion.Abrir(Of Stock.MantenimientoPrecioTelefonia)()
        Escribir(f, f.TextBox1, p(1))
        Escribir(f, f.TextBox5, "1")
        Escribir(f, f.TextBox6, tc(1))
        Escribir(f, f.TextBox9, "1")
        Escribir(f, f.TextBox7, pr(1))
        ' Unlike the list screen, the 25000 typed here is asserted unchanged (no division by 1.1),
        ' on a row with CODLISTA 0.
        f.TxtMoneda1.Text = "25000"
        f.GrabarPrecio()
        Assert.Equal("Se ha guardado correctamente el Precio", Aviso())
        Assert.Equal(25000D, CDec(Valor("SELECT PRECIOVENTA FROM PRECIO WHERE CODLISTA = 0 AND CODPRODUCTO = " & p(0) & " AND CODTIPOCLIENTE = " & tc(0))))
        f.Close()
    End Sub

    ' Listado de Precios: the prices of the products in the range, net and with IVA.
    <Fact>
    Public Sub ListaPreciosTelefonia_ListaLosPreciosDelRango()
        Dim p = Producto(), l = Lista(), pr = Prioridad()
        ' The price row is inserted directly with a net 2000. INSERT…SELECT takes the next
        ' CODPRECIO from the same statement.
        BD.ABD.Ejecutar("INSERT INTO PRECIO (CODPRECIO, CODPRODUCTO, CODLISTA, CODMONEDA, CODPRIORIDAD, CODSUCURSAL, PRECIOVENTA, CODEMPRESA) SELECT ISNULL(MAX(CODPRECIO), 0) + 1, " & p(0) & ", " & l(0) & ", 1, " & pr(0) & ", 1, 2000, 1 FROM PRECIO")
        Dim f = Sesion.Abrir(Of Stock.ListaPreciosTelefonia)()
        ' From and to are the same code, so the range holds only this product and the report must
        ' have one row.
        f.TextBox17.Text = p(1) : f.TextBox18.Text = p(1)
        f.cmdMostrar.PerformClick()
        ' Sesion.Esperar runs before the report is read, because the assertions need the data the
        ' click produced.
        Sesion.Esperar()
        Dim t = Reporte(0)
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal(CStr(p(1)), CStr(t.Rows(0)("CODIGO")).Trim)
        ' The gross price is the stored net price times the product's IVA coefficient: 2000 × 1.1
        ' = 2200.
        Assert.Equal(2200D, CDec(t.Rows(0)("PRECIOBRUTO")))
        f.Close()
    End Sub

    ' Costos por Sucursal: the costs typed with IVA are kept net for the branch.
    <Fact>
    Public Sub MantenimientoCosto_GrabaLosCostosDeLaSucursal()
        Dim p = Producto()
        Dim f = Sesion.Abrir(Of Stock.MantenimientoCosto)()
        Escribir(f, f.TextBox1, p(1))
        ' 1650 typed becomes a last cost of 1650 / 1.1 = 1500, and 1100 becomes an average of 1100
        ' / 1.1 = 1000.
        f.TxtMoneda1.Text = "1650" : f.TxtMoneda4.Text = "1100"
        f.GrabarPrecio()
        Assert.Equal("Se ha modificado correctamente el Costo", Aviso())
        Assert.Equal(1500D, CDec(Valor("SELECT ULTIMOCOSTO FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & p(0))))
        Assert.Equal(1000D, CDec(Valor("SELECT COSTOPROMEDIO FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & p(0))))
        f.Close()
    End Sub

    ' Costos por Sucursal: a branch row picked in the grid and saved again keeps its costs.
    <Fact>
    Public Sub MantenimientoCosto_FilaElegidaGrabaLosMismosCostos()
        Dim p = Producto()
        ' The last cost is set to 1500 in the database, so the grid row holds the value the test
        ' expects back.
        BD.ABD.Ejecutar("UPDATE PRODUCTOSUCURSAL SET ULTIMOCOSTO = 1500 WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & p(0))
        Dim f = Sesion.Abrir(Of Stock.MantenimientoCosto)()
        Escribir(f, f.TextBox1, p(1))
        ' The click point is two pixels inside the cell's rectangle, so the grid's hit test lands
        ' on that cell and not on its border.
        Dim celda = f.dGPrecio.GetCellBounds(0, 1)
        ' The MouseUp handler loads the clicked row into the boxes. Saving then must write 1500
        ' and 1000 again, not those values divided once more by 1.1.
        Sesion.Llamar(f, "dGPrecio_MouseUp", f.dGPrecio, New MouseEventArgs(MouseButtons.Left, 1, celda.X + 2, celda.Y + 2, 0))
        f.GrabarPrecio()
        Assert.Equal("Se ha modificado correctamente el Costo", Aviso())
        Assert.Equal(1500D, CDec(Valor("SELECT ULTIMOCOSTO FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & p(0))))
        Assert.Equal(1000D, CDec(Valor("SELECT COSTOPROMEDIO FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & p(0))))
        f.Close()
    End Sub

    ' Costos por Sucursal: only the average cost typed, the last-cost box left empty.
    <Fact>
    Public Sub MantenimientoCosto_SinUltimoCostoGrabaElPromedio()
        Dim p = Producto()
        Dim f = Sesion.Abrir(Of Stock.MantenimientoCosto)()
        Escribir(f, f.TextBox1, p(1))
        ' The last-cost box is blank, not "0". The average 2200 still becomes 2200 / 1.1 = 2000.
        f.TxtMoneda1.Text = "" : f.TxtMoneda4.Text = "2200"
        f.GrabarPrecio()
        Assert.Equal("Se ha modificado correctamente el Costo", Aviso())
        Assert.Equal(2000D, CDec(Valor("SELECT COSTOPROMEDIO FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & p(0))))
        f.Close()
    End Sub

    ' Costos por Sucursal (vendedores): the price lists of a seller, each once.
    <Fact>
    Public Sub MantenimientoListaVendedor_AsignaLaListaUnaVez()
        Sesion.Iniciar()
        ' A fresh seller and a fresh list, so the first assignment must succeed.
        Dim v = ProductoTests.Fila("VENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "DESVENDEDOR"), l = Lista()
        Dim f = Sesion.Abrir(Of Stock.MantenimientoListaVendedor)()
        Escribir(f, f.TextBox1, v(1))
        Escribir(f, f.TextBox5, l(1))
        f.GrabarPrecio()
        Assert.Equal("Se ha guardado correctamente el Costo", Aviso())
        ' The same list is typed again for the same seller. The second save must be refused, and
        ' the count below proves that no duplicate row was written.
        Escribir(f, f.TextBox5, l(1))
        f.GrabarPrecio()
        Assert.Equal("Lista de precio ya asignada a este vendedor", Aviso())
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM VENDEDORLISTAPRECIO WHERE CODVENDEDOR = " & v(0) & " AND CODLISTA = " & l(0))))
        f.Close()
    End Sub

    ' Productos en Promoción: a branch and period, then copied to another period.
    <Fact>
    Public Sub MantenimientoPromocion_GrabaYCopiaElPeriodo()
        Dim p = Producto()
        Dim f = Sesion.Abrir(Of Stock.MantenimientoPromocion)()
        Escribir(f, f.TextBox1, p(1))
        Escribir(f, f.TextBox5, "1")
        ' The period is typed as dd/mm/yyyy text.
        f.Fecha1.Text = "01/03/2031" : f.Fecha2.Text = "31/03/2031"
        f.GrabarPrecio()
        Assert.Equal("Se ha guardado correctamente el Precio", Aviso())
        ' The source period is typed again before GenerarPromocion, together with the target
        ' period, because the copy reads both pairs of boxes.
        f.Fecha1.Text = "01/03/2031" : f.Fecha2.Text = "31/03/2031"
        f.Fecha3.Text = "01/04/2031" : f.Fecha4.Text = "30/04/2031"
        f.GenerarPromocion()
        ' Exactly one row starts on the first day of the target period, and two exist for the
        ' product: the original and its copy.
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM PRODUCTOPROMOCION WHERE CODPRODUCTO = " & p(0) & " AND FECHADESDE = CONVERT(DATETIME, '01/04/2031', 103)")))
        Assert.Equal(2, CInt(Valor("SELECT COUNT(*) FROM PRODUCTOPROMOCION WHERE CODPRODUCTO = " & p(0))))
        f.Close()
    End Sub

    ' Promociones: a discount on a product for a branch and period.
    <Fact>
    Public Sub Promociones_GrabaLaPromocionDelProducto()
        Dim p = Producto()
        Dim f = Sesion.Abrir(Of Stock.Promociones)()
        Escribir(f, f.TextBox1, p(1))
        ' Both Text and Tag are set here without running the box's Validated handler, because the
        ' save reads the Tag.
        f.TextBox5.Text = "1" : f.TextBox5.Tag = 1
        Escribir(f, f.TextBox4, "1")
        f.TextBox2.Text = "01/05/2031" : f.TextBox6.Text = "31/05/2031"
        ' TxtMoneda4 is the box whose value is stored as PORCENTAJEDESCUENTO, so 15 is asserted
        ' back.
        f.TxtMoneda2.Text = "3" : f.TxtMoneda4.Text = "15"
        f.GrabarPROMOCIONES()
        ' The expected message ends in a space, and Assert.Equal compares it exactly.
        Assert.Equal("Se ha guardado correctamente ", f.WinPopup1.WinPopupMensaje)
        Assert.Equal(15D, CDec(Valor("SELECT PORCENTAJEDESCUENTO FROM PROMOCIONES WHERE CODPRODUCTO = " & p(0))))
        Assert.Equal(1, CType(f.dGdetalle.DataSource, DataTable).Rows.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub Promociones_SinDescuentoNiBonificacionNoGraba()
        Dim p = Producto()
        Dim f = Sesion.Abrir(Of Stock.Promociones)()
        Escribir(f, f.TextBox1, p(1))
        f.TextBox5.Text = "1" : f.TextBox5.Tag = 1
        Escribir(f, f.TextBox4, "1")
        ' Both the amount box and the percentage box are zero, which is what makes the save
        ' refuse.
        f.TxtMoneda1.Text = "0" : f.TxtMoneda4.Text = "0"
        f.GrabarPROMOCIONES()
        Assert.Equal("No se ha ingresado valores de descuentos", f.WinPopup1.WinPopupMensaje)
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM PROMOCIONES WHERE CODPRODUCTO = " & p(0))))
        f.Close()
    End Sub

    ' After Nuevo the amount boxes are blank: a discount typed in one of them alone is saved.
    <Fact>
    Public Sub Promociones_TrasNuevoGrabaElDescuentoSolo()
        Dim p = Producto()
        Dim f = Sesion.Abrir(Of Stock.Promociones)()
        Escribir(f, f.TextBox1, p(1))
        f.TextBox5.Text = "1" : f.TextBox5.Tag = 1
        ' NuevoPROMOCIONES blanks the amount boxes after the product and branch are entered. Only
        ' TxtMoneda1 is then filled, and its 10 must reach IMPORTE.
        f.NuevoPROMOCIONES()
        f.TextBox2.Text = "01/06/2031" : f.TextBox6.Text = "30/06/2031"
        Escribir(f, f.TextBox4, "1")
        f.TxtMoneda1.Text = "10"
        f.GrabarPROMOCIONES()
        Assert.Equal("Se ha guardado correctamente ", f.WinPopup1.WinPopupMensaje)
        Assert.Equal(10D, CDec(Valor("SELECT IMPORTE FROM PROMOCIONES WHERE CODPRODUCTO = " & p(0))))
        f.Close()
    End Sub

    ' The May row clicked, then June's period typed: the June promotion is changed, not the May one.
    <Fact>
    Public Sub Promociones_ModificaLaPromocionDelPeriodoNoLaFilaElegida()
        Dim p = Producto()
        Dim f = Sesion.Abrir(Of Stock.Promociones)()
        Escribir(f, f.TextBox1, p(1))
        f.TextBox5.Text = "1" : f.TextBox5.Tag = 1
        ' Two promotions are saved, one per month. TxtMoneda4 takes the month text, so May stores
        ' 5 and June stores 6.
        For Each mes In New String() {"05", "06"}
            f.TextBox2.Text = "01/" & mes & "/2031" : f.TextBox6.Text = "28/" & mes & "/2031"
            Escribir(f, f.TextBox4, "1")
            f.TxtMoneda2.Text = "3" : f.TxtMoneda4.Text = mes
            f.GrabarPROMOCIONES()
        Next
        ' Row 0 of the detail grid is the May promotion, as the assertion on TextBox2 below
        ' checks.
        Dim r = f.dGdetalle.GetCellBounds(0, 0)
        Llamar(f, "dGdetalle_MouseUp", f.dGdetalle, New MouseEventArgs(MouseButtons.Left, 1, r.X + 5, r.Y + 5, 0))
        Assert.Equal("01/05/2031", f.TextBox2.Text)
        ' After the May row is loaded, June's period is typed over it. The save must change the
        ' June row (6 becomes 25) and leave May at 5.
        f.TextBox2.Text = "01/06/2031" : f.TextBox6.Text = "28/06/2031"
        f.TxtMoneda4.Text = "25"
        f.GrabarPROMOCIONES()
        Assert.Equal(5D, CDec(Valor("SELECT PORCENTAJEDESCUENTO FROM PROMOCIONES WHERE FECHADESDE = CONVERT(DATETIME, '01/05/2031', 103) AND CODPRODUCTO = " & p(0))))
        Assert.Equal(25D, CDec(Valor("SELECT PORCENTAJEDESCUENTO FROM PROMOCIONES WHERE FECHADESDE = CONVERT(DATETIME, '01/06/2031', 103) AND CODPRODUCTO = " & p(0))))
        f.Close()
    End Sub

    ' Prioridad de Precio: a new priority put first moves the others one place down.
    <Fact>
    Public Sub PrecioPrioridad_NuevaPrimeraCorreLasDemas()
        Sesion.Iniciar()
        ' An existing priority is created first, and its order is recorded before the new one is
        ' saved.
        Dim otra = Prioridad()
        Dim antes = CInt(Valor("SELECT ORDEN FROM PRECIOPRIORIDAD WHERE CODPRIORIDAD = " & otra(0)))
        Dim f = Sesion.Abrir(Of Stock.PrecioPrioridad)()
        f.cmdNuevo.PerformClick()
        Dim num = Unico("").Substring(4)
        ' TextBox3 is the order. Giving 1 puts the new priority first.
        f.TextBox1.Text = num : f.TextBox2.Text = "MAYORISTA" : f.TextBox3.Text = "1"
        f.cmdGrabar.PerformClick()
        Assert.Equal("Registro guardado correctamente", Aviso())
        Assert.Equal(1, CInt(Valor("SELECT ORDEN FROM PRECIOPRIORIDAD WHERE NUMPRIORIDAD = '" & num & "'")))
        ' The earlier priority moves down by exactly one. For example, an order of 7 becomes 8.
        Assert.Equal(antes + 1, CInt(Valor("SELECT ORDEN FROM PRECIOPRIORIDAD WHERE CODPRIORIDAD = " & otra(0))))
        f.cmdReporte.PerformClick()
        ' The report has as many rows as PRECIOPRIORIDAD in total, with no company filter on the
        ' count.
        Assert.Equal(CInt(Valor("SELECT COUNT(*) FROM PRECIOPRIORIDAD")), Reporte(0).Rows.Count)
        f.Close()
    End Sub

    ' Prioridad de Precio: an order left empty is asked for, and nothing is saved.
    <Fact>
    Public Sub PrecioPrioridad_SinOrdenPideElOrden()
        Sesion.Iniciar()
        Dim f = Sesion.Abrir(Of Stock.PrecioPrioridad)()
        ' Try/Finally closes the form even when an assertion fails.
        Try
            f.cmdNuevo.PerformClick()
            Dim num = Unico("").Substring(4)
            ' An empty order must be refused with the message below. The count checks that no row
            ' was written under the new number.
            f.TextBox1.Text = num : f.TextBox2.Text = "MAYORISTA" : f.TextBox3.Text = ""
            f.cmdGrabar.PerformClick()
            Assert.Equal("Ingrese un orden mayor a cero", Aviso())
            Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM PRECIOPRIORIDAD WHERE NUMPRIORIDAD = '" & num & "'")))
        Finally
            f.Close()
        End Try
    End Sub

    ' Prioridad de Precio (nueva): an enabled priority keeps its dates.
    <Fact>
    Public Sub PrecioPrioridadNuevo_GrabaLaVigencia()
        Sesion.Iniciar()
        Dim f = Sesion.Abrir(Of Stock.PrecioPrioridadNuevo)()
        f.cmdNuevo.PerformClick()
        Dim num = Unico("").Substring(4)
        f.TextBox1.Text = num : f.TextBox2.Text = "TEMPORADA"
        ' With the box checked, the saved ESTADO is expected to be 0.
        f.CheckBox1.CheckState = CheckState.Checked
        f.Fecha1.Text = "01/12/2031" : f.Fecha2.Text = "31/12/2031"
        f.cmdGrabar.PerformClick()
        Assert.Equal("Registro guardado correctamente", Aviso())
        Assert.Equal(0, CInt(Valor("SELECT ESTADO FROM PRECIOPRIORIDAD WHERE NUMPRIORIDAD = '" & num & "'")))
        ' The end date is read back through style 103, so it compares as dd/mm/yyyy text.
        Assert.Equal("31/12/2031", CStr(Valor("SELECT CONVERT(VARCHAR(10), FECHAHASTA, 103) FROM PRECIOPRIORIDAD WHERE NUMPRIORIDAD = '" & num & "'")))
        f.Close()
    End Sub

    ' % Descuento: a percentage is kept; one over 100 is refused.
    <Fact>
    Public Sub DescuentoProducto_GrabaElPorcentajeYRechazaMasDeCien()
        Sesion.Iniciar()
        Dim f = Sesion.Abrir(Of Stock.DescuentoProducto)()
        Dim num = Unico("").Substring(4)
        f.cmdNuevo.PerformClick()
        ' ToString uses the current culture, so 12.5 is written with the separator that culture
        ' uses.
        f.TextBox1.Text = num : f.TxtMoneda1.Text = (12.5D).ToString()
        f.cmdGrabar.PerformClick()
        Assert.Equal("Registro guardado correctamente", Aviso())
        Assert.Equal(12.5D, CDec(Valor("SELECT PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO WHERE NUMDESCUENTO = '" & num & "'")))
        f.cmdNuevo.PerformClick()
        ' A different number ending in "X" avoids clashing with the record just saved. The
        ' percentage 150 is what gets refused.
        f.TextBox1.Text = num & "X" : f.TxtMoneda1.Text = "150"
        f.cmdGrabar.PerformClick()
        Assert.Equal("El registro no se ha guardado", Aviso())
        ' Cancel clears the refused edit before the report is built. The report must still list
        ' the first discount.
        f.cmdCancelar.PerformClick()
        f.cmdReporte.PerformClick()
        ' The column value is trimmed before comparing, since the report may pad it.
        Assert.Contains(Reporte(0).Rows.Cast(Of DataRow), Function(r) CStr(r("NUMDESCUENTO")).Trim = num)
        f.Close()
    End Sub

    ' Descuento de Producto por Cliente: the customer's discount on the product, and its report.
    <Fact>
    Public Sub DescuentoClienteProducto_GrabaElDescuentoDelCliente()
        Dim p = Producto()
        Dim c = ProductoTests.Fila("CLIENTES", "CODCLIENTE", "NUMCLIENTE", "APELLIDO")
        ' The report assertion below expects a percentage of 5 for the discount Catalogo returned
        ' here.
        Dim d = ProductoTests.Catalogo("DESCUENTOPRODUCTO")
        Dim f = Sesion.Abrir(Of Stock.DescuentoClienteProducto)()
        f.cmdNuevo.PerformClick()
        Escribir(f, f.TextBox1, c(1))
        Escribir(f, f.TextBox2, p(1))
        Escribir(f, f.TextBox3, d(1))
        f.cmdGrabar.PerformClick()
        Assert.Equal("Registro guardado correctamente", Aviso())
        ' The row is found by customer and product, and its CODDESCUENTO must be the catalog key.
        Assert.Equal(CLng(d(0)), CLng(Valor("SELECT CODDESCUENTO FROM DESCUENTOCLIENTEPRODUCTO WHERE CODCLIENTE = " & c(0) & " AND CODPRODUCTO = " & p(0))))
        f.cmdReporte.PerformClick()
        Assert.Contains(Reporte(0).Rows.Cast(Of DataRow), Function(r) CStr(r("NUMCLIENTE")).Trim = CStr(c(1)) AndAlso CDec(r("PORCENTAJEDESCUENTO")) = 5D)
        f.Close()
    End Sub

    ' Proceso Actualización de Precio: +0,5% on a list; with the box ticked the list based on it
    ' follows with its own percentage.
    <Fact>
    Public Sub ProcesoActualizacionPrecio_SubeLaListaYSusRelacionadas()
        Dim p = Producto(), pr = Prioridad()
        ' r is based on list b with 20%. Both start at a price of 1000 for the product.
        Dim b = Lista(), r = Lista(CLng(b(0)), 20D)
        For Each l In {b, r}
            BD.ABD.Ejecutar("INSERT INTO PRECIO (CODPRECIO, CODPRODUCTO, CODLISTA, CODMONEDA, CODPRIORIDAD, CODSUCURSAL, PRECIOVENTA, CODEMPRESA) SELECT ISNULL(MAX(CODPRECIO), 0) + 1, " & p(0) & ", " & l(0) & ", 1, " & pr(0) & ", 1, 1000, 1 FROM PRECIO")
        Next
        Dim f = Sesion.Abrir(Of Stock.ProcesoActualizacionPrecio)()
        f.TextBox3.Text = p(1) : f.TextBox12.Text = p(1)
        f.TextBox13.Text = b(1) : f.TextBox14.Text = b(1)
        ' "0,5" is typed with a comma. 1000 × 1.005 = 1005 on b, and the related list then becomes
        ' 1005 × 1.2 = 1206, replacing its own 1000.
        f.TxtMoneda1.Text = "0,5" : f.TxtMoneda3.Text = "0"
        f.CheckBox1.CheckState = CheckState.Checked
        ' The answer is registered before the click, so the confirmation frmMensaje opened by the
        ' process gets Yes.
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        f.cmdProceso.PerformClick()
        Assert.Equal("Se han actualizado exitosamente !!", f.WinPopup1.WinPopupMensaje)
        Assert.Equal(1005D, Precio(p(0), b(0)))
        Assert.Equal(1206D, Precio(p(0), r(0)))
        f.Close()
    End Sub

    ' Actualizar Costos y Stock: a branch without a stock row gets one, and the product's average
    ' cost follows its branches' stock (10 bought in branch 1).
    <Fact>
    Public Sub ActualizarStockValorizado_ActualizaCostosYStock()
        Dim p = Producto()
        ' A new branch with no stock row for the product. After the process, exactly one row must
        ' exist for it.
        Dim s = ProductoTests.Fila("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
        Compra(p(0), "01/01/2024", 10)
        ' The branch rows' average is set to 1200. The product's own average must then follow to
        ' 1200, since only branch 1 holds the 10 bought units.
        BD.ABD.Ejecutar("UPDATE PRODUCTOSUCURSAL SET COSTOPROMEDIO = 1200 WHERE CODPRODUCTO = " & p(0))
        Dim f = Sesion.Abrir(Of Stock.ActualizarStockValorizado)()
        f.TextBox1.Text = p(1) : f.TextBox2.Text = p(1)
        ' TxtMoneda1 is the rate box (see the dollar test below). 1 is used here.
        f.TxtMoneda1.Text = "1"
        f.cmdMostrar.PerformClick()
        Sesion.Esperar()
        ' Sesion.Mensajes gathers the messages shown. StartsWith is used because the text
        ' continues after that opening.
        Assert.Contains(Sesion.Mensajes, Function(m) m.StartsWith("El proceso de actualización de Stock y Costos ha concluido"))
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & p(0) & " AND CODSUCURSAL = " & s(0))))
        Assert.Equal(1200D, CDec(Valor("SELECT COSTOPROMEDIO FROM PRODUCTOS WHERE CODPRODUCTO = " & p(0))))
        f.Close()
    End Sub

    ' Actualizar Límite Crédito: an amount for the customers in the range, then a percentage.
    <Fact>
    Public Sub ActualizarLimiteCredito_ActualizaLosClientesDelRango()
        Sesion.Iniciar()
        Dim c = ProductoTests.Fila("CLIENTES", "CODCLIENTE", "NUMCLIENTE", "APELLIDO")
        Dim f = Sesion.Abrir(Of Stock.ActualizarLimiteCredito)()
        ' From and to are the same customer, so only that customer is updated.
        f.TextBox1.Text = c(1) : f.TextBox2.Text = c(1)
        f.FlatRadioButton1.Checked = True
        f.TxtMoneda1.Text = "500000"
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        f.cmdProceso.PerformClick()
        Assert.Equal("Proceso realizado correctamente", Aviso())
        Assert.Equal(500000D, CDec(Valor("SELECT LIMCREDITO FROM CLIENTES WHERE CODCLIENTE = " & c(0))))
        f.TextBox1.Text = c(1) : f.TextBox2.Text = c(1)
        f.FlatRadioButton2.Checked = True
        ' 10% on the 500000 just set: 500000 × 1.10 = 550000.
        f.TxtMoneda2.Text = "10"
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        f.cmdProceso.PerformClick()
        Assert.Equal(550000D, CDec(Valor("SELECT LIMCREDITO FROM CLIENTES WHERE CODCLIENTE = " & c(0))))
        f.Close()
    End Sub

    <Fact>
    Public Sub ActualizarLimiteCredito_SinClientesEnElRangoNoSeRealiza()
        Sesion.Iniciar()
        Dim f = Sesion.Abrir(Of Stock.ActualizarLimiteCredito)()
        ' A code prefixed with "ZZZZ" and made from Unico matches no customer. The process must
        ' report that it was not done.
        f.TextBox1.Text = "ZZZZ" & Unico("") : f.TextBox2.Text = f.TextBox1.Text
        f.FlatRadioButton1.Checked = True
        f.TxtMoneda1.Text = "100"
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        f.cmdProceso.PerformClick()
        Assert.Equal("El proceso no se ha realizado", Aviso())
        f.Close()
    End Sub

    ' Actualizar Costos y Stock up to 31/12/2024: each branch's stock becomes what its movements up to
    ' that day imply. 10 bought into branch 1 on 10/12, 4 of them transferred to another branch on 15/12,
    ' and 5 bought on 05/01/2025 (after the day) give 6 and 4, from a stock of 0.
    <Fact>
    Public Sub ActualizarStockValorizado_RecuentaElStockDeCadaSucursalHastaLaFecha()
        Dim p = Producto()
        Dim s = ProductoTests.Fila("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
        Compra(p(0), "10/12/2024", 10)
        Compra(p(0), "05/01/2025", 5)
        ' The transfer goes from branch 1 to the new branch s and takes the next free key like the
        ' purchases.
        Dim t = CLng(Valor("SELECT ISNULL(MAX(CODTRANSFERENCIA), 0) + 1 FROM TRANSFERENCIAS"))
        BD.ABD.Ejecutar("INSERT INTO TRANSFERENCIAS (CODTRANSFERENCIA, NUMTRANSFERENCIA, CODSUCURSAL, SUCURSALDESTINO, FECHATRANSFERENCIA, ESTADO, CODEMPRESA) VALUES (" & t & ", 'T" & t & "', 1, " & s(0) & ", CONVERT(DATETIME, '15/12/2024', 103), 0, 1)")
        BD.ABD.Ejecutar("INSERT INTO TRANSFERENCIASDETALLE (CODTRANSFERENCIA, LINEA, CODPRODUCTO, CANTIDADTRANFERENCIA) VALUES (" & t & ", 1, " & p(0) & ", 4)")
        Dim f = Sesion.Abrir(Of Stock.ActualizarStockValorizado)()
        Try
            f.TextBox1.Text = p(1) : f.TextBox2.Text = p(1)
            ' Fecha1 is the cut-off day. The second purchase falls after it and must not be
            ' counted.
            f.Fecha1.Text = "31/12/2024"
            f.TxtMoneda1.Text = "1"
            f.cmdMostrar.PerformClick()
            Sesion.Esperar()
            Assert.Contains(Sesion.Mensajes, Function(m) m.StartsWith("El proceso de actualización de Stock y Costos ha concluido"))
            Assert.Equal(6D, CDec(Valor("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & p(0))))
            Assert.Equal(4D, CDec(Valor("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & s(0) & " AND CODPRODUCTO = " & p(0))))
        Finally
            ' The form is disposed as well as closed.
            f.Close() : f.Dispose()
        End Try
    End Sub

    ' Actualizar Costos y Stock in dollars: moving the date back to a day before any dollar rate
    ' leaves the rate box empty, not holding the rate of the day first shown.
    <Fact>
    Public Sub ActualizarStockValorizado_OtraFechaRecargaLaCotizacion()
        Sesion.Iniciar()
        ' This makes sure at least one rate for currency 2 exists on or before today. If there is
        ' none, a rate of 7000 is inserted on an early day, so typing currency 2 can fill the rate
        ' box.
        If CInt(Valor("SELECT COUNT(*) FROM COTIZACION WHERE CODMONEDA = 2 AND FECHAMOVIMIENTO <= GETDATE()")) = 0 Then
            BD.ABD.Ejecutar("INSERT INTO COTIZACION (CODCOTIZACION, CODMONEDA, FECHAMOVIMIENTO, VENTA, COBRO, CODEMPRESA) SELECT ISNULL(MAX(CODCOTIZACION), 0) + 1, 2, CONVERT(DATETIME, '01/01/2020', 103), 7000, 7000, 1 FROM COTIZACION")
        End If
        Dim f = Sesion.Abrir(Of Stock.ActualizarStockValorizado)()
        Try
            ' Entering currency 2 loads that day's rate into TxtMoneda1, which must then not be
            ' empty.
            Escribir(f, f.TextBox19, "2")
            Assert.NotEqual("", f.TxtMoneda1.Text)
            f.Fecha1.Text = "01/01/1990"
            ' Evento is called with sender Nothing, which the Fecha1 handler accepts.
            Evento(f, "Fecha1_Validated")
            Assert.Equal("", f.TxtMoneda1.Text)
        Finally
            f.Close() : f.Dispose()
        End Try
    End Sub

    ' Actualizar Límite Crédito by 2,5 % typed and left, so the box shows "2,50": each limit grows
    ' by that fraction (2.000.000 becomes 2.050.000), neither a hundred nor ten times more.
    <Fact>
    Public Sub ActualizarLimiteCredito_PorcentajeConDecimalesDejadoEnLaCaja()
        Sesion.Iniciar()
        ' Fila takes the extra column and value, so the customer starts with a limit of 2000000.
        Dim c = ProductoTests.Fila("CLIENTES", "CODCLIENTE", "NUMCLIENTE", "APELLIDO", ", LIMCREDITO", ", 2000000")
        Dim f = Sesion.Abrir(Of Stock.ActualizarLimiteCredito)()
        Try
            f.TextBox1.Text = c(1) : f.TextBox2.Text = c(1)
            f.FlatRadioButton2.Checked = True
            f.TxtMoneda2.Text = "2,5"
            ' OnLeave is invoked on the box itself, which reformats "2,5" to two decimals. The
            ' process must then read "2,50" as 2.5%.
            Sesion.Llamar(f.TxtMoneda2, "OnLeave", EventArgs.Empty)
            Assert.Equal("2,50", f.TxtMoneda2.Text)
            Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
            f.cmdProceso.PerformClick()
            Assert.Equal(2050000D, CDec(Valor("SELECT LIMCREDITO FROM CLIENTES WHERE CODCLIENTE = " & c(0))))
        Finally
            f.Close() : f.Dispose()
        End Try
    End Sub
End Class
