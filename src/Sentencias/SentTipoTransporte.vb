Namespace Global.SentTipoTransporte
    Public Class TipoTranporte
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODTRANSPORTE As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODTRANSPORTE As Long, ByVal NUMTRANSPORTE As String, ByVal DESTRANSPORTE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMTRANSPORTE As String, ByVal DESTRANSPORTE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODTRANSPORTE As Long, ByVal NUMTRANSPORTE As String, ByVal DESTRANSPORTE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
