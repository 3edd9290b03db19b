Imports Xunit
Imports System.Windows.Forms

Public Class InventarioTests
    Private Shared ReadOnly azar As New Random

    ''' <summary>A branch n, an inventory voucher and three products (I n+1..n+3) with stock 10, 6 and 5 there; returns n.</summary>
    Private Shared Function Datos() As Integer
        Dim n As Integer = azar.Next(10000, 99999) * 10
        Sql("INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODEMPRESA) VALUES (" & n & ", '" & n & "', 'DEPOSITO " & n & "', 1)")
        Sql("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, INVENTARIO, CODEMPRESA) VALUES (" & n & ", 'IN" & n & "', 'INVENTARIO', 1, 1)")
        Dim stock() As Integer = {10, 6, 5}
        For p As Integer = 1 To 3
            Sql("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, COSTOPROMEDIO, ULTIMOCOSTO, CODLINEA, FECHAINGRESO, CODEMPRESA) VALUES (" & n + p & ", 'I" & n + p & "', 'CONTADO " & p & "', 100, 120, " & n & ", GETDATE(), 1)")
            Sql("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, ULTIMOCOSTO, COSTOPROMEDIO, CODEMPRESA) VALUES (" & n + p & ", " & n & ", " & stock(p - 1) & ", 120, 100, 1)")
        Next
        Return n
    End Function

    ''' <summary>A new count numbered num at branch n (general or partial) with the lines {product, units}.</summary>
    Private Shared Function Cargar(ByVal n As Integer, ByVal num As String, ByVal general As Boolean, ByVal ParamArray lineas()() As Integer) As Stock.Inventario
        Dim f = Sesion.Abrir(Of Stock.Inventario)()
        f.cmdNuevo.PerformClick()
        f.TextBox2.Text = CStr(n) : f.TextBox2.Tag = n
        f.TextBox3.Text = "IN" & n : f.TextBox3.Tag = n
        f.TextBox4.Text = num
        f.RadioButton1.Checked = general : f.RadioButton2.Checked = Not general
        For Each l In lineas
            f.TextBox9.Text = "I" & l(0)
            Llamar(f, "TextBox9_Validated")
            f.TxtMoneda3.Text = CStr(l(1))
            f.agregarDetalle()
        Next
        Return f
    End Function

    Private Shared Function Grabar(ByVal n As Integer, ByVal num As String, ByVal general As Boolean, ByVal ParamArray lineas()() As Integer) As Stock.Inventario
        Dim f = Cargar(n, num, general, lineas)
        f.cmdGrabar.PerformClick()
        Return f
    End Function

    Private Shared Function Existencia(ByVal producto As Integer, ByVal sucursal As Integer) As Decimal
        Return Valor("SELECT ISNULL(SUM(CANTIDAD), 0) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & producto & " AND CODSUCURSAL = " & sucursal)
    End Function

    Private Shared ReadOnly Property Popup As String
        Get
            Return Stock.Principal.MDI.WinPopup1.WinPopupMensaje
        End Get
    End Property

    ' A partial count of two products is saved open, with its lines at their cost, and shown again.
    <Fact>
    Public Sub Inventario_GrabaConteoConDosLineas()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim f = Grabar(n, CStr(n), False, {n + 1, 4}, {n + 2, 7})
        Dim cod = Valor("SELECT CODINVENTARIO FROM INVENTARIO WHERE NUMINVENTARIO = '" & n & "'")
        Assert.Equal("Registro grabado con Numero de Comprobante: " & n, Popup)
        Assert.Equal(0D, Valor("SELECT ESTADO + TIPOINVENTARIO FROM INVENTARIO WHERE CODINVENTARIO = " & cod))
        Assert.Equal(11D, Valor("SELECT SUM(CANTIDAD) FROM INVENTARIODETALLE WHERE CODINVENTARIO = " & cod))
        Assert.Equal(120D, Valor("SELECT COSTOULTIMO FROM INVENTARIODETALLE WHERE LINEA = 2 AND CODINVENTARIO = " & cod))
        Assert.Equal(CStr(n), f.TextBox4.Text)
        Assert.Equal(2, CType(f.dgDetalle.DataSource, DataTable).Rows.Count)
        Assert.Equal(10D, Existencia(n + 1, n))
        f.Close()
    End Sub

    ' The count sheet lists the products of the range, each with its code and description.
    <Fact>
    Public Sub TomaInventario_ListaLosProductosDelRango()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim f = Sesion.Abrir(Of Stock.TomaInventario)()
        f.TextBox1.Text = "I" & n + 1 : Llamar(f, "TextBox1_Validated")
        f.TextBox2.Text = "I" & n + 2 : Llamar(f, "TextBox2_Validated")
        f.cmdMostrar.PerformClick()
        Dim ds = CType(CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource, DataSet)
        Assert.Equal(2, ds.Tables("Detalle").Rows.Count)
        Assert.Equal("CONTADO 2", ds.Tables("Detalle").Rows(1)("DESCRIPCION"))
        Assert.Equal("CONTADO 1 - CONTADO 2", ds.Tables("Cabecera").Rows(0)("Producto"))
        Stock.Principal.Ver.Close()
        f.Close()
    End Sub

    ' Closing the general count sets the counted products' stock, leaves the others at 0, keeps
    ' the stock it replaced and marks the count closed.
    <Fact>
    Public Sub CierreInventarioGeneral_FijaElStockContado()
        Sesion.Iniciar()
        Dim n = Datos()
        Grabar(n, CStr(n), True, {n + 1, 4}, {n + 2, 7}).Close()
        Dim f = Sesion.Abrir(Of Stock.CierreInventarioGeneral)()
        f.TextBox2.Tag = n
        f.cmdCierre.PerformClick()
        Sesion.Esperar(300)
        Assert.Equal("Inventario General cerrado correctamente", Popup)
        Assert.Equal(4D, Existencia(n + 1, n)) : Assert.Equal(7D, Existencia(n + 2, n)) : Assert.Equal(0D, Existencia(n + 3, n))
        Assert.Equal(10D, Valor("SELECT STOCKANTERIOR FROM INVENTARIODETALLE WHERE CODPRODUCTO = " & n + 1))
        Assert.Equal(1D, Valor("SELECT ESTADO FROM INVENTARIO WHERE CODSUCURSAL = " & n))
        f.Close()
    End Sub

    ' Closing partial counts sets only the counted products; a general count of the branch stays
    ' open and a second close finds nothing left.
    <Fact>
    Public Sub CierreInventarioParcial_SoloCambiaLoContado()
        Sesion.Iniciar()
        Dim n = Datos()
        Grabar(n, CStr(n), False, {n + 1, 4}).Close()
        Grabar(n, CStr(n + 1), True, {n + 2, 1}).Close()
        Dim f = Sesion.Abrir(Of Stock.CierreInventarioParcial)()
        f.TextBox2.Tag = n
        f.cmdCierre.PerformClick()
        Sesion.Esperar(300)
        Assert.Equal("Inventario Parcial cerrado correctamente", Popup)
        Assert.Equal(4D, Existencia(n + 1, n)) : Assert.Equal(6D, Existencia(n + 2, n)) : Assert.Equal(5D, Existencia(n + 3, n))
        Assert.Equal(0D, Valor("SELECT ESTADO FROM INVENTARIO WHERE NUMINVENTARIO = '" & n + 1 & "'"))
        f.cmdCierre.PerformClick()
        Sesion.Esperar(300)
        Assert.Equal("No existen registros de Inventario Parcial disponibles para el cierre", Popup)
        f.Close()
    End Sub

    ' A line without product and a count without lines or without number are refused; nothing is written.
    <Fact>
    Public Sub Inventario_CamposVacios_NoGraba()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim f = Grabar(n, "", False)
        Assert.Equal("El comprobante número  no contiene lineas de Detalle ", Popup)
        f.agregarDetalle()
        Assert.Equal("Debe cargar un Producto", Popup)
        f.TextBox9.Text = "I" & n + 1
        Llamar(f, "TextBox9_Validated")
        f.TxtMoneda3.Text = "2"
        f.agregarDetalle()
        f.cmdGrabar.PerformClick()
        Assert.Equal("El registro no se ha grabado, vuelva a intentarlo", Popup)
        Assert.Equal(0D, Valor("SELECT COUNT(*) FROM INVENTARIO WHERE CODSUCURSAL = " & n))
        f.Close()
    End Sub

    ' A line loaded from the grid and then left with Nuevo: the next product is a new line, the loaded one stays.
    <Fact>
    Public Sub Inventario_NuevoTrasEditarAgregaLinea()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim f = Cargar(n, CStr(n), False, {n + 1, 4})
        f.GetType().GetField("Linea", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, 1)
        Llamar(f, "CargarLinea")
        f.agregarNuevoDetalle()
        f.TextBox9.Text = "I" & n + 2
        Llamar(f, "TextBox9_Validated")
        f.TxtMoneda3.Text = "3"
        f.agregarDetalle()
        Dim det = CType(f.dgDetalle.DataSource, DataTable)
        Assert.Equal(2, det.Rows.Count)
        Assert.Equal("I" & n + 1, det.Rows(0)("Codigo"))
        f.Close()
    End Sub

    ' A line confirmed with no quantity is refused and what was typed stays, to be corrected.
    <Fact>
    Public Sub Inventario_LineaRechazadaConservaLoCargado()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim f = Cargar(n, CStr(n), False)
        f.TextBox9.Text = "I" & n + 1
        Llamar(f, "TextBox9_Validated")
        f.txtFocus.Text = "linea"
        Llamar(f, "txtFocus_GotFocus")
        Assert.Equal("Ingrese la cantidad", Popup)
        Assert.Equal("I" & n + 1, f.TextBox9.Text)
        f.Close()
    End Sub

    ' An open count is deleted with its lines; a closed one is kept.
    <Fact>
    Public Sub Inventario_Eliminar_SoloAbiertos()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim f = Grabar(n, CStr(n), False, {n + 1, 4})
        f.cmdEliminar.PerformClick()
        Assert.Equal("Registro eliminado correctamente", Popup)
        Assert.Equal(0D, Valor("SELECT COUNT(*) FROM INVENTARIODETALLE WHERE CODPRODUCTO = " & n + 1))
        f.Close()
        f = Grabar(n, CStr(n + 1), False, {n + 1, 4})
        Sql("UPDATE INVENTARIO SET ESTADO = 1 WHERE CODSUCURSAL = " & n)
        f.cmdUltimo.PerformClick()
        f.cmdEliminar.PerformClick()
        Assert.Equal("El Inventario no puede ser " & vbNewLine & "eliminado por que ya fue Cerrado", Popup)
        Assert.Equal(1D, Valor("SELECT COUNT(*) FROM INVENTARIO WHERE CODSUCURSAL = " & n))
        f.Close()
    End Sub

    ' A handset line carries its ESNs: they are kept in stock at the branch with the count, shown
    ' again with it, and removed when the count is deleted.
    <Fact>
    Public Sub Inventario_AparatosConESN()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim esn = Stock.Principal.ESN
        Stock.Principal.ESN = n + 9
        Try
            Sql("UPDATE PRODUCTOS SET CODLINEA = " & n + 9 & " WHERE CODPRODUCTO = " & n + 1)
            Dim f = Cargar(n, CStr(n), False, {n + 1, 2})
            For i As Integer = 1 To 2
                f.TextBox21.Text = "ESN" & n & i
                Llamar(f, "TextBox21_Validated")
            Next
            f.Button4.PerformClick()
            f.cmdGrabar.PerformClick()
            Dim cod = Valor("SELECT CODINVENTARIO FROM INVENTARIO WHERE CODSUCURSAL = " & n)
            Assert.Equal(2D, Valor("SELECT COUNT(*) FROM EQUIPOSSTOCK WHERE ESTADO = 0 AND CODSUCURSAL = " & n & " AND CODINVENTARIO = " & cod))
            Assert.Equal(2, CType(f.dgDsn.DataSource, DataTable).Rows.Count)
            f.cmdEliminar.PerformClick()
            Assert.Equal(0D, Valor("SELECT COUNT(*) FROM EQUIPOSSTOCK WHERE CODSUCURSAL = " & n))
            f.Close()
        Finally
            Stock.Principal.ESN = esn
        End Try
    End Sub

    ' A reversed product range shows no sheet.
    <Fact>
    Public Sub TomaInventario_RangoInvertido_NoMuestra()
        Sesion.Iniciar()
        Dim n = Datos()
        Dim f = Sesion.Abrir(Of Stock.TomaInventario)()
        Stock.Principal.reporte = Nothing
        f.TextBox1.Text = "I" & n + 2 : f.TextBox2.Text = "I" & n + 1
        f.cmdMostrar.PerformClick()
        Assert.Equal("El Hasta no puede ser menor al desde. Favor Verifique....", Popup)
        Assert.Null(Stock.Principal.reporte)
        f.Close()
    End Sub
End Class
