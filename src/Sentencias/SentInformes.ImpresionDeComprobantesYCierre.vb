' Report data for the screens of "Impresión de comprobantes y cierre de ticket".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function ImpfacturaFenlazo(ByVal CODVENTA As Object, ByVal canDecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function ImpfacturaTorvelixAuto(ByVal codventa As Object, ByVal candecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long, ByVal Titulo As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function ImpRangoTransferencia(ByVal condicion As String, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Sub ImprimirBoletaGiros(ByVal nomImpresora As String, ByVal codventa As Long, ByVal SucCodigo As Long, ByVal DesCobrador As String, ByVal CANDECIMALESIMPORTE As String, ByVal EmpCodigo As Long, ByVal p7 As String, ByVal PuertoTicket As String, ByVal NroTimbrado As String, ByVal FechaValidez As String, ByVal p11 As String, ByVal para As String, ByVal cccd As String, ByVal ccnomape As String, ByVal cctelef As String, ByVal para1 As String, ByVal cccd1 As String, ByVal ccnomape1 As String, ByVal cctelef1 As String, ByVal DIRENVIO As String, ByVal p21 As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub ImprimirBoletaGirosRecibo(ByVal nomImpresora As String, ByVal codventa As Long, ByVal SucCodigo As Long, ByVal DesCobrador As String, ByVal CANDECIMALESIMPORTE As String, ByVal EmpCodigo As Long, ByVal p7 As String, ByVal PuertoTicket As String, ByVal NroTimbrado As String, ByVal FechaValidez As String, ByVal p11 As String, ByVal numero_credencial As String, ByVal numero As String, ByVal telefono As String, ByVal nombre_completo As String, ByVal DIRENVIO As String, ByVal p17 As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub ImprimirBoletaVenta(ByVal nomImpresora As String, ByVal codventa As Double, ByVal SucCodigo As Long, ByVal DesCobrador As String, ByVal candecimales As Object, ByVal EmpCodigo As Long, ByVal p7 As String, ByVal PuertoTicket As String, ByVal NroTimbrado As String, ByVal FechaValidez As String, ByVal FechaInicioValidez As String, ByVal p12 As String, ByVal p13 As String)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
