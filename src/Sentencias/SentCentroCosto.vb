Namespace Global.SentCentroCosto
    Public Class CentroCosto
    End Class
End Namespace
