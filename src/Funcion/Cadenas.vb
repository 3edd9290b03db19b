Namespace Global.Funcion

    ''' <summary>String helpers. Shared, and reachable as well through funcion.Cadenas.</summary>
    Public Class Cadenas

        ''' <summary>The value as text without spaces on either side; DBNull and Nothing give "".</summary>
        Public Shared Function AllTrim(ByVal valor As Object) As String
            If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
            Return CStr(valor).Trim
        End Function

        ''' <summary>True when texto holds buscado, in any case: Contiene("SUBAGENTE", "Es subagente").</summary>
        Public Shared Function Contiene(ByVal buscado As String, ByVal texto As String) As Boolean
            If buscado Is Nothing OrElse texto Is Nothing Then Return False
            Return texto.IndexOf(buscado, StringComparison.OrdinalIgnoreCase) >= 0
        End Function

        ''' <summary>cadena repeated veces times; Replicate("0", 3) is "000", and a count below 1 gives "".</summary>
        Public Shared Function Replicate(ByVal cadena As String, ByVal veces As Integer) As String
            Dim sb As New System.Text.StringBuilder
            For i As Integer = 1 To veces
                sb.Append(cadena)
            Next
            Return sb.ToString
        End Function

        ''' <summary>The first largo characters of cadena (all of it when shorter).</summary>
        Public Shared Function Truncar(ByVal cadena As String, ByVal largo As Integer) As String
            If cadena Is Nothing Then Return ""
            If cadena.Length <= largo Then Return cadena
            Return cadena.Substring(0, Math.Max(largo, 0))
        End Function

    End Class

End Namespace
