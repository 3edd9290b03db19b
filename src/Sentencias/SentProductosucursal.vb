Namespace Global.SentProductosucursal
    Public Class Productosucursal
        Public Sub Actualizar(ByVal codigo_producto As String, ByVal codigo_sucursal As String, ByVal once As Long, ByVal doce As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long)
            Throw New NotImplementedException()
        End Sub
        Public Function GET_COD(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal codigo_producto As String, ByVal codigo_sucursal As String) As Long
            Throw New NotImplementedException()
        End Function
        Public Sub Insertar(ByVal codigo_producto As String, ByVal codigo_sucursal As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal once As String, ByVal doce As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
