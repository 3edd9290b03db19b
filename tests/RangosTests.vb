Imports Xunit
Imports System.Windows.Forms

''' <summary>
''' Tests the range screens: machine ranges per voucher type, supplier stamp ranges, active ranges
''' per branch, seller ranges and the seller range report. Each test first inserts its own voucher
''' types, suppliers or sellers with unique numbers, straight into the database. It then fills the
''' screen's boxes, runs the screen's handlers by name through Sesion.Llamar or by a simulated
''' Enter, and waits. Finally it checks the popup text and the rows saved. Boxes whose lookup sets a
''' Tag are given that Tag directly.
''' </summary>
Public Class RangosTests
    Private Shared Sub Llamar(ByVal f As Object, ByVal metodo As String)
        ' Every call by name is followed by a wait, so the next box or query sees the handler's
        ' work finished.
        Sesion.Llamar(f, metodo)
        Sesion.Esperar()
    End Sub

    ' Enter typed in a box: the screen's KeyPress handler gets it.
    Private Shared Sub Enter(ByVal f As Object, ByVal metodo As String)
        ' The handler gets the form itself as sender and character 13, the Enter key.
        f.GetType().GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {f, New KeyPressEventArgs(ChrW(13))})
        Sesion.Esperar()
    End Sub

    Private Shared Function Popup() As String
        Return Stock.Principal.MDI.WinPopup1.WinPopupMensaje
    End Function

    Private Shared Function Unico(ByVal prefijo As String) As String
        Return prefijo & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
    End Function

    ' A voucher type of the company with a unique number; gives back that number.
    Private Shared Function NuevoComprobante() As String
        Sesion.Iniciar()
        ' MAX + 1 gives the new key, and the unique number, not the key, is returned because the
        ' screens are typed with numbers.
        Dim cod = CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODCOMPROBANTE), 0) + 1 FROM TIPOCOMPROBANTE"))
        Dim num = Unico("T")
        BD.ABD.Ejecutar("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, CODEMPRESA) VALUES (" & cod & ", '" & num & "', 'FACTURA " & num & "', 1)")
        Return num
    End Function

    Private Shared Function CodComprobante(ByVal num As String) As Long
        Return CLng(Sesion.Consultar("SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = '" & num & "'"))
    End Function

    ' The machine's range of one voucher type, typed in the detail boxes and saved.
    Private Shared Sub GrabarDetalle(ByVal f As Stock.RangodeComprobantes, ByVal comprobante As String, ByVal desde As String, ByVal hasta As String, ByVal ultimo As String)
        f.TextBox5.Text = comprobante
        ' Validated turns the typed voucher number into that voucher before the range boxes are
        ' filled.
        Llamar(f, "TextBox5_Validated")
        f.TextBox6.Text = desde
        f.TextBox7.Text = hasta
        f.TextBox9.Text = ultimo
        f.ComboBox1.Text = "PDF"
        f.TextBox11.Text = "001001"
        f.TextBox12.Text = "12345678"
        f.TextBox10.Text = "31/12/2030"
        ' The save handler is private, so it is called by name.
        Llamar(f, "cmdGrabarCoti_Click")
        Sesion.Esperar()
    End Sub

    <Fact>
    Public Sub RangodeComprobantes_GrabaMaquinaYSusRangos()
        Dim f = Sesion.Abrir(Of Stock.RangodeComprobantes)()
        Dim ip = Unico("10.0.0.")
        f.cmdNuevo.PerformClick()
        f.TextBox4.Text = "1"
        ' Validating branch 1 must show its name in Label5.
        Llamar(f, "TextBox4_Validated")
        Assert.Equal("CASA CENTRAL", f.Label5.Text)
        f.TextBox1.Text = ip
        f.TextBox2.Text = "CAJA UNO"
        f.TextBox3.Text = "MOSTRADOR"
        f.cmdGrabar.PerformClick()
        Assert.Equal("Registro guardado correctamente", Popup())
        ' The machine is stored in PC under the typed IP and branch 1.
        Assert.Equal("CAJA UNO", CStr(Sesion.Consultar("SELECT NOMBRE FROM PC WHERE IP = '" & ip & "' AND CODSUCURSAL = 1")))

        ' The machine shown again, two voucher types get their ranges; the first is then changed.
        f.TextBox1.Text = ip
        f.TextBox4.Text = "1"
        ' The branch is set back with its Tag, as its lookup would leave it, for the detail saves
        ' that follow.
        f.TextBox4.Tag = 1
        Dim fac = NuevoComprobante(), tic = NuevoComprobante()
        GrabarDetalle(f, fac, "1", "500", "10")
        Assert.Equal("Se ha guardado correctamente el Comprobante", Popup())
        GrabarDetalle(f, tic, "1", "9000", "1")
        ' Saving the same IP and voucher again changes the existing row instead of adding one.
        ' That is why the grid holds two rows and RANGO2 becomes 800.
        GrabarDetalle(f, fac, "1", "800", "20")
        Assert.Equal("Se ha modificado correctamente", Popup())
        Dim grilla = CType(f.dGCotizacion.DataSource, DataTable)
        Assert.Equal(2, grilla.Rows.Count)
        Assert.Equal(800D, CDec(Sesion.Consultar("SELECT RANGO2 FROM DETPC WHERE IP = '" & ip & "' AND CODCOMPROBANTE = " & CodComprobante(fac))))
        ' The expiry date comes back in the grid as text in the same day/month/year form it was
        ' typed in.
        Assert.Equal("31/12/2030", CStr(grilla.Rows(0)("FECHAVALIDEZ")))
        f.Close()
    End Sub

    <Fact>
    Public Sub RangodeComprobantes_UltimoFueraDelRangoNoGraba()
        Dim f = Sesion.Abrir(Of Stock.RangodeComprobantes)()
        f.TextBox1.Text = "127.0.0.1"
        f.TextBox4.Text = "1"
        f.TextBox4.Tag = 1
        Dim fac = NuevoComprobante()
        ' A last number of 600 is above the range's end, 500.
        GrabarDetalle(f, fac, "1", "500", "600")
        Assert.Equal("El Último número no puede ser mayor que el [HASTA]", Popup())
        ' Nothing is stored in DETPC for that voucher type.
        Assert.Equal(0, Contar("DETPC WHERE CODCOMPROBANTE = " & CodComprobante(fac)))
        f.Close()
    End Sub

    ' The last-number box lets '*' through as the other number boxes do: such a number is refused, not saved.
    <Fact>
    Public Sub RangodeComprobantes_UltimoConAsteriscoNoGraba()
        Dim f = Sesion.Abrir(Of Stock.RangodeComprobantes)()
        f.TextBox1.Text = "127.0.0.1"
        f.TextBox4.Text = "1"
        f.TextBox4.Tag = 1
        Dim fac = NuevoComprobante()
        GrabarDetalle(f, fac, "1", "500", "1*0")
        Assert.Equal("No se ha cargado un Valor de Comprobante valido", Popup())
        Assert.Equal(0, Contar("DETPC WHERE CODCOMPROBANTE = " & CodComprobante(fac)))
        f.Close()
    End Sub

    Private Shared Function NuevoProveedor() As String
        Sesion.Iniciar()
        Dim cod = CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODPROVEEDOR), 0) + 1 FROM PROVEEDOR"))
        Dim num = Unico("P")
        BD.ABD.Ejecutar("INSERT INTO PROVEEDOR (CODPROVEEDOR, NUMPROVEEDOR, APELLIDO, NOMBRE, CODEMPRESA) VALUES (" & cod & ", '" & num & "', 'IMPRENTA " & num & "', 'SA', 1)")
        Return num
    End Function

    ''' <summary>
    ''' The range defaults to 1 to 1000. CheckBox1 is ticked on every save, so each stamp is stored
    ''' active.
    ''' </summary>
    Private Shared Sub GrabarTimbrado(ByVal f As Stock.ProveedorTimbrado, ByVal proveedor As String, ByVal timbrado As String, Optional ByVal desde As String = "1", Optional ByVal hasta As String = "1000")
        f.cmdNuevoCoti.PerformClick()
        f.TextBox4.Text = proveedor
        Llamar(f, "TextBox4_Validated")
        f.TextBox12.Text = timbrado
        f.Fecha1.Text = "31/12/2030"
        f.TextBox6.Text = desde
        f.TextBox7.Text = hasta
        f.TextBox11.Text = "001001"
        f.CheckBox1.Checked = True
        f.cmdGrabarCoti.PerformClick()
        Sesion.Esperar()
    End Sub

    <Fact>
    Public Sub ProveedorTimbrado_GrabaLosTimbradosDelProveedor()
        Dim prov = NuevoProveedor()
        Dim f = Sesion.Abrir(Of Stock.ProveedorTimbrado)()
        GrabarTimbrado(f, prov, "11112222")
        Assert.Equal("Se ha guardado correctamente", Popup())
        GrabarTimbrado(f, prov, "33334444")
        Dim grilla = CType(f.dGCotizacion.DataSource, DataTable)
        Assert.Equal(2, grilla.Rows.Count)
        ' The ticked box shows as "SI" in the second row.
        Assert.Equal("SI", CStr(grilla.Rows(1)("ESTADOTIMBRADO")))
        ' Both stamps keep the default end of 1000 and belong to the same supplier.
        Assert.Equal(2, Contar("PROVEEDORTIMBRADO PT INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = PT.CODPROVEEDOR WHERE P.NUMPROVEEDOR = '" & prov & "' AND PT.HASTANUMERO = 1000"))
        f.Close()
    End Sub

    <Fact>
    Public Sub ProveedorTimbrado_SinTimbradoNoGraba()
        Dim prov = NuevoProveedor()
        Dim f = Sesion.Abrir(Of Stock.ProveedorTimbrado)()
        GrabarTimbrado(f, prov, "")
        Assert.Equal("No se ha cargado un Timbrado valido", Popup())
        Assert.Equal(0, Contar("PROVEEDORTIMBRADO PT INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = PT.CODPROVEEDOR WHERE P.NUMPROVEEDOR = '" & prov & "'"))
        f.Close()
    End Sub

    ' A range whose Hasta is below its Desde is refused before anything is saved.
    <Fact>
    Public Sub ProveedorTimbrado_HastaMenorQueDesdeNoGraba()
        Dim prov = NuevoProveedor()
        Dim f = Sesion.Abrir(Of Stock.ProveedorTimbrado)()
        ' A start of 1000 and an end of 1 must be refused before any row is written.
        GrabarTimbrado(f, prov, "55557777", "1000", "1")
        Assert.Equal("El hasta no puede ser menor que el [DESDE]. Favor Verifique....", Popup())
        Assert.Equal(0, Contar("PROVEEDORTIMBRADO PT INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = PT.CODPROVEEDOR WHERE P.NUMPROVEEDOR = '" & prov & "'"))
        f.Close()
    End Sub

    ' The save buttons of this screen are hidden: Enter in the last box (Fecha1) saves.
    Private Shared Sub GrabarRango(ByVal f As Stock.RangosActivos, ByVal comprobante As String, ByVal desde As String, ByVal hasta As String)
        f.TextBox4.Text = "1"
        Llamar(f, "TextBox4_Validated")
        f.TextBox5.Text = comprobante
        Llamar(f, "TextBox5_Validated")
        f.TextBox6.Text = desde
        f.TextBox7.Text = hasta
        ' The last number starts equal to the range's start.
        f.TextBox9.Text = desde
        f.ComboBox1.Text = "PDF"
        f.TextBox11.Text = "001002"
        f.TextBox12.Text = "55556666"
        ' The start date set here is the one read back below as FECHAINICIOVALIDEZ.
        f.Fecha2.Text = "01/01/2024"
        f.Fecha1.Text = "31/12/2030"
        f.CheckBox1.Checked = True
        Enter(f, "Fecha1_KeyPress")
    End Sub

    <Fact>
    Public Sub RangosActivos_GrabaRangosYRechazaElRepetido()
        Dim fac = NuevoComprobante()
        Dim f = Sesion.Abrir(Of Stock.RangosActivos)()
        GrabarRango(f, fac, "1", "100")
        Assert.Equal("Se ha guardado correctamente el Comprobante", Popup())
        ' A second range, 101 to 200, for the same voucher does not overlap the first and is saved
        ' too.
        GrabarRango(f, fac, "101", "200")
        Dim grilla = CType(f.dGCotizacion.DataSource, DataTable)
        Assert.Equal(2, grilla.Select("Numtipocompro = '" & fac & "'").Length)
        ' The same range once more, still active: refused.
        GrabarRango(f, fac, "1", "100")
        ' Repeating range 1 to 100 while it is still active is refused, so the count of active
        ' rows in branch 1 stays at 2.
        Assert.Equal("Ya existe el comprobante de manera activa en la sucursal..!!!", Popup())
        Assert.Equal(2, Contar("RANGOSACTIVOS WHERE ACTIVO = 1 AND CODSUCURSAL = 1 AND CODCOMPROBANTE = " & CodComprobante(fac)))
        ' The last grid row shows the start date typed in Fecha2.
        Assert.Equal("01/01/2024", CStr(grilla.Rows(grilla.Rows.Count - 1)("FECHAINICIOVALIDEZ")))
        f.Close()
    End Sub

    ' A seller with a unique number; gives back its code.
    Private Shared Function NuevoVendedor(ByVal num As String) As Long
        Sesion.Iniciar()
        Dim cod = CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODVENDEDOR), 0) + 1 FROM VENDEDOR"))
        ' The seller belongs to branch 1 of company 1. The caller chooses the number, and the key
        ' is returned.
        BD.ABD.Ejecutar("INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, CODSUCURSALPERTENECE, CODEMPRESA) VALUES (" & cod & ", '" & num & "', 'VENDEDOR " & num & "', 1, 1)")
        Return cod
    End Function

    Private Shared Sub GrabarRangoVendedor(ByVal f As Stock.RangoVendedores, ByVal comprobante As String, ByVal hasta As String)
        ' Each save starts with the screen's new-detail handler. The range is always 1 to hasta,
        ' with a last number of 0.
        Llamar(f, "cmdNuevoCoti_Click")
        f.TextBox4.Text = comprobante
        Llamar(f, "TextBox4_Validated")
        f.TextBox5.Text = "1"
        f.TextBox6.Text = hasta
        f.TextBox7.Text = "0"
        f.TextBox13.Text = "001003"
        f.TextBox8.Text = "77778888"
        f.Fecha2.Text = "01/01/2024"
        f.Fecha1.Text = "31/12/2030"
        Llamar(f, "cmdGrabarCoti_Click")
        Sesion.Esperar()
    End Sub

    <Fact>
    Public Sub RangoVendedores_GrabaYEliminaRangosDelVendedor()
        Dim num = Unico("V")
        Dim cod = NuevoVendedor(num)
        Dim fac = NuevoComprobante(), rec = NuevoComprobante()
        Dim f = Sesion.Abrir(Of Stock.RangoVendedores)()
        ' The seller as the search leaves it.
        f.TextBox1.Text = num
        ' The Tag holds the seller's key, as the search would leave it.
        f.TextBox1.Tag = cod
        GrabarRangoVendedor(f, fac, "100")
        Assert.Equal("Se ha guardado correctamente el Comprobante", f.WinPopup1.WinPopupMensaje)
        GrabarRangoVendedor(f, rec, "50")
        ' Saving the same voucher again for the seller changes its row, so RANGO2 becomes 300 and
        ' the grid, reloaded by cmdGrilla, has 2 rows.
        GrabarRangoVendedor(f, fac, "300")
        Assert.Equal("Se ha modificado correctamente  el Comprobante", f.WinPopup1.WinPopupMensaje)
        Llamar(f, "cmdGrilla_Click")
        Dim grilla = CType(f.dGCotizacion.DataSource, DataTable)
        Assert.Equal(2, grilla.Rows.Count)
        Assert.Equal(300D, CDec(Sesion.Consultar("SELECT RANGO2 FROM RANGOVENDEDOR WHERE CODVENDEDOR = " & cod & " AND CODCOMPROBANTE = " & CodComprobante(fac))))

        f.TextBox4.Text = rec
        Llamar(f, "TextBox4_Validated")
        f.TextBox5.Text = "1" : f.TextBox6.Text = "50" : f.TextBox7.Text = "0"
        ' The delete confirmation is answered Yes before the delete handler runs.
        Sesion.Responder(DialogResult.Yes)
        Llamar(f, "cmdEliminarCoti_Click")
        Sesion.Esperar()
        Assert.Equal("El comprobante se ha eliminado", f.WinPopup1.WinPopupMensaje)
        ' Only the second voucher's range was deleted, so one row remains. One audit row for the
        ' 'RANGO VENDEDORES' module starts with the seller's key.
        Assert.Equal(1, Contar("RANGOVENDEDOR WHERE CODVENDEDOR = " & cod))
        Assert.Equal(1, Contar("AUDITORIA WHERE MODULO = 'RANGO VENDEDORES' AND DESCRIPCION LIKE 'Vendedor " & cod & " %'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub RangoVendedores_SinComprobanteNoGraba()
        Dim num = Unico("V")
        Dim cod = NuevoVendedor(num)
        Dim f = Sesion.Abrir(Of Stock.RangoVendedores)()
        f.TextBox1.Text = num
        f.TextBox1.Tag = cod
        ' An empty voucher number must stop the save with the message below.
        GrabarRangoVendedor(f, "", "100")
        Assert.Equal("No se ha cargado un Tipo de Comprobante valido", f.WinPopup1.WinPopupMensaje)
        Assert.Equal(0, Contar("RANGOVENDEDOR WHERE CODVENDEDOR = " & cod))
        f.Close()
    End Sub

    ' The save button refuses a last number above Hasta, as Enter in the last date field does.
    <Fact>
    Public Sub RangoVendedores_UltimoMayorQueHastaNoGraba()
        Dim num = Unico("V")
        Dim cod = NuevoVendedor(num)
        Dim fac = NuevoComprobante()
        Dim f = Sesion.Abrir(Of Stock.RangoVendedores)()
        f.TextBox1.Text = num
        f.TextBox1.Tag = cod
        Llamar(f, "cmdNuevoCoti_Click")
        f.TextBox4.Text = fac
        Llamar(f, "TextBox4_Validated")
        ' A last number of 150 is above the end, 100.
        f.TextBox5.Text = "1" : f.TextBox6.Text = "100" : f.TextBox7.Text = "150"
        f.TextBox13.Text = "001003" : f.TextBox8.Text = "77778888"
        f.Fecha2.Text = "01/01/2024" : f.Fecha1.Text = "31/12/2030"
        Llamar(f, "cmdGrabarCoti_Click")
        Sesion.Esperar()
        Assert.Equal("El Último número no puede ser mayor que el [HASTA]", f.WinPopup1.WinPopupMensaje)
        Assert.Equal(0, Contar("RANGOVENDEDOR WHERE CODVENDEDOR = " & cod))
        f.Close()
    End Sub

    <Fact>
    Public Sub RangoComprobantesVendedores_InformaLosRangosDeLosVendedores()
        Dim prefijo = Unico("W")
        Dim fac = NuevoComprobante()
        ' Two sellers, prefijo & "1" and prefijo & "2", get ranges ending at 100 and 200. Their
        ' expiry date is 15/06/2030, read as day/month/year by CONVERT style 103.
        For Each n In New String() {"1", "2"}
            Dim cod = NuevoVendedor(prefijo & n)
            BD.ABD.Ejecutar("INSERT INTO RANGOVENDEDOR (CODVENDEDOR, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, PUNTOEXPEDISION, NROTIMBRADO, FECHAINICIOVALIDEZ, FECHAVALIDEZ, CODSUCURSAL, CODEMPRESA)" & _
                " VALUES (" & cod & ", " & CodComprobante(fac) & ", 1, " & n & "00, 0, '00100" & n & "', '12345678', GETDATE(), CONVERT(DATETIME, '15/06/2030', 103), 1, 1)")
        Next
        Sesion.Iniciar()
        ' This screen is created and shown directly rather than through Sesion.Abrir, so the
        ' session is opened first.
        Dim f As New Stock.RangoComprobantesVendedores
        f.Show()
        Sesion.Esperar()
        f.TextBox11.Text = prefijo & "1"
        f.TextBox12.Text = prefijo & "2"
        f.TextBox3.Text = "01/06/2030"
        ' The date filter covers June 2030, which includes both expiry dates.
        f.TextBox4.Text = "30/06/2030"
        f.cmdMostrar.PerformClick()
        Sesion.Esperar()
        ' The report kept in Principal.reporte holds a DataSet, and its tables are read to check
        ' what would be printed.
        Dim ds = CType(CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource, DataSet)
        Dim filas = ds.Tables("RangoVendedor").Rows
        Assert.Equal(2, filas.Count)
        Assert.Equal(prefijo & "1", CStr(filas(0)("NUMVENDEDOR")).Trim())
        ' The second row belongs to seller 2, whose range ends at 200.
        Assert.Equal(200D, CDec(filas(1)("RANGO2")))
        ' The report header keeps the last seller typed in TextBox12.
        Assert.Equal(prefijo & "2", CStr(ds.Tables("Encabezado").Rows(0)("HASTAVENDEDOR")))
        ' The report viewer window is closed before the screen.
        Stock.Principal.Ver.Close()
        f.Close()
    End Sub
End Class
