Namespace Global.sentLimiteCredito
    Public Class LimiteCredito
    End Class
End Namespace
