' Report data for the screens of "Cobros a clientes".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function infRendicionDiaria(ByVal Fecha1 As String, ByVal Fecha2 As String, ByVal CODMONEDA As Object, ByVal Importe4 As String, ByVal Importe5 As String) As DataSet
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
