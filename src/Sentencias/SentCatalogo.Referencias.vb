Namespace Global.SentCatalogo
    ''' <summary>Codes that point at another table (an account, a branch, a currency): 0 or none is NULL.</summary>
    Friend Module Referencias
        Public Function Ref(ByVal valor As Object) As String
            If valor Is Nothing OrElse IsDBNull(valor) OrElse Val(valor) = 0 Then Return "NULL"
            Return CLng(Val(valor)).ToString
        End Function
    End Module
End Namespace
