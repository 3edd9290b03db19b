Namespace Global.SentZona
    Public Class Zona
        Public Function Ciudad(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal parametro As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal p1 As Long, ByVal p2 As String, ByVal p3 As String, ByVal usucodigo As Long, ByVal empcodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal p1 As String, ByVal p2 As String, ByVal p3 As Object, ByVal usucodigo As Long, ByVal empcodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal p1 As Long, ByVal p2 As String, ByVal p3 As String, ByVal p4 As Object, ByVal usucodigo As Long, ByVal empcodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
