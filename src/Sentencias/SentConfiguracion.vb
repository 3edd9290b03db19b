Namespace Global.SentConfiguracion
    ''' <summary>
    ''' Reads one company's settings rows, with every column.
    ''' </summary>
    Public Class Configuracion
        Public Function BuscarConfiguracion(ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            Return BD.ABD.Lector("SELECT * FROM CONFIGURACION WHERE CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function BuscarConfiguracionStock(ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
            ' Reads every column of VENTASCONFIG for the company; the caller must close the
            ' returned reader.
            Return BD.ABD.Lector("SELECT * FROM VENTASCONFIG WHERE CODEMPRESA = " & EmpCodigo)
        End Function
    End Class
End Namespace
