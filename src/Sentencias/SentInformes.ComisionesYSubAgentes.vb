' Report data for the screens of "Comisiones y sub agentes".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function infAdelantosSubAgente(ByVal condicion As String, ByVal Fecha2 As String, ByVal Fecha3 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infComisionSupervisor(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal Fecha9 As String, ByVal Fecha10 As String, ByVal Importe11 As String, ByVal condicion As String, ByVal condicionDevolucion As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infComisionVendedorDesarrollador(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal Fecha9 As String, ByVal Fecha10 As String, ByVal Importe11 As String, ByVal condicion As String, ByVal condicionDevolucion As String, ByVal Importe14 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infComisionVendedorDetalle(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal Fecha9 As String, ByVal Fecha10 As String, ByVal Importe11 As String, ByVal condicion As String, ByVal Importe13 As String, ByVal p14 As String, ByVal CARGAEXPRES As Long, ByVal TARJETAS As Long, ByVal condicionDevolucion As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infComisionVendedorTarjeta(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal Fecha9 As String, ByVal Fecha10 As String, ByVal Importe11 As String, ByVal condicion As String, ByVal Importe13 As String, ByVal p14 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infGeneraTxtSudameris2(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String, ByVal Fecha4 As String, ByVal Fecha5 As Object, ByVal IdTipoPago As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function infRangoAdelantoSubAgente(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal Fecha5 As String, ByVal Fecha6 As String, ByVal condicion As String, ByVal condicionVenta As String, ByVal Grupo As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoAdelantoSubAgenteGiros(ByVal condicion As String, ByVal UsuCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoAdelantoSubAgenteMinicarga(ByVal condicion As String, ByVal UsuCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoAdelantoSubAgenteVISION(ByVal condicion As String, ByVal UsuCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoComisionSubAgente(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal Fecha5 As String, ByVal Fecha6 As String, ByVal Importe7 As String, ByVal condicion As String, ByVal Importe9 As String, ByVal p10 As String, ByVal condicioncompra As String, ByVal condicioncobro As String, ByVal TipoEstado As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoComisionSubAgente_Control(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal Fecha5 As String, ByVal Fecha6 As String, ByVal Importe7 As String, ByVal condicion As String, ByVal Importe9 As String, ByVal p10 As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoComisionSubAgenteCHEQUE(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoComisionSubAgenteContraRecibos(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoComisionSubAgenteGiros(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoComisionSubAgenteITAUdt(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function infRangoComisionSubAgenteMinicarga(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoComisionSubAgenteVISION(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoSubAgenteTodos(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
