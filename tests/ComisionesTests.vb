Imports Xunit
Imports System.Windows.Forms
Imports System.Reflection

' Comisiones y sub agentes. A sub agent is a supplier with an agent number (NUMEROTOL) who
' invoices his commission as a purchase of family '500'; the monthly statement is imported and
' authorized in Control de Comisiones and paid by the generation screens. The sellers'
' commissions are read from sales less returns. Every test makes its own agents and sellers.
Public Class ComisionesTests
    Friend Shared Function Campo(ByVal f As Object, ByVal nombre As String) As FieldInfo
        ' Reads a private instance field by name. GetField returns Nothing when there is no such
        ' field, and the caller's GetValue or SetValue then throws.
        Return f.GetType().GetField(nombre, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function
    Private Shared Function Detalle() As DataTable
        ' Reads the table named Detalle from the report the last cmdMostrar left in
        ' Stock.Principal.reporte. Each call reads the current report, so it must be called again
        ' after another cmdMostrar.
        Return CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource.Tables("Detalle")
    End Function
    ''' <summary>The save dialog that opens next keeps the file name set and is accepted.</summary>
    Private Shared Function GuardarEn(ByVal dialogo As FileDialog) As String
        ' A new folder per call, named with a GUID in "N" form, so the export never meets a file
        ' left by an earlier run.
        Dim carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "comisiones" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(carpeta)
        ' The name is set on the screen's own dialog before the export button is pressed, so the
        ' dialog opens with it already filled.
        dialogo.FileName = IO.Path.Combine(carpeta, "pago.xls")
        ' The handler registered through Sesion.AlAbrir clicks the dialog's button whose text is
        ' "Save"; First throws if no button has that text.
        Sesion.AlAbrir("DialogForm", Sub(d) d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick())
        ' The path is returned so the test can check that the file exists after the export.
        Return dialogo.FileName
    End Function
    ''' <summary>
    ''' Fills the sub agents' Desde/Hasta boxes in text order: the screens compare them as text, so
    ''' "SA10" comes before "SA9".
    ''' </summary>
    Private Shared Sub Rango(ByVal desde As Control, ByVal hasta As Control, ByVal a As Long, ByVal b As Long)
        ' The order does not depend on which argument is larger. Example: a = 12 and b = 5 give
        ' "SA12" then "SA5", so Desde gets SA12. With a = 3 and b = 7 the order matches the
        ' numbers.
        Dim numeros = {"SA" & a, "SA" & b}
        Array.Sort(numeros, StringComparer.Ordinal)
        desde.Text = numeros(0) : hasta.Text = numeros(1)
    End Sub
    Private Shared Sub Cerrar(ByVal f As Form)
        ' OpenForms is copied into a list first, because closing a form removes it from that
        ' collection, and enumerating a collection while it changes throws.
        For Each v As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            ' Every open VerInformes window is closed, not just the one this screen opened.
            If TypeOf v Is Stock.VerInformes Then v.Close()
        Next
        f.Close()
    End Sub

    ''' <summary>
    ''' A sub agent: supplier "SA" + n with agent number "AG" + n, paid by remittance (celgiro),
    ''' mini-load (celmini) or to his account; returns n.
    ''' </summary>
    Friend Shared Function Agente(ByVal apellido As String, Optional ByVal celgiro As String = "", Optional ByVal celmini As String = "", Optional ByVal tipoPago As Integer = 10) As Long
        Sesion.Iniciar()
        ' n is the supplier code and the suffix of everything derived from it: number "SA" & n,
        ' cedula 4000000 + n, agent number "AG" & n and account "77" & n. For n = 35 that is SA35,
        ' 4000035, AG35 and 7735.
        Dim n = Cod("PROVEEDOR", "CODPROVEEDOR")
        Sql("INSERT INTO PROVEEDOR (CODPROVEEDOR, NUMPROVEEDOR, APELLIDO, NOMBRE, NUMCEDULA, NUMEROTOL, CELGIRO, CELMINI, NROCUENTA, CODTIPOPAGO, CODEMPRESA) VALUES (" & _
            n & ", 'SA" & n & "', '" & apellido & "', 'JUAN', '" & 4000000 + n & "', 'AG" & n & "', '" & celgiro & "', '" & celmini & "', '77" & n & "', " & tipoPago & ", 1)")
        ' Planilla and the extract rows find the agent by "AG" & n, so the returned n is all a
        ' test needs.
        Return n
    End Function
    ''' <summary>The agent's commission invoice of the day: a purchase of a family '500' product.</summary>
    Friend Shared Sub Factura(ByVal agente As Long, ByVal fecha As String, ByVal total As Decimal, Optional ByVal retencion As Decimal = 0)
        ' The family '500' is created only once per company; later calls reuse it.
        If CLng(Sesion.Consultar("SELECT COUNT(*) FROM FAMILIA WHERE NUMFAMILIA = '500' AND CODEMPRESA = 1")) = 0 Then
            Sql("INSERT INTO FAMILIA (CODFAMILIA, NUMFAMILIA, DESFAMILIA, CODEMPRESA) VALUES (" & Cod("FAMILIA", "CODFAMILIA") & ", '500', 'COMISIONES', 1)")
        End If
        Dim p = Cod("PRODUCTOS", "CODPRODUCTO"), c = Cod("COMPRAS", "CODCOMPRA")
        ' The product takes CODFAMILIA from the family '500' row through INSERT ... SELECT. The
        ' purchase carries "AG" & agente, the date converted with style 103 (day/month/year), the
        ' total and the retention. One detail line and one payment line of type 10 each carry the
        ' whole total.
        Sql("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODFAMILIA, CODEMPRESA) SELECT " & p & ", 'COMI" & p & "', 'COMISION', CODFAMILIA, 1 FROM FAMILIA WHERE NUMFAMILIA = '500' AND CODEMPRESA = 1", _
            "INSERT INTO COMPRAS (CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, FECHACOMPRA, TOTALCOMPRA, TOTALRETENCION, NUMEROTOL, FECGRA, CODEMPRESA) VALUES (" & _
            c & ", 'F" & c & "', 1, 1, " & agente & ", 1, CONVERT(DATETIME, '" & fecha & "', 103), " & total & ", " & retencion & ", 'AG" & agente & "', GETDATE(), 1)", _
            "INSERT INTO COMPRASDETALLE (CODCOMPRA, LINEA, CODPRODUCTO, CODSUCURSAL, CANTIDADCOMPRA, COSTOBRUTO, CODEMPRESA) VALUES (" & c & ", 1, " & p & ", 1, 1, " & total & ", 1)", _
            "INSERT INTO COMPRASFORMAPAGO (CODCOMPRA, LINEA, CODTIPOPAGO, IMPORTE, CODEMPRESA) VALUES (" & c & ", 1, 10, " & total & ", 1)")
    End Sub
    ''' <summary>A statement of March 2024 (already deactivated) with a line per agent: (agent, authorized, to pay).</summary>
    Friend Shared Function Planilla(ByVal ParamArray lineas()() As Object) As Long
        Dim op = Cod("COMIBAN", "CODOPERACION")
        Sql("INSERT INTO COMIBAN (CODOPERACION, MES, ANHO, FECHACOMPROBANTESDESDE, FECHACOMPROBANTESHASTA, CODEMPRESA) VALUES (" & op & ", 3, 2024, CONVERT(DATETIME, '01/03/2024', 103), CONVERT(DATETIME, '31/03/2024', 103), 1)")
        ' Each element is (agent n, authorized Boolean, amount).
        For i As Integer = 0 To lineas.Length - 1
            Dim a = lineas(i)(0), ok = If(CBool(lineas(i)(1)), 1, 0)
            ' Each line copies AGECOD and AGENTE from the supplier row, puts the amount in both
            ' APAGAR and COMISION, and sets ESTADO to ok. ESTADOGIROS and ESTADOMINI take ok only
            ' when the supplier has a CELGIRO or CELMINI number, and 0 otherwise. Example: {a,
            ' True, 150000} for an agent with only celgiro gives ESTADO 1, ESTADOGIROS 1 and
            ' ESTADOMINI 0.
            Sql("INSERT INTO COMIBANDETALLE (CODOPERACION, LINEA, AGECOD, AGENTE, APAGAR, COMISION, ESTADO, ESTADOGIROS, ESTADOMINI, ANHO, MES, ACTIVO, CODEMPRESA) SELECT " & op & ", " & i + 1 & _
                ", NUMEROTOL, APELLIDO, " & lineas(i)(2) & ", " & lineas(i)(2) & ", " & ok & ", CASE WHEN CELGIRO <> '' THEN " & ok & " ELSE 0 END, CASE WHEN CELMINI <> '' THEN " & ok & " ELSE 0 END, 2024, 3, 0, 1 FROM PROVEEDOR WHERE CODPROVEEDOR = " & a)
        Next
        Return op
    End Function
#Region "Sub agentes"
    <Fact>
    Public Sub ControlComisiones_ImportaElExtractoYAutorizaUnaLinea()
        ' Both agents get system invoices in the sheet's month: 500000 for a and 300000 for b.
        Dim a = Agente("ALFA"), b = Agente("BETA")
        Factura(a, "10/03/2024", 500000)
        Factura(b, "11/03/2024", 300000)
        ' Leaves no existing detail line active before the new sheet is imported.
        Sql("UPDATE COMIBANDETALLE SET ACTIVO = 0")
        Dim f = Sesion.Abrir(Of Stock.controlcomisiones)()
        f.cmdNuevo.PerformClick()
        f.TextBox1.Text = "3" : f.TextBox2.Text = "2024"
        f.Fecha1.Text = "01/03/2024" : f.Fecha2.Text = "31/03/2024"
        ' Registered before the link is clicked. When the PlanillaOrdenTrabajo dialog opens, the
        ' handler fills its dtExtractoCuenta with one row per agent and closes it.
        Sesion.AlAbrir("PlanillaOrdenTrabajo", Sub(p)
                                                   Dim t = CType(p, Stock.PlanillaOrdenTrabajo).dtExtractoCuenta
                                                   For Each x In New Object() {a, b}
                                                       Dim r = t.NewRow
                                                       ' Lin counts up from 1 as rows are added, and the
                                                       ' cedula matches what Agente stored.
                                                       r("Lin") = t.Rows.Count + 1 : r("agecod") = "AG" & x : r("agente") = "AGENTE " & x : r("cedula") = 4000000 + x
                                                       ' Amounts are given as text with a dot between
                                                       ' thousands. Agent a's line pays "500.000" and b's
                                                       ' pays "100".
                                                       r("factura") = "500.000" : r("comision") = "500.000" : r("apagar") = If(x = a, "500.000", "100") : r("anho") = "2024" : r("mes") = "3"
                                                       t.Rows.Add(r)
                                                   Next
                                                   p.Close()
                                               End Sub)
        ' The link's handler is called directly, with event args that hold no link.
        Llamar(f, "LinkLabel1_LinkClicked", f.LinkLabel1, New LinkLabelLinkClickedEventArgs(Nothing))
        f.cmdGrabar.PerformClick()
        ' The new sheet is taken to be the one with the highest code.
        Dim op = Valor("SELECT MAX(CODOPERACION) FROM COMIBAN")
        ' Both imported lines are saved as neither authorized (ESTADO 0) nor paid (CODSECUENCIA
        ' 0).
        Assert.Equal(2D, Valor("SELECT COUNT(*) FROM COMIBANDETALLE WHERE CODOPERACION = " & op & " AND ESTADO = 0 AND CODSECUENCIA = 0"))
        ' The text "500.000" is stored as 500000.
        Assert.Equal(500000D, Valor("SELECT APAGAR FROM COMIBANDETALLE WHERE CODOPERACION = " & op & " AND AGECOD = 'AG" & a & "'"))

        ' The line is authorized (the row clicked in modify mode), then saved.
        f.cmdUltimo.PerformClick()
        ' Yes is queued before Modificar, ready for the question it asks.
        Sesion.Responder(DialogResult.Yes)
        f.cmdModificar.PerformClick()
        Dim dt = CType(Campo(f, "dtDetalle").GetValue(f), DataTable)
        Assert.Equal(2, dt.Rows.Count)
        ' b's facsistema is its own invoice total, 300000, taken from the purchase Factura
        ' recorded and not from the extract.
        Assert.Equal(300000D, CDec(dt.Select("agecod = 'AG" & b & "'")(0)("facsistema")))
        ' Setting CONCILIAR on a's row is what authorizes it on save; b's row is left unmarked.
        dt.Select("agecod = 'AG" & a & "'")(0)("CONCILIAR") = True
        f.cmdGrabar.PerformClick()
        Assert.Equal(1D, Valor("SELECT ESTADO FROM COMIBANDETALLE WHERE CODOPERACION = " & op & " AND AGECOD = 'AG" & a & "'"))
        Assert.Equal(0D, Valor("SELECT ESTADO FROM COMIBANDETALLE WHERE CODOPERACION = " & op & " AND AGECOD = 'AG" & b & "'"))

        ' An authorized sheet can no longer be deleted.
        f.cmdEliminar.PerformClick()
        Assert.Equal(1D, Valor("SELECT COUNT(*) FROM COMIBAN WHERE CODOPERACION = " & op))
        ' LinkLabel2 deactivates the sheet: every line's ACTIVO ends at 0, so the MAX is 0.
        Llamar(f, "LinkLabel2_LinkClicked", f.LinkLabel2, New LinkLabelLinkClickedEventArgs(Nothing))
        Assert.Equal(0D, Valor("SELECT MAX(ACTIVO) FROM COMIBANDETALLE WHERE CODOPERACION = " & op))
        f.Close()
    End Sub

    <Fact>
    Public Sub ControlComisiones_SinMesNoGraba()
        Dim antes = Valor("SELECT COUNT(*) FROM COMIBAN")
        Dim f = Sesion.Abrir(Of Stock.controlcomisiones)()
        f.cmdNuevo.PerformClick()
        f.TextBox2.Text = "2024"
        ' With the month box empty, Grabar must not add a COMIBAN row, and the form stays in edit
        ' mode with cmdGrabar enabled.
        f.cmdGrabar.PerformClick()
        Assert.Equal(antes, Valor("SELECT COUNT(*) FROM COMIBAN"))
        Assert.True(f.cmdGrabar.Enabled)
        f.Close()
    End Sub

    ' In modify mode a click on a line loads its amounts into the eight boxes that Enter writes back.
    <Fact>
    Public Sub ControlComisiones_ClicEnLineaCargaSusImportes()
        Dim a = Agente("RHO")
        Factura(a, "10/03/2024", 500000)
        Dim op = Planilla(New Object() {a, False, 500000})
        ' Sets known amounts to look for after the click, FACANT 1100 and RETENCION 1800. ACTIVO 1
        ' makes the sheet active.
        Sql("UPDATE COMIBANDETALLE SET ACTIVO = 1, FACANT = 1100, RETENCION = 1800 WHERE CODOPERACION = " & op)
        Dim f = Sesion.Abrir(Of Stock.controlcomisiones)()
        f.cmdUltimo.PerformClick()
        Sesion.Responder(DialogResult.Yes)
        f.cmdModificar.PerformClick()
        ' Bounds of row 0, column 3. The click is made at their centre so the grid's hit test
        ' lands inside that cell.
        Dim celda = f.dgdetalle.GetCellBounds(0, 3)
        ' MouseEventArgs takes the button, the click count, x, y and the wheel delta.
        Llamar(f, "dgDetalle_MouseUp", f.dgdetalle, New MouseEventArgs(MouseButtons.Left, 1, celda.X + celda.Width \ 2, celda.Y + celda.Height \ 2, 0))
        ' FACANT appears in TxtMoneda1 and RETENCION in TxtMoneda8.
        Assert.Equal(1100D, CDec(f.TxtMoneda1.Text))
        Assert.Equal(1800D, CDec(f.TxtMoneda8.Text))
        f.Close()
    End Sub

    ' Modificar with the detail grid sorted by the user (last line first): the click authorizes the
    ' agent on the clicked row, not the table's first line.
    <Fact>
    Public Sub ControlComisiones_GrillaOrdenadaAutorizaLaFilaVista()
        Dim a = Agente("SIGMA"), b = Agente("TAU")
        Factura(a, "12/03/2024", 100000)
        Factura(b, "12/03/2024", 200000)
        Dim op = Planilla(New Object() {a, False, 100000}, New Object() {b, False, 200000})
        Sql("UPDATE COMIBANDETALLE SET ACTIVO = 1 WHERE CODOPERACION = " & op)
        Dim f = Sesion.Abrir(Of Stock.controlcomisiones)()
        f.cmdUltimo.PerformClick()
        Sesion.Responder(DialogResult.Yes)
        f.cmdModificar.PerformClick()
        CType(CType(f.dgdetalle.BindingContext(f.dgdetalle.DataSource, f.dgdetalle.DataMember), CurrencyManager).List, DataView).Sort = "Lin DESC"
        Dim celda = f.dgdetalle.GetCellBounds(0, 3)
        Llamar(f, "dgDetalle_MouseUp", f.dgdetalle, New MouseEventArgs(MouseButtons.Left, 1, celda.X + celda.Width \ 2, celda.Y + celda.Height \ 2, 0))
        Dim dt = CType(Campo(f, "dtDetalle").GetValue(f), DataTable)
        ' The clicked row must be b's, and a's must be left unmarked.
        Assert.True(CBool(dt.Select("agecod = 'AG" & b & "'")(0)("CONCILIAR")))
        Assert.False(CBool(dt.Select("agecod = 'AG" & a & "'")(0)("CONCILIAR")))
        f.Close()
    End Sub

    <Fact>
    Public Sub ComisionesSubAgentes_AutorizadosNoPagadosConSuNeto()
        Dim a = Agente("GAMMA"), b = Agente("DELTA")
        ' a invoices 1000000 with a retention of 30000; b invoices 200000 with none.
        Factura(a, "05/03/2024", 1000000, 30000)
        Factura(b, "06/03/2024", 200000)
        ' a's line is authorized for 1000000 - 30000 = 970000; b's is not authorized.
        Planilla(New Object() {a, True, 970000}, New Object() {b, False, 200000})
        Dim f = Sesion.Abrir(Of Stock.RangoComisionSubAgente)()
        Rango(f.TextBox5, f.TextBox4, a, b)
        ' Fecha4 is cleared so no third date limits the report.
        f.Fecha1.Text = "01/03/2024" : f.Fecha2.Text = "31/03/2024" : f.Fecha4.Text = ""
        ' With RadioButton1, only a's authorized, unpaid line is expected.
        f.RadioButton1.Checked = True
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(1, d.Rows.Count)
        Assert.Equal("AG" & a, d.Rows(0)("campo3"))
        ' Numero6 holds the net 970000 and Numero4 the 30000 retention.
        Assert.Equal(970000D, CDec(d.Rows(0)("Numero6")))
        Assert.Equal(30000D, CDec(d.Rows(0)("Numero4")))
        ' RadioButton5 widens the report to both agents' lines.
        f.RadioButton5.Checked = True
        f.cmdMostrar.PerformClick()
        Assert.Equal(2, Detalle().Rows.Count)
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub ControlComisionesSubAgentes_DiferenciaEntreExtractoYSistema()
        Dim a = Agente("EPSILON"), b = Agente("ZETA")
        Factura(a, "07/03/2024", 400000)
        Factura(b, "07/03/2024", 250000)
        ' a's extract line says 450000 against a system invoice of 400000; b's matches its 250000.
        Planilla(New Object() {a, False, 450000}, New Object() {b, False, 250000})
        Dim f = Sesion.Abrir(Of Stock.RangoComisionSubAgente_control)()
        Rango(f.TextBox5, f.TextBox4, a, b)
        f.Fecha1.Text = "01/03/2024" : f.Fecha2.Text = "31/03/2024" : f.Fecha4.Text = ""
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        ' Numero7 is the difference: 450000 - 400000 = 50000 for a, and 250000 - 250000 = 0 for b.
        Assert.Equal(50000D, CDec(d.Select("campo3 = 'AG" & a & "'")(0)("Numero7")))
        Assert.Equal(0D, CDec(d.Select("campo3 = 'AG" & b & "'")(0)("Numero7")))
        Cerrar(f)
    End Sub

    ''' <summary>Makes the generation screens start without duplicated agents (other tests' data may have them).</summary>
    Private Shared Sub SinDuplicados(ByVal f As Form)
        Campo(f, "cont").SetValue(f, 0)
    End Sub

    <Fact>
    Public Sub GenerarPagoSubAgentes_GirosPagaUnaSolaVez()
        ' & binds more loosely than +, so 1000 + 1 is computed first and a's remittance number is
        ' "0981" & 1001 = "09811001". Both agents are paid by remittance.
        Dim a = Agente("ETA", celgiro:="0981" & 1000 + 1), b = Agente("THETA", celgiro:="0982123")
        Factura(a, "08/03/2024", 150000)
        Factura(b, "09/03/2024", 90000)
        ' Both lines are authorized, with ESTADOGIROS 1 since both agents have a CELGIRO.
        Dim op = Planilla(New Object() {a, True, 150000}, New Object() {b, True, 90000})
        Dim f = Sesion.Abrir(Of Stock.GenerarPagoSubAgentes)()
        SinDuplicados(f)
        f.Fecha1.Text = "01/03/2024" : f.Fecha2.Text = "31/03/2024"
        f.cmdMostrar.PerformClick()
        Assert.True(Detalle().Select("campo3 = 'AG" & a & "'").Length = 1)
        ' The file name is set before Button2 opens the save dialog.
        Dim archivo = GuardarEn(f.dlExportar)
        f.Button2.PerformClick()
        ' The test waits through Sesion.Esperar before it checks the file and the table.
        Sesion.Esperar(300)
        Assert.True(IO.File.Exists(archivo))
        ' A single payment sequence, greater than 0, is shared by both lines of the sheet.
        Dim pago = Valor("SELECT CODSECUENCIA FROM COMIBANDETALLE WHERE CODOPERACION = " & op & " AND LINEA = 1")
        Assert.True(pago > 0)
        Assert.Equal(pago, Valor("SELECT CODSECUENCIA FROM COMIBANDETALLE WHERE CODOPERACION = " & op & " AND LINEA = 2"))
        Assert.Equal(24D, Valor("SELECT CODTIPOPAGO FROM COMIBANDETALLE WHERE CODOPERACION = " & op & " AND LINEA = 1"))
        ' Generated again: nothing left to pay, the payment stays.
        GuardarEn(f.dlExportar)
        f.Button2.PerformClick()
        Sesion.Esperar(300)
        ' No line gets a later sequence: the MAX is still the first payment's.
        Assert.Equal(pago, Valor("SELECT MAX(CODSECUENCIA) FROM COMIBANDETALLE WHERE CODOPERACION = " & op))
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub GenerarPagoSubAgentes_ConDuplicadosNoGenera()
        Dim a = Agente("IOTA", celmini:="0983111")
        Factura(a, "12/03/2024", 80000)
        Dim op = Planilla(New Object() {a, True, 80000})
        Dim d = Agente("IOTA BIS")
        ' A second supplier is given a's agent number, so two suppliers share "AG" & a.
        Sql("UPDATE PROVEEDOR SET NUMEROTOL = 'AG" & a & "' WHERE CODPROVEEDOR = " & d)
        Try
            Dim f = Sesion.Abrir(Of Stock.GenerarPagoSubAgentes)()
            ' On opening, the screen lists the duplicate supplier's number "SA" & d in TextBox11.
            Assert.Contains("SA" & d, f.TextBox11.Text)
            f.Button1.PerformClick()
            ' Button1 generates nothing while the duplicate exists, so the line's CODSECUENCIA
            ' stays 0.
            Assert.Equal(0D, Valor("SELECT CODSECUENCIA FROM COMIBANDETALLE WHERE CODOPERACION = " & op))
            f.Close()
        Finally
            ' The duplicate's agent number is changed in Finally, so later tests do not find two
            ' suppliers with "AG" & a.
            Sql("UPDATE PROVEEDOR SET NUMEROTOL = 'XX" & d & "' WHERE CODPROVEEDOR = " & d)
        End Try
    End Sub

    ' The receipts report of a screen just opened takes the dates it shows.
    <Fact>
    Public Sub GenerarPagoSubAgentes_ContraRecibosTomaLasFechas()
        Dim a = Agente("OMICRON"), b = Agente("PI")
        Factura(a, "05/03/2024", 70000)
        ' a's invoice falls inside the range typed below, and b's falls after its end.
        Factura(b, "25/03/2024", 60000)
        Planilla(New Object() {a, True, 70000}, New Object() {b, True, 60000})
        Dim f = Sesion.Abrir(Of Stock.GenerarPagoSubAgentes)()
        f.Fecha1.Text = "01/03/2024" : f.Fecha2.Text = "15/03/2024"
        ' Button3 is pressed right after the dates are typed, with no cmdMostrar first.
        f.Button3.PerformClick()
        Assert.Equal(1, Detalle().Select("campo3 = 'AG" & a & "'").Length)
        Assert.Equal(0, Detalle().Select("campo3 = 'AG" & b & "'").Length)
        Cerrar(f)
    End Sub

    ''' <summary>Seller 520's range for voucher ANCO, which numbers the advances' payments; its last number.</summary>
    Private Shared Function RangoAnco() As Decimal
        ' The seller 520, the voucher ANCO and their range are each inserted only when missing, so
        ' repeated calls leave one of each.
        If CLng(Sesion.Consultar("SELECT COUNT(*) FROM VENDEDOR WHERE NUMVENDEDOR = '520' AND CODEMPRESA = 1")) = 0 Then
            Sql("INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, CODEMPRESA) VALUES (" & Cod("VENDEDOR", "CODVENDEDOR") & ", '520', 'ADELANTOS', 1)")
        End If
        If CLng(Sesion.Consultar("SELECT COUNT(*) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'ANCO' AND CODEMPRESA = 1")) = 0 Then
            Sql("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, CODEMPRESA) VALUES (" & Cod("TIPOCOMPROBANTE", "CODCOMPROBANTE") & ", 'ANCO', 'ADELANTO COMISION', 1)")
        End If
        ' A new range runs from 1 to 999999 with ULTIMO 100; an existing range keeps its ULTIMO.
        Sql("INSERT INTO RANGOVENDEDOR (CODVENDEDOR, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, CODEMPRESA) SELECT V.CODVENDEDOR, T.CODCOMPROBANTE, 1, 999999, 100, 1 FROM VENDEDOR V, TIPOCOMPROBANTE T" & _
            " WHERE V.NUMVENDEDOR = '520' AND T.NUMTIPOCOMPRO = 'ANCO' AND V.CODEMPRESA = 1 AND T.CODEMPRESA = 1 AND NOT EXISTS (SELECT 1 FROM RANGOVENDEDOR R WHERE R.CODVENDEDOR = V.CODVENDEDOR AND R.CODCOMPROBANTE = T.CODCOMPROBANTE)")
        ' Returns the current last number; callers expect one payment to raise it by exactly 1.
        Return Valor("SELECT R.ULTIMO FROM RANGOVENDEDOR R INNER JOIN VENDEDOR V ON V.CODVENDEDOR = R.CODVENDEDOR INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = R.CODCOMPROBANTE WHERE V.NUMVENDEDOR = '520' AND T.NUMTIPOCOMPRO = 'ANCO'")
    End Function
    ''' <summary>An advance sheet of the day with a line per (agent, amount, mini-load, remittance) authorized as said.</summary>
    Private Shared Function Adelantos(ByVal fecha As String, ByVal ParamArray lineas()() As Object) As Long
        Dim op = Cod("ADELANTOS", "CODOPERACION")
        Sql("INSERT INTO ADELANTOS (CODOPERACION, MES, ANHO, FECHAADELANTO, CODEMPRESA) VALUES (" & op & ", 4, 2024, CONVERT(DATETIME, '" & fecha & "', 103), 1)")
        For i As Integer = 0 To lineas.Length - 1
            ' Each element is (agent n, amount, ESTADOMINI, ESTADOGIRO). Lines are numbered from 1
            ' in CODSECUENCIA, with AGECOD "AG" & n, and ACTIVO and ESTADO both 1.
            Sql("INSERT INTO ADELANTOSDETALLE (CODOPERACION, CODSECUENCIA, AGECOD, AGENTE, ADELANTO, FECHAADELANTO, ANHO, MES, ACTIVO, ESTADO, ESTADOMINI, ESTADOGIRO, CODEMPRESA) VALUES (" & _
                op & ", " & i + 1 & ", 'AG" & lineas(i)(0) & "', 'AGENTE', " & lineas(i)(1) & ", CONVERT(DATETIME, '" & fecha & "', 103), 2024, 4, 1, 1, " & lineas(i)(2) & ", " & lineas(i)(3) & ", 1)")
        Next
        Return op
    End Function

    <Fact>
    Public Sub GenerarAdelantoSubAgente_MinicargaPagaConElRangoAnco()
        Sesion.Iniciar()
        ' Read before any payment, so the expected sequence is ultimo + 1.
        Dim ultimo = RangoAnco()
        Dim a = Agente("KAPPA", celmini:="0984555"), b = Agente("LAMBDA", celmini:="0984666"), c = Agente("MU", celgiro:="0985777")
        ' a and b are mini-load lines (ESTADOMINI 1) of 50000 and 70000; c is a remittance line of
        ' 20000.
        Dim op = Adelantos("03/04/2024", New Object() {a, 50000, 1, 0}, New Object() {b, 70000, 1, 0}, New Object() {c, 20000, 0, 1})
        Dim f = Sesion.Abrir(Of Stock.GenerarAdelantoSubAgente)()
        SinDuplicados(f)
        f.Fecha1.Text = "01/04/2024" : f.Fecha2.Text = "05/04/2024"
        f.cmdMostrar.PerformClick()
        ' This sheet's mini-load lines sum to 50000 + 70000 = 120000; c's line is left out of the
        ' sum.
        Assert.Equal(120000D, CDec(Detalle().Compute("SUM(Numero6)", "campo1 = " & op & " AND campo3 <> 'AG" & c & "'")))
        GuardarEn(f.dlExportar)
        f.Button1.PerformClick()
        Sesion.Esperar(300)
        ' Both mini-load lines share the sequence ultimo + 1. c's remittance line stays at 0, and
        ' the range's ULTIMO moves up by exactly one for the whole batch.
        Assert.Equal(ultimo + 1, Valor("SELECT SECUENCIAPAGO FROM ADELANTOSDETALLE WHERE CODOPERACION = " & op & " AND CODSECUENCIA = 1"))
        Assert.Equal(ultimo + 1, Valor("SELECT SECUENCIAPAGO FROM ADELANTOSDETALLE WHERE CODOPERACION = " & op & " AND CODSECUENCIA = 2"))
        Assert.Equal(0D, Valor("SELECT SECUENCIAPAGO FROM ADELANTOSDETALLE WHERE CODOPERACION = " & op & " AND CODSECUENCIA = 3"))
        Assert.Equal(ultimo + 1, RangoAnco())
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub AdelantosSubAgentes_GirosAutorizadosNoPagados()
        Dim a = Agente("NU", celgiro:="0986111"), b = Agente("XI", celgiro:="0986222")
        ' Two authorized remittance lines: 40000 for a and 60000 for b.
        Dim op = Adelantos("10/04/2024", New Object() {a, 40000, 0, 1}, New Object() {b, 60000, 0, 1})
        ' A non-zero SECUENCIAPAGO makes b's line count as already paid.
        Sql("UPDATE ADELANTOSDETALLE SET SECUENCIAPAGO = 9999 WHERE CODOPERACION = " & op & " AND CODSECUENCIA = 2")
        Dim f = Sesion.Abrir(Of Stock.RangoAdelantoSubAgente)()
        Rango(f.TextBox5, f.TextBox4, a, b)
        f.Fecha1.Text = "01/04/2024" : f.Fecha2.Text = "30/04/2024" : f.Fecha4.Text = ""
        ' With these two options and the sheet code in TextBox1, the test expects only a's unpaid
        ' line.
        f.RadioButton1.Checked = True : f.RadioButton9.Checked = True
        f.TextBox1.Text = CStr(op)
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(1, d.Rows.Count)
        ' campo6 carries a's remittance number and Numero6 its 40000.
        Assert.Equal("0986111", d.Rows(0)("campo6"))
        Assert.Equal(40000D, CDec(d.Rows(0)("Numero6")))
        Cerrar(f)
    End Sub
#End Region

#Region "Vendedores"
    ''' <summary>A seller of supervisor "SUP"+n; returns n.</summary>
    Private Shared Function Vendedor() As Long
        Sesion.Iniciar()
        ' The supervisor number is built from the seller's key, "SUP" & n, so the supervisor test
        ' can expect it from the seller alone.
        Dim n = Cod("VENDEDOR", "CODVENDEDOR"), s = Cod("SUPERVISORVENTA", "CODSUPERVISOR")
        Sql("INSERT INTO SUPERVISORVENTA (CODSUPERVISOR, NUMSUPERVISOR, DESCRIPCION, CODEMPRESA) VALUES (" & s & ", 'SUP" & n & "', 'SUPERVISOR " & n & "', 1)", _
            "INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, CODSUPERVISOR, CODEMPRESA) VALUES (" & n & ", 'V" & n & "', 'VENDEDOR " & n & "', " & s & ", 1)")
        Return n
    End Function
    ''' <summary>A product of the line (code; 0 none) with the commission %.</summary>
    Private Shared Function Producto(ByVal linea As Long, Optional ByVal comision As Decimal = 0) As Long
        Dim p = Cod("PRODUCTOS", "CODPRODUCTO")
        ' A line code of 0 leaves the product in no line; comision goes into PORCENCOMI.
        Sql("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODLINEA, PORCENCOMI, CODEMPRESA) VALUES (" & p & ", 'PV" & p & "', 'ARTICULO " & p & "', " & linea & ", " & comision & ", 1)")
        Return p
    End Function
    Private Shared Function Linea() As Long
        Dim l = Cod("LINEA", "CODLINEA")
        Sql("INSERT INTO LINEA (CODLINEA, NUMLINEA, DESLINEA, CODEMPRESA) VALUES (" & l & ", 'L" & l & "', 'LINEA " & l & "', 1)")
        Return l
    End Function
    ''' <summary>A sale of the day by the seller: (product, units, amount without IVA) per line.</summary>
    Private Shared Sub Venta(ByVal vendedor As Long, ByVal fecha As String, ByVal ParamArray lineas()() As Object)
        Dim v = Cod("VENTAS", "CODVENTA")
        Sql("INSERT INTO VENTAS (CODVENTA, NUMVENTA, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODMONEDA, FECHAVENTA, CODEMPRESA) VALUES (" & v & ", 'CV" & v & "', 1, 1, 1, " & vendedor & ", 1, CONVERT(DATETIME, '" & fecha & "', 103), 1)")
        For i As Integer = 0 To lineas.Length - 1
            ' Each detail line copies PORCENCOMI from the product and stores the amount without
            ' IVA in EXENTA.
            Sql("INSERT INTO VENTASDETALLE (CODVENTA, LINEA, CODPRODUCTO, CODSUCURSAL, CANTIDADVENTA, EXENTA, PORCENCOMI, CODEMPRESA) SELECT " & v & ", " & i + 1 & ", CODPRODUCTO, 1, " & lineas(i)(1) & ", " & lineas(i)(2) & ", PORCENCOMI, 1 FROM PRODUCTOS WHERE CODPRODUCTO = " & lineas(i)(0))
        Next
    End Sub
    Private Shared Sub Devolucion(ByVal vendedor As Long, ByVal fecha As String, ByVal producto As Long, ByVal cantidad As Decimal, ByVal monto As Decimal)
        Dim d = Cod("DEVOLUCION", "CODDEVOLUCION")
        ' The return's single line copies PORCENCOMI from the product, as a sale line does.
        Sql("INSERT INTO DEVOLUCION (CODDEVOLUCION, NUMDEVOLUCION, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODMONEDA, FECHADEVOLUCION, CODEMPRESA) VALUES (" & d & ", 'D" & d & "', 1, 1, 1, " & vendedor & ", 1, CONVERT(DATETIME, '" & fecha & "', 103), 1)", _
            "INSERT INTO DEVOLUCIONDETALLE (CODDEVOLUCION, LINEA, CODPRODUCTO, CANTIDADDEVOLUCION, EXENTA, PORCENCOMI, CODEMPRESA) SELECT " & d & ", 1, CODPRODUCTO, " & cantidad & ", " & monto & ", PORCENCOMI, 1 FROM PRODUCTOS WHERE CODPRODUCTO = " & producto)
    End Sub
    Private Shared Sub Vendedores(ByVal v As Long, ByVal ParamArray cajas() As Control)
        ' cajas is (seller from, seller to, date from, date to), so the range is seller "V" & v
        ' alone over one month.
        cajas(0).Text = "V" & v : cajas(1).Text = "V" & v
        cajas(2).Text = "01/05/2024" : cajas(3).Text = "31/05/2024"
    End Sub

    <Fact>
    Public Sub ComisionesSupervisor_UnidadesVendidasMenosDevueltas()
        Dim v = Vendedor(), p = Producto(0), q = Producto(0)
        ' Inside the range, 3 units of p and 1 of q are sold; the second sale falls in the
        ' following month, outside it.
        Venta(v, "02/05/2024", New Object() {p, 3, 30000}, New Object() {q, 1, 5000})
        Venta(v, "02/06/2024", New Object() {p, 5, 50000})
        Devolucion(v, "03/05/2024", p, 1, 10000)
        Dim f = Sesion.Abrir(Of Stock.RangoComisionSupervisor)()
        Vendedores(v, f.TextBox1, f.TextBox2, f.Fecha1, f.Fecha2)
        f.TxtMoneda1.Text = "1000"
        f.cmdMostrar.PerformClick()
        Dim d = Detalle()
        Assert.Equal(2, d.Rows.Count)
        ' For p, 3 sold - 1 returned = 2 units, and 2 × 1000 = 2000.
        Dim r = d.Select("campo7 = 'PV" & p & "'")(0)
        Assert.Equal("SUP" & v, r("campo9"))
        Assert.Equal(2D, CDec(r("Numero1")))
        Assert.Equal(2000D, CDec(r("Numero2")))
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub ComisionesMostrador_PorcentajeSinTarjetas()
        Dim v = Vendedor(), tarjetas = Linea(), p = Producto(0, 5), t = Producto(tarjetas, 5)
        ' Principal.TARJETAS is shared, so its value is saved here and restored in Finally.
        Dim antes = Stock.Principal.TARJETAS
        Stock.Principal.TARJETAS = tarjetas
        Try
            ' p sells 200000 at 5%. t, in the TARJETAS line, sells 100000 and must be left out of
            ' the report.
            Venta(v, "10/05/2024", New Object() {p, 2, 200000}, New Object() {t, 10, 100000})
            Dim f = Sesion.Abrir(Of Stock.RangoComisionVendedor)()
            Vendedores(v, f.TextBox1, f.TextBox2, f.Fecha1, f.Fecha2)
            f.TxtMoneda1.Text = "10000"
            f.RadioButton1.Checked = True
            f.cmdMostrar.PerformClick()
            Dim d = Detalle()
            Assert.Equal(1, d.Rows.Count)
            ' Numero2 is 5% of 200000 = 10000.
            Assert.Equal(10000D, CDec(d.Rows(0)("Numero2")))
            Assert.Equal(2000D, CDec(d.Rows(0)("Numero4")))
            Cerrar(f)
        Finally
            Stock.Principal.TARJETAS = antes
        End Try
    End Sub

    <Fact>
    Public Sub ComisionesTarjetas_PorMillonVendido()
        Dim v = Vendedor(), tarjetas = Linea(), p = Producto(0), t = Producto(tarjetas)
        Dim antes = Stock.Principal.TARJETAS
        Stock.Principal.TARJETAS = tarjetas
        Try
            ' p's 900000 is not a card sale; t sells 2000000 of cards.
            Venta(v, "11/05/2024", New Object() {p, 1, 900000}, New Object() {t, 20, 2000000})
            Dim f = Sesion.Abrir(Of Stock.RangoComisionVendedorTarjetas)()
            Vendedores(v, f.TextBox1, f.TextBox2, f.Fecha1, f.Fecha2)
            f.TxtMoneda1.Text = "15000"
            f.RadioButton1.Checked = True
            f.cmdMostrar.PerformClick()
            Dim d = Detalle()
            Assert.Equal(1, d.Rows.Count)
            ' 2000000 is two millions, at 15000 each: 30000.
            Assert.Equal(30000D, CDec(d.Rows(0)("Numero2")))
            Cerrar(f)
        Finally
            Stock.Principal.TARJETAS = antes
        End Try
    End Sub

    <Fact>
    Public Sub ComisionesDesarrollador_SimcardsYEquipos()
        ' sim and esn are new lines installed as Principal.SIMCARD and Principal.ESN; o is in no
        ' line.
        Dim v = Vendedor(), sim = Linea(), esn = Linea(), s = Producto(sim), e = Producto(esn), o = Producto(0)
        Dim antes = New Long() {Stock.Principal.SIMCARD, Stock.Principal.ESN}
        Stock.Principal.SIMCARD = sim : Stock.Principal.ESN = esn
        Try
            Venta(v, "12/05/2024", New Object() {s, 4, 40000}, New Object() {e, 2, 1000000}, New Object() {o, 9, 9000})
            Dim f = Sesion.Abrir(Of Stock.RangoComisionVendedorDesarrollador)()
            Vendedores(v, f.TextBox1, f.TextBox2, f.Fecha1, f.Fecha2)
            ' 500 per sim and 20000 per device.
            f.TxtMoneda1.Text = "500" : f.TxtMoneda2.Text = "20000"
            f.cmdMostrar.PerformClick()
            Dim d = Detalle()
            Assert.Equal(2, d.Rows.Count)
            ' 4 × 500 + 2 × 20000 = 2000 + 40000 = 42000 across the two rows; o gives no row.
            Assert.Equal(42000D, CDec(d.Compute("SUM(Numero2)", "")))
            Cerrar(f)
        Finally
            Stock.Principal.SIMCARD = antes(0) : Stock.Principal.ESN = antes(1)
        End Try
    End Sub

    ' Its Excel export holds the same developer commissions as the report on screen.
    <Fact>
    Public Sub ComisionesDesarrollador_ExcelComoElInforme()
        Dim v = Vendedor(), sim = Linea(), esn = Linea(), s = Producto(sim), e = Producto(esn), o = Producto(0)
        Dim antes = New Long() {Stock.Principal.SIMCARD, Stock.Principal.ESN}
        Stock.Principal.SIMCARD = sim : Stock.Principal.ESN = esn
        Try
            Venta(v, "13/05/2024", New Object() {s, 4, 40000}, New Object() {e, 2, 1000000}, New Object() {o, 9, 9000})
            Dim f = Sesion.Abrir(Of Stock.RangoComisionVendedorDesarrollador)()
            Vendedores(v, f.TextBox1, f.TextBox2, f.Fecha1, f.Fecha2)
            f.TxtMoneda1.Text = "500" : f.TxtMoneda2.Text = "20000"
            ' The file name is set before cmdExcel opens the save dialog.
            Dim archivo = GuardarEn(f.dlExportar)
            f.cmdExcel.PerformClick()
            Sesion.Esperar(300)
            ' The saved workbook is opened through Excel interop and its first sheet is read.
            Dim hoja = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(archivo).Worksheets(1)
            ' Row 4, column 5 is empty, so no third data row follows rows 2 and 3.
            Assert.True(hoja.Cells(4, 5).Value Is Nothing)
            ' Column 8 of rows 2 and 3 adds up to the same 42000 as the report.
            Assert.Equal(42000D, CDec(hoja.Cells(2, 8).Value) + CDec(hoja.Cells(3, 8).Value))
            Cerrar(f)
        Finally
            Stock.Principal.SIMCARD = antes(0) : Stock.Principal.ESN = antes(1)
        End Try
    End Sub
#End Region

    ' Importar Planilla de Adelantos: the sheet imported and saved, Modificar, a click on the line's
    ' bank-debit column authorises it (its payment sequence is still 0), Grabar Mod.; then
    ' GenerarAdelantoSubAgente exports it to the bank and numbers its payment.
    <Fact>
    Public Sub PlanillaAdelantos_LineaImportadaSeAutorizaYGenerarAdelantoLaExporta()
        Sesion.Iniciar()
        Dim ultimo = RangoAnco()
        Dim a = Agente("OMICRON")
        ' A customer "CA" & a, tied to the agent's supplier code.
        Sql("INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, APELLIDO, CODPROVEEDOR, LIMCREDITO, CODEMPRESA) VALUES (" & Cod("CLIENTES", "CODCLIENTE") & ", 'CA" & a & "', 'OMICRON', " & a & ", 0, 1)")
        ' A workbook with a header row and one row of eight columns: agent "AG" & a, the cedula
        ' and account as Agente stored them, and an advance of 45000 in the sheet's month.
        Dim ruta = TelefoniaTests.Libro("ADELANTOS", False, TelefoniaTests.Fila(8, "ZONA", "DESZONA", "AGECOD", "AGENTE", "CEDULA", "INTERB", "ADELANTO", "FECHA"),
            TelefoniaTests.Fila(8, "01", "CENTRO", "AG" & a, "OMICRON", CStr(4000000 + a), "77" & a, 45000, New Date(2024, 7, 20)))
        Dim f = Sesion.Abrir(Of Stock.PlanillaAdelantosExcel)()
        Dim op As Long
        Try
            TelefoniaTests.Ctl(f, "cmdNuevo").PerformClick()
            ' The month and year typed match the advance's date.
            f.TextBox1.Text = "7" : f.TextBox2.Text = "2024"
            Sesion.Responder(DialogResult.Yes)
            Dim dialogo As Form = Nothing
            ' When the PlanillaAdelantos dialog opens, the handler keeps it for disposing later,
            ' chooses the file and posts the Aceptar click through BeginInvoke. The click then
            ' runs from the message loop after the dialog is shown, not inside the opening
            ' handler.
            Sesion.AlAbrir("PlanillaAdelantos", Sub(d)
                                                    dialogo = d
                                                    TelefoniaTests.Elegir(d, ruta)
                                                    d.BeginInvoke(New MethodInvoker(Sub() TelefoniaTests.Ctl(d, "cmdAceptar").PerformClick()))
                                                End Sub)
            Llamar(f, "LinkLabel1_LinkClicked", f.LinkLabel1, New LinkLabelLinkClickedEventArgs(Nothing))
            ' The dialog kept by the handler is disposed once the import returns.
            dialogo.Dispose()
            ' The imported sheet's code is read from TextBox3 before the sheet is saved.
            op = CLng(f.TextBox3.Text)
            TelefoniaTests.Ctl(f, "cmdGrabar").PerformClick()
            f.cmdUltimo.PerformClick()
            f.cmdModificar.PerformClick()
            Dim celda = f.dgdetalle.GetCellBounds(0, 1)
            Llamar(f, "dgDetalle_MouseUp", f.dgdetalle, New MouseEventArgs(MouseButtons.Left, 1, celda.X + celda.Width \ 2, celda.Y + celda.Height \ 2, 0))
            TelefoniaTests.Ctl(f, "cmdGrabar").PerformClick()
            Assert.Equal("Registro Modificado", f.WinPopup1.WinPopupMensaje)
            ' ESTADO 1 means the line is now authorized.
            Assert.Equal(1D, Valor("SELECT ESTADO FROM ADELANTOSDETALLE WHERE CODOPERACION = " & op & " AND AGECOD = 'AG" & a & "'"))
        Finally
            f.Close()
            f.Dispose()
        End Try
        Dim g = Sesion.Abrir(Of Stock.GenerarAdelantoSubAgente)()
        Try
            SinDuplicados(g)
            ' The range covers the advance's month.
            g.Fecha1.Text = "01/07/2024" : g.Fecha2.Text = "31/07/2024"
            Dim archivo = GuardarEn(g.dlExportar)
            g.cmdExcel.PerformClick()
            Sesion.Esperar(300)
            Assert.True(IO.File.Exists(archivo))
            ' The export numbers the payment with the next ANCO number, ultimo + 1.
            Assert.Equal(ultimo + 1, Valor("SELECT SECUENCIAPAGO FROM ADELANTOSDETALLE WHERE CODOPERACION = " & op & " AND AGECOD = 'AG" & a & "'"))
        Finally
            ' Cerrar closes the report windows and the screen before it is disposed.
            Cerrar(g)
            g.Dispose()
        End Try
    End Sub
End Class
