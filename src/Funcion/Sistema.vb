Namespace Global.Funcion

    Public Class Sistema

        ''' <summary>
        ''' The executable's folder, e.g. "C:\Stock\bin"; with conBarra a trailing separator is
        ''' added. Callers drop a final "bin" themselves to reach the report files.
        ''' </summary>
        Public Function AppPath(Optional ByVal conBarra As Boolean = False) As String
            Dim ruta As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
            If conBarra AndAlso Not ruta.EndsWith(System.IO.Path.DirectorySeparatorChar) Then ruta &= System.IO.Path.DirectorySeparatorChar
            Return ruta
        End Function

    End Class

End Namespace

''' <summary>The systems of SISTEMAS, by NUMSISTEMAS. Principal.Main takes Stock's.</summary>
Public Enum sistemas
    Stock = 1
End Enum
