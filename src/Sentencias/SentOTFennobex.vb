Namespace Global.SentOTFennobex
    Public Class Orden
        ''' <summary>The sheet hoja of the workbook libro, its first row naming the columns.</summary>
        Public Function Importar(ByVal libro As String, ByVal hoja As String, ByVal rango As String) As DataTable
            Return SentOTTelecel.Planilla.Leer(libro, hoja, rango, True)
        End Function
    End Class
End Namespace
