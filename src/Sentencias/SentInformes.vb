Namespace Global.SentInformes
    Partial Public Class Informes
        Public empCodigo As Long
        Public empDescripcion As String
        Public empLogo As Byte()
        Public Membrete As Byte()
        Public Function infControlRentabilidadDetalladisimo(ByVal AppPath As String, ByVal EmpCodigo As Long, ByVal EmpDescripcion As String, ByVal p4 As Object, ByVal p5 As String, ByVal Importe6 As String, ByVal canDecimales As Integer, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal Fecha14 As String, ByVal Fecha15 As String, ByVal condiciones As String, ByVal condicionesVentas As String, ByVal ckFechaTitulo As Byte, ByVal IVentas As Byte, ByVal TipoFormato As Byte, ByVal TipoDetalleGasto As Byte, ByVal condicionesDebitos As String, ByVal Fecha23 As String, ByVal Fecha24 As String, ByVal TipoDiv As Byte, ByVal Total As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infControlRentabilidadUltimoComparativo_unico(ByVal AppPath As String, ByVal EmpCodigo As Long, ByVal EmpDescripcion As String, ByVal p4 As Object, ByVal p5 As String, ByVal Importe6 As String, ByVal canDecimales As Integer, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal Fecha14 As String, ByVal Fecha15 As String, ByVal condiciones As String, ByVal condicionesVentas As String, ByVal ckFechaTitulo As Byte, ByVal IVentas As Byte, ByVal TipoFormato As Byte, ByVal TipoDetalleGasto As Byte, ByVal condicionesDebitos As String, ByVal Fecha23 As String, ByVal Fecha24 As String, ByVal TipoDiv As Byte, ByVal Total As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoVendedor(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal EmpCodigo As Long, ByVal p12 As String, ByVal condiciones As String, ByVal orden As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infResumenCobranzasPOSCaja(ByVal rutaInforme As String, ByVal EmpCodigo As Long, ByVal EmpDescripcion As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal condiciones As String, ByVal p11 As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infResumenCobranzasPOSEquipoCaja(ByVal rutaInforme As String, ByVal EmpCodigo As Long, ByVal EmpDescripcion As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal condiciones As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InsertaDwRenta(ByVal dsPrincipal As DataSet, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function InsertaDwRentaDetalles(ByVal dsPrincipal As DataSet, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
