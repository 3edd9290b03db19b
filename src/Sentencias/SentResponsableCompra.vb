Namespace Global.SentResponsableCompra
    Public Class Responsable
    End Class
End Namespace
