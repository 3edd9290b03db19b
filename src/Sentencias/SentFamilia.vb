Namespace Global.SentFamilia
    Public Class Familia
    End Class
End Namespace
