Namespace Global.sentTipoListaPrecio
    Public Class TipoListaPrecio
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODLISTA As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODLISTA As Long, ByVal NUMLISTA As String, ByVal DESLISTA As String, ByVal p4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMLISTA As String, ByVal DESLISTA As String, ByVal p3 As String, ByVal CODMONEDA As Long, ByVal CODLISTABASE As Long, ByVal Importe6 As String, ByVal Importe7 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODLISTA As Long, ByVal NUMLISTA As String, ByVal DESLISTA As String, ByVal p4 As String, ByVal CODMONEDA As Long, ByVal CODLISTABASE As Long, ByVal Importe7 As String, ByVal Importe8 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
