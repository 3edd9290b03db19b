Namespace Global.SentCierreTicket
    Public Class Cierre
    End Class
End Namespace
