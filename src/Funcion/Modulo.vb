Namespace Global.Funcion

    ''' <summary>
    ''' The string helpers that files importing the Funcion namespace call without a class name
    ''' (AllTrim(...), Contiene(...)).
    ''' </summary>
    Public Module FuncionesCadena

        Public Function AllTrim(ByVal valor As Object) As String
            Return Cadenas.AllTrim(valor)
        End Function

        Public Function Contiene(ByVal buscado As String, ByVal texto As String) As Boolean
            Return Cadenas.Contiene(buscado, texto)
        End Function

    End Module

End Namespace
