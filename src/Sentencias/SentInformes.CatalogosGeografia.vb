' Report data for the screens of "Catálogos: geografía, sucursales y monedas".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function infCiudad(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infDepartamento(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infMoneda(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infPais(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfRangoMonedaCotizacion(ByVal p1 As String, ByVal p2 As String, ByVal Fecha3 As String, ByVal Fecha4 As String, ByVal condicion As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infSucursal(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infSucursalLimiteProd(ByVal orden As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infZona(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
