' Report data for the screens of "Catálogos contables y de comprobantes".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function infCentroCosto(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infConcepto(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infGastoCompra(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infIVA(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infTipoComprobante(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfTIpoListaPrecio(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infVentasConfig() As DataSet
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
