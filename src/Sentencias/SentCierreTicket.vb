Namespace Global.SentCierreTicket
    Public Class Cierre
        Public Function Cerrar(ByVal p1 As Long, ByVal UsuCodigo As Long, ByVal condicion As String, ByVal p4 As Long, ByVal IpMaquina As Long, ByVal EmpCodigo As Long, ByVal Fecha7 As String, ByVal p8 As String, ByVal p9 As String) As Long
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
