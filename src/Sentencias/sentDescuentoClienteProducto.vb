Namespace Global.sentDescuentoClienteProducto
    Public Class SentDescuentoClienteProducto
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODCLIENTE As Long, ByVal CODPRODUCTO As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODCLIENTE As Long, ByVal DESCLIENTE As String, ByVal CODPRODUCTO As Long, ByVal DESPRODUCTO As String, ByVal CODDESCUENTO As Long, ByVal PORCENTAJEDESCUENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal CODCLIENTE As Long, ByVal CODPRODUCTO As Long, ByVal CODDESCUENTO As Long, ByVal DESCLIENTE As String, ByVal DESPRODUCTO As String, ByVal PORCENTAJEDESCUENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODCLIENTE As Long, ByVal DESCLIENTE As String, ByVal CODPRODUCTO As Long, ByVal DESPRODUCTO As String, ByVal CODDESCUENTO As Long, ByVal PORCENTAJEDESCUENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
