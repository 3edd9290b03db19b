Namespace Global.SentEscalaTarjeta
    Public Class EscalaTarjeta
    End Class
End Namespace
