Namespace Global.SentInformes
    Public Class Informes
        Public empCodigo As Long
        Public empDescripcion As String
        Public empLogo As Byte()
        Public Membrete As Byte()
        Public Function ImpAjuste(ByVal CODAJUSTE As Double, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function ImpDevolucion(ByVal CODDEVOLUCION As Double, ByVal CANDECIMALESIMPORTE As Object, ByVal Candecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function ImpDevolucionTorvelix(ByVal CODDEVOLUCION As String, ByVal Candecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long, ByVal ltppresentacion As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function ImpfacturaConcel(ByVal CODVENTA As String, ByVal canDecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function ImpfacturaFenlazo(ByVal CODVENTA As Object, ByVal canDecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function ImpfacturaTorvelix(ByVal CODVENTA As String, ByVal canDecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long, ByVal v As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function ImpfacturaTorvelixAuto(ByVal codventa As Object, ByVal candecimales As Integer, ByVal TARJETAS As Long, ByVal SIMCARD As Long, ByVal ESN As Long, ByVal CARGAEXPRES As Long, ByVal Titulo As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function ImpNoCubiertos(ByVal CODACOPIO As Object) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function ImpNotaRemisión(ByVal CODTRANSFERENCIA As Double, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function ImpOrdenCompra(ByVal CODORDENCOMPRA As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function ImpRangoNotaRemisión(ByVal condicion As String, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long) As DataSet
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
        Public Sub ImprimirDevolucionTicket(ByVal nomImpresora As String, ByVal p2 As Long, ByVal SucCodigo As Long, ByVal DesCobrador As String, ByVal Candecimales As Integer, ByVal EmpCodigo As Long, ByVal p7 As String, ByVal puertoTicket As String, ByVal NroTimbrado As String, ByVal FechaValidez As String, ByVal FechaInicioValidez As String, ByVal p12 As String, ByVal p13 As String)
            Throw New NotImplementedException()
        End Sub
        Public Function ImpTransferencia(ByVal CODTRANSFERENCIA As Double, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long, ByVal p6 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infAdelantosSubAgente(ByVal condicion As String, ByVal Fecha2 As String, ByVal Fecha3 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infCategoria(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infCentroCosto(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infChofer(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infCiudad(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infCobrador(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infColor(ByVal tipo As Integer, ByVal PRODUCTO4 As String) As DataSet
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
        Public Function infConcepto(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infConsultaESN(ByVal p1 As Long, ByVal tconsulta As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infControlCargaAjustes(ByVal p1 As Long, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal Fecha19 As String, ByVal Fecha20 As String, ByVal condiciones As String, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal CARGAEXPRES As Long, ByVal mostrardetalle As Byte, ByVal mostratit As Byte, ByVal mostrarcosto As Byte, ByVal Fecha29 As String, ByVal Fecha30 As String, ByVal p31 As String, ByVal p32 As String, ByVal p33 As String, ByVal p34 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infControlCargaCompras(ByVal p1 As Object, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal Fecha21 As String, ByVal Fecha22 As String, ByVal condiciones As String, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal Opcion27 As Boolean, ByVal grupo As Byte, ByVal costo As Byte, ByVal pda As Byte, ByVal compras As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infControlCargaInventario(ByVal p1 As Object, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal Fecha19 As String, ByVal Fecha20 As String, ByVal condiciones As String, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal SIMCARD As Long, ByVal total As Byte, ByVal mostrar As Byte, ByVal saltopagina As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infControlRentabilidadDetalladisimo(ByVal AppPath As String, ByVal EmpCodigo As Long, ByVal EmpDescripcion As String, ByVal p4 As Object, ByVal p5 As String, ByVal Importe6 As String, ByVal canDecimales As Integer, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal Fecha14 As String, ByVal Fecha15 As String, ByVal condiciones As String, ByVal condicionesVentas As String, ByVal ckFechaTitulo As Byte, ByVal IVentas As Byte, ByVal TipoFormato As Byte, ByVal TipoDetalleGasto As Byte, ByVal condicionesDebitos As String, ByVal Fecha23 As String, ByVal Fecha24 As String, ByVal TipoDiv As Byte, ByVal Total As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infControlRentabilidadUltimoComparativo_unico(ByVal AppPath As String, ByVal EmpCodigo As Long, ByVal EmpDescripcion As String, ByVal p4 As Object, ByVal p5 As String, ByVal Importe6 As String, ByVal canDecimales As Integer, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal Fecha14 As String, ByVal Fecha15 As String, ByVal condiciones As String, ByVal condicionesVentas As String, ByVal ckFechaTitulo As Byte, ByVal IVentas As Byte, ByVal TipoFormato As Byte, ByVal TipoDetalleGasto As Byte, ByVal condicionesDebitos As String, ByVal Fecha23 As String, ByVal Fecha24 As String, ByVal TipoDiv As Byte, ByVal Total As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infDepartamento(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infDescuentoClienteProducto(ByVal orden As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infDescuentoProducto(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infEjecutivoCta(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infEstadisticoComprasCantidad(ByVal p1 As String, ByVal p2 As String, ByVal PRODUCTO1 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal CANDECIMALESCANTIDAD As Integer, ByVal condicion As String, ByVal vtitulo As Byte, ByVal vorden As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infEstadisticoComprasImporte(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal PRODUCTO1 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal p18 As String, ByVal Importe19 As String, ByVal CANDECIMALESCANTIDAD As String, ByVal condicion As String, ByVal ckBox As Byte, ByVal RdOrden As Byte, ByVal RdImporte As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infEstadisticoVentasCantidad(ByVal p1 As String, ByVal p2 As String, ByVal PRODUCTO1 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal CANDECIMALESCANTIDAD As Integer, ByVal condicion As String, ByVal TODAS As Byte, ByVal ORDEN As Byte, ByVal p22 As Object) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infEstadisticoVentasImporte(ByVal p1 As String, ByVal p2 As String, ByVal PRODUCTO1 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal p18 As String, ByVal Importe19 As String, ByVal CANDECIMALESCANTIDAD As String, ByVal condicion As String, ByVal todo As Byte, ByVal orden As Byte, ByVal decimales As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infEstadisticoVentasVendedor(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal PRODUCTO1 As String, ByVal p10 As String, ByVal p11 As String, ByVal PRODUCTO2 As String, ByVal p13 As String, ByVal p14 As String, ByVal PRODUCTO3 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal Fecha20 As String, ByVal Fecha21 As String, ByVal p22 As String, ByVal Importe23 As String, ByVal CANDECIMALESCANTIDAD As String, ByVal condicion As String, ByVal Orden1 As Byte, ByVal Detallado As Byte, ByVal SinDetalle As Byte, ByVal Analitico As Byte, ByVal Graficos As Byte, ByVal UnaPagina As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infEstadoProducto(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infExistenciaTotalVendedores(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal Fecha7 As String, ByVal Fecha8 As String, ByVal orden As Byte, ByVal condicion As String, ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfFacturasAnuladas(ByVal Fecha1 As String, ByVal Fecha2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal DESMONEDA As String, ByVal p8 As String, ByVal p9 As String, ByVal exporta_costo As Decimal, ByVal CODMONEDA As Object, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal canDecimales As Integer, ByVal p17 As String, ByVal p18 As String, ByVal condiciones As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfFacturasEmitidas(ByVal Fecha1 As String, ByVal Fecha2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal CODMONEDA As Object, ByVal DESMONEDA As String, ByVal p9 As String, ByVal p10 As String, ByVal cotizacion As Decimal, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal canDecimales As Integer, ByVal condiciones As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infFamilia(ByVal p1 As Byte, ByVal PRODUCTO1 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infGastoCompra(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infGeneraTxtSudameris2(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String, ByVal Fecha4 As String, ByVal Fecha5 As Object, ByVal IdTipoPago As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function infHistoricoVendedor(ByVal Opcion1 As Double, ByVal canDecimales As Integer, ByVal tipo As Integer, ByVal CODVENDEDOR As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infIVA(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infLinea(ByVal tipo As Integer, ByVal titulo As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infLineaNegocio(ByVal tipo As Integer, ByVal err As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfListaPrecioTelefonia(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal PRODUCTO1 As String, ByVal PRODUCTO2 As String, ByVal PRODUCTO3 As String, ByVal canTitulos As Byte, ByVal tipo As Integer, ByVal condicion As String, ByVal orden As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infMarca(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infMoneda(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfMovimientoDevolucionCompra(ByVal p1 As Long, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal Fecha21 As String, ByVal Fecha22 As String, ByVal condiciones As String, ByVal imprimepagetitle As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfMovimientoInventario(ByVal p1 As Long, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal Fecha17 As String, ByVal Fecha18 As String, ByVal condiciones As String, ByVal OpcTitulo As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfMovimientoVenta(ByVal p1 As Object, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal p21 As String, ByVal p22 As String, ByVal p23 As String, ByVal p24 As String, ByVal p25 As String, ByVal p26 As String, ByVal p27 As String, ByVal p28 As String, ByVal Fecha29 As String, ByVal Fecha30 As String, ByVal condiciones As String, ByVal mostrar As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infPais(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infPlanillaAcopioReparto(ByVal p1 As Object, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal p21 As String, ByVal p22 As String, ByVal p23 As String, ByVal p24 As String, ByVal Fecha25 As String, ByVal Fecha26 As String, ByVal condiciones As String, ByVal Titulo As Byte, ByVal p29 As String, ByVal p30 As String, ByVal p31 As String, ByVal p32 As String, ByVal p33 As String, ByVal p34 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infPlanillaReparto(ByVal p1 As Object, ByVal p2 As String, ByVal Importe3 As String, ByVal canDecimales As Integer, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal p17 As String, ByVal p18 As String, ByVal p19 As String, ByVal p20 As String, ByVal p21 As String, ByVal p22 As String, ByVal p23 As String, ByVal p24 As String, ByVal Fecha25 As String, ByVal Fecha26 As String, ByVal condiciones As String, ByVal Titulo As Byte, ByVal p29 As String, ByVal p30 As String, ByVal p31 As String, ByVal p32 As String, ByVal p33 As String, ByVal p34 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infPrecioPrioridad(ByVal tipo As Integer) As DataSet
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
        Public Function infRangoClientes(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal Fecha9 As String, ByVal Fecha10 As String, ByVal desZona1 As String, ByVal desZona2 As String, ByVal RangoDsc As Byte, ByVal condicion As String, ByVal orden As String, ByVal Stock As Byte, ByVal tipo As Integer) As DataSet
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
        Public Function infRangoDiferenciaInventario(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal Fecha9 As String, ByVal Fecha10 As String, ByVal p11 As String, ByVal p12 As String, ByVal condiciones As String, ByVal checkTitulo As Byte, ByVal Orden As Byte, ByVal p16 As Integer, ByVal Pre As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoExistenciaDetallado(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal PRODUCTO1 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal PRODUCTO2 As String, ByVal p13 As String, ByVal p14 As String, ByVal PRODUCTO3 As String, ByVal p16 As String, ByVal p17 As String, ByVal Fecha18 As String, ByVal Fecha19 As String, ByVal Text1 As Byte, ByVal condicion As String, ByVal orden As String, ByVal tipo As Integer, ByVal Text2 As Byte, ByVal Text3 As Byte, ByVal Text4 As Byte, ByVal Opcion27 As Boolean) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoExistenciaDetallado2(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal PRODUCTO1 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal PRODUCTO2 As String, ByVal p13 As String, ByVal p14 As String, ByVal PRODUCTO3 As String, ByVal p16 As String, ByVal p17 As String, ByVal Fecha18 As String, ByVal Fecha19 As String, ByVal cant As Byte, ByVal condicion As String, ByVal orden As String, ByVal tipo As Integer, ByVal c2 As Byte, ByVal c3 As Byte, ByVal c4 As Byte, ByVal Opcion27 As Boolean) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoExistenciaDetalladoReconstruido(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal PRODUCTO1 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal PRODUCTO2 As String, ByVal p11 As String, ByVal p12 As String, ByVal PRODUCTO3 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal sum As Byte, ByVal condicion As String, ByVal orden As String, ByVal tipo As Integer, ByVal cat As Byte, ByVal linn As Byte, ByVal fecCorte As Byte, ByVal Opcion25 As Boolean, ByVal Fecha26 As String, ByVal corte As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfRangoMonedaCotizacion(ByVal p1 As String, ByVal p2 As String, ByVal Fecha3 As String, ByVal Fecha4 As String, ByVal condicion As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoProveedores(ByVal p1 As String, ByVal p2 As String, ByVal Fecha3 As String, ByVal Fecha4 As String, ByVal desZona1 As String, ByVal desZona2 As String, ByVal titulo As Byte, ByVal condicion As String, ByVal orden As String, ByVal p10 As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoSubAgenteTodos(ByVal condicion As String, ByVal condicioncompra As String, ByVal condicioncobro As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRangoVendedor(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal EmpCodigo As Long, ByVal p12 As String, ByVal condiciones As String, ByVal orden As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRendicionDiaria(ByVal Fecha1 As String, ByVal Fecha2 As String, ByVal CODMONEDA As Object, ByVal Importe4 As String, ByVal Importe5 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infResponsableCompra(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infResumenCobranzasPOSCaja(ByVal rutaInforme As String, ByVal EmpCodigo As Long, ByVal EmpDescripcion As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal condiciones As String, ByVal p11 As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infResumenCobranzasPOSEquipoCaja(ByVal rutaInforme As String, ByVal EmpCodigo As Long, ByVal EmpDescripcion As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal condiciones As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfResumenComprasCliente(ByVal p1 As String, ByVal Importe2 As String, ByVal canDecimales As Integer, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Fecha16 As String, ByVal Fecha17 As String, ByVal Opcion18 As Boolean, ByVal Contenido As Byte, ByVal Tipo As Byte, ByVal condicion As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRubro(ByVal tipo As Integer, ByVal PRODUCTO3 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfStockValorizadoConOpciones(ByVal Fecha1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal p16 As String, ByVal Importe17 As String, ByVal p18 As Object, ByVal canDecimales As Integer, ByVal stockConCero As Boolean, ByVal Opcion21 As Boolean, ByVal Importe22 As String, ByVal PRODUCTO1 As String, ByVal PRODUCTO2 As String, ByVal PRODUCTO3 As String, ByVal condicion As String, ByVal condicionSucursal As String, ByVal p28 As String, ByVal Opcion29 As Boolean, ByVal Opcion30 As Boolean, ByVal p31 As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfStockValorizadoConOpcionesAnterior(ByVal Fecha1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal Importe15 As String, ByVal p16 As Object, ByVal canDecimales As Integer, ByVal stockConCero As Boolean, ByVal Opcion19 As Boolean, ByVal Importe20 As String, ByVal PRODUCTO1 As String, ByVal PRODUCTO2 As String, ByVal PRODUCTO3 As String, ByVal condicion As String, ByVal condicionSucursal As String, ByVal p26 As String, ByVal Opcion27 As Boolean, ByVal Opcion28 As Boolean, ByVal p29 As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infSubCategoria(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infSucursal(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infSucursalLimiteProd(ByVal orden As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infSupervisor(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infTalle(ByVal tipo As Integer, ByVal PRODUCTO5 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infTipoCliente(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infTipoComprobante(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function InfTIpoListaPrecio(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infTipoTransporte(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infTipoVendedor(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infTomaInventario(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal PRODUCTO1 As String, ByVal p6 As String, ByVal p7 As String, ByVal PRODUCTO2 As String, ByVal p9 As String, ByVal p10 As String, ByVal PRODUCTO3 As String, ByVal p12 As String, ByVal p13 As String, ByVal Fecha14 As String, ByVal Fecha15 As String, ByVal ifecha As Byte, ByVal condicion As String, ByVal p18 As Object, ByVal p19 As Byte, ByVal i As Byte, ByVal k As Byte, ByVal g As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infUnidadMedida(ByVal p1 As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infVendedor(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infVentasConfig() As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infZona(ByVal tipo As Integer) As DataSet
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
