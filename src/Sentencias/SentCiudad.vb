Namespace Global.SentCiudad
    Public Class Ciudad
        Public Function CargarCombo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODCIUDAD As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODCIUDAD As Long, ByVal NUMCIUDAD As String, ByVal DESCIUDAD As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMCIUDAD As String, ByVal DESCIUDAD As String, ByVal p3 As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODCIUDAD As Long, ByVal NUMCIUDAD As String, ByVal DESCIUDAD As String, ByVal p4 As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
