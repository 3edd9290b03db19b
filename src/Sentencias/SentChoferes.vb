Namespace Global.SentChoferes
    Public Class Chofer
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODCHOFER As Long, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODCHOFER As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMCHOFER As String, ByVal DESCHOFER As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal NUMCEDULA As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal NUMCHOFER As String, ByVal DESCHOFER As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal NUMCEDULA As String) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
