Namespace Global.SentSegmento
    Public Class Segmento
    End Class
End Namespace
