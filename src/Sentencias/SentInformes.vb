Namespace Global.SentInformes
    Public Class Informes
    End Class
End Namespace
