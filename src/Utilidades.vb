Namespace Global.Utilidades
    ''' <summary>
    ''' State of a detail line in the screens' grids; 2 means the line is being edited.
    ''' </summary>
    Public Enum estadoP
        Modificar = 2
    End Enum
End Namespace
