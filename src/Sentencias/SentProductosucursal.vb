Namespace Global.SentProductosucursal
    Public Class Productosucursal
    End Class
End Namespace
