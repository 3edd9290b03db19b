Namespace Global.SentAuditoria
    Public Class Auditoria
    End Class
End Namespace
