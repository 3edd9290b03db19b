Namespace Global.SentCategoria
    Public Class Categoria
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODCATEGORIA As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODCATEGORIA As Long, ByVal NUMCATEGORIA As String, ByVal DESCATEGORIA As String, ByVal p4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMCATEGORIA As String, ByVal DESCATEGORIA As String, ByVal p3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODCATEGORIA As Long, ByVal NUMCATEGORIA As String, ByVal DESCATEGORIA As String, ByVal p4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
