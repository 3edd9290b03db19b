Namespace Global.SentPrecio
    Public Class Precio
        Public Sub Insertar(ByVal p1 As Integer, ByVal codsucursal As Long, ByVal p3 As Integer, ByVal resultado As Long, ByVal p5 As Integer, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal tres As String, ByVal p9 As Object, ByVal p10 As Integer, ByVal p11 As Integer, ByVal p12 As Integer, ByVal p13 As Integer, ByVal p14 As String, ByVal seis As String, ByVal cinco As String, ByVal cuatro As String, ByVal p18 As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub Modificar_PRECIOS(ByVal codsucursal As Long, ByVal resultado As Long, ByVal EmpCodigo As Long, ByVal p4 As Object, ByVal tres As String, ByVal cuatro As String, ByVal seis As String, ByVal cinco As String, ByVal UsuCodigo As Long, ByVal p10 As String)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
