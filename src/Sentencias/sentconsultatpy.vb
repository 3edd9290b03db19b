Namespace Global.sentconsultatpy
    Public Class ConsultaTPY
        Public Function drconsulta(ByVal p1 As Long) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function drequipos(ByVal p1 As Object) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function drSimcard(ByVal p1 As Object) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
