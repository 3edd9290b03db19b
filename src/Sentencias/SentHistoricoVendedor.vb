Namespace Global.SentHistoricoVendedor
    Public Class HistoricoVendedor
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerHistoricoSucursal(ByVal Opcion1 As Double, ByVal CODVENDEDOR As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal Fecha1 As Long, ByVal CODVENDEDOR As Long, ByVal Fecha3 As String, ByVal Fecha4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal CODVENDEDOR As Long, ByVal p2 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal Fecha5 As String, ByVal Fecha6 As String, ByVal tipo As Integer) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal Fecha1 As Long, ByVal CODVENDEDOR As Long, ByVal p3 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal Fecha6 As String, ByVal Fecha7 As String, ByVal tipo As Integer) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
