Namespace Global.SentIva
    Public Class IVA
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODIVA As Double) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODIVA As Long, ByVal NUMIVA As String, ByVal DESIVA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMIVA As String, ByVal DESIVA As String, ByVal Importe3 As String, ByVal Importe4 As String, ByVal PrioridadIva As Integer, ByVal CUENTADEBE As Object, ByVal CUENTAHABER As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODIVA As Long, ByVal NUMIVA As String, ByVal DESIVA As String, ByVal Importe4 As String, ByVal Importe5 As String, ByVal PrioridadIva As Integer, ByVal CUENTADEBE As Object, ByVal CUENTAHABER As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
