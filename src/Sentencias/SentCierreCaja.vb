Namespace Global.SentCierreCaja
    Public Class CierreCaja
        Public Function VerificarCierre(ByVal NumCaja As Long, ByVal EmpCodigo As Long, ByVal Fecha3 As String, ByVal p4 As String) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
