Namespace Global.SentHistoricoVendedor
    Public Class HistoricoVendedor
    End Class
End Namespace
