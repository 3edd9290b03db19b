Namespace Global.SentParametros
    Public Class ConParametros
        Public Function BuscarParametro(ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            ' Every PARAMETROS column of the company's rows, handed back as a SqlDataReader for
            ' the caller to read.
            Return BD.ABD.Lector("SELECT * FROM PARAMETROS WHERE CODEMPRESA = " & EmpCodigo)
        End Function
    End Class
End Namespace
