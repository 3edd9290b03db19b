Namespace Global.SentFamilia
    Public Class Familia
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal parametro As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal p1 As Long, ByVal NUMFAMILIA As String, ByVal DESFAMILIA As String, ByVal PRODUCTO1 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMFAMILIA As String, ByVal DESFAMILIA As String, ByVal PRODUCTO1 As String, ByVal CheckCompra As Byte, ByVal CheckVenta As Byte, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal Importe8 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal p1 As Long, ByVal NUMFAMILIA As String, ByVal DESFAMILIA As String, ByVal PRODUCTO1 As String, ByVal CheckCompra As Byte, ByVal CheckVenta As Byte, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal Importe9 As String) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
