Namespace Global.SentRangoVendedor
    Public Class SentRangoVendedor
    End Class
End Namespace
