Namespace Global.SentOTFennobex
    Public Class Orden
        Public Function Importar(ByVal libro As String, ByVal hoja As String, ByVal rango As String) As DataTable
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
