Namespace Global.SentClientes
    Public Class Clientes
        Public Sub TraspasarPorVendedores(ByVal Origen As Object, ByVal Destino As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long)
            Throw New NotImplementedException()
        End Sub
        Public Function Zona(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
