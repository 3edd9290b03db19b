Namespace Global.SentIva
    Public Class IVA
    End Class
End Namespace
