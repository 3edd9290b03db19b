' Report data for the screens of "Telefonía: consultas e importaciones".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function infConsultaESN(ByVal p1 As Long, ByVal tconsulta As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
