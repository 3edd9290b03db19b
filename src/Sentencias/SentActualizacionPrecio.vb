Namespace Global.SentActualizacionPrecio
    Public Class ActualizacionPrecio
        Public Function actualizaPrecio(ByVal EmpCodigo As Long, ByVal Importe2 As String, ByVal Importe3 As String, ByVal Importe4 As String, ByVal Opcion5 As Boolean, ByVal UsuCodigo As Long, ByVal p7 As Object, ByVal p8 As Object, ByVal p9 As Object, ByVal p10 As Object, ByVal p11 As Object, ByVal p12 As Object, ByVal p13 As Object, ByVal p14 As Object, ByVal p15 As Object, ByVal p16 As Object, ByVal condicionTipoCliente As String, ByVal condicionMoneda As String, ByVal condiciones As String, ByVal condicionesAfecta As String) As Long
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
