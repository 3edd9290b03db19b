Namespace Global.SentPaganzas
    Public Class Paganzas
    End Class
End Namespace
