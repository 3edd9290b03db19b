Namespace Global.SentTipoAtributo2
    Public Class ATRIBUTO2PRO
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODATRIBUTO2PRO As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODATRIBUTO2PRO As Long, ByVal NUMATRIBUTO2PRO As String, ByVal DESATRIBUTO2PRO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMATRIBUTO2PRO As String, ByVal DESATRIBUTO2PRO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODATRIBUTO2PRO As Long, ByVal NUMATRIBUTO2PRO As String, ByVal DESATRIBUTO2PRO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
