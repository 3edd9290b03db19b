Namespace Global.SentMantenimientoCosto
    Public Class sentMantenimientoCosto
        Public Function CargarCosto(ByVal CODPRODUCTO As Long, ByVal CANDECIMALESIMPORTE As String, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODPRODUCTO As Object, ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function ExisteDetalleCosto(ByVal CODPRODUCTO As Long, ByVal p2 As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal CODPRODUCTO As Long, ByVal p2 As Long, ByVal ultimoCosto As Decimal, ByVal costopp As Decimal, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODPRODUCTO As Long, ByVal p2 As Long, ByVal ultimoCosto As Decimal, ByVal costopp As Decimal, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
