Namespace Global.SentAuditoria
    Public Class Auditoria
        Public Sub Insertar(ByVal UsuCodigo As Long, ByVal Modulo As String, ByVal Operacion As String, ByVal Descripcion As String, ByVal SucCodigo As Long, ByVal EmpCodigo As Long)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
