Namespace Global.SentEjecutivoCta
    Public Class EjecutivoCta
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODEJECUTIVOCTA As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODEJECUTIVOCTA As Long, ByVal NUMEJECUTIVO As String, ByVal DESEJECUTIVO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMEJECUTIVO As String, ByVal DESEJECUTIVO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODEJECUTIVOCTA As Long, ByVal NUMEJECUTIVO As String, ByVal DESEJECUTIVO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
