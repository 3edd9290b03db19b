Namespace Global.SentLista
    Public Class sentLista
    End Class
End Namespace
