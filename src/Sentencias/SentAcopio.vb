Imports SentVentas.VS

Namespace Global.SentAcopio
    Public Class Acopio

        ''' <summary>The marked orders, one row per product of each with the units ordered, and the lines stock could not cover.</summary>
        Private Sub Detalle(ByVal tr As SqlClient.SqlTransaction, ByVal cod As Long, ByVal detConci As DataTable, ByVal detNoCubierto As DataTable)
            ' Only rows whose ACOPIO flag is set become sheet detail, and CurrentRows leaves out
            ' rows deleted in the DataTable.
            For Each r As DataRow In detConci.Select("ACOPIO = True", "", DataViewRowState.CurrentRows)
                ' INSERT ... SELECT groups the order's lines by product and sums the quantity, so
                ' an order with two lines for product 7 of 3 and 2 units yields one ACOPIODETALLE
                ' row with 5.
                Ejec(tr, "INSERT INTO ACOPIODETALLE (CODACOPIO, CODPEDIDO, CODPRODUCTO, CANTIDAD) SELECT " & cod & ", CODPEDIDO, CODPRODUCTO, SUM(CANTIDADPEDIDO) FROM PEDIDODETALLE WHERE CODPEDIDO = " & Val(r("CODPEDIDO")) & " GROUP BY CODPEDIDO, CODPRODUCTO")
            Next
            ' With no uncovered-lines table, only the marked orders are written and the method
            ' returns here.
            If detNoCubierto Is Nothing Then Exit Sub
            For Each r As DataRow In detNoCubierto.Select("", "", DataViewRowState.CurrentRows)
                ' Every current row becomes one PEDIDONOCUBIERTO row stamped with server time, and
                ' the table must carry the columns CodPedido, CodProducto, CantidadSolicitada,
                ' CantidadSistema, CantidadAtendida, CantidadPendiente, Estado and Observacion, or
                ' the row indexer throws.
                Ejec(tr, "INSERT INTO PEDIDONOCUBIERTO (CODACOPIO, CODPEDIDO, CODPRODUCTO, CANTIDADSOLICITADA, CANTIDADSISTEMA, CANTIDADATENDIDA, CANTIDADPENDIENTE, FECHA, ESTADO, OBSERVACION) VALUES (" & cod & ", " & _
                    Val(r("CodPedido")) & ", " & Val(r("CodProducto")) & ", " & NC(r("CantidadSolicitada")) & ", " & NC(r("CantidadSistema")) & ", " & NC(r("CantidadAtendida")) & ", " & NC(r("CantidadPendiente")) & ", GETDATE(), " & _
                    Q(r("Estado")) & ", " & Q(r("Observacion")) & ")")
            Next
        End Sub
        Public Function CargarVendedores(ByVal EmpCodigo As Long, ByVal sucursalPertenece As Long) As SqlClient.SqlDataReader
            ' ISNULL with the branch on both sides keeps the sellers of that branch plus those
            ' with no branch set: for branch 3, a seller with NULL is listed and one with 5 is
            ' not. The returned reader should be closed by the caller.
            Return BD.ABD.Lector("SELECT CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR FROM VENDEDOR WHERE CODEMPRESA = " & EmpCodigo & " AND ISNULL(CODSUCURSALPERTENECE, " & sucursalPertenece & ") = " & sucursalPertenece & " ORDER BY DESVENDEDOR")
        End Function
        ''' <summary>
        ''' condicion is raw SQL appended after the NOT IN, so it must be empty or start with AND.
        ''' With CODACOPIO 0, a code no sheet gets since codes start at 1, every order held by any
        ''' sheet is excluded and every ACOPIO value is 0.
        ''' </summary>
        Public Function DsConciliar(ByVal condicion As String, ByVal EmpCodigo As Long, ByVal CODACOPIO As Integer) As DataTable
            ' Orders not yet invoiced (condicion) that no other sheet holds; ACOPIO marks those already in this sheet.
            Return BD.ABD.Consulta("SELECT P.CODPEDIDO, P.NUMPEDIDO, CONVERT(VARCHAR(10), P.FECHAPEDIDO, 103) AS FECHAPEDIDO, ISNULL(P.TOTALEXENTA, 0) + ISNULL(P.TOTALGRAVADA, 0) AS TOTALPEDIDO," & _
                " LTRIM(RTRIM(C.NUMCLIENTE) + ' - ' + RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS CLIENTE, ISNULL(P.CODVENDEDOR, 0) AS CODVENDEDOR, ISNULL(V.NUMVENDEDOR, '') AS NUMVENDEDOR, ISNULL(V.DESVENDEDOR, '') AS DESVENDEDOR," & _
                " CASE WHEN EXISTS (SELECT 1 FROM ACOPIODETALLE A WHERE A.CODPEDIDO = P.CODPEDIDO AND A.CODACOPIO = " & CODACOPIO & ") THEN 1 ELSE 0 END AS ACOPIO" & _
                " FROM PEDIDO P LEFT JOIN CLIENTES C ON C.CODCLIENTE = P.CODCLIENTE LEFT JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR" & _
                " WHERE P.CODEMPRESA = " & EmpCodigo & " AND P.CODPEDIDO NOT IN (SELECT A.CODPEDIDO FROM ACOPIODETALLE A WHERE A.CODACOPIO <> " & CODACOPIO & " AND A.CODPEDIDO IS NOT NULL) " & condicion & " ORDER BY P.CODPEDIDO").Tables(0)
        End Function
        ''' <summary>
        ''' Both detail tables are cleared before the header, all in one transaction. Only the
        ''' header delete is checked against the company, and the result is True only when that
        ''' delete removed a row.
        ''' </summary>
        Public Function Eliminar(ByVal CODACOPIO As Long, ByVal dtDetalle As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal NUMACOPIO As String, ByVal CODCOMPROBANTE As Object, ByVal Fecha7 As String) As Boolean
            Return Trans(Function(tr)
                Ejec(tr, "DELETE FROM ACOPIODETALLE WHERE CODACOPIO = " & CODACOPIO)
                Ejec(tr, "DELETE FROM PEDIDONOCUBIERTO WHERE CODACOPIO = " & CODACOPIO)
                Return Ejec(tr, "DELETE FROM ACOPIO WHERE CODACOPIO = " & CODACOPIO & " AND CODEMPRESA = " & EmpCodigo) > 0
            End Function) = True
        End Function
        Public Function InsertarAcopio(ByVal CODCOMPROBANTE As Object, ByVal CODSUCURSAL As Object, ByVal IpMaquina As String, ByVal CODVENDEDOR As Object, ByVal FECHAACOPIO As String, ByVal detConci As DataTable, ByVal p7 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODCHOFER As Object, ByVal detNoCubierto As DataTable) As Boolean
            ' The sheet takes the next number of the voucher's range (DETPC) for this branch and machine.
            Return Trans(Function(tr)
                ' The code is the table-wide maximum plus one, across all companies: with 41 as
                ' the current maximum, the new sheet gets 42.
                Dim cod As Long = Val(Valor(tr, "SELECT ISNULL(MAX(CODACOPIO), 0) + 1 FROM ACOPIO"))
                Dim rango As String = " WHERE CODCOMPROBANTE = " & Val(CODCOMPROBANTE) & " AND CODSUCURSAL = " & Val(CODSUCURSAL) & " AND IP = " & Q(IpMaquina) & " AND CODEMPRESA = " & EmpCodigo
                ' The number is the highest ULTIMO among the DETPC rows matching voucher, branch,
                ' machine IP and company, plus one; when no row matches, it is 1 and the UPDATE
                ' below changes nothing.
                Dim num As Long = Val(Valor(tr, "SELECT ISNULL(MAX(ULTIMO), 0) + 1 FROM DETPC" & rango))
                ' The new number is written back to every matching DETPC row, so the next sheet
                ' for the same range continues from it.
                Ejec(tr, "UPDATE DETPC SET ULTIMO = " & num & rango)
                ' NUMACOPIO is stored as quoted text of the number, ESTADO starts at 0, and the
                ' optional codes go through Nul.
                Ejec(tr, "INSERT INTO ACOPIO (CODACOPIO, NUMACOPIO, CODCOMPROBANTE, CODSUCURSAL, CODVENDEDOR, CODCHOFER, FECHAACOPIO, ESTADO, IPMAQUINA, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & Q(CStr(num)) & ", " & _
                    Nul(CODCOMPROBANTE) & ", " & Nul(CODSUCURSAL) & ", " & Nul(CODVENDEDOR) & ", " & Nul(CODCHOFER) & ", " & SentPedidos.Pedidos.F(FECHAACOPIO) & ", 0, " & Q(IpMaquina) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")")
                ' The detail is written under the same code inside the same transaction, after the
                ' header row exists.
                Detalle(tr, cod, detConci, detNoCubierto)
                Return True
            End Function) = True
        End Function
        Public Function ModificarAcopio(ByVal CODACOPIO As Object, ByVal detConci As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal NUMACOPIO As String, ByVal CODCOMPROBANTE As Object, ByVal FECHAACOPIO As String, ByVal detNoCubierto As DataTable) As Boolean
            Return Trans(Function(tr)
                ' The header update is scoped by code alone, and only the date and the audit
                ' columns change, so the sheet keeps its number and voucher.
                Ejec(tr, "UPDATE ACOPIO SET FECHAACOPIO = " & SentPedidos.Pedidos.F(FECHAACOPIO) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODACOPIO = " & Val(CODACOPIO))
                ' Both detail tables are rebuilt from scratch, so an order unmarked in detConci
                ' drops out of the sheet and its uncovered lines go with it.
                Ejec(tr, "DELETE FROM ACOPIODETALLE WHERE CODACOPIO = " & Val(CODACOPIO))
                Ejec(tr, "DELETE FROM PEDIDONOCUBIERTO WHERE CODACOPIO = " & Val(CODACOPIO))
                Detalle(tr, Val(CODACOPIO), detConci, detNoCubierto)
                Return True
            End Function) = True
        End Function
        Public Function Producto_Sucursal(ByVal codproducto As Long, ByVal CODSUCURSAL As Object) As SqlClient.SqlDataReader
            ' No row comes back when the product has no stock record at that branch, and the
            ' caller should close the reader.
            Return BD.ABD.Lector("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & codproducto & " AND CODSUCURSAL = " & Val(CODSUCURSAL))
        End Function
        Public Function rango2(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal CODCOMPROBANTE As Object, ByVal EmpCodigo As Long, ByVal p6 As String) As String
            ' This builds SELECT MAX(p1) FROM p2 WHERE p3 = code AND CODEMPRESA = company,
            ' followed by p6, so p6 must be empty or start with AND.
            Dim v As Object = BD.ABD.Consulta("SELECT MAX(" & p1 & ") FROM " & p2 & " WHERE " & p3 & " = " & Val(CODCOMPROBANTE) & " AND CODEMPRESA = " & EmpCodigo & " " & p6).Tables(0).Rows(0)(0)
            ' MAX returns NULL when no row matches, so the result is "0" in that case and
            ' otherwise the maximum as text.
            Return If(IsDBNull(v), "0", CStr(v))
        End Function
        Public Function RecorrerCodigo(ByVal EmpCodigo As Long, ByVal SucCodigo As Long) As DataTable
            ' Codes come back in ascending order for one company and branch, and Tabla gets the
            ' name tag CODIGO.
            Return Tabla("SELECT CODACOPIO FROM ACOPIO WHERE CODEMPRESA = " & EmpCodigo & " AND CODSUCURSAL = " & SucCodigo & " ORDER BY CODACOPIO", "CODIGO")
        End Function
        Public Function RecorrerDescripcion(ByVal CODACOPIO As Long) As DataTable
            ' LEFT JOINs keep the header row even when its branch, voucher, seller or driver has
            ' no match, and those columns then come back NULL.
            Return Tabla("SELECT A.CODACOPIO, S.NUMSUCURSAL, A.CODSUCURSAL, S.DESSUCURSAL, TC.NUMTIPOCOMPRO, A.CODCOMPROBANTE, TC.DESCOMPROBANTE, A.NUMACOPIO, CONVERT(VARCHAR(10), A.FECHAACOPIO, 103) AS FECHAACOPIO," & _
                " A.CODVENDEDOR, V.NUMVENDEDOR, V.DESVENDEDOR, A.CODCHOFER, CH.NUMCHOFER, CH.DESCHOFER FROM ACOPIO A LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = A.CODCOMPROBANTE" & _
                " LEFT JOIN VENDEDOR V ON V.CODVENDEDOR = A.CODVENDEDOR LEFT JOIN CHOFERES CH ON CH.CODCHOFER = A.CODCHOFER WHERE A.CODACOPIO = " & CODACOPIO, "DESCRIPCION")
        End Function
        Public Function RecorrerDetalle(ByVal CODACOPIO As Long) As DataTable
            ' ACOPIODETALLE has one row per product of an order, so DISTINCT collapses them to one
            ' row per order: an order with 3 products gives 3 detail rows but 1 row here. ACOPIO
            ' is a constant 1 because every listed order belongs to this sheet.
            Return Tabla("SELECT DISTINCT P.CODPEDIDO, P.NUMPEDIDO, CONVERT(VARCHAR(10), P.FECHAPEDIDO, 103) AS FECHAPEDIDO, ISNULL(P.TOTALEXENTA, 0) + ISNULL(P.TOTALGRAVADA, 0) AS TOTALPEDIDO," & _
                " LTRIM(RTRIM(C.NUMCLIENTE) + ' - ' + RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS CLIENTE, ISNULL(V.DESVENDEDOR, '') AS VENDEDOR, 1 AS ACOPIO FROM ACOPIODETALLE A" & _
                " INNER JOIN PEDIDO P ON P.CODPEDIDO = A.CODPEDIDO LEFT JOIN CLIENTES C ON C.CODCLIENTE = P.CODCLIENTE LEFT JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR WHERE A.CODACOPIO = " & CODACOPIO & " ORDER BY P.CODPEDIDO", "DETALLE")
        End Function
    End Class
End Namespace
