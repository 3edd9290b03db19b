Namespace Global.SentAcopio
    Public Class Acopio
        Public Function CargarVendedores(ByVal EmpCodigo As Long, ByVal sucursalPertenece As Long) As SqlClient.SqlDataReader
            Return BD.ABD.Lector("SELECT CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR FROM VENDEDOR WHERE CODEMPRESA = " & EmpCodigo & " AND ISNULL(CODSUCURSALPERTENECE, " & sucursalPertenece & ") = " & sucursalPertenece & " ORDER BY DESVENDEDOR")
        End Function
        Public Function DsConciliar(ByVal condicion As String, ByVal EmpCodigo As Long, ByVal CODACOPIO As Integer) As DataTable
            ' Orders not yet invoiced (condicion) that no other sheet holds; ACOPIO marks those already in this sheet.
            Return BD.ABD.Consulta("SELECT P.CODPEDIDO, P.NUMPEDIDO, CONVERT(VARCHAR(10), P.FECHAPEDIDO, 103) AS FECHAPEDIDO, ISNULL(P.TOTALEXENTA, 0) + ISNULL(P.TOTALGRAVADA, 0) AS TOTALPEDIDO," & _
                " LTRIM(RTRIM(C.NUMCLIENTE) + ' - ' + RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS CLIENTE, ISNULL(P.CODVENDEDOR, 0) AS CODVENDEDOR, ISNULL(V.NUMVENDEDOR, '') AS NUMVENDEDOR, ISNULL(V.DESVENDEDOR, '') AS DESVENDEDOR," & _
                " CASE WHEN EXISTS (SELECT 1 FROM ACOPIODETALLE A WHERE A.CODPEDIDO = P.CODPEDIDO AND A.CODACOPIO = " & CODACOPIO & ") THEN 1 ELSE 0 END AS ACOPIO" & _
                " FROM PEDIDO P LEFT JOIN CLIENTES C ON C.CODCLIENTE = P.CODCLIENTE LEFT JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR" & _
                " WHERE P.CODEMPRESA = " & EmpCodigo & " AND P.CODPEDIDO NOT IN (SELECT A.CODPEDIDO FROM ACOPIODETALLE A WHERE A.CODACOPIO <> " & CODACOPIO & " AND A.CODPEDIDO IS NOT NULL) " & condicion & " ORDER BY P.CODPEDIDO").Tables(0)
        End Function
        Public Function Eliminar(ByVal CODACOPIO As Long, ByVal dtDetalle As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal NUMACOPIO As String, ByVal CODCOMPROBANTE As Object, ByVal Fecha7 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function InsertarAcopio(ByVal CODCOMPROBANTE As Object, ByVal CODSUCURSAL As Object, ByVal IpMaquina As String, ByVal CODVENDEDOR As Object, ByVal FECHAACOPIO As String, ByVal detConci As DataTable, ByVal p7 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODCHOFER As Object, ByVal detNoCubierto As DataTable) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ModificarAcopio(ByVal CODACOPIO As Object, ByVal detConci As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal NUMACOPIO As String, ByVal CODCOMPROBANTE As Object, ByVal FECHAACOPIO As String, ByVal detNoCubierto As DataTable) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Producto_Sucursal(ByVal codproducto As Long, ByVal CODSUCURSAL As Object) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function rango2(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal CODCOMPROBANTE As Object, ByVal EmpCodigo As Long, ByVal p6 As String) As String
            Throw New NotImplementedException()
        End Function
        Public Function RecorrerCodigo(ByVal EmpCodigo As Long, ByVal SucCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function RecorrerDescripcion(ByVal CODACOPIO As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function RecorrerDetalle(ByVal CODACOPIO As Long) As DataTable
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
