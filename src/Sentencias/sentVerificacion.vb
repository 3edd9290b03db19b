Namespace Global.sentVerificacion
    Public Class Verificacion
        Public Function VerificacionGeneral(ByVal EmpCodigo As Long, ByVal mipos As String) As Long
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
