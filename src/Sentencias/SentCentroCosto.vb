Namespace Global.SentCentroCosto
    Public Class CentroCosto
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODCENTRO As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODCENTRO As Long, ByVal NUMCENTRO As String, ByVal DESCENTRO As String, ByVal CODSUCURSAL As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMCENTRO As String, ByVal DESCENTRO As String, ByVal CODSUCURSAL As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODCENTRO As Long, ByVal NUMCENTRO As String, ByVal DESCENTRO As String, ByVal CODSUCURSAL As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
