Namespace Global.SentVentasConfig
    Public Class SentVentasConfig
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal p1 As Long, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal p1 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal VencimientoFactura As String, ByVal Importe2 As String, ByVal Controllimite As String, ByVal modificarprecio As Integer, ByVal stocknegativo As Integer, ByVal SIMCARD As Long, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal CARGA As Long, ByVal CODCLIENTE As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p13 As Long, ByVal p14 As Long, ByVal p15 As Long, ByVal NROTIMBRADO As String, ByVal Fecha17 As String, ByVal p18 As Long, ByVal Fecha19 As String, ByVal Fecha20 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal Tag As Long, ByVal VencimientoFactura As String, ByVal Importe3 As String, ByVal Controllimite As String, ByVal modificarprecio As Integer, ByVal SIMCARD As Long, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal CARGA As Long, ByVal stocknegativo As Integer, ByVal CODCLIENTE As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p14 As Long, ByVal p15 As Long, ByVal p16 As Long, ByVal NROTIMBRADO As String, ByVal Fecha18 As String, ByVal p19 As Long, ByVal Fecha20 As String, ByVal Fecha21 As String) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
