Namespace Global.SentTransferencias
    Public Class Transferencias
    End Class
End Namespace
