Imports Xunit
Imports System.Windows.Forms

Public Class TransferenciasTests
    ''' <summary>
    ''' One Random is shared by every call to Datos, so each fixture draws its base code from the
    ''' same sequence instead of from a new generator.
    ''' </summary>
    Private Shared ReadOnly azar As New Random

    ''' <summary>Two branches, a transfer voucher and two products with stock at the first branch; returns the base code n.</summary>
    Private Shared Function Datos() As Integer
        ' Next's upper bound is exclusive, so n is a multiple of ten from 100000 to 999980. The
        ' free last digit leaves n + 1 and n + 2 for the destination branch and the products. For
        ' example, a draw of 12345 gives n = 123450, destination branch 123451 and products 123451
        ' and 123452. These are separate tables, so sharing values does no harm.
        Dim n As Integer = azar.Next(10000, 99999) * 10
        ' The origin branch takes n as both its code and its number, so later SQL can filter on
        ' CODSUCURSAL = n.
        Sql("INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODEMPRESA) VALUES (" & n & ", '" & n & "', 'ORIGEN', 1)")
        Sql("INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODEMPRESA) VALUES (" & n + 1 & ", '" & n + 1 & "', 'DESTINO', 1)")
        ' The voucher type's code is n and its text is "RM" & n. Cargar, the voiding form and the
        ' batch searches find it by that text.
        Sql("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, CODEMPRESA) VALUES (" & n & ", 'RM" & n & "', 'REMISION', 1)")
        For p As Integer = 1 To 2
            ' The barcode is "T" & code, which is what Cargar and the other flows type into
            ' TextBox6 to pick the product.
            Sql("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, COSTOPROMEDIO, ULTIMOCOSTO, CODLINEA, FECHAINGRESO, CODEMPRESA) VALUES (" & n + p & ", 'T" & n + p & "', 'PRODUCTO " & p & "', 100, 100, " & n & ", GETDATE(), 1)")
            ' Each product has a stock row of 10 only at the origin, with no row at the
            ' destination. Every stock assertion below counts from these 10 and 0.
            Sql("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, ULTIMOCOSTO, COSTOPROMEDIO, CODEMPRESA) VALUES (" & n + p & ", " & n & ", 10, 100, 100, 1)")
        Next
        Return n
    End Function

    ''' <summary>New transfer from n to n+1 with the given lines {product code, units}.</summary>
    Private Shared Function Cargar(ByVal n As Integer, ByVal ParamArray lineas()() As Integer) As Stock.Transferencias
        ' These shared Stock.Principal values are set before the form is opened. The later flows
        ' that open Transferencias directly set them the same way.
        Stock.Principal.PERIODO1 = "01/01/2000" : Stock.Principal.PERIODO2 = "31/12/2099"
        Dim f = Sesion.Abrir(Of Stock.Transferencias)()
        ' New is pressed before any box is filled, so whatever it resets happens first and the
        ' values below stay in place.
        f.cmdNuevo.PerformClick()
        ' Each box gets both Text and Tag directly instead of going through its Validated handler.
        ' TextBox1 is the origin n, TextBox2 the destination n + 1 and TextBox3 the voucher type.
        ' TextBox4 holds the number "001-001-" & n, which is unique to this run because n is.
        f.TextBox1.Text = CStr(n) : f.TextBox1.Tag = n
        f.TextBox2.Text = CStr(n + 1) : f.TextBox2.Tag = n + 1
        f.TextBox3.Text = "RM" & n : f.TextBox3.Tag = n
        f.TextBox4.Text = "001-001-" & n
        f.TextBox5.Text = "1" : f.TextBox5.Tag = 1
        f.TxtMoneda1.Text = "1" : f.TxtMoneda2.Text = "1"
        ' Each line is {product code, units}. The product is typed and validated before the units
        ' are set and agregarDetalle adds the row. For example, {n + 1, 3} types "T" & (n + 1) and
        ' 3. With no lines, Cargar leaves only the header filled.
        For Each l In lineas
            f.TextBox6.Text = "T" & l(0)
            Llamar(f, "TextBox6_Validated")
            f.TxtMoneda3.Text = CStr(l(1))
            f.agregarDetalle()
        Next
        Return f
    End Function

    ''' <summary>
    ''' ISNULL(SUM(...), 0) makes a branch with no row for the product read as 0. This matters for
    ''' the destination before its first transfer, where CDec would otherwise get a null.
    ''' </summary>
    Private Shared Function Existencia(ByVal producto As Integer, ByVal sucursal As Integer) As Decimal
        Return CDec(Sesion.Consultar("SELECT ISNULL(SUM(CANTIDAD), 0) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & producto & " AND CODSUCURSAL = " & sucursal))
    End Function

    ' Two products move from the origin branch to the destination: the transfer and its lines are
    ' written, the origin loses the units and the destination (no row before) gains them.
    <Fact>
    Public Sub Transferencia_MueveStockEntreSucursales()
        Sesion.Iniciar()
        Dim n = Datos()
        ' Three units of the first product and four of the second.
        Dim f = Cargar(n, {n + 1, 3}, {n + 2, 4})
        f.cmdGrabar.PerformClick()
        Assert.Equal("Comprobante no impreso", f.WinPopup1.WinPopupMensaje)
        ' The saved transfer's code is found by its run-unique number, and TextBox8 must show that
        ' same code after saving.
        Dim cod = CInt(Sesion.Consultar("SELECT CODTRANSFERENCIA FROM TRANSFERENCIAS WHERE NUMTRANSFERENCIA = '001-001-" & n & "'"))
        Assert.Equal(CStr(cod), f.TextBox8.Text)
        Assert.Equal(2, CInt(Sesion.Consultar("SELECT COUNT(*) FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & cod)))
        ' Origin 10 − 3 = 7 and destination 0 + 3 = 3 for the first product. Origin 10 − 4 = 6 and
        ' destination 4 for the second.
        Assert.Equal(7D, Existencia(n + 1, n)) : Assert.Equal(3D, Existencia(n + 1, n + 1))
        Assert.Equal(6D, Existencia(n + 2, n)) : Assert.Equal(4D, Existencia(n + 2, n + 1))
        ' The screen report is read back from Stock.Principal.reporte. The first table's first row
        ' carries the destination branch's description, which Datos set to "DESTINO". The
        ' "Detalle" table has one row per line.
        Llamar(f, "cmdPantalla_Click")
        Dim ds = CType(CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource, DataSet)
        Assert.Equal("DESTINO", ds.Tables(0).Rows(0)("DESTINO"))
        Assert.Equal(2, ds.Tables("Detalle").Rows.Count)
        ' The preview window is closed before the form.
        Stock.Principal.Ver.Close()
        f.Close()
    End Sub

    ' Buscar lists the saved transfers by their number: the one chosen is shown with its lines.
    <Fact>
    Public Sub Transferencia_BuscarMuestraLaGrabadaPorSuNumero()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim f = Cargar(n, {n + 1, 3}, {n + 2, 4})
        f.cmdGrabar.PerformClick()
        ' The saving form is closed and disposed, so the search below runs on a fresh instance
        ' with nothing left from the save.
        f.Close() : f.Dispose()
        Dim cod = CInt(Sesion.Consultar("SELECT CODTRANSFERENCIA FROM TRANSFERENCIAS WHERE NUMTRANSFERENCIA = '001-001-" & n & "'"))
        Dim b = Sesion.Abrir(Of Stock.Transferencias)()
        Try
            ' The handler is registered before cmdBuscar opens the search grid, and it acts as the
            ' user would. It ticks opCodigo, types the number, waits 1200 ms for results, then
            ' copies cells (0, 0) to (0, 2) of dgResultado into the private fields Codigo,
            ' NumCodigo and Descripcion. Finally it sets encontrado before closing.
            Sesion.AlAbrir("BuscadoresGrilla",
                Sub(g)
                    Dim buscador = CType(g, Stock.BuscadoresGrilla)
                    buscador.opCodigo.Checked = True
                    buscador.TxtBuscar.Text = "001-001-" & n
                    Sesion.Esperar(1200)
                    Dim campos() As String = {"Codigo", "NumCodigo", "Descripcion"}
                    For i As Integer = 0 To 2
                        buscador.GetType().GetField(campos(i), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(buscador, buscador.dgResultado.Item(0, i).ToString.Trim)
                    Next
                    buscador.GetType().GetField("encontrado", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(buscador, True)
                    buscador.Close()
                End Sub)
            b.cmdBuscar.PerformClick()
            ' The fresh form must show the saved code, its number and both lines.
            Assert.Equal(CStr(cod), b.TextBox8.Text)
            Assert.Equal("001-001-" & n, b.TextBox4.Text)
            Assert.Equal(2, CType(b.dgDetalle.DataSource, DataTable).Rows.Count)
        Finally
            ' Finally closes the form even when an assertion fails.
            b.Close() : b.Dispose()
        End Try
    End Sub

    ' Closing keeps the window state (maximised: "1") and the gradient colours in ElriVo.xml.
    <Fact>
    Public Sub Transferencias_AlCerrarGuardaEstadoYColoresEnElriVo()
        Sesion.Iniciar()
        ' ElriVo.xml sits beside the Stock assembly. Its text is kept first and written back in
        ' the outer Finally, so the run leaves the file as it found it.
        Dim ruta = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Stock.Transferencias).Assembly.Location), "ElriVo.xml")
        Dim antes = IO.File.ReadAllText(ruta)
        ' A child of a shown main window, as the menu opens it: here no window manager maximises a
        ' top-level window, and Mono raises no Closing for a child of a hidden one.
        Dim padre As New Form With {.IsMdiContainer = True}
        Try
            padre.Show()
            Dim f As New Stock.Transferencias With {.MdiParent = padre}
            Try
                f.Show()
                ' Only the first gradient colour is changed. The second is expected to be saved as
                ' DarkSeaGreen, the value the form holds without any change.
                f.WindowState = FormWindowState.Maximized
                f.TopLeftColor.Color = Drawing.Color.Gold
                Sesion.Esperar()
            Finally
                f.Close() : f.Dispose()
            End Try
            Dim x As New Xml.XmlDocument
            x.Load(ruta)
            ' Each setting is an add element under Usuario whose key is the form's name, or the
            ' name plus Color1 or Color2. The asserted text is its value attribute.
            Assert.Equal("1", x.SelectSingleNode("//Usuario/add[@key='Transferencias']/@value").Value)
            Assert.Equal("Gold", x.SelectSingleNode("//Usuario/add[@key='TransferenciasColor1']/@value").Value)
            Assert.Equal("DarkSeaGreen", x.SelectSingleNode("//Usuario/add[@key='TransferenciasColor2']/@value").Value)
        Finally
            padre.Close() : padre.Dispose()
            IO.File.WriteAllText(ruta, antes)
        End Try
    End Sub

    ' Modifying a saved transfer (a second line added) gives back the old lines' stock and moves
    ' the new lines'.
    <Fact>
    Public Sub TransferenciaModificacion_AgregaLinea()
        Sesion.Iniciar()
        Dim n = Datos()
        ' Only the first product is saved here, so the second is the one added by the
        ' modification.
        Dim f = Cargar(n, {n + 1, 3})
        f.cmdGrabar.PerformClick()
        f.Close()
        Dim m = Sesion.Abrir(Of Stock.TransferenciasModificacion)()
        ' Last loads the latest transfer. The number check confirms it is the one just saved
        ' before editing.
        m.cmdUltimo.PerformClick()
        Assert.Equal("001-001-" & n, m.TextBox4.Text)
        ' Modificar is pressed before the new line is typed, so the line is added in edit mode.
        m.cmdModificar.PerformClick()
        m.TextBox6.Text = "T" & n + 2
        Llamar(m, "TextBox6_Validated")
        m.TxtMoneda3.Text = "4"
        m.agregarDetalle()
        m.cmdGrabar.PerformClick()
        Assert.Equal("Registro modificado correctamente", m.WinPopup1.WinPopupMensaje)
        ' The first product reads 7 and 3, the same as after the single save. This shows its 3
        ' units were given back and moved once again, not moved twice, which would give 4 and 6.
        ' The added product moves its 4 units: 6 and 4.
        Assert.Equal(7D, Existencia(n + 1, n)) : Assert.Equal(3D, Existencia(n + 1, n + 1))
        Assert.Equal(6D, Existencia(n + 2, n)) : Assert.Equal(4D, Existencia(n + 2, n + 1))
        m.Close()
    End Sub

    ' Voiding a transfer marks it voided and gives the units back to the origin branch.
    <Fact>
    Public Sub AnularTransferencia_DevuelveStock()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim f = Cargar(n, {n + 1, 3}, {n + 2, 4})
        f.cmdGrabar.PerformClick()
        f.Close()
        ' The voucher type is validated before the number, as a user fills them, and only then is
        ' Anular pressed.
        Dim a = Sesion.Abrir(Of Stock.AnularTransferencias)()
        a.TextBox3.Text = "RM" & n
        Llamar(a, "TextBox3_Validated")
        a.TextBox4.Text = "001-001-" & n
        Llamar(a, "TextBox4_Validated")
        a.cmdAnular.PerformClick()
        ' The header is kept with ESTADO 1 rather than deleted.
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT ESTADO FROM TRANSFERENCIAS WHERE NUMTRANSFERENCIA = '001-001-" & n & "'")))
        ' Both products are back to 10 at the origin. The destination now reads 0.
        Assert.Equal(10D, Existencia(n + 1, n)) : Assert.Equal(0D, Existencia(n + 1, n + 1))
        Assert.Equal(10D, Existencia(n + 2, n)) : Assert.Equal(0D, Existencia(n + 2, n + 1))
        a.Close()
    End Sub

    ' Giros Tigo run as a user does it for today's sales of branch n: from depot 1308 (made if missing) to branch n + 1.
    Private Shared Function Generar(ByVal n As Integer, ByVal hoy As String) As Stock.AjustesGirosTigo
        ' The depot with number 1308 is shared across runs, so it is created only when missing,
        ' and then with code 1308. The origin check in GirosTigo_GeneraYEliminaTransferencias
        ' compares against that code.
        If CInt(Sesion.Consultar("SELECT COUNT(*) FROM SUCURSAL WHERE NUMSUCURSAL = '1308'")) = 0 Then
            Sql("INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODEMPRESA) VALUES (1308, '1308', 'BILLETERA', 1)")
        End If
        Dim f = Sesion.Abrir(Of Stock.AjustesGirosTigo)()
        ' Each box is validated right after it is typed: origin n, destination n + 1, voucher "RM"
        ' & n. Both dates are the same day, so only that day's sales count.
        f.TextBox1.Text = CStr(n) : Llamar(f, "TextBox1_Validated")
        f.TextBox2.Text = CStr(n + 1) : Llamar(f, "TextBox2_Validated")
        f.TextBox4.Text = "RM" & n : Llamar(f, "TextBox4_Validated")
        f.Fecha1.Text = hoy : f.Fecha2.Text = hoy
        f.cmdImprimir.PerformClick()
        Return f
    End Function

    ' Each sale of the Giros branch not yet transferred becomes a transfer from depot 1308 to the
    ' chosen branch, and the sale is marked with it; "Eliminar" undoes it and frees the sale.
    <Fact>
    Public Sub GirosTigo_GeneraYEliminaTransferencias()
        Sesion.Iniciar()
        Dim n = Datos()
        ' The dd/MM/yyyy text matches SQL Server style 103 in CONVERT below, so the sales are
        ' dated today.
        Dim hoy = Now.ToString("dd/MM/yyyy")
        For v As Integer = 0 To 1
            ' Sale v has code n + v and sells product n + 1 + v at branch n, in 2 + v units. Sale
            ' 0 sells 2 of product n + 1, and sale 1 sells 3 of product n + 2.
            Sql("INSERT INTO VENTAS (CODVENTA, NUMVENTA, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODMONEDA, FECHAVENTA, TOTALGRAVADA, TOTALIVA, TOTALVENTA, CODEMPRESA) VALUES (" & _
                n + v & ", '" & n + v & "', " & n & ", " & n & ", 1, 1, 1, CONVERT(DATETIME, '" & hoy & "', 103), 0, 0, 0, 1)")
            Sql("INSERT INTO VENTASDETALLE (CODVENTA, LINEA, CODPRODUCTO, CODSUCURSAL, CANTIDADVENTA, GRAVADA, IMPORTEIVA, COSTOPROMEDIO, CODEMPRESA) VALUES (" & n + v & ", 1, " & n + 1 + v & ", " & n & ", " & 2 + v & ", 0, 0, 100, 1)")
        Next
        Dim f = Generar(n, hoy)
        ' One transfer per sale gives 2.
        Assert.StartsWith("Cantidad de Transferencias generadas : 2", f.Label7.Text)
        ' The second sale's transfer must leave from the depot with code 1308, not from branch n.
        Dim t = Sesion.Consultar("SELECT CODTRANSFERENCIA FROM VENTAS WHERE CODVENTA = " & n + 1)
        Assert.Equal(1308, CInt(Sesion.Consultar("SELECT CODSUCURSAL FROM TRANSFERENCIAS WHERE CODTRANSFERENCIA = " & t)))
        ' The destination gains exactly what each sale sold: 2 of the first product and 3 of the
        ' second.
        Assert.Equal(2D, Existencia(n + 1, n + 1)) : Assert.Equal(3D, Existencia(n + 2, n + 1))
        ' The voucher box is validated again before Eliminar, so removal works on the same voucher
        ' that was generated.
        f.TextBox4.Text = "RM" & n : Llamar(f, "TextBox4_Validated")
        f.cmdEliminar.PerformClick()
        ' After removal, no sale of branch n keeps a transfer, and the destination's stock of the
        ' first product is back to 0.
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM VENTAS WHERE CODTRANSFERENCIA IS NOT NULL AND CODSUCURSAL = " & n)))
        Assert.Equal(0D, Existencia(n + 1, n + 1))
        f.Close()
    End Sub

    ' Giros Tigo numbers its transfers as Transferencias does, after ULTIMO of the branch's TRG range
    ' (DETPC), and moves that range on with each one.
    <Fact>
    Public Sub GirosTigo_NumeraDelRangoDeLaSucursalYLoMueve()
        Sesion.Iniciar()
        Dim n = Datos()
        ' The TRG voucher type is shared, so it is inserted only when no row has that text.
        If CInt(Sesion.Consultar("SELECT COUNT(*) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'TRG'")) = 0 Then
            Sql("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, CODEMPRESA) VALUES (" & Sesion.Cod("TIPOCOMPROBANTE", "CODCOMPROBANTE") & ", 'TRG', 'TRANSFERENCIA GIROS', 1)")
        End If
        ' The INSERT … SELECT adds one DETPC row for each TRG type row, with branch n, this
        ' machine's IP and range 1 to 9999999. ULTIMO starts at n, so the numbers given out are
        ' unique to this run: n + 1, then n + 2.
        Sql("INSERT INTO DETPC (CODEMPRESA, CODSUCURSAL, IP, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO) SELECT 1, " & n & ", '" & Stock.Principal.IpMaquina & "', CODCOMPROBANTE, 1, 9999999, " & n & " FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'TRG'")
        Dim hoy = Now.ToString("dd/MM/yyyy")
        For v As Integer = 0 To 1
            Sql("INSERT INTO VENTAS (CODVENTA, NUMVENTA, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODMONEDA, FECHAVENTA, TOTALGRAVADA, TOTALIVA, TOTALVENTA, CODEMPRESA) VALUES (" & _
                n + v & ", '" & n + v & "', " & n & ", " & n & ", 1, 1, 1, CONVERT(DATETIME, '" & hoy & "', 103), 0, 0, 0, 1)")
            ' Both sales sell 1 unit of the same product, so stock never limits the two transfers.
            Sql("INSERT INTO VENTASDETALLE (CODVENTA, LINEA, CODPRODUCTO, CODSUCURSAL, CANTIDADVENTA, GRAVADA, IMPORTEIVA, COSTOPROMEDIO, CODEMPRESA) VALUES (" & n + v & ", 1, " & n + 1 & ", " & n & ", 1, 0, 0, 100, 1)")
        Next
        Dim f = Generar(n, hoy)
        For v As Integer = 0 To 1
            ' Sale n + v must carry transfer number n + 1 + v. The stored number is trimmed before
            ' comparing.
            Assert.Equal(CStr(n + 1 + v), CStr(Sesion.Consultar("SELECT T.NUMTRANSFERENCIA FROM VENTAS V INNER JOIN TRANSFERENCIAS T ON T.CODTRANSFERENCIA = V.CODTRANSFERENCIA WHERE V.CODVENTA = " & n + v)).Trim)
        Next
        ' ULTIMO has moved on by one for each transfer: n + 2.
        Assert.Equal(n + 2, CInt(Sesion.Consultar("SELECT ULTIMO FROM DETPC WHERE CODSUCURSAL = " & n)))
        f.Close()
    End Sub

    ' A transfer without a number is refused and writes nothing.
    <Fact>
    Public Sub Transferencia_SinNumero_NoGraba()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim f = Cargar(n, {n + 1, 2})
        ' Everything else from Cargar stays valid, so the empty number is the only reason for
        ' refusal. The origin keeps all 10 units.
        f.TextBox4.Text = ""
        f.cmdGrabar.PerformClick()
        Assert.Equal("Ingrese un Número", f.WinPopup1.WinPopupMensaje)
        Assert.Equal(10D, Existencia(n + 1, n))
        f.Close()
    End Sub
    ' A batch order (acopio) whose products are not all in stock at the delivery man's branch
    ' generates no transfer: the short product is recorded as not covered.
    <Fact>
    Public Sub Transferencia_AcopioSinExistencia_RegistraNoCubiertos()
        Sesion.Iniciar()
        Dim n = Datos()
        ' The delivery man belongs to branch n and has his product branch at n + 1. The batch has
        ' code n, number "A" & n and voucher type n, so "RM" & n & " - A" & n finds it.
        Sql("INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, CODSUCURSALPERTENECE, CODSUCURSALPRODUCTO, CODEMPRESA) VALUES (" & n & ", '" & n & "', 'REPARTIDOR', " & n & ", " & n + 1 & ", 1)")
        Sql("INSERT INTO ACOPIO (CODACOPIO, NUMACOPIO, CODCOMPROBANTE, CODSUCURSAL, CODVENDEDOR, FECHAACOPIO, ESTADO, CODEMPRESA) VALUES (" & n & ", 'A" & n & "', " & n & ", " & n & ", " & n & ", GETDATE(), 0, 1)")
        ' Order codes no real order takes (orders are numbered MAX+1): other tests' sheets must not find theirs held here.
        Sql("INSERT INTO ACOPIODETALLE (CODACOPIO, CODPEDIDO, CODPRODUCTO, CANTIDAD) VALUES (" & n & ", " & -n & ", " & n + 1 & ", 15)")
        ' The first product asks 15 against 10 in stock, while the second asks 5 against 10. So
        ' only the first is short, and exactly one not-covered row is expected.
        Sql("INSERT INTO ACOPIODETALLE (CODACOPIO, CODPEDIDO, CODPRODUCTO, CANTIDAD) VALUES (" & n & ", " & -n - 1 & ", " & n + 2 & ", 5)")
        Dim f = Sesion.Abrir(Of Stock.Transferencias)()
        CatalogoProductoTests.Buscar(f, "RM" & n & " - A" & n, "Button2")
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PEDIDONOCUBIERTO WHERE CODACOPIO = " & n)))
        ' The pending quantity recorded is the full 15 asked, not the 5 missing.
        Assert.Equal(15D, CDec(Sesion.Consultar("SELECT CANTIDADPENDIENTE FROM PEDIDONOCUBIERTO WHERE CODACOPIO = " & n & " AND CODPRODUCTO = " & n + 1)))
        ' Nothing leaves branch n, because one short product stops the whole batch.
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM TRANSFERENCIAS WHERE CODSUCURSAL = " & n)))
        f.Close()
    End Sub

    ' Two transfers in a row are offered the range's next numbers (DETPC), one after the other.
    <Fact>
    Public Sub Transferencia_DosSeguidasTomanNumerosConsecutivos()
        Sesion.Iniciar()
        Dim n = Datos()
        ' This range belongs to voucher type n from Datos and ends at 40, so the next two numbers
        ' offered are 41 and 42.
        Sql("INSERT INTO DETPC (CODEMPRESA, CODSUCURSAL, IP, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO) VALUES (1, " & n & ", '" & Stock.Principal.IpMaquina & "', " & n & ", 1, 999, 40)")
        For Each numero In {"41", "42"}
            Dim f = Cargar(n, {n + 1, 1})
            Try
                ' Cargar fills TextBox3 without validating it. Running its Validated handler is
                ' what puts the range's next number into TextBox4, replacing Cargar's "001-001-" &
                ' n.
                Llamar(f, "TextBox3_Validated")
                Assert.Equal(numero, f.TextBox4.Text)
                f.cmdGrabar.PerformClick()
            Finally
                f.Close() : f.Dispose()
            End Try
        Next
        ' Both numbers are stored for branch n, so each save used the number it was offered.
        Assert.Equal(2, CInt(Sesion.Consultar("SELECT COUNT(*) FROM TRANSFERENCIAS WHERE CODSUCURSAL = " & n & " AND NUMTRANSFERENCIA IN ('41', '42')")))
    End Sub

    ' A picking sheet of two orders, saved through its screen, becomes one transfer of the sheet's
    ' products with the units the two orders asked for, from the delivery man's branch to his depot.
    <Fact>
    Public Sub Transferencia_GeneraLaRemisionDeLaPlanillaDeAcopio()
        Sesion.Iniciar()
        Dim n = Datos()
        ' Customer, order voucher type and price list take codes from Sesion.Cod, so these rows
        ' don't reuse codes already taken.
        Dim cli = Sesion.Cod("CLIENTES", "CODCLIENTE"), comp = Sesion.Cod("TIPOCOMPROBANTE", "CODCOMPROBANTE"), lista = Sesion.Cod("TIPOLISTA", "CODLISTA")
        Sql("INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, APELLIDO, NOMBRE, CODEMPRESA) VALUES (" & cli & ", 'PC" & cli & "', 'ACOPIO', 'CLIENTE', 1)", _
            "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, CODEMPRESA) VALUES (" & comp & ", 'PE" & comp & "', 'PEDIDO', 1)", _
            "INSERT INTO TIPOLISTA (CODLISTA, NUMLISTA, DESLISTA, CODEMPRESA) VALUES (" & lista & ", 'L" & lista & "', 'LISTA', 1)", _
            "UPDATE SUCURSAL SET CODSUCURSALPERTENECE = 1 WHERE CODSUCURSAL = " & n, _
            "INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, CODSUCURSALPERTENECE, CODSUCURSALPRODUCTO, CODEMPRESA) VALUES (" & n & ", 'R" & n & "', 'REPARTIDOR', " & n & ", " & n + 1 & ", 1)", _
            "INSERT INTO CHOFERES (CODCHOFER, NUMCHOFER, DESCHOFER, CODEMPRESA) VALUES (" & n & ", 'CH" & n & "', 'CHOFER', 1)")
        If CInt(Sesion.Consultar("SELECT COUNT(*) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'TRA' AND CODEMPRESA = 1")) = 0 Then
            Sql("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, CODEMPRESA) VALUES (" & Sesion.Cod("TIPOCOMPROBANTE", "CODCOMPROBANTE") & ", 'TRA', 'REMISION', 1)")
        End If
        ' MIN(CODCOMPROBANTE) picks a single TRA type even when several exist, so branch n gets
        ' exactly one range, starting from ULTIMO 0.
        Sql("INSERT INTO DETPC (CODEMPRESA, CODSUCURSAL, IP, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO) SELECT 1, " & n & ", '" & Stock.Principal.IpMaquina & "', MIN(CODCOMPROBANTE), 1, 999, 0 FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'TRA' AND CODEMPRESA = 1")
        ' A rate for currency 2 dated on or before today is added only when none exists.
        If CInt(Sesion.Consultar("SELECT COUNT(*) FROM COTIZACION WHERE CODMONEDA = 2 AND FECHAMOVIMIENTO <= GETDATE()")) = 0 Then
            Sql("INSERT INTO COTIZACION (CODCOTIZACION, CODMONEDA, FECHAMOVIMIENTO, VENTA, COBRO, CODEMPRESA) VALUES (" & Sesion.Cod("COTIZACION", "CODCOTIZACION") & ", 2, CONVERT(DATETIME, '01/01/2020', 103), 7000, 7000, 1)")
        End If
        ' Two orders of the customer: 3 and 1 units, then 2 and 4 (order lines name products by the codes PedidosTests types).
        Sql("UPDATE PRODUCTOS SET CODIGOBARRA = 'PB" & n + 1 & "' WHERE CODPRODUCTO = " & n + 1, "UPDATE PRODUCTOS SET CODIGOBARRA = 'PB" & n + 2 & "' WHERE CODPRODUCTO = " & n + 2)
        ' These are the header codes that PedidosTests.Cabecera fills in for each order.
        Dim d() As Long = {cli, comp, lista}
        ' Each array is {order number box, units of product n + 1, units of product n + 2}. Across
        ' the two orders this gives 3 + 2 = 5 and 1 + 4 = 5.
        For Each o In {New Integer() {1, 3, 1}, New Integer() {2, 2, 4}}
            Dim p = Sesion.Abrir(Of Stock.Pedidos)()
            Try
                PedidosTests.Cabecera(p, d)
                p.TextBox4.Text = CStr(o(0))
                PedidosTests.Linea(p, n + 1, CStr(o(1)), "100", lista)
                PedidosTests.Linea(p, n + 2, CStr(o(2)), "100", lista)
                p.cmdGrabar.PerformClick()
                Sesion.Esperar()
            Finally
                p.Close() : p.Dispose()
            End Try
        Next
        ' The sheet marks both orders and is saved.
        Dim a = Sesion.Abrir(Of Stock.PlanillaAcopio)()
        Try
            ' The sheet lists orders by branch n, this customer and today's dates. Filtering must
            ' run before the rows can be marked.
            a.TextBox2.Text = CStr(n) : a.TextBox2.Tag = n
            a.TextBox1.Text = "PC" & cli : a.TextBox1.Tag = cli
            a.TextBox6.Text = Today.ToString("dd/MM/yyyy") : a.TextBox3.Text = Today.ToString("dd/MM/yyyy")
            a.cmdFiltrar.PerformClick()
            For fila As Integer = 0 To 1
                ' Each of the two order rows is marked by a left-button MouseUp 2 pixels inside
                ' its column-1 cell, the point where a user's click would land.
                Dim celda = a.dgDetalle.GetCellBounds(fila, 1)
                Llamar(a, "dgDetalle_MouseUp", a.dgDetalle, New MouseEventArgs(MouseButtons.Left, 1, celda.X + 2, celda.Y + 2, 0))
            Next
            ' Delivery man, driver and order voucher type are set with both Text and Tag before
            ' Button1 saves the sheet.
            a.TextBox7.Text = "R" & n : a.TextBox7.Tag = n
            a.TextBox8.Text = "CH" & n : a.TextBox8.Tag = n
            a.TextBox4.Text = "PE" & comp : a.TextBox4.Tag = comp
            a.Button1.PerformClick()
            Sesion.Esperar()
        Finally
            a.Close() : a.Dispose()
        End Try
        ' The sheet is the latest batch of delivery man n, and it must hold both orders.
        Dim aco = CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODACOPIO), 0) FROM ACOPIO WHERE CODVENDEDOR = " & n))
        Assert.Equal(2, CInt(Sesion.Consultar("SELECT COUNT(DISTINCT CODPEDIDO) FROM ACOPIODETALLE WHERE CODACOPIO = " & aco)))
        ' Transferencias, "Generar Remisiones a partir de Planilla de Acopio": the sheet is picked and its transfer saved.
        Stock.Principal.PERIODO1 = "01/01/2000" : Stock.Principal.PERIODO2 = "31/12/2099"
        Dim numero = CStr(Sesion.Consultar("SELECT NUMACOPIO FROM ACOPIO WHERE CODACOPIO = " & aco)).Trim
        Dim f = Sesion.Abrir(Of Stock.Transferencias)()
        Try
            CatalogoProductoTests.Buscar(f, "PE" & comp & " - " & numero, "Button2")
            ' Sesion.Mensajes must include the line reporting 2 different products.
            Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("Se detectan 2 artículos diferentes"))
        Finally
            f.Close() : f.Dispose()
        End Try
        ' MAX(...) with ISNULL yields 0 when the sheet has no transfer, which the next assertion
        ' rejects.
        Dim t = CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODTRANSFERENCIA), 0) FROM TRANSFERENCIAS WHERE CODACOPIO = " & aco))
        Assert.True(t > 0)
        ' The destination is the delivery man's product branch, n + 1.
        Assert.Equal(CLng(n + 1), CLng(Sesion.Consultar("SELECT SUCURSALDESTINO FROM TRANSFERENCIAS WHERE CODTRANSFERENCIA = " & t)))
        Assert.Equal(5D, CDec(Sesion.Consultar("SELECT CANTIDADTRANFERENCIA FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & t & " AND CODPRODUCTO = " & n + 1)))
        Assert.Equal(5D, CDec(Sesion.Consultar("SELECT CANTIDADTRANFERENCIA FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & t & " AND CODPRODUCTO = " & n + 2)))
        ' The origin loses 5 of the first product (10 − 5) and the destination gains 5 of the
        ' second (0 + 5).
        Assert.Equal(5D, Existencia(n + 1, n)) : Assert.Equal(5D, Existencia(n + 2, n + 1))
    End Sub

    ' A product kept in a currency with no rate for the transfer's date is answered with the
    ' missing-rate message; the product box does not fail on the empty rate.
    <Fact>
    Public Sub Transferencia_ProductoEnMonedaSinCotizacion_Avisa()
        Sesion.Iniciar()
        Dim n = Datos()
        ' The new currency n has no rate, and only product n + 1 is kept in it. Cargar runs with
        ' no lines, so the product is typed by hand afterwards.
        Sql("INSERT INTO MONEDA (CODMONEDA, NUMMONEDA, DESMONEDA, CODEMPRESA) VALUES (" & n & ", 'M" & n & "', 'SIN COTIZACION', 1)", _
            "UPDATE PRODUCTOS SET CODMONEDA = " & n & " WHERE CODPRODUCTO = " & n + 1)
        Dim f = Cargar(n)
        Try
            f.TextBox6.Text = "T" & n + 1
            Llamar(f, "TextBox6_Validated")
            Assert.StartsWith("No existe una cotización cargada", f.WinPopup1.WinPopupMensaje)
        Finally
            f.Close() : f.Dispose()
        End Try
    End Sub

    ' The same on modifying a saved transfer: the product box of TransferenciasModificacion answers
    ' with the missing-rate message and does not fail on the empty rate.
    <Fact>
    Public Sub TransferenciaModificacion_ProductoEnMonedaSinCotizacion_Avisa()
        Sesion.Iniciar()
        Dim n = Datos()
        ' Product n + 1 keeps its own currency, so the first save goes through. Only the product
        ' added while modifying, n + 2, hits the missing rate.
        Sql("INSERT INTO MONEDA (CODMONEDA, NUMMONEDA, DESMONEDA, CODEMPRESA) VALUES (" & n & ", 'M" & n & "', 'SIN COTIZACION', 1)", _
            "UPDATE PRODUCTOS SET CODMONEDA = " & n & " WHERE CODPRODUCTO = " & n + 2)
        Dim f = Cargar(n, {n + 1, 3})
        f.cmdGrabar.PerformClick()
        f.Close()
        Dim m = Sesion.Abrir(Of Stock.TransferenciasModificacion)()
        Try
            m.cmdUltimo.PerformClick()
            m.cmdModificar.PerformClick()
            m.TextBox6.Text = "T" & n + 2
            Llamar(m, "TextBox6_Validated")
            Assert.StartsWith("No existe una cotización cargada", m.WinPopup1.WinPopupMensaje)
        Finally
            m.Close() : m.Dispose()
        End Try
    End Sub

    ' A batch order whose second product has no stock row at the delivery man's branch (the first
    ' has stock) records that product as not covered and generates no transfer.
    <Fact>
    Public Sub Transferencia_AcopioConProductoSinFilaDeExistencia_RegistraNoCubierto()
        Sesion.Iniciar()
        Dim n = Datos()
        ' The second product loses its only stock row, while the first keeps 10 against the 5
        ' asked. The batch is then set up the same way as in
        ' Transferencia_AcopioSinExistencia_RegistraNoCubiertos.
        Sql("DELETE FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & n + 2, _
            "INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, CODSUCURSALPERTENECE, CODSUCURSALPRODUCTO, CODEMPRESA) VALUES (" & n & ", '" & n & "', 'REPARTIDOR', " & n & ", " & n + 1 & ", 1)", _
            "INSERT INTO ACOPIO (CODACOPIO, NUMACOPIO, CODCOMPROBANTE, CODSUCURSAL, CODVENDEDOR, FECHAACOPIO, ESTADO, CODEMPRESA) VALUES (" & n & ", 'A" & n & "', " & n & ", " & n & ", " & n & ", GETDATE(), 0, 1)", _
            "INSERT INTO ACOPIODETALLE (CODACOPIO, CODPEDIDO, CODPRODUCTO, CANTIDAD) VALUES (" & n & ", " & -n & ", " & n + 1 & ", 5)", _
            "INSERT INTO ACOPIODETALLE (CODACOPIO, CODPEDIDO, CODPRODUCTO, CANTIDAD) VALUES (" & n & ", " & -n - 1 & ", " & n + 2 & ", 5)")
        Dim f = Sesion.Abrir(Of Stock.Transferencias)()
        Try
            CatalogoProductoTests.Buscar(f, "RM" & n & " - A" & n, "Button2")
            Assert.Equal(1, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PEDIDONOCUBIERTO WHERE CODACOPIO = " & n & " AND CODPRODUCTO = " & n + 2)))
            ' As there, one uncovered product stops every transfer from branch n.
            Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM TRANSFERENCIAS WHERE CODSUCURSAL = " & n)))
        Finally
            f.Close() : f.Dispose()
        End Try
    End Sub

    ' A batch order of 5 units of a lot-tracked product, with lots of 4 and 6 at the branch, is
    ' sent as 4 of the first lot and the remaining 1 of the second: 5 units in all.
    <Fact>
    Public Sub Transferencia_AcopioConLotes_TransfiereLoPedido()
        Sesion.Iniciar()
        Dim n = Datos()
        ' The TRA type and a currency 2 rate are ensured as in the picking-sheet flow, so the
        ' batch can reach a saved transfer.
        If CInt(Sesion.Consultar("SELECT COUNT(*) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'TRA' AND CODEMPRESA = 1")) = 0 Then
            Sql("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, CODEMPRESA) VALUES (" & Sesion.Cod("TIPOCOMPROBANTE", "CODCOMPROBANTE") & ", 'TRA', 'REMISION', 1)")
        End If
        If CInt(Sesion.Consultar("SELECT COUNT(*) FROM COTIZACION WHERE CODMONEDA = 2 AND FECHAMOVIMIENTO <= GETDATE()")) = 0 Then
            Sql("INSERT INTO COTIZACION (CODCOTIZACION, CODMONEDA, FECHAMOVIMIENTO, VENTA, COBRO, CODEMPRESA) VALUES (" & Sesion.Cod("COTIZACION", "CODCOTIZACION") & ", 2, CONVERT(DATETIME, '01/01/2020', 103), 7000, 7000, 1)")
        End If
        ' Product n + 1 becomes lot-tracked with lots L1 (4 units) and L2 (6 units) at branch n.
        ' The order asks 5 of it, which is below the 10 of its branch stock row.
        Sql("INSERT INTO DETPC (CODEMPRESA, CODSUCURSAL, IP, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO) SELECT 1, " & n & ", '" & Stock.Principal.IpMaquina & "', MIN(CODCOMPROBANTE), 1, 999, 0 FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'TRA' AND CODEMPRESA = 1", _
            "UPDATE PRODUCTOS SET MANEJAVENC = 1 WHERE CODPRODUCTO = " & n + 1, _
            "INSERT INTO PRODUCTOSUCURSALVENCIMIENTO (CODPRODUCTO, CODSUCURSAL, FECHAVCTO, LOTE, CANTIDAD, CODEMPRESA) VALUES (" & n + 1 & ", " & n & ", CONVERT(DATETIME, '01/01/2030', 103), 'L1', 4, 1)", _
            "INSERT INTO PRODUCTOSUCURSALVENCIMIENTO (CODPRODUCTO, CODSUCURSAL, FECHAVCTO, LOTE, CANTIDAD, CODEMPRESA) VALUES (" & n + 1 & ", " & n & ", CONVERT(DATETIME, '01/01/2031', 103), 'L2', 6, 1)", _
            "INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, CODSUCURSALPERTENECE, CODSUCURSALPRODUCTO, CODEMPRESA) VALUES (" & n & ", '" & n & "', 'REPARTIDOR', " & n & ", " & n + 1 & ", 1)", _
            "INSERT INTO ACOPIO (CODACOPIO, NUMACOPIO, CODCOMPROBANTE, CODSUCURSAL, CODVENDEDOR, FECHAACOPIO, ESTADO, CODEMPRESA) VALUES (" & n & ", 'A" & n & "', " & n & ", " & n & ", " & n & ", GETDATE(), 0, 1)", _
            "INSERT INTO ACOPIODETALLE (CODACOPIO, CODPEDIDO, CODPRODUCTO, CANTIDAD) VALUES (" & n & ", " & -n & ", " & n + 1 & ", 5)")
        Stock.Principal.PERIODO1 = "01/01/2000" : Stock.Principal.PERIODO2 = "31/12/2099"
        Dim f = Sesion.Abrir(Of Stock.Transferencias)()
        Try
            CatalogoProductoTests.Buscar(f, "RM" & n & " - A" & n, "Button2")
        Finally
            f.Close() : f.Dispose()
        End Try
        ' The transfer is found through the batch code n. A result of 0 means none was saved.
        Dim t = CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODTRANSFERENCIA), 0) FROM TRANSFERENCIAS WHERE CODACOPIO = " & n))
        Assert.True(t > 0)
        ' Only the total per product is checked, 4 + 1 = 5, whatever the split into lines by lot.
        Assert.Equal(5D, CDec(Sesion.Consultar("SELECT SUM(CANTIDADTRANFERENCIA) FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & t & " AND CODPRODUCTO = " & n + 1)))
    End Sub
End Class
