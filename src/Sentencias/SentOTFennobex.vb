Namespace Global.SentOTFennobex
    Public Class Orden
    End Class
End Namespace
