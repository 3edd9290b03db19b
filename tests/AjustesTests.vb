Imports Xunit
Imports System.Windows.Forms

' Ajustes e inventario: stock adjustments (Ajustes, AjustesNuevo). En más (TIPOAJUSTE 1) adds the
' units to the branch and brings the telephony items in; en menos (0) takes them out.
Public Class AjustesTests
    Private Shared ReadOnly azar As New Random

    ''' <summary>Branch n, voucher type n and products n+1..n+3 (barcode "A" + code, line = code), 10 units of each at n; returns n.</summary>
    Private Shared Function Datos() As Integer
        Dim n As Integer = azar.Next(10000, 99999) * 10
        Sql("INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODEMPRESA) VALUES (" & n & ", '" & n & "', 'SUCURSAL " & n & "', 1)")
        Sql("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, CODEMPRESA) VALUES (" & n & ", 'AJ" & n & "', 'AJUSTE', 1)")
        For p As Integer = 1 To 3
            Sql("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, COSTOPROMEDIO, ULTIMOCOSTO, CODLINEA, FECHAINGRESO, CODEMPRESA) VALUES (" & n + p & ", 'A" & n + p & "', 'PRODUCTO " & p & "', 100, 100, " & n + p & ", GETDATE(), 1)")
            Sql("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, ULTIMOCOSTO, COSTOPROMEDIO, CODEMPRESA) VALUES (" & n + p & ", " & n & ", 10, 100, 100, 1)")
        Next
        Return n
    End Function

    ''' <summary>A control or member the screen keeps to itself.</summary>
    Private Shared Function C(ByVal f As Form, ByVal nombre As String) As Object
        Return f.GetType().GetProperty(nombre, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(f)
    End Function

    ''' <summary>Opens the screen and starts adjustment number n at branch n, en más or en menos, with the lines {product, units}.</summary>
    Private Shared Function Nuevo(Of T As {Form, New})(ByVal n As Integer, ByVal mas As Boolean, ByVal ParamArray lineas()() As Integer) As T
        Stock.Principal.PERIODO1 = "01/01/2000" : Stock.Principal.PERIODO2 = "31/12/2099" : Stock.Principal.nomImpresora = ""
        Dim f As T = Sesion.Abrir(Of T)()
        C(f, "cmdNuevo").PerformClick()
        C(f, "TextBox2").Text = CStr(n) : C(f, "TextBox2").Tag = n
        C(f, "TextBox3").Text = "AJ" & n : C(f, "TextBox3").Tag = n
        C(f, "Textbox4").Text = CStr(n)
        C(f, "TxtMoneda1").Text = "1" : C(f, "TxtMoneda2").Text = "1"
        C(f, "RadioButton2").Checked = Not mas
        For Each l In lineas
            Linea(f, l(0), l(1))
        Next
        Return f
    End Function

    ''' <summary>Types the product's barcode and the units, leaves each box and adds the line.</summary>
    Private Shared Sub Linea(ByVal f As Form, ByVal producto As Integer, ByVal unidades As Integer)
        C(f, "TextBox9").Text = "A" & producto : Llamar(f, "TextBox9_Validated")
        C(f, "TxtMoneda3").Text = CStr(unidades) : Llamar(f, "TxtMoneda3_Validated")
        CallByName(f, "agregarDetalle", CallType.Method)
    End Sub

    Private Shared Function Ajuste(ByVal n As Integer) As Integer
        Return CInt(Sesion.Consultar("SELECT CODAJUSTE FROM AJUSTE WHERE NUMAJUSTE = '" & n & "' AND CODSUCURSAL = " & n))
    End Function

    Private Shared Function Existencia(ByVal producto As Integer, ByVal sucursal As Integer) As Decimal
        Return CDec(Sesion.Consultar("SELECT ISNULL(SUM(CANTIDAD), 0) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & producto & " AND CODSUCURSAL = " & sucursal))
    End Function

    ''' <summary>Runs the test with line n+3 as the TPY line and n+2 as the handsets' line.</summary>
    Private Shared Sub ConLineas(ByVal n As Integer, ByVal prueba As Action)
        Dim antes = New Long() {Stock.Principal.TARJETAS, Stock.Principal.ESN}
        Stock.Principal.TARJETAS = n + 3 : Stock.Principal.ESN = n + 2
        Try
            prueba()
        Finally
            Stock.Principal.TARJETAS = antes(0) : Stock.Principal.ESN = antes(1)
        End Try
    End Sub

    ' Ajustes, en más: a plain line and a TPY line whose range is generated; both stocks grow, the
    ' TPYs come into the branch with the adjustment, and the voucher's data holds both lines.
    <Fact>
    Public Sub Ajustes_EnMasSumaStockYGeneraTpy()
        Sesion.Iniciar()
        Dim n = Datos()
        ConLineas(n, Sub()
                         Dim f = Nuevo(Of Stock.Ajustes)(n, True, {n + 1, 3}, {n + 3, 3})
                         Assert.True(f.Panel1.Visible)
                         f.TextBox5.Text = "7" & n & "0001" : f.TextBox20.Text = "7" & n & "0003"
                         Llamar(f, "cmdAceptarTpy_Click")
                         Llamar(f, "cmdCancelarTpy_Click")
                         f.cmdGrabar.PerformClick()
                         Dim cod = Ajuste(n)
                         Assert.Equal(CStr(cod), f.TextBox1.Text)
                         Assert.Equal(1, CInt(Sesion.Consultar("SELECT TIPOAJUSTE FROM AJUSTE WHERE CODAJUSTE = " & cod)))
                         Assert.Equal(2, Contar("AJUSTEDETALLE WHERE CODAJUSTE = " & cod))
                         Assert.Equal(13D, Existencia(n + 1, n)) : Assert.Equal(13D, Existencia(n + 3, n))
                         Assert.Equal(3, Contar("TPYSTOCK WHERE CODAJUSTE = " & cod & " AND ESTADO = 0 AND CODSUCURSAL = " & n & " AND NUMPTY BETWEEN '7" & n & "0001' AND '7" & n & "0003'"))
                         Dim ds = f.impcomprobante()
                         Assert.Equal(2, ds.Tables("Ajuste").Rows.Count)
                         Assert.Equal("TPY 7" & n & "0001 - 7" & n & "0003", ds.Tables("Series").Rows(0)("SERIE"))
                         f.Close()
                     End Sub)
    End Sub

    ' AjustesNuevo, en menos: a plain line and a handset chosen by its ESN; both stocks shrink and
    ' the handset leaves the stock by this adjustment, the other stays.
    <Fact>
    Public Sub AjustesNuevo_EnMenosRestaStockYDaDeBajaEsn()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim cod0 = CInt(Sesion.Consultar("SELECT ISNULL(MAX(CODEQUIPO), 0) FROM EQUIPOSSTOCK"))
        For e As Integer = 1 To 2
            Sql("INSERT INTO EQUIPOSSTOCK (CODEQUIPO, ESN, CODPRODUCTO, CODSUCURSAL, ESTADO, CODEMPRESA) VALUES (" & cod0 + e & ", '35" & n & "000000" & e & "', " & n + 2 & ", " & n & ", 0, 1)")
        Next
        ConLineas(n, Sub()
                         Dim f = Nuevo(Of Stock.AjustesNuevo)(n, False, {n + 1, 4}, {n + 2, 1})
                         Assert.True(f.Panel8.Visible)
                         f.TextBox21.Text = "35" & n & "0000001"
                         Llamar(f, "TextBox21_Validated")
                         Llamar(f, "Button4_Click")
                         f.cmdGrabar.PerformClick()
                         Dim cod = Ajuste(n)
                         Assert.Equal(0, CInt(Sesion.Consultar("SELECT TIPOAJUSTE FROM AJUSTE WHERE CODAJUSTE = " & cod)))
                         Assert.Equal(6D, Existencia(n + 1, n)) : Assert.Equal(9D, Existencia(n + 2, n))
                         Assert.Equal(1, CInt(Sesion.Consultar("SELECT ESTADO FROM EQUIPOSSTOCK WHERE CODEQUIPO = " & cod0 + 1)))
                         Assert.Equal(cod, CInt(Sesion.Consultar("SELECT CODAJUSTE FROM EQUIPOSSTOCK WHERE CODEQUIPO = " & cod0 + 1)))
                         Assert.Equal(0, CInt(Sesion.Consultar("SELECT ESTADO FROM EQUIPOSSTOCK WHERE CODEQUIPO = " & cod0 + 2)))
                         f.Close()
                     End Sub)
    End Sub

    ' AjustesNuevo: an adjustment stored with no expiry date is shown again by moving to the last one.
    <Fact>
    Public Sub AjustesNuevo_UltimoSinVencimientoSeMuestra()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim f = Nuevo(Of Stock.AjustesNuevo)(n, True, {n + 1, 2})
        f.cmdGrabar.PerformClick()
        Sql("UPDATE AJUSTE SET FECHAVENCIMIENTO = NULL WHERE CODAJUSTE = " & Ajuste(n))
        Llamar(f, "cmdUltimo_Click")
        Assert.Equal(CStr(Ajuste(n)), f.TextBox1.Text)
        f.Close()
    End Sub

    ' AjustesNuevo: a product in a currency with no rate for the date is answered with the
    ' missing-rate message, and the line entry does not fail on the empty rate.
    <Fact>
    Public Sub AjustesNuevo_ProductoEnMonedaSinCotizacion_Avisa()
        Sesion.Iniciar()
        Dim n = Datos()
        Sql("INSERT INTO MONEDA (CODMONEDA, NUMMONEDA, DESMONEDA, CODEMPRESA) VALUES (" & n & ", 'M" & n & "', 'SIN COTIZACION', 1)", _
            "UPDATE PRODUCTOS SET CODMONEDA = " & n & " WHERE CODPRODUCTO = " & n + 1)
        Dim f = Nuevo(Of Stock.AjustesNuevo)(n, True)
        Try
            f.TextBox9.Text = "A" & n + 1 : Llamar(f, "TextBox9_Validated")
            Assert.StartsWith("No existe una cotización cargada", f.WinPopup1.WinPopupMensaje)
        Finally
            f.Close() : f.Dispose()
        End Try
    End Sub

    ' AjustesNuevo's Excel import: each row (barcode, ESN) of sheet "Hoja1" adds a unit of the
    ' product and its handset; saved en más, the handsets come into the branch. (Mono's DataGrid
    ' takes the focus when its list moves, validating the ESN box a second time: the grid is
    ' disabled while importing.)
    <Fact>
    Public Sub AjustesNuevo_ImportaEsnDesdeExcel()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim ruta = TelefoniaTests.Libro("Hoja1", True, New Object() {"CODIGO", "ESN"}, New Object() {"A" & n + 2, "36" & n & "0000001"}, New Object() {"A" & n + 2, "36" & n & "0000002"})
        ConLineas(n, Sub()
                         Dim f = Nuevo(Of Stock.AjustesNuevo)(n, True)
                         Sesion.AlAbrir("DialogForm", Sub(d)
                                                          For Each cb In Todos(d).OfType(Of ComboBox)().Where(Function(x) x.DropDownStyle = ComboBoxStyle.DropDown)
                                                              cb.Text = ruta
                                                          Next
                                                          Todos(d).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                                                      End Sub)
                         f.dgDsn.Enabled = False
                         Llamar(f, "Button1_Click")
                         f.dgDsn.Enabled = True
                         Assert.Contains("Fueron cargados 2 registros.. y  0 No fueron ingresados ", Sesion.Mensajes)
                         Llamar(f, "Button4_Click")
                         f.cmdGrabar.PerformClick()
                         Dim cod = Ajuste(n)
                         Assert.Equal(2D, CDec(Sesion.Consultar("SELECT CANTIDADAJUSTE FROM AJUSTEDETALLE WHERE CODAJUSTE = " & cod)))
                         Assert.Equal(12D, Existencia(n + 2, n))
                         Assert.Equal(2, Contar("EQUIPOSSTOCK WHERE CODAJUSTE = " & cod & " AND ESTADO = 0 AND CODSUCURSAL = " & n & " AND CODPRODUCTO = " & n + 2))
                         f.Close()
                     End Sub)
    End Sub

    Private Shared Function Todos(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Todos(x)))
    End Function

    ' En menos, the TPYs of a range are counted at the branch and leave with the adjustment;
    ' deleting it gives back the units and the TPYs.
    <Fact>
    Public Sub Ajustes_EnMenosTpyYEliminarDevuelve()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim cod0 = CInt(Sesion.Consultar("SELECT ISNULL(MAX(CODTPY), 0) FROM TPYSTOCK"))
        For t As Integer = 1 To 3
            Sql("INSERT INTO TPYSTOCK (CODTPY, NUMPTY, CODPRODUCTO, CODSUCURSAL, ESTADO, CODEMPRESA) VALUES (" & cod0 + t & ", '8" & n & "000" & t & "', " & n + 3 & ", " & n & ", 0, 1)")
        Next
        ConLineas(n, Sub()
                         Dim f = Nuevo(Of Stock.Ajustes)(n, False, {n + 3, 2})
                         f.TextBox5.Text = "8" & n & "0001" : f.TextBox20.Text = "8" & n & "0002"
                         Llamar(f, "cmdAceptarTpy_Click")
                         Llamar(f, "cmdCancelarTpy_Click")
                         f.cmdGrabar.PerformClick()
                         Dim cod = Ajuste(n)
                         Assert.Equal(8D, Existencia(n + 3, n))
                         Assert.Equal(2, Contar("TPYSTOCK WHERE ESTADO = 1 AND CODAJUSTE = " & cod))
                         Sesion.Responder(DialogResult.Yes)
                         f.cmdEliminar.PerformClick()
                         Assert.Equal("Registro eliminado correctamente", f.WinPopup1.WinPopupMensaje)
                         Assert.Equal(0, Contar("AJUSTE WHERE CODAJUSTE = " & cod))
                         Assert.Equal(10D, Existencia(n + 3, n))
                         Assert.Equal(3, Contar("TPYSTOCK WHERE ESTADO = 0 AND CODPRODUCTO = " & n + 3))
                         f.Close()
                     End Sub)
    End Sub

    ' En menos, more units than the branch holds are refused when the quantity is left.
    <Fact>
    Public Sub Ajustes_EnMenosSinExistenciaSuficienteRechaza()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim f = Nuevo(Of Stock.Ajustes)(n, False)
        f.TextBox9.Text = "A" & n + 1 : Llamar(f, "TextBox9_Validated")
        f.TxtMoneda3.Text = "15" : Llamar(f, "TxtMoneda3_Validated")
        Assert.Equal("Este producto no tiene suficiente existencia en esta Sucursal", f.WinPopup1.WinPopupMensaje)
        Assert.Equal("", f.TxtMoneda3.Text)
        f.Close()
    End Sub

    ' Without a concept the adjustment is not saved.
    <Fact>
    Public Sub Ajustes_SinConceptoNoGraba()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim f = Nuevo(Of Stock.Ajustes)(n, True, {n + 1, 2})
        f.TextBox7.Text = "" : f.TextBox7.Tag = 0
        f.cmdGrabar.PerformClick()
        Assert.Equal("Debe cargar un concepto", f.WinPopup1.WinPopupMensaje)
        Assert.Equal(0, Contar("AJUSTE WHERE CODSUCURSAL = " & n))
        Assert.Equal(10D, Existencia(n + 1, n))
        f.Close()
    End Sub

    ' Ajustes: a line taken up for editing and then left for a new line stays as it was; the new
    ' line is added after the others.
    <Fact>
    Public Sub Ajustes_LineaEditadaYLuegoNuevaSeAgrega()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim f = Nuevo(Of Stock.Ajustes)(n, True, {n + 1, 3}, {n + 2, 2})
        f.GetType().GetField("Linea", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, 1)
        Llamar(f, "CargarLinea")
        f.agregarNuevoDetalle()
        Linea(f, n + 3, 1)
        Dim det = CType(f.dgDetalle.DataSource, DataTable)
        Assert.Equal(3, det.Rows.Count)
        Assert.Equal("A" & n + 1, det.Rows(0)("Codigo"))
        f.Close()
    End Sub
End Class
