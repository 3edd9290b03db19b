''' <summary>
''' The product search opened with F9: the grid search of BuscadoresGrilla2 with a fifth
''' optional column.
''' </summary>
Public Class BuscadorF9
    Inherits BuscadoresGrilla2

    Public opCampo5 As String = ""
    Public opCampo5Text As String = ""
End Class
