' Report data for the screens of "Precios, costos y promociones".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function infDescuentoClienteProducto(ByVal orden As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infDescuentoProducto(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfListaPrecioTelefonia(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal PRODUCTO1 As String, ByVal PRODUCTO2 As String, ByVal PRODUCTO3 As String, ByVal canTitulos As Byte, ByVal tipo As Integer, ByVal condicion As String, ByVal orden As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infPrecioPrioridad(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
