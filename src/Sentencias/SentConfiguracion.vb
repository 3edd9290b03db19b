Namespace Global.SentConfiguracion
    Public Class Configuracion
        Public Function BuscarConfiguracion(ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function BuscarConfiguracionStock(ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
