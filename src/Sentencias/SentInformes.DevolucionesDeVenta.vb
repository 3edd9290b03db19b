' Report data for the screens of "Devoluciones de venta".
Namespace Global.SentInformes
    Partial Public Class Informes
        ''' <summary>
        ''' Both queries go to Consulta as one batch joined by vbCrLf, so the DataSet holds two
        ''' tables: the header first, then the lines. Only CODDEVOLUCION shapes either query. A
        ''' line's description gets the lowest serial number returned for that product on this
        ''' return; with none, ISNULL leaves the plain description. For example, serials A1 and B2
        ''' turn "CELULAR X" into "CELULAR X A1".
        ''' </summary>
        Public Function ImpDevolucion(ByVal CODDEVOLUCION As Double, ByVal CANDECIMALESIMPORTE As Object, ByVal Candecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long) As DataSet
            ' The credit note: its header (customer, seller, sale it returns, totals) and its lines with the serials taken back.
            Dim ds As DataSet = BD.ABD.Consulta("SELECT D.CODDEVOLUCION, D.NUMDEVOLUCION, ISNULL(D.TIMBRADO, '') AS TIMBRADO, CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, TC.DESCOMPROBANTE, C.NUMCLIENTE, RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS CLIENTE, ISNULL(C.RUC, '') AS RUC, ISNULL(C.DIRECCION, '') AS DIRECCION," & _
                " ISNULL(VE.DESVENDEDOR, '') AS VENDEDOR, ISNULL(V.NUMVENTA, '') AS NUMVENTA, M.DESMONEDA, D.TOTALEXENTA, D.TOTALGRAVADA, D.TOTALIVA, D.TOTALDESCUENTO, D.TOTALDEVOLUCION FROM DEVOLUCION D LEFT JOIN CLIENTES C ON C.CODCLIENTE = D.CODCLIENTE LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE" & _
                " LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = D.CODVENDEDOR LEFT JOIN VENTAS V ON V.CODVENTA = D.CODVENTA LEFT JOIN MONEDA M ON M.CODMONEDA = D.CODMONEDA WHERE D.CODDEVOLUCION = " & Val(CODDEVOLUCION) & vbCrLf & _
                "SELECT L.LINEA, P.CODIGOBARRA, P.DESPRODUCTO + ISNULL(' ' + (SELECT MIN(S.NUMERO) FROM DEVOLUCIONSERIE S WHERE S.CODDEVOLUCION = L.CODDEVOLUCION AND S.CODPRODUCTO = L.CODPRODUCTO), '') AS DESPRODUCTO, L.CANTIDADDEVOLUCION AS CANTIDAD, L.PRECIOVENTABRUTO AS PRECIO, L.EXENTA, L.GRAVADA, L.IMPORTEIVA, L.PORIVA" & _
                " FROM DEVOLUCIONDETALLE L INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = L.CODPRODUCTO WHERE L.CODDEVOLUCION = " & Val(CODDEVOLUCION) & " ORDER BY L.LINEA")
            ' Tables are taken by position, so this depends on the batch returning the header
            ' query before the lines query. The names let callers find each table by name.
            ds.Tables(0).TableName = "DEVOLUCION"
            ds.Tables(1).TableName = "DEVOLUCIONDETALLE"
            Return ds
        End Function
        ''' <summary>
        ''' Val reads the leading number of the text, so "12abc" gives 12 and text with no number
        ''' gives 0. That 0 matches no return, and the tables come back empty.
        ''' </summary>
        Public Function ImpDevolucionTorvelix(ByVal CODDEVOLUCION As String, ByVal Candecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long, ByVal ltppresentacion As String) As DataSet
            ' The same credit note, with the copy's label (original, duplicate, triplicate) on its header.
            Dim ds As DataSet = ImpDevolucion(Val(CODDEVOLUCION), 0, Candecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES)
            ' An expression column whose expression is a string literal shows the same label on
            ' every header row. Doubling single quotes keeps a label such as D'X a valid literal,
            ' and & "" turns Nothing into an empty label.
            ds.Tables(0).Columns.Add("PRESENTACION", GetType(String), "'" & Replace(ltppresentacion & "", "'", "''") & "'")
            Return ds
        End Function
        Public Sub ImprimirDevolucionTicket(ByVal nomImpresora As String, ByVal p2 As Long, ByVal SucCodigo As Long, ByVal DesCobrador As String, ByVal Candecimales As Integer, ByVal EmpCodigo As Long, ByVal p7 As String, ByVal puertoTicket As String, ByVal NroTimbrado As String, ByVal FechaValidez As String, ByVal FechaInicioValidez As String, ByVal p12 As String, ByVal p13 As String)
            ' The credit note printed as a ticket on the chosen printer.
            Dim rpt As New Stock.Reportes.impDevolucion
            ' The Long p2 is the return's code. Passing zeros for the remaining arguments does not
            ' change either query.
            rpt.SetDataSource(ImpDevolucion(p2, 0, Candecimales, 0, 0, 0, 0))
            rpt.PrintOptions.PrinterName = nomImpresora
            ' Prints one uncollated copy; start and end page 0 print every page.
            rpt.PrintToPrinter(1, False, 0, 0)
        End Sub
    End Class
End Namespace
