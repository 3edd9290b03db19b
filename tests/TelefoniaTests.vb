Imports Xunit
Imports System.Windows.Forms
Imports NPOI.SS.UserModel

' Telefonía: the item lookups and the Excel imports. The imports read a real workbook made here
' with NPOI; the file is chosen as a user typing its path does (the screen lists the sheets when
' the path box is left), then Aceptar is pressed.
Public Class TelefoniaTests
    ''' <summary>
    ''' A time stamp down to the millisecond, prefixed with a different letter in each test, keeps
    ''' barcodes, article numbers and names unique across runs, so rows left in the shared database
    ''' by earlier runs do not match the lookups; being Shared ReadOnly, it is one value for the
    ''' whole run.
    ''' </summary>
    Private Shared ReadOnly Marca As String = Now.ToString("HHmmssfff")
    ''' <summary>
    ''' The sheet name the product and price imports read as the branch; the assertions expect it to
    ''' resolve to branch code 1 (CODSUCURSAL = 1).
    ''' </summary>
    Private Const Sucursal As String = "CASA CENTRAL"

    ''' <summary>A workbook with one sheet; Nothing leaves a cell empty, a Date gets a date format.</summary>
    Friend Shared Function Libro(ByVal hoja As String, ByVal xls As Boolean, ByVal ParamArray filas()() As Object) As String
        ' The xls flag picks the binary format (HSSF) or the XML one (XSSF), both written through
        ' IWorkbook, so the screens' readers are exercised on both kinds of file.
        Dim w As IWorkbook = If(xls, CType(New NPOI.HSSF.UserModel.HSSFWorkbook, IWorkbook), New NPOI.XSSF.UserModel.XSSFWorkbook)
        ' One date style is made per workbook and shared by every Date cell.
        Dim s = w.CreateSheet(hoja), fecha = w.CreateCellStyle()
        fecha.DataFormat = w.CreateDataFormat().GetFormat("dd/mm/yyyy")
        For r As Integer = 0 To filas.Length - 1
            Dim fila = s.CreateRow(r)
            For c As Integer = 0 To filas(r).Length - 1
                Dim v = filas(r)(c)
                ' A Nothing value creates no cell at all, so the reader finds that cell missing
                ' rather than holding an empty string.
                If v Is Nothing Then Continue For
                Dim celda = fila.CreateCell(c)
                If TypeOf v Is String Then
                    celda.SetCellValue(CStr(v))
                ElseIf TypeOf v Is Date Then
                    celda.SetCellValue(CDate(v)) : celda.CellStyle = fecha
                Else
                    ' Any value that is not a String or a Date is written as a double, so integers
                    ' such as 1500 become numeric cells.
                    celda.SetCellValue(CDbl(v))
                End If
            Next
        Next
        ' The GUID in the file name gives each call its own file in the temp folder; Libro does
        ' not delete it afterwards.
        Dim ruta = IO.Path.Combine(IO.Path.GetTempPath(), "planilla_" & Guid.NewGuid.ToString("N") & If(xls, ".xls", ".xlsx"))
        Using f = IO.File.Create(ruta)
            w.Write(f)
        End Using
        Return ruta
    End Function

    ''' <summary>A row of n cells, the given ones first (titles "C0".."Cn-1" when none is given).</summary>
    Friend Shared Function Fila(ByVal n As Integer, ByVal ParamArray valores() As Object) As Object()
        Dim f(n - 1) As Object
        For i As Integer = 0 To n - 1
            ' A value is used where one is given and Nothing fills the rest; only a call with no
            ' values makes titles. Example: Fila(3) gives {"C0", "C1", "C2"}, while Fila(3, "x")
            ' gives {"x", Nothing, Nothing}.
            f(i) = If(i < valores.Length, valores(i), If(valores.Length = 0, "C" & i, Nothing))
        Next
        Return f
    End Function

    ''' <summary>Types the path into the screen's path box and leaves it: the screen lists the sheets.</summary>
    Friend Shared Sub Elegir(ByVal f As Form, ByVal ruta As String)
        ' Setting Text from code raises no Validated event, so the handler is invoked directly on
        ' the next line with the box as sender.
        Ctl(f, "TextBox1").Text = ruta
        f.GetType().GetMethod("TextBox1_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {Ctl(f, "TextBox1"), EventArgs.Empty})
        ' Pumping messages lets anything the handler started finish before the test goes on.
        Sesion.Esperar()
    End Sub

    ''' <summary>A control the screen keeps private, e.g. its buttons.</summary>
    Friend Shared Function Ctl(ByVal f As Form, ByVal nombre As String) As Object
        ' Controls are looked up as properties with non-public binding; for a name that is not a
        ' property, GetProperty returns Nothing and GetValue throws. Callers reach members such as
        ' PerformClick on the returned Object through late binding.
        Return f.GetType().GetProperty(nombre, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(f)
    End Function

    Friend Shared Sub Ejecutar(ByVal sql As String)
        ' Runs one statement on the program's connection, the way Sesion.Sql does for each of its
        ' statements.
        BD.ABD.Ejecutar(sql)
    End Sub

    ''' <summary>A product with its barcode, at IVA 10 (coefficient 1), and its code.</summary>
    Friend Shared Function Producto(ByVal barra As String, Optional ByVal descripcion As String = "PRODUCTO DE PRUEBA") As Integer
        ' Reuses the IVA row named 'T1' if there is one; ISNULL(MAX()) yields 0 instead of no row
        ' when there is none.
        Dim iva = Sesion.Consultar("SELECT ISNULL(MAX(CODIVA), 0) FROM IVA WHERE NUMIVA = 'T1'")
        If iva = 0 Then
            ' Only when no 'T1' row exists is one inserted with the next free code, at 10 percent
            ' and coefficient 1, so prices given to these products are kept unchanged.
            iva = Sesion.Consultar("SELECT ISNULL(MAX(CODIVA), 0) + 1 FROM IVA")
            Ejecutar("INSERT INTO IVA (CODIVA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD, CODEMPRESA) VALUES (" & iva & ", 'T1', 'PRUEBA', 10, 1, 0, 1)")
        End If
        ' The next free code is computed just before the insert, so two calls in a row give
        ' consecutive codes.
        Dim cod = Sesion.Consultar("SELECT ISNULL(MAX(CODPRODUCTO), 0) + 1 FROM PRODUCTOS")
        ' The barcode is stored as the original code as well; the returned code lets tests query
        ' price, inventory and stock rows for the product.
        Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, CODIGOORIGINAL, DESPRODUCTO, CODIVA, CODEMPRESA) VALUES (" & cod & ", '" & barra & "', '" & barra & "', '" & descripcion & "', " & iva & ", 1)")
        Return cod
    End Function

    ' productosplanilla: the sheet's name is the branch; each row with an article number and a
    ' description becomes a product, with its cost at that branch.
    <Fact>
    Public Sub ImportarProductos_CreaLosProductosYSuCostoEnLaSucursal()
        Sesion.Iniciar()
        Dim a = "A" & Marca, b = "B" & Marca
        ' The first row is 30 title cells; in each data row column 0 is the article number, column
        ' 1 the barcode, column 2 the description, and column 10 the net price that becomes the
        ' branch's last cost.
        Dim ruta = Libro(Sucursal, False, Fila(30),
            Fila(30, a & "1", b & "1", "TELEFONO UNO", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 1500, 1650, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "A"),
            Fila(30, a & "2", b & "2", "TELEFONO DOS", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 2500.5, 2750))
        Dim f = Sesion.Abrir(Of Stock.productosplanilla)()
        Elegir(f, ruta)
        ' Leaving the path box filled the sheet combo, and the workbook's only sheet, named after
        ' the branch, is the one selected.
        Assert.Equal(Sucursal, f.FlatComboBox1.Text)
        ' Yes is set just before Aceptar so any confirmation the import asks for is accepted;
        ' Responder also clears Mensajes, so the count message checked below comes from this
        ' import.
        Sesion.Responder(DialogResult.Yes)
        f.cmdAceptar.PerformClick()
        Sesion.Esperar()
        ' Two data rows give "2 registros"; the title row is not counted.
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("Fueron cargados 2 registros"))
        Assert.Equal("TELEFONO UNO", Sesion.Consultar("SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODIGOBARRA = '" & b & "1' AND CODIGOORIGINAL = '" & a & "1'"))
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT PRODUCTOACTIVO FROM PRODUCTOS WHERE CODIGOBARRA = '" & b & "1'")))
        ' Row 2's column-10 value, 2500.5, is the ULTIMOCOSTO at branch 1 with its fraction kept.
        Assert.Equal(2500.5D, CDec(Sesion.Consultar("SELECT S.ULTIMOCOSTO FROM PRODUCTOSUCURSAL S INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO WHERE P.CODIGOBARRA = '" & b & "2' AND S.CODSUCURSAL = 1")))
    End Sub

    ' A new product whose code already has a row at the branch gets there the cost a new row would
    ' get: a decimal net price kept, an empty one as 0, and the import goes on.
    <Fact>
    Public Sub ImportarProductos_FilaDeSucursalExistenteTomaElCostoDeLaPlanilla()
        Sesion.Iniciar()
        Dim a = "F" & Marca, b = "G" & Marca
        ' The codes the import will give its two new products are predicted as MAX + 1 and MAX +
        ' 2, and branch rows at cost 999 are seeded for them first, so the import meets rows that
        ' already exist.
        Dim cod = CInt(Sesion.Consultar("SELECT ISNULL(MAX(CODPRODUCTO), 0) + 1 FROM PRODUCTOS"))
        Ejecutar("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, ULTIMOCOSTO, COSTOPROMEDIO, CODEMPRESA) VALUES (" & cod & ", 1, 999, 999, 1)")
        Ejecutar("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, ULTIMOCOSTO, COSTOPROMEDIO, CODEMPRESA) VALUES (" & cod + 1 & ", 1, 999, 999, 1)")
        Dim ruta = Libro(Sucursal, False, Fila(30),
            Fila(30, a & "1", b & "1", "TELEFONO DECIMAL", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 2500.5, 2750),
            Fila(30, a & "2", b & "2", "TELEFONO SIN NETO", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 1650))
        Dim f = Sesion.Abrir(Of Stock.productosplanilla)()
        Elegir(f, ruta)
        Sesion.Responder(DialogResult.Yes)
        f.cmdAceptar.PerformClick()
        Sesion.Esperar()
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("Fueron cargados 2 registros"))
        ' The seeded row takes the sheet's 2500.5 instead of keeping 999.
        Assert.Equal(2500.5D, CDec(Sesion.Consultar("SELECT ULTIMOCOSTO FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & cod & " AND CODSUCURSAL = 1")))
        ' The empty net price is written as 0 over the seeded 999, and the message above shows the
        ' import still loaded both rows.
        Assert.Equal(0D, CDec(Sesion.Consultar("SELECT ULTIMOCOSTO FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & cod + 1 & " AND CODSUCURSAL = 1")))
    End Sub

    ' A sheet whose name is no branch is refused before any row is read.
    <Fact>
    Public Sub ImportarProductos_HojaQueNoEsSucursalNoCargaNada()
        Sesion.Iniciar()
        Dim b = "X" & Marca
        ' The binary format is used here; the sheet is still listed by Elegir, and the refusal
        ' comes only when Aceptar is pressed.
        Dim ruta = Libro("NO ES SUCURSAL", True, Fila(30), Fila(30, b, b, "NO DEBE ENTRAR"))
        Dim f = Sesion.Abrir(Of Stock.productosplanilla)()
        Elegir(f, ruta)
        Sesion.Responder(DialogResult.Yes)
        f.cmdAceptar.PerformClick()
        Sesion.Esperar()
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("No se reconoce la sucursal 'NO ES SUCURSAL'"))
        ' No product with this barcode exists afterwards, so no row of the refused sheet was
        ' written.
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PRODUCTOS WHERE CODIGOBARRA = '" & b & "'")))
    End Sub

    ' Cancelar after the workbook and its sheet are chosen closes the screen and loads nothing.
    <Fact>
    Public Sub ImportarProductos_CancelarNoCargaNada()
        Sesion.Iniciar()
        Dim b = "K" & Marca
        Dim ruta = Libro(Sucursal, True, Fila(30), Fila(30, b, b, "NO DEBE ENTRAR"))
        Dim f = Sesion.Abrir(Of Stock.productosplanilla)()
        Elegir(f, ruta)
        Sesion.Responder(DialogResult.Yes)
        ' Cancelar is pressed where the other tests press Aceptar; Yes is still set so a question,
        ' if one appears, cannot block the run.
        f.cmdCancelar.PerformClick()
        Sesion.Esperar()
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PRODUCTOS WHERE CODIGOBARRA = '" & b & "'")))
    End Sub

    ' A row whose article number is already a product's (under another barcode) is not loaded again.
    <Fact>
    Public Sub ImportarProductos_ArticuloExistenteNoSeRepite()
        Sesion.Iniciar()
        Dim a = "E" & Marca
        ' The existing product gets its own barcode, and its original code is then set to the
        ' sheet's article number, so only column 0 of the sheet matches it while column 1 is new.
        Dim p = Producto("M" & Marca)
        Ejecutar("UPDATE PRODUCTOS SET CODIGOORIGINAL = '" & a & "' WHERE CODPRODUCTO = " & p)
        Dim ruta = Libro(Sucursal, False, Fila(30),
            Fila(30, a, "N" & Marca, "TELEFONO REPETIDO", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 1500, 1650))
        Dim f = Sesion.Abrir(Of Stock.productosplanilla)()
        Elegir(f, ruta)
        Sesion.Responder(DialogResult.Yes)
        f.cmdAceptar.PerformClick()
        Sesion.Esperar()
        ' The matching row is skipped, so the import reports 0 rows.
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("Fueron cargados 0 registros"))
        ' One product still carries that article number, so the row was neither added again nor
        ' given a second product.
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PRODUCTOS WHERE CODIGOORIGINAL = '" & a & "'")))
    End Sub

    ' productosprecio: the first row names the price lists (a new one is created), from the third
    ' row on each product's base and promotion price per list.
    <Fact>
    Public Sub ImportarPrecios_CreaLaListaYLosPrecios()
        Sesion.Iniciar()
        Dim lista = "LISTA " & Marca, b = "P" & Marca
        Dim p1 = Producto(b & "1"), p2 = Producto(b & "2")
        ' For productosprecio, row 0 holds the list name in column 3, row 1 holds titles, and from
        ' row 2 each row holds code, description, price and promotion; the first product leaves
        ' the promotion cell empty.
        Dim ruta = Libro(Sucursal, False,
            Fila(6, Nothing, Nothing, Nothing, lista),
            Fila(6, "CODIGO", "DESCRIPCION", "PRECIO", "PROMOCION", "DESDE", "HASTA"),
            Fila(6, b & "1", "UNO", 10000),
            Fila(6, b & "2", "DOS", 20000, 18000))
        Dim f = Sesion.Abrir(Of Stock.productosprecio)()
        Elegir(f, ruta)
        Sesion.Responder(DialogResult.Yes)
        f.cmdAceptar.PerformClick()
        Sesion.Esperar()
        ' The search text keeps the message's two spaces before the colon.
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("Insertados  : 2"))
        ' The list is found by its name; being new on every run, it can only have been created by
        ' this import.
        Dim codlista = Sesion.Consultar("SELECT CODLISTA FROM TIPOLISTA WHERE DESLISTA = '" & lista & "'")
        ' The product's IVA has coefficient 1 (see Producto), so the sheet price 10000 is stored
        ' unchanged.
        Assert.Equal(10000D, CDec(Sesion.Consultar("SELECT PRECIOVENTA FROM PRECIO WHERE CODPRODUCTO = " & p1 & " AND CODLISTA = " & codlista & " AND CODSUCURSAL = 1")))
        ' The promotion cell, 18000, is stored as PRECIOPROMOCION on the same list and branch.
        Assert.Equal(18000D, CDec(Sesion.Consultar("SELECT PRECIOPROMOCION FROM PRECIO WHERE CODPRODUCTO = " & p2 & " AND CODLISTA = " & codlista & " AND CODSUCURSAL = 1")))
    End Sub

    ' inventariomigr: each row with a known barcode becomes a counted line of a new inventory of
    ' the branch; an unknown barcode is left out.
    <Fact>
    Public Sub ImportarInventario_CargaLasLineasDeLosProductosConocidos()
        Sesion.Iniciar()
        ' An inventory needs a document type 'INV'; it is inserted only when missing, with its
        ' code computed in the same statement, so later runs reuse it.
        If CInt(Sesion.Consultar("SELECT COUNT(*) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'INV'")) = 0 Then
            Ejecutar("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, INVENTARIO, CODEMPRESA) SELECT ISNULL(MAX(CODCOMPROBANTE), 0) + 1, 'INV', 'INVENTARIO', 1, 1 FROM TIPOCOMPROBANTE")
        End If
        Dim b = "I" & Marca
        Dim p1 = Producto(b & "1"), p2 = Producto(b & "2")
        ' Columns are barcode, description, quantity, lot and cost, under a title row; the last
        ' row's barcode matches no product.
        Dim ruta = Libro(Sucursal, True, Fila(5, "BARRA", "DESCRIPCION", "CANTIDAD", "LOTE", "COSTO"),
            Fila(5, b & "1", "UNO", 7, Nothing, 1200),
            Fila(5, b & "2", "DOS", 3, 45, 800.25),
            Fila(5, b & "NO", "NO EXISTE", 1, Nothing, 1))
        Dim f = Sesion.Abrir(Of Stock.inventariomigr)()
        Elegir(f, ruta)
        Sesion.Responder(DialogResult.Yes)
        f.cmdAceptar.PerformClick()
        Sesion.Esperar()
        ' Two known barcodes are loaded and the unknown one is counted apart as not entered.
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("Fueron cargados 2 registros.. y  1 No fueron ingresados"))
        ' The inventory is found through p1's detail line; p1 is new, so there is exactly one such
        ' line.
        Dim inv = Sesion.Consultar("SELECT CODINVENTARIO FROM INVENTARIODETALLE WHERE CODPRODUCTO = " & p1)
        ' The new inventory belongs to the session's branch 1.
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT CODSUCURSAL FROM INVENTARIO WHERE CODINVENTARIO = " & inv)))
        Assert.Equal(7D, CDec(Sesion.Consultar("SELECT CANTIDAD FROM INVENTARIODETALLE WHERE CODPRODUCTO = " & p1)))
        ' p2's line is in the same inventory, and its cost 800.25 is kept with its fraction as
        ' COSTOULTIMO.
        Assert.Equal(800.25D, CDec(Sesion.Consultar("SELECT COSTOULTIMO FROM INVENTARIODETALLE WHERE CODINVENTARIO = " & inv & " AND CODPRODUCTO = " & p2)))
    End Sub

    ' PlanillaOrdenTrabajo (from controlcomisiones): the account statement's 30 columns become the
    ' rows of dtExtractoCuenta, which controlcomisiones then records.
    <Fact>
    Public Sub ImportarExtractoCuenta_LeeLasFilasDeLaPlanilla()
        Sesion.Iniciar()
        ' The statement sheet has 30 columns under a title row; the first data row has operation
        ' number 11 in column 0, and the second leaves that cell empty.
        Dim ruta = Libro("EXTRACTO", False, Fila(30),
            Fila(30, 11, "SUPERVISOR A", "AG1", "1234567", "CTA1", "0981", "AGENTE UNO"),
            Fila(30, Nothing, "SUPERVISOR B", "AG2", "7654321", "CTA2", "0982", "AGENTE DOS"))
        ' The screen is built and shown by hand rather than through Abrir; Iniciar above already
        ' gave it the session.
        Dim f As New Stock.PlanillaOrdenTrabajo
        f.Show()
        Sesion.Esperar()
        Elegir(f, ruta)
        Sesion.Responder(DialogResult.Yes)
        f.cmdAceptar.PerformClick()
        Sesion.Esperar()
        Dim dt = f.dtExtractoCuenta
        Assert.Equal(2, dt.Rows.Count)
        ' The numeric cell 11 reaches the table as the text "11".
        Assert.Equal("11", dt.Rows(0)("Codoperacion"))
        ' The row with an empty first cell is still read, with its other columns in place.
        Assert.Equal("AG2", dt.Rows(1)("agecod"))
        Assert.Equal("AGENTE DOS", dt.Rows(1)("agente"))
    End Sub

    ' PlanillaAdelantos: the advances sheet (zone, zone name, agent code, agent, id, account,
    ' amount, date) is read into dtExtractoCuenta; blank rows are skipped.
    <Fact>
    Public Sub ImportarAdelantos_LeeLaPlanilla()
        Sesion.Iniciar()
        ' The first data row has a real date cell, the second is blank and the third gives its
        ' date as text; only the blank one should be skipped.
        Dim ruta = Libro("ADELANTOS", True, Fila(8, "ZONA", "DESZONA", "AGECOD", "AGENTE", "CEDULA", "INTERB", "ADELANTO", "FECHA"),
            Fila(8, "01", "CENTRO", "AG" & Marca, "AGENTE UNO", "111", "CTA1", 150000, New Date(2024, 5, 15)),
            Fila(8, Nothing, Nothing),
            Fila(8, "02", "NORTE", "AH" & Marca, "AGENTE DOS", "222", "CTA2", 90000, "16/05/2024"))
        Dim f As New Stock.PlanillaAdelantos
        f.Show()
        Sesion.Esperar()
        Elegir(f, ruta)
        Sesion.Responder(DialogResult.Yes)
        f.cmdAceptar.PerformClick()
        Sesion.Esperar()
        Dim dt = f.dtExtractoCuenta
        ' Three data rows less the blank one leave two rows.
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("AG" & Marca, dt.Rows(0)("agecod"))
        ' The formatted date cell comes back as that date.
        Assert.Equal(New Date(2024, 5, 15), CDate(dt.Rows(0)("fechaAdelanto")))
        Assert.Equal("NORTE", dt.Rows(1)("deszona"))
        ' The numeric amount converts to the same Decimal.
        Assert.Equal(90000D, CDec(dt.Rows(1)("adelanto")))
    End Sub

    ''' <summary>
    ''' A two-agent advances sheet, codes agente &amp; "1" and agente &amp; "2", both dated in the
    ''' same month, used by the tests that record operations.
    ''' </summary>
    Private Shared Function Adelantos(ByVal agente As String) As String
        Return Libro("ADELANTOS", False, Fila(8, "ZONA", "DESZONA", "AGECOD", "AGENTE", "CEDULA", "INTERB", "ADELANTO", "FECHA"),
            Fila(8, "01", "CENTRO", agente & "1", "AGENTE UNO", "111", "CTA1", 150000, New Date(2024, 5, 15)),
            Fila(8, "02", "NORTE", agente & "2", "AGENTE DOS", "222", "CTA2", 90000, New Date(2024, 5, 15)))
    End Function

    ''' <summary>New operation of month 5/2024, its sheet picked in the PlanillaAdelantos dialog.</summary>
    Private Shared Function NuevaPlanilla(ByVal ruta As String) As Stock.PlanillaAdelantosExcel
        Sesion.Iniciar()
        ' The flow is: Nuevo, month and year typed, then the link opens PlanillaAdelantos, whose
        ' file is picked by the action registered below.
        Dim f = Sesion.Abrir(Of Stock.PlanillaAdelantosExcel)()
        Ctl(f, "cmdNuevo").PerformClick()
        f.TextBox1.Text = "5"
        f.TextBox2.Text = "2024"
        Sesion.Responder(DialogResult.Yes)
        Dim dialogo As Form = Nothing
        ' The action runs from Sesion's timer once the dialog is visible; it picks the file and
        ' queues Aceptar with BeginInvoke, so the click runs after the action returns, on the
        ' dialog's message loop, rather than inside the timer tick.
        Sesion.AlAbrir("PlanillaAdelantos", Sub(d)
                                                dialogo = d
                                                Elegir(d, ruta)
                                                d.BeginInvoke(New MethodInvoker(Sub() Ctl(d, "cmdAceptar").PerformClick()))
                                            End Sub)
        ' The link handler is invoked directly with an empty link; the Dispose below relies on the
        ' action having run and set dialogo while this call was in progress.
        f.GetType().GetMethod("LinkLabel1_LinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {f.LinkLabel1, New LinkLabelLinkClickedEventArgs(Nothing)})
        dialogo.Dispose()
        Sesion.Esperar()
        Return f
    End Function

    ' PlanillaAdelantosExcel: New, month and year, the sheet imported through PlanillaAdelantos,
    ' Grabar: a new operation with one line per agent.
    <Fact>
    Public Sub PlanillaAdelantos_GrabaLaOperacionConSusLineas()
        Dim agente = "G" & Marca
        Dim f = NuevaPlanilla(Adelantos(agente))
        ' TextBox3 holds the new operation's code, read before recording so the queries below can
        ' find it.
        Dim cod = CLng(f.TextBox3.Text)
        ' The operation's date is taken from the sheet's date cell.
        Assert.Equal(New Date(2024, 5, 15), CDate(f.Fecha4.Text))
        Ctl(f, "cmdGrabar").PerformClick()
        Sesion.Esperar()
        ' Success is reported on the screen's popup, not in a message box, so it is read from
        ' WinPopupMensaje.
        Assert.Equal("Registro guardado correctamente", f.WinPopup1.WinPopupMensaje)
        Assert.Equal(5, CInt(Sesion.Consultar("SELECT MES FROM ADELANTOS WHERE CODOPERACION = " & cod)))
        ' Each agent of the sheet becomes one active line of the operation.
        Assert.Equal(2, CInt(Sesion.Consultar("SELECT COUNT(*) FROM ADELANTOSDETALLE WHERE CODOPERACION = " & cod & " AND ACTIVO = 1")))
        Assert.Equal(90000D, CDec(Sesion.Consultar("SELECT ADELANTO FROM ADELANTOSDETALLE WHERE CODOPERACION = " & cod & " AND AGECOD = '" & agente & "2'")))
        Assert.Equal("CTA1", Sesion.Consultar("SELECT INTERB FROM ADELANTOSDETALLE WHERE CODOPERACION = " & cod & " AND AGECOD = '" & agente & "1'"))
    End Sub

    ' The lines of a sheet already recorded for the month are not imported again.
    <Fact>
    Public Sub PlanillaAdelantos_NoImportaLoYaRegistrado()
        Dim agente = "R" & Marca
        Dim ruta = Adelantos(agente)
        Dim f = NuevaPlanilla(ruta)
        Ctl(f, "cmdGrabar").PerformClick()
        Sesion.Esperar()
        f.Close()
        ' Agent 2's recorded line is renamed, so on the second import only agent 1's line counts
        ' as already recorded and agent 2's counts as new.
        Ejecutar("UPDATE ADELANTOSDETALLE SET AGECOD = '" & agente & "X' WHERE AGECOD = '" & agente & "2'")
        Dim g = NuevaPlanilla(ruta)
        Dim cod = g.TextBox3.Text
        Ctl(g, "cmdGrabar").PerformClick()
        Sesion.Esperar()
        ' Agent 1 still has a single line in all operations: it was not imported again.
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT COUNT(*) FROM ADELANTOSDETALLE WHERE AGECOD = '" & agente & "1'")))
        ' The second operation holds exactly one line, which the next check shows is agent 2's.
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT COUNT(*) FROM ADELANTOSDETALLE WHERE CODOPERACION = " & cod)))
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT COUNT(*) FROM ADELANTOSDETALLE WHERE AGECOD = '" & agente & "2' AND CODOPERACION = " & cod)))
    End Sub

    ' A sheet whose lines are all recorded for the month: nothing is imported and the user is told so.
    <Fact>
    Public Sub PlanillaAdelantos_TodoYaRegistradoLoAvisa()
        Dim ruta = Adelantos("T" & Marca)
        Dim f = NuevaPlanilla(ruta)
        Ctl(f, "cmdGrabar").PerformClick()
        Sesion.Esperar()
        f.Close()
        f.Dispose()
        Dim g = NuevaPlanilla(ruta)
        ' The Finally closes and disposes the second screen even when the assertion fails.
        Try
            Assert.Equal("Los datos que desea importar ya han sido registrados !!!", g.WinPopup1.WinPopupMensaje)
        Finally
            g.Close()
            g.Dispose()
        End Try
    End Sub

    ' Modificar with the detail grid sorted by the user (last line first): the amount typed for the
    ' clicked row is saved on that row's agent, not on the table's first line.
    <Fact>
    Public Sub PlanillaAdelantos_GrillaOrdenadaModificaLaFilaVista()
        Dim agente = "S" & Marca
        Dim f = NuevaPlanilla(Adelantos(agente))
        Try
            Dim cod = CLng(f.TextBox3.Text)
            Ctl(f, "cmdGrabar").PerformClick()
            Sesion.Esperar()
            ' Moves to the last operation, which the assertions take to be the one just recorded.
            Ctl(f, "cmdUltimo").PerformClick()
            Ctl(f, "cmdModificar").PerformClick()
            ' The DataView behind the grid comes from its CurrencyManager; sorting it by Lin
            ' descending changes only the order shown, so the first visible row is agent 2's line.
            Dim vista = CType(CType(f.dgdetalle.BindingContext(f.dgdetalle.DataSource, f.dgdetalle.DataMember), CurrencyManager).List, DataView)
            vista.Sort = "Lin DESC"
            Assert.Equal(agente & "2", CStr(vista(0)("agecod")))
            ' The bounds of visible row 0, column 6; clicking 2 pixels inside them lands the hit
            ' test in that cell.
            Dim celda = f.dgdetalle.GetCellBounds(0, 6)
            Dim privado = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            ' MouseUp is invoked directly with a synthetic left click, since no real mouse event
            ' reaches the grid.
            f.GetType().GetMethod("dgDetalle_MouseUp", privado).Invoke(f, New Object() {f.dgdetalle, New MouseEventArgs(MouseButtons.Left, 1, celda.X + 2, celda.Y + 2, 0)})
            f.TxtMoneda1.Text = "70000"
            ' Enter (character 13) in TextBox5 and then TxtFocus's GotFocus are raised in the
            ' order a user's Enter and focus change would raise them.
            f.GetType().GetMethod("TextBox5_KeyPress", privado).Invoke(f, New Object() {Ctl(f, "TextBox5"), New KeyPressEventArgs(ChrW(13))})
            f.GetType().GetMethod("TxtFocus_GotFocus", privado).Invoke(f, New Object() {f.TxtFocus, EventArgs.Empty})
            Ctl(f, "cmdGrabar").PerformClick()
            ' 70000 went to agent 2, the row clicked in the sorted grid.
            Assert.Equal(70000D, CDec(Sesion.Consultar("SELECT ADELANTO FROM ADELANTOSDETALLE WHERE CODOPERACION = " & cod & " AND AGECOD = '" & agente & "2'")))
            ' Agent 1, the first line of the table, keeps its 150000.
            Assert.Equal(150000D, CDec(Sesion.Consultar("SELECT ADELANTO FROM ADELANTOSDETALLE WHERE CODOPERACION = " & cod & " AND AGECOD = '" & agente & "1'")))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' Modificar, Verificar: a click on a duplicated agent in the second grid picks that agent's
    ' first line of the detail (the line Borrar removes).
    <Fact>
    Public Sub PlanillaAdelantos_DuplicadoEligeLaLineaDelAgente()
        Dim agente = "D" & Marca
        Dim f = NuevaPlanilla(Adelantos(agente))
        Try
            Dim cod = CLng(f.TextBox3.Text)
            Ctl(f, "cmdGrabar").PerformClick()
            Sesion.Esperar()
            ' A second line for agent 2 with sequence 3 and amount 5000 is added, so agent 2 has
            ' two lines in the operation.
            Ejecutar("INSERT INTO ADELANTOSDETALLE (CODOPERACION, CODSECUENCIA, AGECOD, AGENTE, ADELANTO, FECHAADELANTO, ANHO, MES, ACTIVO, ESTADO, ESTADOMINI, ESTADOGIRO, CODEMPRESA) VALUES (" & _
                cod & ", 3, '" & agente & "2', 'AGENTE DOS', 5000, CONVERT(DATETIME, '16/05/2024', 103), 2024, 5, 1, 0, 0, 0, 1)")
            Ctl(f, "cmdUltimo").PerformClick()
            Ctl(f, "cmdModificar").PerformClick()
            Ctl(f, "cmdverificar").PerformClick()
            Dim privado = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            ' dtDuplicado is the table behind the second grid after Verificar; it is read by
            ' reflection because it is private.
            Dim duplicados = CType(f.GetType().GetField("dtDuplicado", privado).GetValue(f), DataTable)
            ' The grid row is taken to be the table row index of agent 2's entry, and its column 2
            ' is clicked.
            Dim celda = f.DgDetalle2.GetCellBounds(duplicados.Rows.IndexOf(duplicados.Select("comprobante = '" & agente & "2'")(0)), 2)
            f.GetType().GetMethod("dgDetalle2_MouseUp", privado).Invoke(f, New Object() {f.DgDetalle2, New MouseEventArgs(MouseButtons.Left, 1, celda.X + 2, celda.Y + 2, 0)})
            ' The chosen line is 2, agent 2's first sequence, not the added sequence 3.
            Assert.Equal(2, CInt(f.GetType().GetField("linea", privado).GetValue(f)))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' An operation with a payment already authorized can't be deleted; one without can.
    <Fact>
    Public Sub PlanillaAdelantos_EliminarSoloSinPagosAutorizados()
        Dim agente = "E" & Marca
        Dim f = NuevaPlanilla(Adelantos(agente))
        Dim cod = CLng(f.TextBox3.Text)
        Ctl(f, "cmdGrabar").PerformClick()
        Sesion.Esperar()
        ' Marking sequence 1 with ESTADO = 1 gives the operation one authorized payment.
        Ejecutar("UPDATE ADELANTOSDETALLE SET ESTADO = 1 WHERE CODOPERACION = " & cod & " AND CODSECUENCIA = 1")
        ' The code is typed again before each Eliminar.
        f.TextBox3.Text = cod.ToString
        Sesion.Responder(DialogResult.Yes)
        Ctl(f, "cmdEliminar").PerformClick()
        Assert.Contains("ya fue Conciliado", f.WinPopup1.WinPopupMensaje)
        ' Both lines remain after the refused delete.
        Assert.Equal(2, CInt(Sesion.Consultar("SELECT COUNT(*) FROM ADELANTOSDETALLE WHERE CODOPERACION = " & cod)))
        ' With every line back to ESTADO 0 the delete proceeds; Yes, set earlier, still answers
        ' its question.
        Ejecutar("UPDATE ADELANTOSDETALLE SET ESTADO = 0 WHERE CODOPERACION = " & cod)
        f.TextBox3.Text = cod.ToString
        Ctl(f, "cmdEliminar").PerformClick()
        Sesion.Esperar()
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM ADELANTOS WHERE CODOPERACION = " & cod)))
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM ADELANTOSDETALLE WHERE CODOPERACION = " & cod)))
    End Sub

    ' ControlHechauka: the Hechauka sheet's sales are matched with the sales book of the period;
    ' the file written lists those found on one side only.
    <Fact>
    Public Sub ControlHechauka_InformaLasVentasQueNoCoinciden()
        Sesion.Iniciar()
        Dim n = "H" & Marca
        Dim cli = Sesion.Consultar("SELECT ISNULL(MAX(CODCLIENTE), 0) + 1 FROM CLIENTES")
        ' The customer's RUC matches the sheet's RUC and DV columns, so the sales book and the
        ' sheet name the same customer.
        Ejecutar("INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, APELLIDO, NOMBRE, RUC, CODEMPRESA) VALUES (" & cli & ", '" & n & "', 'CLIENTE', 'HECHAUKA', '80012345-6', 1)")
        Dim v = CInt(Sesion.Consultar("SELECT ISNULL(MAX(CODVENTA), 0) FROM VENTAS"))
        For i As Integer = 1 To 2
            ' Two sales numbered n & "1" and n & "2" on the checked date, each with a 10 percent
            ' line of 100000 plus 10000 IVA.
            Ejecutar("INSERT INTO VENTAS (CODVENTA, NUMVENTA, TIMBRADO, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODMONEDA, FECHAVENTA, CODEMPRESA) VALUES (" & v + i & ", '" & n & i & "', '12345678', 1, 1, " & cli & ", 1, CONVERT(DATETIME, '03/03/2077', 103), 1)")
            Ejecutar("INSERT INTO VENTASDETALLE (CODVENTA, LINEA, CODPRODUCTO, CODSUCURSAL, PORIVA, GRAVADA, IMPORTEIVA, CODEMPRESA) VALUES (" & v + i & ", 1, 1, 1, 10, 100000, 10000, 1)")
        Next
        ' After the title row come a type 1 row carrying only the total 220000 and two type 2
        ' rows: n & "1" matches a recorded sale, n & "9" matches none.
        Dim ruta = Libro("HECHAUKA", False, Fila(16, "TIPO", "RUC", "DV", "DENOM", "TIPODOC", "NRODOC", "FECHA", "MONTO10", "IVA10", "MONTO5", "IVA5", "EXENTA", "TOTAL", "CONDICION", "CUOTAS", "NROTIMBRADO"),
            Fila(16, 1, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 220000),
            Fila(16, 2, "80012345", "6", "CLIENTE HECHAUKA", 1, n & "1", "03/03/2077", 100000, 10000, 0, 0, 0, 110000, 1, 0, 12345678),
            Fila(16, 2, "80012345", "6", "CLIENTE HECHAUKA", 1, n & "9", "03/03/2077", 100000, 10000, 0, 0, 0, 110000, 1, 0, 12345678))
        Dim f = Sesion.Abrir(Of Stock.ControlHechauka)()
        Elegir(f, ruta)
        f.Fecha1.Text = "03/03/2077"
        f.Fecha2.Text = "03/03/2077"
        ' One second is taken off so a file whose write time is rounded still counts as written by
        ' this run.
        Dim antes = Now.AddSeconds(-1)
        Sesion.Responder(DialogResult.Yes)
        f.cmdAceptar.PerformClick()
        Sesion.Esperar()
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("Verificación terminada"))
        ' The screen writes it at BaseDirectory & name (under xunit BaseDirectory has no closing slash).
        Dim nombre = AppDomain.CurrentDomain.BaseDirectory & "control_hechauka_ventass_"
        ' The newest file with this prefix written since the run started is the report of this
        ' check.
        Dim informe = IO.Directory.GetFiles(IO.Path.GetDirectoryName(nombre), IO.Path.GetFileName(nombre) & "*.txt").Select(Function(x) New IO.FileInfo(x)).
            Where(Function(x) x.LastWriteTime >= antes).OrderBy(Function(x) x.LastWriteTime).Last()
        ' The text before the marker lists the sheet's sales missing from the book (n & "9"); the
        ' text after it lists book sales missing from the sheet (n & "2"); n & "1" matched and
        ' appears in neither.
        Dim texto = IO.File.ReadAllText(informe.FullName).Split(New String() {"No se encontraron en el TXT"}, StringSplitOptions.None)
        Assert.Contains(n & "9", texto(0))
        Assert.DoesNotContain(n & "1", texto(0))
        Assert.Contains(n & "2", texto(1))
        Assert.DoesNotContain(n & "1 ", texto(1))
    End Sub


    ' ConsultaESN: the equipment's supplier and purchase, its branch and its adjustment (in less),
    ' on screen and in the report.
    <Fact>
    Public Sub ConsultaESN_MuestraLaHistoriaDelEquipo()
        Sesion.Iniciar()
        Dim esn = "ESN" & Marca, prod = Producto("Q" & Marca, "EQUIPO PRUEBA")
        ' Cod gives each table's next free code; the equipment row below links the product,
        ' purchase and adjustment by these codes.
        Dim prov = Cod("PROVEEDOR", "CODPROVEEDOR"), com = Cod("COMPRAS", "CODCOMPRA"), aju = Cod("AJUSTE", "CODAJUSTE")
        Ejecutar("INSERT INTO PROVEEDOR (CODPROVEEDOR, NUMPROVEEDOR, APELLIDO, NOMBRE, CODEMPRESA) VALUES (" & prov & ", 'PV" & Marca & "', 'TELECEL', 'SA', 1)")
        Ejecutar("INSERT INTO COMPRAS (CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, FECHACOMPRA, CODEMPRESA) VALUES (" & com & ", 'C" & Marca & "', 1, 1, " & prov & ", 1, CONVERT(DATETIME, '02/01/2024', 103), 1)")
        ' TIPOAJUSTE 0 is the adjustment type the screen shows as second radio button.
        Ejecutar("INSERT INTO AJUSTE (CODAJUSTE, NUMAJUSTE, CODSUCURSAL, FECHAAJUSTE, TIPOAJUSTE, CODEMPRESA) VALUES (" & aju & ", 'AJ" & Marca & "', 1, CONVERT(DATETIME, '10/02/2024', 103), 0, 1)")
        Ejecutar("INSERT INTO EQUIPOSSTOCK (CODEQUIPO, ESN, CODPRODUCTO, CODSUCURSAL, ESTADO, CODCOMPRA, CODAJUSTE, CODEMPRESA) VALUES (" & Cod("EQUIPOSSTOCK", "CODEQUIPO") & ", '" & esn & "', " & prod & ", 1, 1, " & com & ", " & aju & ", 1)")
        Dim f = Sesion.Abrir(Of Stock.ConsultaESN)()
        f.TextBox1.Text = esn
        f.cmdConsultar.PerformClick()
        Assert.Equal("PV" & Marca, f.TextBox4.Text)
        Assert.Equal("TELECEL SA", f.Label2.Text)
        Assert.Equal("C" & Marca, f.TextBox7.Text)
        Assert.Equal(New Date(2024, 1, 2), f.Fecha1.FechaDate)
        Assert.Equal("CASA CENTRAL", f.Label14.Text)
        Assert.Equal("AJ" & Marca, f.TextBox10.Text)
        ' Type 0 checks the second radio button, the adjustment in less.
        Assert.True(f.FlatRadioButton2.Checked)
        ' No sale is linked, so the sale box stays empty.
        Assert.Equal("", f.TextBox8.Text)
        f.cmdMostrar.PerformClick()
        ' The report opened by Mostrar is reached through Principal.reporte; its DataSet holds the
        ' equipment's row.
        Dim ds As DataSet = CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource
        Assert.Equal(esn, ds.Tables(0).Rows(0)("NUMERO"))
        Assert.Equal("EQUIPO PRUEBA", ds.Tables(0).Rows(0)("DESPRODUCTO"))
        ' The viewer window is closed so it does not stay open for the next test.
        Stock.Principal.Ver.Close()
    End Sub

    ' An ESN that doesn't exist is reported and nothing is shown.
    <Fact>
    Public Sub ConsultaESN_NumeroInexistente()
        Sesion.Iniciar()
        Dim f = Sesion.Abrir(Of Stock.ConsultaESN)()
        f.TextBox1.Text = "NO" & Marca
        ' Validated is invoked directly, since setting Text from code raises no event.
        f.GetType().GetMethod("TextBox1_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {f.TextBox1, EventArgs.Empty})
        ' The message goes to the main window's popup, not the screen's.
        Assert.Equal("Número de ESN no existe...", Stock.Principal.MDI.WinPopup1.WinPopupMensaje)
        ' The branch box stays empty, so nothing was shown.
        Assert.Equal("", f.TextBox5.Text)
    End Sub

    ' ConsultaSimcard: a SIM card sold shows its customer and sale.
    <Fact>
    Public Sub ConsultaSimcard_MuestraLaVenta()
        Sesion.Iniciar()
        Dim sim = "SIM" & Marca, prod = Producto("S" & Marca, "CHIP PRUEBA")
        Dim cli = Cod("CLIENTES", "CODCLIENTE"), ven = Cod("VENTAS", "CODVENTA")
        Ejecutar("INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, APELLIDO, NOMBRE, CODEMPRESA) VALUES (" & cli & ", 'CL" & Marca & "', 'GOMEZ', 'ANA', 1)")
        Ejecutar("INSERT INTO VENTAS (CODVENTA, NUMVENTA, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODMONEDA, FECHAVENTA, CODEMPRESA) VALUES (" & ven & ", 'V" & Marca & "', 1, 1, " & cli & ", 1, CONVERT(DATETIME, '20/03/2024', 103), 1)")
        ' The SIM card row points at the sale, which points at the customer.
        Ejecutar("INSERT INTO SIMCCARDSTOCK (CODSIMCARD, NUMSINCARD, CODPRODUCTO, CODSUCURSAL, ESTADO, CODVENTA, CODEMPRESA) VALUES (" & Cod("SIMCCARDSTOCK", "CODSIMCARD") & ", '" & sim & "', " & prod & ", 1, 1, " & ven & ", 1)")
        Dim f = Sesion.Abrir(Of Stock.ConsultaSimcard)()
        f.TextBox1.Text = sim
        f.cmdConsultar.PerformClick()
        Assert.Equal("CL" & Marca, f.TextBox2.Text)
        Assert.Equal("GOMEZ ANA", f.Label13.Text)
        Assert.Equal("V" & Marca, f.TextBox8.Text)
        Assert.Equal(New Date(2024, 3, 20), f.Fecha2.FechaDate)
        ' No adjustment is linked, so neither radio button is checked.
        Assert.False(f.FlatRadioButton1.Checked Or f.FlatRadioButton2.Checked)
    End Sub

    ' ConsultaTPY: a TPY still in stock, adjusted in more, shows its branch and the adjustment, on
    ' screen and in the report.
    <Fact>
    Public Sub ConsultaTPY_MuestraElAjuste()
        Sesion.Iniciar()
        Dim tpy = "TPY" & Marca, prod = Producto("T" & Marca, "TPY PRUEBA"), aju = Cod("AJUSTE", "CODAJUSTE")
        ' TIPOAJUSTE 1 is the adjustment in more, and the TPY row has ESTADO 0, still in stock.
        Ejecutar("INSERT INTO AJUSTE (CODAJUSTE, NUMAJUSTE, CODSUCURSAL, FECHAAJUSTE, TIPOAJUSTE, CODEMPRESA) VALUES (" & aju & ", 'AT" & Marca & "', 1, CONVERT(DATETIME, '05/04/2024', 103), 1, 1)")
        Ejecutar("INSERT INTO TPYSTOCK (CODTPY, NUMPTY, CODPRODUCTO, CODSUCURSAL, ESTADO, CODAJUSTE, CODEMPRESA) VALUES (" & Cod("TPYSTOCK", "CODTPY") & ", '" & tpy & "', " & prod & ", 1, 0, " & aju & ", 1)")
        Dim f As New Stock.ConsultaTPY
        f.Show()
        Sesion.Esperar()
        f.TextBox1.Text = tpy
        f.cmdConsultar.PerformClick()
        ' The branch box shows the code of branch 1.
        Assert.Equal("1", f.TextBox5.Text)
        Assert.Equal("AT" & Marca, f.TextBox10.Text)
        Assert.Equal(New Date(2024, 4, 5), f.Fecha4.FechaDate)
        ' Type 1 checks the first radio button.
        Assert.True(f.FlatRadioButton1.Checked)
        ' No sale is linked, so the sale box stays empty.
        Assert.Equal("", f.TextBox7.Text)
        f.cmdMostrar.PerformClick()
        Dim ds As DataSet = CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource
        Assert.Equal(tpy, ds.Tables(0).Rows(0)("NUMERO"))
        Stock.Principal.Ver.Close()
    End Sub

    ' ConsultaTPY: a typed number is looked up in the session's company only, so another
    ' company's TPY does not exist here.
    <Fact>
    Public Sub ConsultaTPY_NumeroDeOtraEmpresaNoExiste()
        Sesion.Iniciar()
        Dim tpy = "TPY" & Marca & "E", prod = Producto("TE" & Marca)
        ' Two TPYs differing only in company and in their last character; the one of company 2
        ' must not be found.
        For Each emp In New Integer() {1, 2}
            Ejecutar("INSERT INTO TPYSTOCK (CODTPY, NUMPTY, CODPRODUCTO, CODSUCURSAL, CODEMPRESA) VALUES (" & Cod("TPYSTOCK", "CODTPY") & ", '" & tpy & emp & "', " & prod & ", 1, " & emp & ")")
        Next
        Dim f As New Stock.ConsultaTPY
        f.Show()
        Sesion.Esperar()
        f.TextBox1.Text = tpy & "1"
        CatalogoProductoTests.Evento(f, "TextBox1_Validated")
        Assert.Equal("1", f.TextBox5.Text)
        f.TextBox1.Text = tpy & "2"
        CatalogoProductoTests.Evento(f, "TextBox1_Validated")
        ' The number stored only under company 2 is reported as not existing.
        Assert.Equal("Número de Tpy no existe...", CatalogoProductoTests.Aviso())
        f.Close()
        f.Dispose()
    End Sub

    ' productosprecio: the sheet's price includes the IVA; the price kept is without it, 110.000 at
    ' IVA 10 % (coefficient 1,1) is kept as 100.000.
    <Fact>
    Public Sub ImportarPrecios_GuardaElPrecioSinIva()
        Sesion.Iniciar()
        Dim lista = "LISTA IVA " & Marca, b = "V" & Marca
        Dim cod = Sesion.Cod("PRODUCTOS", "CODPRODUCTO")
        ' The product takes an IVA code other than Producto's coefficient-1 one: 110000 / 1.1 =
        ' 100000, whereas coefficient 1 would keep 110000.
        Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, CODIGOORIGINAL, DESPRODUCTO, CODIVA, CODEMPRESA) VALUES (" & cod & ", '" & b & "', '" & b & "', 'CON IVA', " & ProductoTests.Catalogo("IVA")(0) & ", 1)")
        Dim ruta = Libro(Sucursal, False,
            Fila(6, Nothing, Nothing, Nothing, lista),
            Fila(6, "CODIGO", "DESCRIPCION", "PRECIO", "PROMOCION", "DESDE", "HASTA"),
            Fila(6, b, "CON IVA", 110000))
        Dim f = Sesion.Abrir(Of Stock.productosprecio)()
        Try
            Elegir(f, ruta)
            Sesion.Responder(DialogResult.Yes)
            f.cmdAceptar.PerformClick()
            Sesion.Esperar()
            Dim codlista = Sesion.Consultar("SELECT CODLISTA FROM TIPOLISTA WHERE DESLISTA = '" & lista & "'")
            Assert.Equal(100000D, CDec(Sesion.Consultar("SELECT PRECIOVENTA FROM PRECIO WHERE CODPRODUCTO = " & cod & " AND CODLISTA = " & codlista & " AND CODSUCURSAL = 1")))
        Finally
            ' The screen is closed and disposed even when the assertion fails.
            f.Close() : f.Dispose()
        End Try
    End Sub
End Class
