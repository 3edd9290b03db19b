Namespace Global.sentDescuentoProducto
    Public Class DescuentoProducto
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODDESCUENTO As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODDESCUENTO As Long, ByVal NUMDESCUENTO As String, ByVal Importe3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMDESCUENTO As String, ByVal Importe2 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODDESCUENTO As Long, ByVal NUMDESCUENTO As String, ByVal Importe3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
