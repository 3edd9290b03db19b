Imports Xunit
Imports System.Windows.Forms
Imports System.Reflection

''' <summary>
''' What the sale tests share: the data a sale needs (made here, with codes of their own), the
''' screen's private handlers called as the keys and focus changes call them, the texts of the
''' screens' pop-up messages, and the answers to the program's own modal dialogs (frmMensaje,
''' the print dialog, ClienteGirosR; frmMensaje and message boxes are Sesion's) so that they
''' do not stop the run.
''' </summary>
Public Module Venta
    ''' <summary>
    ''' Texts caught by the label handlers that Escuchar attaches. Escuchar clears the list on each
    ''' call, and tests also clear it between steps so that an assertion sees only the messages of
    ''' the step it checks.
    ''' </summary>
    Public Popups As New List(Of String)
    ''' <summary>The grid data of the stock dialogs (existencias) shown, and the days frmVencimiento is given.</summary>
    Public Existencias As New List(Of DataTable)
    ''' <summary>
    ''' The text that the timer types into frmVencimiento before it accepts. The credit test sets it
    ''' just before pressing F11, and the assertion expects the due date to be the sale's date plus
    ''' this many days.
    ''' </summary>
    Public Dias As String = "45"
    ''' <summary>When set, the remitter's data typed into ClienteGirosR (TextBox2, 4, 6, 5).</summary>
    Public Remitente As String()
    ''' <summary>The answer the print dialog gets.</summary>
    Public Impresora As DialogResult = DialogResult.OK
    ''' <summary>
    ''' Declared WithEvents so that the Handles clause on reloj_Tick binds to it. It is a Windows
    ''' Forms timer, so its ticks run on the UI thread and also fire while a modal dialog runs its
    ''' own message loop; that is how the dialogs below get answered. Escuchar creates and starts
    ''' it.
    ''' </summary>
    Private WithEvents reloj As Timer

    ''' <summary>A unique short text for the numbers users type.</summary>
    Public Function Nuevo(ByVal prefijo As String) As String
        ' Example: if Cod returns 1234, the result is the prefix, then "34", then four upper-case
        ' hex characters of a new GUID, such as "P34A1B2". The modulo keeps the text short, and
        ' the GUID part keeps two calls in one run from colliding.
        Return prefijo & (Cod("VENTAS", "CODVENTA") Mod 100).ToString & Guid.NewGuid.ToString("N").Substring(0, 4).ToUpper
    End Function

    ''' <summary>
    ''' Lists the PDFs the PDF printer has written for the current user, oldest first. Tests count
    ''' them before a sale and then wait for that count plus the number of copies expected.
    ''' </summary>
    Public Function Pdfs() As IO.FileInfo()
        Dim dir As New IO.DirectoryInfo("/var/spool/cups-pdf/" & Environment.UserName)
        ' A missing folder counts as zero PDFs rather than an error, so a test's "before" count is
        ' still a number.
        If Not dir.Exists Then Return New IO.FileInfo() {}
        Return dir.GetFiles("*.pdf").OrderBy(Function(x) x.LastWriteTime).ToArray
    End Function

    ''' <summary>The text of the printer's newest output once it holds cuantos PDFs (waits up to 20 s).</summary>
    Public Function TextoPdf(ByVal cuantos As Integer) As String
        ' There are at most 100 rounds of 200 ms, about 20 seconds in all. On timeout the function
        ' returns an empty string, so an assertion of Contains on the result fails instead of
        ' hanging.
        For i As Integer = 1 To 100
            Dim p = Pdfs()
            If p.Length >= cuantos Then
                ' Once the count is reached, a further half second passes before the newest file
                ' (the last one, since Pdfs sorts ascending) is read.
                Sesion.Esperar(500)
                ' pdftotext with "-layout" keeps the columns of the printed page, and "-" as the
                ' output path writes the text to standard output. That output is redirected here,
                ' which requires UseShellExecute to be False.
                Dim pr As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & p(p.Length - 1).FullName & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                ' Standard output is read to the end before WaitForExit. Waiting first could block
                ' for good if the output filled the pipe's buffer.
                Dim t As String = pr.StandardOutput.ReadToEnd
                pr.WaitForExit()
                Return t
            End If
            Sesion.Esperar(200)
        Next
        Return ""
    End Function

    ''' <summary>Sets a private field of a screen (what a click on a grid row leaves, say).</summary>
    Public Sub Campo(ByVal f As Object, ByVal nombre As String, ByVal valor As Object)
        ' Only instance fields that are not public are found. An unknown name makes GetField
        ' return Nothing, and SetValue then throws, which stops the test at the misspelt name.
        f.GetType().GetField(nombre, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, valor)
    End Sub

    ''' <summary>
    ''' Calls the screen's own "&lt;box&gt;_Validated" handler with no sender, as a loss of focus
    ''' would. A handler that reads its sender would see Nothing here.
    ''' </summary>
    Public Sub Validar(ByVal f As Object, ByVal caja As String)
        Llamar(f, caja & "_Validated", Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>Collects every text shown in a WinPopup of the form (and of the main window).</summary>
    Public Sub Escuchar(ByVal f As Form)
        ' Each screen starts with an empty list, so earlier screens' messages never satisfy a
        ' later Contains or Empty assertion.
        Popups.Clear()
        ' The form's own popup is read from its private "_WinPopup1" field. The null-conditional
        ' gives Nothing for a form without that field, and the main window's popup is always
        ' included.
        For Each w As Object In New Object() {f.GetType().GetField("_WinPopup1", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f), Stock.Principal.MDI.WinPopup1}
            ' Skips a form that has no popup field of its own.
            If w Is Nothing Then Continue For
            ' The text of a popup sits in the private label "_lblMensaje", so the message is read
            ' from that label's text.
            Dim l As Label = CType(w.GetType().GetField("_lblMensaje", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(w), Label)
            ' Cleared first: a message equal to the last one shown would raise no TextChanged.
            l.Text = ""
            ' Empty texts are ignored, so the clearing above and any popup that blanks its label
            ' add nothing to Popups.
            AddHandler l.TextChanged, Sub(s, e) If l.Text <> "" Then Popups.Add(l.Text)
        Next
        ' Only one timer is ever made; later calls to Escuchar just refill the label hooks.
        If reloj Is Nothing Then
            reloj = New Timer With {.Interval = 50}
            reloj.Start()
        End If
    End Sub

    ''' <summary>
    ''' Every 50 ms this answers the dialog that is blocking a test. It acts on the first visible
    ''' modal form in Application.OpenForms and leaves any others for later ticks.
    ''' </summary>
    Private Sub reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles reloj.Tick
        ' OpenForms includes the test's own screens, so non-visible and non-modal forms are passed
        ' over.
        For Each f As Form In Application.OpenForms
            If Not f.Visible OrElse Not f.Modal Then Continue For
            Select Case f.GetType().Name
                Case "ClienteGirosR", "ClienteGiros"
                    ' When a test has set Remitente, ClienteGirosR is filled in and saved through
                    ' its own button, so its checks run. Otherwise the dialog, or ClienteGiros, is
                    ' just closed with OK.
                    If Remitente IsNot Nothing AndAlso TypeOf f Is Stock.ClienteGirosR Then
                        Dim r = CType(f, Stock.ClienteGirosR)
                        ' The four values go to TextBox2, 4, 6 and 5 in the order of the Remitente
                        ' array.
                        r.TextBox2.Text = Remitente(0) : r.TextBox4.Text = Remitente(1) : r.TextBox6.Text = Remitente(2) : r.TextBox5.Text = Remitente(3)
                        r.cmdGrabar.PerformClick()
                    Else
                        ' Setting DialogResult on a modal form ends its ShowDialog with that
                        ' result.
                        f.DialogResult = DialogResult.OK
                    End If
                Case "existencias"
                    ' The grid's table is copied before Close, so the test still holds the rows
                    ' after the form and its data source are gone.
                    Existencias.Add(CType(CType(f, Stock.existencias).dGexistencia.DataSource, DataTable).Copy)
                    f.Close()
                Case "frmVencimiento"
                    ' Types the days and then clicks the accept button, the same way a user would.
                    CType(f, Stock.frmVencimiento).TextBox19.Text = Dias
                    CType(f, Stock.frmVencimiento).btAceptarVe.PerformClick()
                Case Else
                    ' Only the print dialog: this timer outlives the sale tests, and the save dialogs of later tests are theirs.
                    If f.GetType().FullName.Contains("Dialog") AndAlso Not f.Controls.OfType(Of Button)().Any(Function(b) b.Text = "Save" OrElse b.Text = "Open") Then f.DialogResult = Impresora
            End Select
            ' Stops after the first visible modal form, so at most one dialog is handled per tick.
            Exit For
        Next
    End Sub

    ''' <summary>
    ''' The data of one sale: a voucher type with the seller's range, a seller of branch 1, a
    ''' customer with its price list and two products with price and stock in branch 1.
    ''' </summary>
    Public Class Datos
        ''' <summary>
        ''' The user-facing numbers of the voucher type, seller, customer and price list, each made
        ''' by Nuevo. Tests type these into the screen's boxes.
        ''' </summary>
        Public Comprobante, Vendedor, Cliente, Lista As String
        ''' <summary>
        ''' The database codes of the same rows, used in SQL checks and updates.
        ''' </summary>
        Public CodComprobante, CodVendedor, CodCliente, CodLista As Long
        ''' <summary>The seller's last number: within the 7 digits of the range whatever codes other tests gave sellers.</summary>
        Public Ultimo As Long
        ''' <summary>
        ''' Kept in step by index: Productos(i) is the barcode typed on the screen, and
        ''' CodProductos(i) is the code queried in the tables.
        ''' </summary>
        Public Productos As New List(Of String), CodProductos As New List(Of Long)

        ''' <summary>
        ''' Builds the rows in dependency order: shared VAT and price-priority rows if missing, an
        ''' exchange rate, the voucher type and this machine's range, the seller and its ranges, the
        ''' price list, the customer on it, and then one product per price. Defaults are prices
        ''' 10.000 and 5.000, a stock of 10 and a credit limit of 0.
        ''' </summary>
        Public Sub New(Optional ByVal precios() As Decimal = Nothing, Optional ByVal existencia As Decimal = 10, Optional ByVal limite As Decimal = 0)
            Sesion.Iniciar()
            If precios Is Nothing Then precios = New Decimal() {10000, 5000}
            ' A priority-1 VAT row for company 1 is only added when none exists, so rows that
            ' tests share are not duplicated across runs.
            If CLng(Sesion.Consultar("SELECT COUNT(*) FROM IVA WHERE PRIORIDAD = 1 AND CODEMPRESA = 1")) = 0 Then
                Sql("INSERT INTO IVA (CODIVA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD, CODEMPRESA) VALUES (" & Cod("IVA", "CODIVA") & ", '" & Nuevo("I") & "', 'IVA 10', 10, 1.1, 1, 1)")
            End If
            ' The same holds for price priorities: at least one must exist for the PRECIO rows
            ' below to take one.
            If CLng(Sesion.Consultar("SELECT COUNT(*) FROM PRECIOPRIORIDAD WHERE CODEMPRESA = 1")) = 0 Then
                Sql("INSERT INTO PRECIOPRIORIDAD (CODPRIORIDAD, NUMPRIORIDAD, DESPRIORIDAD, ORDEN, CODEMPRESA) VALUES (" & Cod("PRECIOPRIORIDAD", "CODPRIORIDAD") & ", '1', 'NORMAL', 1, 1)")
            End If
            ' A rate for currency 2 is inserted on each construction; the sale screens read it for
            ' that currency.
            Sql("INSERT INTO COTIZACION (CODCOTIZACION, CODMONEDA, FECHAMOVIMIENTO, VENTA, COBRO, CODEMPRESA) VALUES (" & Cod("COTIZACION", "CODCOTIZACION") & ", 2, CONVERT(DATETIME, '01/01/2020', 103), 7000, 6900, 1)")
            ' The products take the highest-coded priority-1 VAT of company 1. This may be one
            ' that other data set up, not the row inserted above.
            Dim codIva As Long = CLng(Sesion.Consultar("SELECT MAX(CODIVA) FROM IVA WHERE PRIORIDAD = 1 AND CODEMPRESA = 1"))
            CodComprobante = Cod("TIPOCOMPROBANTE", "CODCOMPROBANTE") : Comprobante = Nuevo("T")
            Sql("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, VENTAS, CONTROLTIMBRADO, CODEMPRESA) VALUES (" & CodComprobante & ", '" & Comprobante & "', 'FACTURA PRUEBA', 1, 1, 1)")
            ' Binds the voucher type to this machine's IP on branch 1 with printer "PDF", so the
            ' screen run from this machine finds its numbering and prints to the PDF queue.
            Sql("INSERT INTO DETPC (CODEMPRESA, CODSUCURSAL, IP, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, IMPRESORA) VALUES (1, 1, '" & Stock.Principal.IpMaquina & "', " & CodComprobante & ", 1, 9999, 0, 'PDF')")
            ' Example: seller code 12 gives Ultimo 12.000, and the first sale is then number
            ' 12.001. The modulo keeps the largest start, 8.999.000, inside the range's 9.999.999,
            ' whatever the seller code.
            CodVendedor = Cod("VENDEDOR", "CODVENDEDOR") : Vendedor = Nuevo("V") : Ultimo = (CodVendedor Mod 9000) * 1000
            Sql("INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, CODSUCURSALPERTENECE, CODSUCURSALPRODUCTO, CODEMPRESA) VALUES (" & CodVendedor & ", '" & Vendedor & "', 'VENDEDOR " & Vendedor & "', 1, 1, 1)")
            ' The seller's range for this voucher type starts at Ultimo, with a stamp valid over a
            ' span that covers the sale dates used. Tests shorten that span to make a save fail.
            Sql("INSERT INTO RANGOVENDEDOR (CODVENDEDOR, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, PUNTOEXPEDISION, NROTIMBRADO, FECHAINICIOVALIDEZ, FECHAVALIDEZ, CODSUCURSAL, CODEMPRESA) VALUES (" & _
                CodVendedor & ", " & CodComprobante & ", 1, 9999999, " & Ultimo & ", '2', '12345678', CONVERT(DATETIME, '01/01/2020', 103), CONVERT(DATETIME, '31/12/2030', 103), 1, 1)")
            ' An active range for branch 1 and the same voucher type.
            Sql("INSERT INTO RANGOSACTIVOS (CODRANGO, CODSUCURSAL, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, NROTIMBRADO, FECHAINICIOVALIDEZ, FECHAVALIDEZ, ACTIVO, CODEMPRESA) VALUES (" & Cod("RANGOSACTIVOS", "CODRANGO") & ", 1, " & _
                CodComprobante & ", 0, 9999999, 0, '12345678', CONVERT(DATETIME, '01/01/2020', 103), CONVERT(DATETIME, '31/12/2030', 103), 1, 1)")
            CodLista = Cod("TIPOLISTA", "CODLISTA") : Lista = Nuevo("L")
            Sql("INSERT INTO TIPOLISTA (CODLISTA, NUMLISTA, DESLISTA, CODMONEDA, CODEMPRESA) VALUES (" & CodLista & ", '" & Lista & "', 'LISTA " & Lista & "', 1, 1)")
            CodCliente = Cod("CLIENTES", "CODCLIENTE") : Cliente = Nuevo("C")
            ' The customer uses the new list, so the prices below are the ones the sale finds. The
            ' limit is only checked where a test turns CONTROLLIMITE on.
            Sql("INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, APELLIDO, NOMBRE, RUC, CODLISTA, LIMCREDITO, DIASVENCIMIENTO, CODEMPRESA) VALUES (" & CodCliente & ", '" & Cliente & "', 'PEREZ', 'JUAN', '1234567-8', " & CodLista & ", " & limite & ", 30, 1)")
            For i As Integer = 0 To precios.Length - 1
                ' A fresh code and barcode are taken for each price given, so Productos.Count
                ' equals precios.Length.
                Dim cp As Long = Cod("PRODUCTOS", "CODPRODUCTO"), cb As String = Nuevo("P")
                Sql("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODLINEA, CODIVA, CODMONEDA, PRODUCTOACTIVO, ULTIMOCOSTO, COSTOPROMEDIO, ACTUALIZARSTOCK, CODEMPRESA) VALUES (" & _
                    cp & ", '" & cb & "', 'PRODUCTO " & cb & "', 9999, " & codIva & ", 1, 1, 100, 100, 1, 1)")
                ' Stock exists only in branch 1 unless a test adds more, so that figure is the one
                ' a sale reduces.
                Sql("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, CODEMPRESA) VALUES (" & cp & ", 1, " & existencia & ", 1)")
                ' The price is written with the invariant culture, so the SQL gets a "." decimal
                ' point whatever the machine's culture. The price priority chosen is the lowest
                ' ORDEN, then the lowest code.
                Sql("INSERT INTO PRECIO (CODPRECIO, CODPRODUCTO, CODLISTA, CODMONEDA, CODPRIORIDAD, CODSUCURSAL, PRECIOVENTA, CODEMPRESA) VALUES (" & Cod("PRECIO", "CODPRECIO") & ", " & cp & ", " & CodLista & ", 1, " & _
                    "(SELECT TOP 1 CODPRIORIDAD FROM PRECIOPRIORIDAD WHERE CODEMPRESA = 1 ORDER BY ORDEN, CODPRIORIDAD), 1, " & precios(i).ToString(Globalization.CultureInfo.InvariantCulture) & ", 1)")
                Productos.Add(cb) : CodProductos.Add(cp)
            Next
        End Sub
    End Class

    ''' <summary>Starts a sale on Ventas: new, voucher type, seller and customer.</summary>
    Public Function Empezar(ByVal d As Datos, Optional ByVal credito As Boolean = False) As Stock.Ventas
        ' Opens the screen through Sesion and hooks its popups before the first click, so messages
        ' shown from New onward are caught.
        Dim f = Sesion.Abrir(Of Stock.Ventas)()
        Escuchar(f)
        f.cmdNuevo.PerformClick()
        ' Credit is chosen before the voucher type, seller and customer are validated, so those
        ' handlers see the credit mode.
        If credito Then f.RadioButton2.Checked = True
        ' The order is voucher type, seller, then customer, each validated right after it is
        ' typed, as tabbing through the boxes would.
        f.TextBox3.Text = d.Comprobante : Validar(f, "TextBox3")
        f.TextBox7.Text = d.Vendedor : Validar(f, "TextBox7")
        f.TextBox2.Text = d.Cliente : Validar(f, "TextBox2")
        ' If the screen left TxtMoneda2 at zero after the customer, it is set to 1 so the sale's
        ' amounts are not multiplied by zero.
        If Val(f.TxtMoneda2.Text) = 0 Then f.TxtMoneda2.Text = "1"
        Return f
    End Function

    ''' <summary>One line: the product's code, then the quantity, as typed.</summary>
    Public Sub Linea(ByVal f As Stock.Ventas, ByVal producto As String, ByVal cantidad As Decimal)
        ' Each box is validated right after it is typed, so the product is known before its
        ' quantity is checked.
        f.TextBox9.Text = producto : Validar(f, "TextBox9")
        f.TxtMoneda3.Text = cantidad.ToString : Validar(f, "TxtMoneda3")
        ' The screen adds the typed line to the grid when txtFocus gets focus with the text
        ' "linea". That handler is called directly here, in place of a focus change.
        f.txtFocus.Text = "linea"
        Llamar(f, "txtFocus_GotFocus", Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>A saved cash sale of d (2 of the first product and 1 of the second): its CODVENTA.</summary>
    Public Function Grabada(ByVal d As Datos) As Long
        ' Saves 2 × 10.000 + 5.000 with the default prices, and only one line if d has a single
        ' product.
        Dim f = Empezar(d)
        Linea(f, d.Productos(0), 2)
        If d.Productos.Count > 1 Then Linea(f, d.Productos(1), 1)
        ' The question asked while saving is answered No. The default answer, OK, is put back
        ' afterwards so later screens are not affected.
        Sesion.Responder(DialogResult.No)
        Dim cod As Long = Cobrar(f)
        Sesion.Responder(DialogResult.OK)
        f.Close()
        Return cod
    End Function

    ''' <summary>Pays the whole sale in cash (the forms of payment panel) and saves it.</summary>
    Public Function Cobrar(ByVal f As Stock.Ventas) As Long
        ' Opens the forms-of-payment panel. EFE and "1" are then validated in turn, and
        ' TxtMoneda29 is set to 1 if it was left at zero.
        Llamar(f, "cmdCobro_Click", Nothing, EventArgs.Empty)
        f.TextBox23.Text = "EFE" : Validar(f, "TextBox23")
        f.TextBox24.Text = "1" : Validar(f, "TextBox24")
        If Val(f.TxtMoneda29.Text) = 0 Then f.TxtMoneda29.Text = "1"
        ' Accepting with no amount typed lets the screen fill in the amount itself; the first test
        ' checks afterwards that the cash rows add up to the sale's total.
        Llamar(f, "cmdAceptaFormaCobro_Click", Nothing, EventArgs.Empty)
        Llamar(f, "cmdSalirFormaCobro_Click", Nothing, EventArgs.Empty)
        ' The save goes through the real button, then Sesion.Esperar lets its follow-up windows
        ' and printing run before the code is read.
        f.cmdGrabar.PerformClick()
        Sesion.Esperar()
        ' Val gives 0 when the save left no number in TextBox1, so callers can tell a refused save
        ' from a saved one.
        Return CLng(Val(f.TextBox1.Text))
    End Function
End Module

''' <summary>
''' The tests of the sale screen and the screens it opens. Each test builds its own data with
''' Venta.Datos and resets any shared answer or flag it changes in a Finally block.
''' </summary>
Public Class VentasTests
    ''' <summary>
    ''' 2 × 10.000 + 5.000 is 25.000, and the expected 27.500 is a tenth more. The stock of 10 falls
    ''' to 8 after 2 units are sold. The printed report's title and the wait for three new PDFs
    ''' check that three copies are printed.
    ''' </summary>
    <Fact>
    Public Sub Venta_ContadoDosProductosGrabaDescuentaStockCobraEImprime()
        Dim d As New Venta.Datos
        Dim f = Venta.Empezar(d)
        Venta.Linea(f, d.Productos(0), 2)
        Venta.Linea(f, d.Productos(1), 1)
        Assert.Equal("27.500", f.TxtMoneda12.Text)
        Dim pdfs As Integer = Venta.Pdfs().Length
        Dim cod = Venta.Cobrar(f)
        Assert.Contains("Registro grabado correctamente", Venta.Popups)
        Assert.Equal(2L, CLng(Sesion.Consultar("SELECT COUNT(*) FROM VENTASDETALLE WHERE CODVENTA = " & cod)))
        Assert.Equal(27500D, CDec(Sesion.Consultar("SELECT TOTALVENTA FROM VENTAS WHERE CODVENTA = " & cod)))
        ' With Ultimo 12.000 the number is "002" then "0012001", and the stored NUMVENTA has "001"
        ' in front of that.
        Dim numero As String = "002" & (d.Ultimo + 1).ToString("0000000")
        Assert.Equal("001" & numero, CStr(Sesion.Consultar("SELECT NUMVENTA FROM VENTAS WHERE CODVENTA = " & cod)))
        Assert.Equal(8D, CDec(Sesion.Consultar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & d.CodProductos(0))))
        Assert.Equal(27500D, CDec(Sesion.Consultar("SELECT SUM(F.IMPORTE) FROM CAJAFORMACOBRO F, CAJAFACTURASCOBRADAS C WHERE F.CODINGRESO = C.CODINGRESO AND C.CODVENTA = " & cod)))
        ' The assertions read what the report was last given, Principal.reporte's DataSource,
        ' rather than the PDF's layout.
        Dim impreso As DataSet = CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource
        Assert.Equal("T R I P L I C A D O", impreso.Tables("Factura").Rows(0)("TITULO"))
        Assert.Equal(2, impreso.Tables("Detalle").Rows.Count)
        Assert.Equal(1L, CLng(Sesion.Consultar("SELECT ESTADOIMPRESION FROM VENTAS WHERE CODVENTA = " & cod)))
        Assert.Contains(numero, Venta.TextoPdf(pdfs + 3))
        f.Close()
    End Sub

    ' The print dialog cancelled after the sale is saved, and the printer question not answered OK:
    ' the sale is not printed.
    <Fact>
    Public Sub Venta_ImpresoraCanceladaNoImprime()
        ' Impresora and the answer are both restored in Finally; otherwise every later test's
        ' print dialog would be cancelled.
        Dim d As New Venta.Datos
        Dim f = Venta.Empezar(d)
        Try
            Venta.Linea(f, d.Productos(0), 1)
            Venta.Impresora = DialogResult.Cancel
            Sesion.Responder(DialogResult.Yes)
            Venta.Cobrar(f)
            Assert.Contains("Comprobante no impreso", Venta.Popups)
            Assert.DoesNotContain("Imprimiendo Comprobante", Venta.Popups)
        Finally
            Venta.Impresora = DialogResult.OK
            Sesion.Responder(DialogResult.OK)
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' A promotion of 3 units of a subcategory at 10 % holds on 2 + 1 units; deleting the 1 drops it:
    ' the line left and the third product's keep their VAT, and the sale is saved with it.
    <Fact>
    Public Sub Venta_BorrarUnaLineaDeLaPromocionDejaLasDemasConSuIva()
        Dim d As New Venta.Datos(New Decimal() {10000, 5000, 2000})
        ' The subcategory is derived from the product code, so it is unique to this test's
        ' promotion.
        Dim subcat = 900000 + d.CodProductos(0)
        Sql("UPDATE PRODUCTOS SET CODSUBCATEGORIA = " & subcat & " WHERE CODPRODUCTO IN (" & d.CodProductos(0) & ", " & d.CodProductos(1) & ")",
            "INSERT INTO PROMOCIONES (CODPROMOCION, CODSUBCATEGORIA, CODSUCURSAL, CODTIPOCLIENTE, FECHADESDE, FECHAHASTA, CANTIDADPRO, PORCENTAJEDESCUENTO, CODEMPRESA) VALUES (" &
            Cod("PROMOCIONES", "CODPROMOCION") & ", " & subcat & ", 1, 0, CONVERT(DATETIME, '01/01/2020', 103), CONVERT(DATETIME, '31/12/2030', 103), 3, 10, 1)")
        Dim f = Venta.Empezar(d)
        Try
            Venta.Linea(f, d.Productos(0), 2)
            Venta.Linea(f, d.Productos(1), 1)
            Venta.Linea(f, d.Productos(2), 1)
            Dim det = CType(f.dgDetalle.DataSource, DataTable)
            ' 2 × 10.000 less the promotion's 10 % is 18.000, and a tenth of that is 1.800.
            Assert.Equal(1800D, CDec(det.Rows(0)("Iva")))
            ' A click on the second line, then Borrar and Yes.
            Dim celda = f.dgDetalle.GetCellBounds(1, 0)
            ' The mouse-up at a point inside row 1, column 0 selects the second line, as a user's
            ' click would.
            Llamar(f, "dgDetalle_MouseUp", f.dgDetalle, New MouseEventArgs(MouseButtons.Left, 1, celda.X + 2, celda.Y + 2, 0))
            Sesion.Responder(DialogResult.Yes)
            Llamar(f, "Borrar2_Click")
            ' Without the 10 %, the lines left carry VAT of 20.000 / 10 = 2.000 and 2.000 / 10 =
            ' 200. The sale's TOTALIVA then adds them up to 2.200.
            Assert.Equal(New Decimal() {2000, 200}, det.Rows.Cast(Of DataRow).Select(Function(r) Math.Round(CDec(r("Iva")), 2)))
            Sesion.Responder(DialogResult.No)
            Assert.Equal(2200D, Sesion.Valor("SELECT TOTALIVA FROM VENTAS WHERE CODVENTA = " & Venta.Cobrar(f)))
        Finally
            Sesion.Responder(DialogResult.OK)
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' The list's price in the sale's currency and priority (10.000) is followed by one in dollars:
    ' the current list price stays the first, not the dollar row converted.
    <Fact>
    Public Sub Venta_PrecioActualDeLaListaEsElDeLaPrimeraPrioridad()
        Dim d As New Venta.Datos(New Decimal() {10000})
        ' Copies the product's price row into currency 2, at a price of 2, on the same list and
        ' priority.
        Sql("INSERT INTO PRECIO (CODPRECIO, CODPRODUCTO, CODLISTA, CODMONEDA, CODPRIORIDAD, CODSUCURSAL, PRECIOVENTA, CODEMPRESA) SELECT " & Cod("PRECIO", "CODPRECIO") & ", CODPRODUCTO, CODLISTA, 2, CODPRIORIDAD, 1, 2, 1 FROM PRECIO WHERE CODPRODUCTO = " & d.CodProductos(0))
        Dim f = Venta.Empezar(d)
        Try
            ' Called directly; the price the screen picks is read from its private field.
            f.SugerirPrecioActual(d.CodProductos(0), d.CodLista)
            Assert.Equal(10000D, CDec(f.GetType().GetField("precioventalistaActual", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' A line with a promotion that gives a bonus product is changed to another product: the bonus line
    ' left without its main product goes, and the line after it stays.
    <Fact>
    Public Sub Venta_LineaConBonificacionCambiadaDeProductoQuitaLaBonificacion()
        Dim d As New Venta.Datos(New Decimal() {10000, 5000, 2000})
        ' The promotion gives one unit of the second product for each unit of the first, up to
        ' 100.
        Sql("UPDATE PRODUCTOS SET CODSUBCATEGORIA = " & 900000 + d.CodProductos(0) & " WHERE CODPRODUCTO = " & d.CodProductos(0),
            "INSERT INTO PROMOCIONES (CODPROMOCION, CODPRODUCTO, CODSUCURSAL, CODTIPOCLIENTE, FECHADESDE, FECHAHASTA, CODPRODUCTOREF, CANTIDADPRO, CANTIDADBON, CANTIDADLIMITE, CODEMPRESA) VALUES (" &
            Cod("PROMOCIONES", "CODPROMOCION") & ", " & d.CodProductos(0) & ", 1, 0, CONVERT(DATETIME, '01/01/2020', 103), CONVERT(DATETIME, '31/12/2030', 103), " & d.CodProductos(1) & ", 1, 1, 100, 1)")
        Dim f = Venta.Empezar(d)
        Try
            Venta.Linea(f, d.Productos(0), 1)
            Venta.Linea(f, d.Productos(2), 1)
            Dim det = CType(f.dgDetalle.DataSource, DataTable)
            ' The bonus line is placed right after its main product, so with the third product
            ' added it is row 1 of 3.
            Assert.Equal(d.CodProductos(0), CLng(det.Rows(1)("CodProductoPromocion")))
            ' What a click on the first line leaves.
            Venta.Campo(f, "Linea", 1)
            Llamar(f, "CargarLinea")
            Venta.Linea(f, d.Productos(2), 2)
            ' Of three rows, two are left, both of the third product: the changed line and the one
            ' typed after it. The bonus row is removed.
            Assert.Equal(New Long() {d.CodProductos(2), d.CodProductos(2)}, det.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("CodProducto"))))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' The quantity of a line with a promotion's discount is changed: the discount goes to that line, the first keeps its amounts.
    <Fact>
    Public Sub Venta_LineaConDescuentoModificadaLoDejaEnEsaLinea()
        Dim d As New Venta.Datos
        ' The promotion gives 10 % off from 1 unit of the second product only.
        Sql("UPDATE PRODUCTOS SET CODSUBCATEGORIA = " & 900000 + d.CodProductos(1) & " WHERE CODPRODUCTO = " & d.CodProductos(1),
            "INSERT INTO PROMOCIONES (CODPROMOCION, CODPRODUCTO, CODSUCURSAL, CODTIPOCLIENTE, FECHADESDE, FECHAHASTA, CANTIDADPRO, PORCENTAJEDESCUENTO, CODEMPRESA) VALUES (" &
            Cod("PROMOCIONES", "CODPROMOCION") & ", " & d.CodProductos(1) & ", 1, 0, CONVERT(DATETIME, '01/01/2020', 103), CONVERT(DATETIME, '31/12/2030', 103), 1, 10, 1)")
        Dim f = Venta.Empezar(d)
        Try
            Venta.Linea(f, d.Productos(0), 1)
            Venta.Linea(f, d.Productos(1), 1)
            Dim det = CType(f.dgDetalle.DataSource, DataTable)
            ' Selects the second line, the one with the discount, before it is reloaded and typed
            ' with 3 units.
            Venta.Campo(f, "Linea", 2)
            Llamar(f, "CargarLinea")
            Venta.Linea(f, d.Productos(1), 3)
            ' The first line keeps 11.000 taxed and 1.000 of VAT. The second has 3 × 5.000 =
            ' 15.000, less 10 % is 13.500, and its VAT is 1.350.
            Assert.Equal(New Decimal() {11000, 1000, 10, 1350}, New Decimal() {CDec(det.Rows(0)("Gravada")), Math.Round(CDec(det.Rows(0)("Iva")), 2), CDec(det.Rows(1)("PorDesc")), Math.Round(CDec(det.Rows(1)("Iva")), 2)})
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' The sale shown after a deletion is a voided one: it stays, as nobody was asked about it.
    <Fact>
    Public Sub Venta_EliminadaNoBorraLaAnuladaQueSeMuestraDespues()
        Dim d As New Venta.Datos
        ' The voided sale takes a code below every existing one (0 on an empty table), and the one
        ' to delete takes the next code. cmdUltimo therefore shows the one to delete, and the
        ' voided one is the sale shown after it.
        Dim anulada = CLng(Sesion.Consultar("SELECT ISNULL(MIN(CODVENTA), 1) - 1 FROM VENTAS")), borrada = Cod("VENTAS", "CODVENTA")
        ' Each pair holds a code and its ESTADO: 1 for the voided sale and 0 for the one deleted.
        For Each v In New Long()() {New Long() {anulada, 1}, New Long() {borrada, 0}}
            Sql("INSERT INTO VENTAS (CODVENTA, NUMVENTA, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODMONEDA, FECHAVENTA, MODALIDADPAGO, ESTADO, CODEMPRESA) VALUES (" &
                v(0) & ", 'E" & v(0) & "', " & d.CodComprobante & ", 1, " & d.CodCliente & ", " & d.CodVendedor & ", 1, GETDATE(), 1, " & v(1) & ", 1)")
        Next
        Dim f = Sesion.Abrir(Of Stock.Ventas)()
        Try
            f.cmdUltimo.PerformClick()
            Assert.Equal(CStr(borrada), f.TextBox1.Text)
            Sesion.Responder(DialogResult.Yes)
            f.cmdEliminar.PerformClick()
            Assert.Equal(0, Contar("VENTAS WHERE CODVENTA = " & borrada))
            Assert.Equal(1, Contar("VENTAS WHERE CODVENTA = " & anulada))
        Finally
            Sesion.Responder(DialogResult.OK)
            ' The voided row is removed here, since no Datos code owns it.
            Sql("DELETE FROM VENTAS WHERE CODVENTA = " & anulada)
            f.Close()
            f.Dispose()
        End Try
    End Sub
    <Fact>
    Public Sub Existencias_F7MuestraElStockDelProductoPorSucursal()
        ' Branch 1 gets 8 units; the new depot below gets 5.
        Dim d As New Venta.Datos(New Decimal() {1000}, 8)
        Dim suc As Long = Cod("SUCURSAL", "CODSUCURSAL")
        Sql("INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODEMPRESA) VALUES (" & suc & ", '" & Venta.Nuevo("S") & "', 'DEPOSITO " & suc & "', 1)")
        Sql("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, CODEMPRESA) VALUES (" & d.CodProductos(0) & ", " & suc & ", 5, 1)")
        Dim f = Venta.Empezar(d)
        f.TextBox9.Text = d.Productos(0) : Venta.Validar(f, "TextBox9")
        ' Cleared so that Single finds exactly the table the timer copied from this F7.
        Venta.Existencias.Clear()
        Llamar(f, "Opciones", f, New KeyEventArgs(Keys.F7))
        Dim t As DataTable = Venta.Existencias.Single
        ' The rows are branch 1, the new depot, and a "Disponible" row with the total, 8 + 5 = 13.
        Assert.Equal(3, t.Rows.Count)
        Assert.Equal("DEPOSITO " & suc, t.Rows(1)("Dessucursal"))
        Assert.Equal("Disponible", t.Rows(2)("Dessucursal"))
        Assert.Equal(13D, CDec(t.Rows(2)("Cantidad")))
        f.Close()
    End Sub

    ''' <summary>
    ''' Two lots are inserted, the later-expiring one first. The screen lists lot L1 first, and the
    ''' second row holds the other lot's 4 units.
    ''' </summary>
    <Fact>
    Public Sub VerificarVencimientos_ListaLosLotesPorVencimiento()
        Dim d As New Venta.Datos(New Decimal() {1000})
        Sql("INSERT INTO PRODUCTOSUCURSALVENCIMIENTO (CODPRODUCTO, CODSUCURSAL, FECHAVCTO, LOTE, CANTIDAD, CODEMPRESA) VALUES (" & d.CodProductos(0) & ", 1, CONVERT(DATETIME, '30/06/2031', 103), 'L2', 4, 1)")
        Sql("INSERT INTO PRODUCTOSUCURSALVENCIMIENTO (CODPRODUCTO, CODSUCURSAL, FECHAVCTO, LOTE, CANTIDAD, CODEMPRESA) VALUES (" & d.CodProductos(0) & ", 1, CONVERT(DATETIME, '31/01/2031', 103), 'L1', 6, 1)")
        Dim f = Sesion.Abrir(Of Stock.VerificarVencimientos)()
        Dim t As DataTable = CType(f.dGexistencia.DataSource, DataTable)
        Dim mias = t.Select("CODPRODUCTO = " & d.CodProductos(0))
        Assert.Equal(2, mias.Length)
        Assert.Contains("VENCE 31/01/2031 - LOTE L1", CStr(mias(0)("Dessucursal")))
        Assert.Equal(4D, CDec(mias(1)("Cantidad")))
        f.Close()
    End Sub

    ''' <summary>
    ''' 3 × 100.000 = 300.000 plus a tenth is 330.000 owed in instalments, within the limit of
    ''' 1.000.000. F11 opens frmVencimiento, which the timer answers with Dias.
    ''' </summary>
    <Fact>
    Public Sub Venta_CreditoGeneraCuotasConElVencimientoDeFrmVencimiento()
        Dim d As New Venta.Datos(New Decimal() {100000}, limite:=1000000)
        Dim f = Venta.Empezar(d, credito:=True)
        Venta.Linea(f, d.Productos(0), 3)
        Venta.Dias = "45"
        Llamar(f, "Opciones", f, New KeyEventArgs(Keys.F11))
        Assert.Equal(CDate(f.Fecha1.FechaCadena).AddDays(45), CDate(f.TextBox22.Text))
        f.cmdGrabar.PerformClick()
        ' btAceptar is clicked after Grabar, and the popups collected so far are the assertion's
        ' message if nothing was saved.
        f.btAceptar.PerformClick()
        Sesion.Esperar()
        Dim cod As Long = CLng(Val(f.TextBox1.Text))
        Assert.True(cod > 0, String.Join(" | ", Venta.Popups))
        Assert.Equal(1L, CLng(Sesion.Consultar("SELECT MODALIDADPAGO FROM VENTAS WHERE CODVENTA = " & cod)))
        Assert.Equal(330000D, CDec(Sesion.Consultar("SELECT SUM(SALDOCUOTA) FROM FACTURACOBRAR WHERE CODVENTA = " & cod)))
        ' A credit sale writes no cash receipts.
        Assert.Equal(0L, CLng(Sesion.Consultar("SELECT COUNT(*) FROM CAJAFACTURASCOBRADAS WHERE CODVENTA = " & cod)))
        f.Close()
    End Sub

    <Fact>
    Public Sub Venta_CreditoSobreElLimiteNoSeGraba()
        ' One unit of 100.000 is above the limit of 50.000.
        Dim d As New Venta.Datos(New Decimal() {100000}, limite:=50000)
        Dim f = Venta.Empezar(d, credito:=True)
        Venta.Linea(f, d.Productos(0), 1)
        ' The limit is only enforced while CONTROLLIMITE is 1, and it is reset even if the save
        ' throws.
        Stock.Principal.CONTROLLIMITE = 1
        Try
            f.cmdGrabar.PerformClick()
        Finally
            Stock.Principal.CONTROLLIMITE = 0
        End Try
        Assert.Contains("Este cliente supera su límite de crédito definido", Venta.Popups)
        Assert.Equal(0L, CLng(Sesion.Consultar("SELECT COUNT(*) FROM VENTAS WHERE CODCLIENTE = " & d.CodCliente)))
        f.Close()
    End Sub

    <Fact>
    Public Sub Venta_SinVendedorOSinLineasNoSeGraba()
        ' Grabar is first tried with no lines. Then a line is added and the seller box is emptied
        ' without validation, and each attempt must leave no VENTAS row for the customer.
        Dim d As New Venta.Datos
        Dim f = Venta.Empezar(d)
        f.cmdGrabar.PerformClick()
        Assert.Contains("no contiene lineas de Detalle", String.Join(" | ", Venta.Popups))
        Venta.Linea(f, d.Productos(0), 1)
        f.TextBox7.Text = ""
        f.cmdGrabar.PerformClick()
        Assert.Contains("Ingrese un Vendedor", Venta.Popups)
        Assert.Equal(0L, CLng(Sesion.Consultar("SELECT COUNT(*) FROM VENTAS WHERE CODCLIENTE = " & d.CodCliente)))
        f.Close()
    End Sub

    ' The seller's stamp ended before the sale's date, then the seller changed to one without a range
    ' for the voucher type: each save is refused and nothing is saved.
    <Fact>
    Public Sub Venta_TimbradoVencidoOVendedorSinRangoNoSeGraba()
        Dim d As New Venta.Datos
        Dim f = Venta.Empezar(d)
        Try
            Venta.Linea(f, d.Productos(0), 1)
            ' Moves the end of the seller's stamp to a date before today, after the line is typed
            ' but before payment.
            Sql("UPDATE RANGOVENDEDOR SET FECHAVALIDEZ = CONVERT(DATETIME, '01/01/2021', 103) WHERE CODVENDEDOR = " & d.CodVendedor)
            Venta.Cobrar(f)
            Assert.Contains("El timbrado del comprobante ya vencio", Venta.Popups)
            Assert.Equal(0L, CLng(Sesion.Consultar("SELECT COUNT(*) FROM VENTAS WHERE CODCLIENTE = " & d.CodCliente)))
            Dim otro As Long = Cod("VENDEDOR", "CODVENDEDOR")
            ' The new seller has no RANGOVENDEDOR row, so it has no range for this voucher type.
            Sql("INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, CODSUCURSALPERTENECE, CODSUCURSALPRODUCTO, CODEMPRESA) VALUES (" & otro & ", 'W" & otro & "', 'SIN RANGO', 1, 1, 1)")
            f.TextBox7.Text = "W" & otro : Venta.Validar(f, "TextBox7")
            f.cmdGrabar.PerformClick()
            Assert.Contains("El comprobante de este vendedor no tiene fecha de validez", Venta.Popups)
            Assert.Equal(0L, CLng(Sesion.Consultar("SELECT COUNT(*) FROM VENTAS WHERE CODCLIENTE = " & d.CodCliente)))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' The sale's date moved past the end of the seller's stamp voids its number; put back inside the
    ' stamp, the sale is not saved without one.
    <Fact>
    Public Sub Venta_FechaDevueltaAlTimbradoSinNumeroNoSeGraba()
        Dim d As New Venta.Datos
        Dim f = Venta.Empezar(d)
        Try
            Venta.Linea(f, d.Productos(0), 1)
            ' Formatted as dd/MM/yyyy to match the 103 style in the CONVERT below and the text of
            ' Fecha1.
            Dim ayer As String = Today.AddDays(-1).ToString("dd/MM/yyyy")
            Sql("UPDATE RANGOVENDEDOR SET FECHAVALIDEZ = CONVERT(DATETIME, '" & ayer & "', 103) WHERE CODVENDEDOR = " & d.CodVendedor)
            ' Revalidating today's date after the stamp ended leaves Label61 empty.
            Venta.Validar(f, "Fecha1")
            Assert.Equal("", f.Label61.Text)
            ' Moving the date back inside the stamp does not fill Label61 again, and the save then
            ' asks for the number.
            f.Fecha1.Text = ayer : Venta.Validar(f, "Fecha1")
            Venta.Cobrar(f)
            Assert.Contains("Debe ingresar el numero", Venta.Popups)
            Assert.Equal(0L, CLng(Sesion.Consultar("SELECT COUNT(*) FROM VENTAS WHERE CODCLIENTE = " & d.CodCliente)))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Venta_SinStockAvisaYNoAgregaLaLinea()
        ' Only 2 in stock, so a line of 5 is refused.
        Dim d As New Venta.Datos(New Decimal() {1000}, 2)
        Dim f = Venta.Empezar(d)
        Venta.Linea(f, d.Productos(0), 5)
        Assert.Contains("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!", Venta.Popups)
        f.Close()
    End Sub

    ' A price priority without start date is refused on a sale dated after its end date, and taken
    ' on one dated before it: the dates are compared as dates, not as dd/mm/yyyy text.
    <Fact>
    Public Sub Venta_PrioridadSinFechaDesdeYVencidaSeRechaza()
        Dim d As New Venta.Datos
        ' Both priorities have ESTADO 0 and a high ORDEN, and only an end date. The first ends
        ' before the sale's date and the second after it.
        Dim vencida = Venta.Nuevo("R"), vigente = Venta.Nuevo("R")
        For Each p In New String()() {New String() {vencida, "20/11/2026"}, New String() {vigente, "10/01/2027"}}
            Sql("INSERT INTO PRECIOPRIORIDAD (CODPRIORIDAD, NUMPRIORIDAD, DESPRIORIDAD, ORDEN, ESTADO, FECHAHASTA, CODEMPRESA) VALUES (" & Cod("PRECIOPRIORIDAD", "CODPRIORIDAD") & ", '" & p(0) & "', 'PRIORIDAD', 99, 0, CONVERT(DATETIME, '" & p(1) & "', 103), 1)")
        Next
        Dim f = Venta.Empezar(d)
        Try
            ' As dd/mm/yyyy text, the first end date begins "20" and sorts after the sale's "15",
            ' and the second begins "10" and sorts before it. A text comparison would therefore
            ' take the expired one and refuse the valid one.
            f.Fecha1.Text = "15/12/2026"
            f.TextBox9.Text = d.Productos(0) : Venta.Validar(f, "TextBox9")
            f.TextBox43.Text = vencida : Venta.Validar(f, "TextBox43")
            Assert.Contains("Prioridad fuera del rango de fecha..", Venta.Popups)
            Assert.NotEqual(vencida, f.TextBox43.Text)
            Venta.Popups.Clear()
            f.TextBox43.Text = vigente : Venta.Validar(f, "TextBox43")
            Assert.DoesNotContain("Prioridad fuera del rango de fecha..", Venta.Popups)
            Assert.Equal(vigente, f.TextBox43.Text)
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' With only two of the four remitter boxes filled, Grabar shows a message and leaves
    ''' DialogResult at None. Once all four are filled, the dialog ends with OK.
    ''' </summary>
    <Fact>
    Public Sub ClienteGirosR_PideTodosLosDatosDelRemitente()
        Dim f = Sesion.Abrir(Of Stock.ClienteGirosR)()
        Venta.Escuchar(f)
        f.TextBox2.Text = "MARIA LOPEZ"
        f.TextBox4.Text = "1234567"
        f.cmdGrabar.PerformClick()
        Assert.Contains("Ingrese Nº de Celular", Venta.Popups)
        Assert.Equal(DialogResult.None, f.DialogResult)
        f.TextBox6.Text = "0981111111"
        f.TextBox5.Text = "ASUNCION"
        f.cmdGrabar.PerformClick()
        Assert.Equal(DialogResult.OK, f.DialogResult)
        f.Close()
    End Sub
    ' Mode 3 (Giros) takes only GIRC/RC vouchers. A saved GIRC sale shows its transaction's
    ' reference (TextBox18), then its receipt asks for the remitter through ClienteGirosR and prints.
    <Fact>
    Public Sub VentaGiros_SoloGIRCYElReciboPideElRemitente()
        Dim d As New Venta.Datos(New Decimal() {50000})
        ' A Tag of "3" is the mode the screen is created in. The form is created and shown
        ' directly so that the tag is set before it loads.
        Dim f As New Stock.Ventas With {.Tag = "3"}
        Try
            f.Show() : Sesion.Esperar()
            Venta.Escuchar(f)
            f.cmdNuevo.PerformClick()
            f.TextBox3.Text = d.Comprobante : Venta.Validar(f, "TextBox3")
            ' This check reads Sesion.Mensajes, the message windows Sesion answers, not a
            ' WinPopup. The refused voucher type is also cleared from its box.
            Assert.Contains(Sesion.Mensajes, Function(m) m.StartsWith("El tipo de comprobante debe ser GIRC o RC"))
            Assert.Equal("", f.TextBox3.Text)
            ' Renames the test's voucher type to GIRC so that the mode-3 check accepts it.
            Sql("UPDATE TIPOCOMPROBANTE SET NUMTIPOCOMPRO = 'GIRC' WHERE CODCOMPROBANTE = " & d.CodComprobante)
            f.TextBox3.Text = "GIRC" : Venta.Validar(f, "TextBox3")
            f.TextBox7.Text = d.Vendedor : Venta.Validar(f, "TextBox7")
            f.TextBox2.Text = d.Cliente : Venta.Validar(f, "TextBox2")
            If Val(f.TxtMoneda2.Text) = 0 Then f.TxtMoneda2.Text = "1"
            Venta.Linea(f, d.Productos(0), 1)
            f.TextBox18.Text = "778899"
            Dim pdfs As Integer = Venta.Pdfs().Length
            ' Setting this makes the timer fill in and save ClienteGirosR when the receipt asks
            ' for it. It is reset in Finally, so later remitter dialogs are just closed with OK.
            Venta.Remitente = New String() {"ANA GOMEZ", "4567890", "0981222333", "MCAL LOPEZ 100"}
            Dim cod = Venta.Cobrar(f)
            Assert.Equal("778899", CStr(Sesion.Consultar("SELECT DIRENVIO FROM VENTAS WHERE CODVENTA = " & cod)))
            Dim lineas = CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource.Tables("Ticket")
            Assert.Contains(lineas.Rows.Cast(Of DataRow), Function(r) CStr(r("LINEA")) = "REMITENTE: ANA GOMEZ 4567890 0981222333 MCAL LOPEZ 100")
            Assert.Contains("REMITENTE: ANA GOMEZ 4567890", Venta.TextoPdf(pdfs + 1))
        Finally
            Venta.Remitente = Nothing
            f.Close() : f.Dispose()
        End Try
    End Sub

    ' A client with no shipping address (DIRENVIO NULL) leaves TextBox18 empty, so a GIRC sale of
    ' mode 3 asks the transaction's reference, stores it as the sale's DIRENVIO and prints it.
    <Fact>
    Public Sub VentaGiros_ClienteSinDireccionPideLaReferenciaYLaImprime()
        Dim d As New Venta.Datos(New Decimal() {50000})
        ' Any earlier voucher type named GIRC is renamed to "G" plus its code, so "GIRC" finds
        ' only this test's type. The Finally block gives the test's type back its own number.
        Sql("UPDATE TIPOCOMPROBANTE SET NUMTIPOCOMPRO = 'G' + CAST(CODCOMPROBANTE AS VARCHAR(10)) WHERE NUMTIPOCOMPRO = 'GIRC'", _
            "UPDATE TIPOCOMPROBANTE SET NUMTIPOCOMPRO = 'GIRC' WHERE CODCOMPROBANTE = " & d.CodComprobante)
        Dim f As New Stock.Ventas With {.Tag = "3"}
        Try
            f.Show() : Sesion.Esperar()
            Venta.Escuchar(f)
            f.cmdNuevo.PerformClick()
            f.TextBox3.Text = "GIRC" : Venta.Validar(f, "TextBox3")
            f.TextBox7.Text = d.Vendedor : Venta.Validar(f, "TextBox7")
            f.TextBox2.Text = d.Cliente : Venta.Validar(f, "TextBox2")
            Assert.Equal("", f.TextBox18.Text)
            If Val(f.TxtMoneda2.Text) = 0 Then f.TxtMoneda2.Text = "1"
            Venta.Linea(f, d.Productos(0), 1)
            Dim pdfs As Integer = Venta.Pdfs().Length
            ' The InputBox is a plain Form: first left empty, so it is asked again; then the reference typed, then OK.
            Dim respuestas As New Queue(Of String)(New String() {"", "REF4455"})
            ' Declared first so that the lambda can refer to itself when it registers again.
            Dim responder As Action(Of Form) = Nothing
            responder = Sub(b)
                            b.Controls.OfType(Of TextBox).Single.Text = respuestas.Dequeue()
                            b.DialogResult = DialogResult.OK
                            ' While answers remain, the handler registers itself again, so the
                            ' second InputBox also gets an answer and an empty queue proves both
                            ' were asked.
                            If respuestas.Count > 0 Then Sesion.AlAbrir("Form", responder)
                        End Sub
            Sesion.AlAbrir("Form", responder)
            Dim cod = Venta.Cobrar(f)
            Assert.Empty(respuestas)
            Dim ref = CStr(Sesion.Consultar("SELECT DIRENVIO FROM VENTAS WHERE CODVENTA = " & cod))
            ' Upper-cased before the comparison, so only the letters are checked, not their case.
            Assert.Equal("NºREF.TRANS.: REF4455", ref.ToUpper)
            Dim lineas = CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource.Tables("Ticket")
            Assert.Contains(lineas.Rows.Cast(Of DataRow), Function(r) CStr(r("LINEA")) = ref)
            Assert.Contains("REF4455", Venta.TextoPdf(pdfs + 1))
        Finally
            Sql("UPDATE TIPOCOMPROBANTE SET NUMTIPOCOMPRO = '" & d.Comprobante & "' WHERE CODCOMPROBANTE = " & d.CodComprobante)
            f.Close() : f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Venta_DeUnEquipoPideSuESNYLoSacaDelStock()
        Dim d As New Venta.Datos(New Decimal() {500000})
        ' A product line made from the next equipment code, set on this product and in
        ' Principal.ESN, so that only this test's product asks for an ESN.
        Dim linea As Long = 9000 + Cod("EQUIPOSSTOCK", "CODEQUIPO")
        Sql("UPDATE PRODUCTOS SET CODLINEA = " & linea & " WHERE CODPRODUCTO = " & d.CodProductos(0))
        Dim equipo As Long = Cod("EQUIPOSSTOCK", "CODEQUIPO"), esn As String = "ESN" & equipo
        Sql("INSERT INTO EQUIPOSSTOCK (CODEQUIPO, ESN, CODPRODUCTO, CODSUCURSAL, ESTADO, CODEMPRESA) VALUES (" & equipo & ", '" & esn & "', " & d.CodProductos(0) & ", 1, 0, 1)")
        ' The previous ESN setting is restored in Finally.
        Dim antes = Stock.Principal.ESN
        Stock.Principal.ESN = linea
        Try
            Dim f = Venta.Empezar(d)
            Venta.Linea(f, d.Productos(0), 1)
            Assert.True(f.Panel8.Visible)
            f.TextBox21.Text = "NOEXISTE" : Venta.Validar(f, "TextBox21")
            Assert.Contains("El  ESN NOEXISTE no existe...", Venta.Popups)
            f.TextBox21.Text = esn : Venta.Validar(f, "TextBox21")
            ' Button4 accepts the ESN and hides Panel8.
            Llamar(f, "Button4_Click", Nothing, EventArgs.Empty)
            Assert.False(f.Panel8.Visible)
            Sesion.Responder(DialogResult.No)
            Dim cod = Venta.Cobrar(f)
            Sesion.Responder(DialogResult.OK)
            Assert.Equal(cod, CLng(Sesion.Consultar("SELECT CODVENTA FROM EQUIPOSSTOCK WHERE ESTADO = 1 AND CODEQUIPO = " & equipo)))
            ' Builds the invoice's report data for the sale and the line, and checks its first
            ' series row.
            Assert.Equal("ESN " & esn, CStr(Stock.Principal.informe.ImpfacturaFenlazo(cod, 0, 0, 0, linea, 0).Tables("Series").Rows(0)("SERIE")))
            f.Close()
        Finally
            Stock.Principal.ESN = antes
        End Try
    End Sub

    ' F10 in the voucher box: an order of two lines, the second over the stock (asked in
    ' frmMensajeSiNo, answered SI, invoiced with what there is), is loaded into the sale and saved.
    ' A third line, of a product sold by lot, takes 5 from a first lot of 6 and nothing from the next.
    <Fact>
    Public Sub Venta_F10CargaUnPedidoDeDosLineasYLoGraba()
        Dim d As New Venta.Datos(New Decimal() {10000, 5000, 2000})
        ' The order's branch comes from ProductoTests.Fila, not from branch 1. Stock is still
        ' taken from branch 1, where the screen sells.
        Dim zona = Cod("ZONA", "CODZONA"), ped = Cod("PEDIDO", "CODPEDIDO"), num = Venta.Nuevo("N")
        ' Written here, not by Cargar Pedido: on a branch of its own, so that screen's browsing never meets it.
        Dim suc = ProductoTests.Fila("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")(0)
        Sql("INSERT INTO ZONA (CODZONA, NUMZONA, DESZONA, CODEMPRESA) VALUES (" & zona & ", 'Z" & zona & "', 'CENTRO', 1)",
            "UPDATE CLIENTES SET CODZONA = " & zona & " WHERE CODCLIENTE = " & d.CodCliente,
            "INSERT INTO PEDIDO (CODPEDIDO, NUMPEDIDO, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODMONEDA, CODVENDEDOR, CODLISTA, FECHAPEDIDO, COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, TIPOPEDIDO, MODALIDADPAGO, ESTADO, CODEMPRESA) VALUES (" &
                ped & ", '" & num & "', " & d.CodComprobante & ", " & suc & ", " & d.CodCliente & ", 1, " & d.CodVendedor & ", " & d.CodLista & ", GETDATE(), 1, 1, 0, 80000, 8000, 0, '', 0, 0, 1)",
            "INSERT INTO PEDIDODETALLE (CODPEDIDO, LINEANUMERO, CODPRODUCTO, CANTIDADPEDIDO, PRECIOVENTABRUTO, PORCENCOMI) VALUES (" & ped & ", 1, " & d.CodProductos(0) & ", 2, 10000, 0)",
            "INSERT INTO PEDIDODETALLE (CODPEDIDO, LINEANUMERO, CODPRODUCTO, CANTIDADPEDIDO, PRECIOVENTABRUTO, PORCENCOMI) VALUES (" & ped & ", 2, " & d.CodProductos(1) & ", 12, 5000, 0)",
            "INSERT INTO PEDIDODETALLE (CODPEDIDO, LINEANUMERO, CODPRODUCTO, CANTIDADPEDIDO, PRECIOVENTABRUTO, PORCENCOMI) VALUES (" & ped & ", 3, " & d.CodProductos(2) & ", 5, 2000, 0)",
            "UPDATE PRODUCTOS SET MANEJAVENC = 1 WHERE CODPRODUCTO = " & d.CodProductos(2),
            "INSERT INTO PRODUCTOSUCURSALVENCIMIENTO (CODPRODUCTO, CODSUCURSAL, FECHAVCTO, LOTE, CANTIDAD, CODEMPRESA) VALUES (" & d.CodProductos(2) & ", 1, CONVERT(DATETIME, '01/01/2029', 103), 'L1', 6, 1)",
            "INSERT INTO PRODUCTOSUCURSALVENCIMIENTO (CODPRODUCTO, CODSUCURSAL, FECHAVCTO, LOTE, CANTIDAD, CODEMPRESA) VALUES (" & d.CodProductos(2) & ", 1, CONVERT(DATETIME, '01/01/2030', 103), 'L2', 4, 1)")
        Dim f = Venta.Empezar(d)
        Dim pregunta As String = ""
        ' Set to 1 for this test and reset in Finally.
        Stock.Principal.STOCKNEGATIVO = 1
        Try
            ' The order is found by "<voucher> - <number>" in the description search of
            ' BuscadoresGrilla. Enter picks it, and the closing catch handles a screen that lost
            ' focus.
            Sesion.AlAbrir("BuscadoresGrilla", Sub(b)
                                                   Dim g = CType(b, Stock.BuscadoresGrilla)
                                                   g.opDescripcion.Checked = True
                                                   g.TxtBuscar.Text = d.Comprobante & " - " & num
                                                   Sesion.Esperar(1500)
                                                   Try
                                                       Llamar(g, "TxtBuscar_KeyDown", g.TxtBuscar, New KeyEventArgs(Keys.Enter))
                                                   Catch ex As Reflection.TargetInvocationException When TypeOf ex.InnerException Is NullReferenceException
                                                       g.Close() ' Form.ActiveForm: under Xvfb the screen behind may keep the focus
                                                   End Try
                                               End Sub)
            ' The over-stock question is read from both labels and answered by typing SI and
            ' accepting.
            Sesion.AlAbrir("frmMensajeSiNo", Sub(q)
                                                 Dim m = CType(q, Stock.frmMensajeSiNo)
                                                 pregunta = m.Label35.Text & m.Label1.Text
                                                 m.TextBox19.Text = "SI"
                                                 m.btAceptarVe.PerformClick()
                                             End Sub)
            Llamar(f, "TextBox3_KeyDown", f.TextBox3, New KeyEventArgs(Keys.F10))
            Assert.Contains("DESEA FACTURAR DE TODOS MODOS?", pregunta)
            Assert.Equal(CStr(ped), CStr(f.lblPedido.Tag))
            Sesion.Responder(DialogResult.No)
            Dim cod As Long = Venta.Cobrar(f)
            Sesion.Responder(DialogResult.OK)
            Assert.Equal(CDec(ped), Valor("SELECT CODPEDIDO FROM VENTAS WHERE CODVENTA = " & cod))
            Assert.Equal(2D, Valor("SELECT CANTIDADVENTA FROM VENTASDETALLE WHERE LINEA = 1 AND CODVENTA = " & cod))
            ' 12 units were ordered but 10 were in stock, so 10 are invoiced and the stock goes to
            ' 0.
            Assert.Equal(10D, Valor("SELECT CANTIDADVENTA FROM VENTASDETALLE WHERE LINEA = 2 AND CODVENTA = " & cod))
            ' The lot product gives a single detail row of 5, taken from the first lot of 6.
            Assert.Equal(New Decimal() {5}, BD.ABD.Consulta("SELECT CANTIDADVENTA FROM VENTASDETALLE WHERE CODVENTA = " & cod & " AND CODPRODUCTO = " & d.CodProductos(2)).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))))
            Assert.Equal(0D, Valor("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & d.CodProductos(1)))
        Finally
            Stock.Principal.STOCKNEGATIVO = 0
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' F5 on the sale: the product search lists the products whose description holds what is typed,
    ' and returns the one picked (the second, moved to with the arrow).
    <Fact>
    Public Sub Venta_F5ListaLosProductosYDevuelveElElegido()
        Dim d As New Venta.Datos
        Dim marca = Venta.Nuevo("A")
        ' Both descriptions share a marker from Nuevo, so the search lists only these two
        ' products.
        Sql("UPDATE PRODUCTOS SET DESPRODUCTO = 'ARROZ " & marca & " BLANCO' WHERE CODPRODUCTO = " & d.CodProductos(0),
            "UPDATE PRODUCTOS SET DESPRODUCTO = 'ARROZ " & marca & " INTEGRAL' WHERE CODPRODUCTO = " & d.CodProductos(1))
        Dim f = Venta.Empezar(d)
        Dim listados As New List(Of String)
        Try
            Sesion.AlAbrir("BuscadorF9", Sub(b)
                                             Dim g = CType(b, Stock.BuscadorF9)
                                             g.opDescripcion.Checked = True
                                             ' The marker is typed in lower case while the
                                             ' descriptions are stored in upper case.
                                             g.TxtBuscar.Text = "arroz " & marca.ToLower
                                             Sesion.Esperar(1500)
                                             For Each r As DataRow In CType(g.dgResultado.DataSource, DataTable).Rows
                                                 listados.Add(CStr(r("DESCRIPCION")))
                                             Next
                                             ' The key handler is looked up on BuscadoresGrilla2,
                                             ' and the Down key before Enter moves to the second
                                             ' result.
                                             Dim tecla = GetType(Stock.BuscadoresGrilla2).GetMethod("TxtBuscar_KeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)
                                             tecla.Invoke(g, New Object() {g.TxtBuscar, New KeyEventArgs(Keys.Down)})
                                             Try
                                                 tecla.Invoke(g, New Object() {g.TxtBuscar, New KeyEventArgs(Keys.Enter)})
                                             Catch ex As TargetInvocationException When TypeOf ex.InnerException Is NullReferenceException
                                                 g.Close() ' Form.ActiveForm: under Xvfb the screen behind may keep the focus
                                             End Try
                                         End Sub)
            Llamar(f, "Opciones", f, New KeyEventArgs(Keys.F5))
            Assert.Equal(New String() {"ARROZ " & marca & " BLANCO", "ARROZ " & marca & " INTEGRAL"}, listados.ToArray)
            ' The pick is read back from the search module's shared fields.
            Assert.Equal(CStr(d.CodProductos(1)), Stock.MdBuscador.Campo_clave_tablas)
            Assert.Equal(d.Productos(1), Stock.MdBuscador.Campo_numero_tablas)
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' The forms of payment panel: two cash payments, the first deleted (grid click, Yes) and another
    ' added; the sale is saved with the two that remain.
    <Fact>
    Public Sub Venta_FormaDeCobroBorradaYOtraAgregadaSeGraban()
        Dim d As New Venta.Datos
        Dim f = Venta.Empezar(d)
        ' Each call fills in one cash payment with the given amount and accepts it.
        Dim pagar = Sub(importe As String)
                        f.TextBox23.Text = "EFE" : Validar(f, "TextBox23")
                        f.TextBox24.Text = "1" : Validar(f, "TextBox24")
                        If Val(f.TxtMoneda29.Text) = 0 Then f.TxtMoneda29.Text = "1"
                        f.TxtMoneda28.Text = importe
                        Llamar(f, "cmdAceptaFormaCobro_Click")
                    End Sub
        Try
            Venta.Linea(f, d.Productos(0), 1)
            Llamar(f, "cmdCobro_Click")
            ' The sale is 10.000 plus a tenth, 11.000. Paying 5.000 and 6.000, deleting the first
            ' and adding 5.000 again leaves 5.000 + 6.000.
            pagar("5000")
            pagar("6000")
            Dim celda = f.dgFormaCobro.GetCellBounds(0, 0)
            Llamar(f, "dgFormaCobro_MouseUp", f.dgFormaCobro, New MouseEventArgs(MouseButtons.Left, 1, celda.X + 2, celda.Y + 2, 0))
            Sesion.Responder(DialogResult.Yes)
            Llamar(f, "cmdEliminaFormaCobro_Click")
            pagar("5000")
            Llamar(f, "cmdSalirFormaCobro_Click")
            Sesion.Responder(DialogResult.No)
            f.cmdGrabar.PerformClick()
            Sesion.Esperar()
            ' Ordered by amount, so the result is the same whatever order the rows were inserted
            ' in.
            Dim pagos = BD.ABD.Consulta("SELECT F.IMPORTE FROM CAJAFORMACOBRO F, CAJAFACTURASCOBRADAS C WHERE F.CODINGRESO = C.CODINGRESO AND C.CODVENTA = " & Val(f.TextBox1.Text) & " ORDER BY F.IMPORTE").Tables(0)
            Assert.Equal(New Decimal() {5000, 6000}, pagos.Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))))
        Finally
            Sesion.Responder(DialogResult.OK)
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ' A saved taxed sale is loaded, a new one started and cancelled: the screen shows the saved sale again with its VAT.
    <Fact>
    Public Sub Venta_CargadaYCanceladaVuelveConSuIva()
        Dim d As New Venta.Datos
        Dim cod = Venta.Grabada(d)
        Dim f = Sesion.Abrir(Of Stock.Ventas)()
        Try
            f.cmdUltimo.PerformClick()
            Assert.Equal(CStr(cod), f.TextBox1.Text)
            f.cmdNuevo.PerformClick()
            Sesion.Responder(DialogResult.Yes)
            ' Cancelling the new sale is confirmed with Yes, and cmdUltimo then reloads the saved
            ' one so its grid and VAT can be checked.
            f.cmdCancelar.PerformClick()
            f.cmdUltimo.PerformClick()
            Dim det = CType(f.dgDetalle.DataSource, DataTable)
            Assert.Equal(2, det.Rows.Count)
            Assert.Equal(2500D, Math.Round(CDec(det.Rows(0)("Iva")) + CDec(det.Rows(1)("Iva")), 2))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub
End Class

''' <summary>
''' Runs the sale screen as an MDI child opened from the main window's menu, so that closing it goes
''' through that window.
''' </summary>
Public Class VentasCierreTests
    ' Ventas opened from the main window's menu, a sale saved, then the window's close box (under
    ' Mono its title button calls Close): the screen closes, with no message.
    <Fact>
    Public Sub Venta_GrabadaLaPantallaSeCierraSinMensajes()
        Dim d As New Venta.Datos
        Dim mdi As New Stock.MDIStock
        Try
            mdi.Show()
            ' Picks the "Ventas" top menu, then its "Ventas" item.
            Dim area = mdi.MainMenuStrip.Items.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = "Ventas")
            area.DropDownItems.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = "Ventas").PerformClick()
            Sesion.Esperar()
            ' Single asserts that the menu opened exactly one child.
            Dim f = CType(mdi.MdiChildren.Single, Stock.Ventas)
            Venta.Escuchar(f)
            f.cmdNuevo.PerformClick()
            f.TextBox3.Text = d.Comprobante : Venta.Validar(f, "TextBox3")
            f.TextBox7.Text = d.Vendedor : Venta.Validar(f, "TextBox7")
            f.TextBox2.Text = d.Cliente : Venta.Validar(f, "TextBox2")
            Venta.Linea(f, d.Productos(0), 2)
            Sesion.Responder(DialogResult.No)
            Dim cod = Venta.Cobrar(f)
            Assert.Equal(1L, CLng(Sesion.Consultar("SELECT COUNT(*) FROM VENTAS WHERE CODVENTA = " & cod)))
            Sesion.Responder(DialogResult.OK)
            ' Cleared so that only messages shown while closing are counted.
            Venta.Popups.Clear()
            f.Close()
            Sesion.Esperar()
            ' A non-modal form is disposed when it is closed, so IsDisposed shows the close went
            ' through.
            Assert.True(f.IsDisposed)
            Assert.Empty(Sesion.Mensajes)
            Assert.Empty(Venta.Popups)
        Finally
            mdi.Close()
            mdi.Dispose()
        End Try
    End Sub
End Class
