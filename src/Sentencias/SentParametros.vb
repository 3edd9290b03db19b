Namespace Global.SentParametros
    Public Class ConParametros
        Public Function BuscarParametro(ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
