Namespace Global.sentSupervisor
    Public Class sentSupervisor
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODSUPERVISOR As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODSUPERVISOR As Long, ByVal NUMSUPERVISOR As String, ByVal DESSUPERVISOR As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMSUPERVISOR As String, ByVal DESSUPERVISOR As String, ByVal p3 As Object, ByVal TELEFONO As String, ByVal CELULAR As String, ByVal CODSUCURSAL As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal Importe9 As String, ByVal Importe10 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODSUPERVISOR As Long, ByVal NUMSUPERVISOR As String, ByVal DESSUPERVISOR As String, ByVal p4 As Object, ByVal TELEFONO As String, ByVal CELULAR As String, ByVal CODSUCURSAL As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal Importe10 As String, ByVal Importe11 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Zona(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
