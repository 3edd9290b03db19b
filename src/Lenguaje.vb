''' <summary>
''' Captions of the screens. The program ships in Spanish only, the language the captions are
''' written in, so a caption comes back unchanged.
''' </summary>
Public Module Lenguaje
    Public Function Traducir(ByVal texto As String) As String
        Return texto
    End Function
End Module
