Namespace Global.SentBackup
    Public Class Backup
        Public Function Backup(ByVal Direccion As String, ByVal Comprimir As Boolean, ByVal EliminarTemporales As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Restaurar(ByVal Direccion As String) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
