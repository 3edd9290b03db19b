Namespace Global.SentConcepto
    Public Class Concepto
    End Class
End Namespace
