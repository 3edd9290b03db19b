Namespace Global.sentSupervisor
    Public Class sentSupervisor
    End Class
End Namespace
