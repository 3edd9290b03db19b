Namespace Global.SentModulos
    Public Class Modulos
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal parametro_busqueda As Long, ByVal EmpCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal p1 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal p1 As String, ByVal p2 As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal p1 As String, ByVal p2 As String, ByVal p3 As Object, ByVal UsuCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
