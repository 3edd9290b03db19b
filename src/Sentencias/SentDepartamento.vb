Namespace Global.SentDepartamento
    Public Class Departamento
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODDEPARTAMENTO As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODDEPARTAMENTO As Long, ByVal NUMDEPARTAMENTO As String, ByVal DESDEPARTAMENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMDEPARTAMENTO As String, ByVal DESDEPARTAMENTO As String, ByVal p3 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODDEPARTAMENTO As Long, ByVal NUMDEPARTAMENTO As String, ByVal DESDEPARTAMENTO As String, ByVal p4 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Pais(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
