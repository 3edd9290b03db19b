Namespace Global.SenSubCategoria
    Public Class Subcategoria
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODSUBCATEGORIA As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODSUBCATEGORIA As Long, ByVal NUMSUBCATEGORIA As String, ByVal DESSUBCATEGORIA As String, ByVal p4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMSUBCATEGORIA As Object, ByVal DESSUBCATEGORIA As Object, ByVal p3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODSUBCATEGORIA As Long, ByVal NUMSUBCATEGORIA As String, ByVal DESSUBCATEGORIA As String, ByVal p4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
