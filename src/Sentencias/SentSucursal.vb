Namespace Global.SentSucursal
    Public Class Sucursal
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODSUCURSAL As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODSUCURSAL As Long, ByVal NUMSUCURSAL As String, ByVal DESSUCURSAL As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMSUCURSAL As String, ByVal DESSUCURSAL As String, ByVal CODZONA As Object, ByVal DIRECCION As String, ByVal TELEFONO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSALPERTENECE As Object, ByVal DepositoCentral As Boolean, ByVal ESTADO3 As Integer) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function MaximoVendedor(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String) As Long
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODSUCURSAL As Long, ByVal NUMSUCURSAL As String, ByVal DESSUCURSAL As String, ByVal p4 As Object, ByVal DIRECCION As String, ByVal TELEFONO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSALPERTENECE As Object, ByVal DepositoCentral As Boolean, ByVal ESTADO3 As Object) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Zona(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
