' The product's report classes: each one is a report over the data set that its screen hands it.
Namespace Reportes
    ''' <summary>
    ''' Adds no members of its own, like every other class in this namespace, so its loading, data
    ''' binding, export and printing all come from ReportClass as inherited.
    ''' </summary>
    Public Class impAjuste
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class impDevolucion
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class impDevolucionAuto
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class impFactura
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class impFacturaAuto
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class ImpNoCubiertos
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    ''' <summary>
    ''' The accented character is part of the identifier, so callers must spell impNotaRemisión and
    ''' impRangoNotaRemisión with it or the type will not resolve.
    ''' </summary>
    Public Class impNotaRemisión
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class impOrdenCompra
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class impRangoNotaRemisión
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class imptransferencia
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    ''' <summary>
    ''' Visual Basic names are case-insensitive, so the mixed Inf/inf prefixes here are only
    ''' cosmetic, and a new class must differ from the existing ones by more than letter case
    ''' (InfMarca and infMarca would clash).
    ''' </summary>
    Public Class InfCategoria
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infCentroCosto
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class InfChoferes
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infCiudad
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infCobrador
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infColor
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infComisionSupervisor
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infComisionVendedorDetalle
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infComisionVendedorResumen
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infComisionVendedorTarjetaDetalle
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infComisionVendedorTarjetaResumen
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infConcepto
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infConsultaESN
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infControlCargaAjustes
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infControlCargaCompras
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infControlCargaInventario
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infControlRentabilidadDetalladisimo
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infControlRentabilidadOtroComparativo
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infControlRentabilidadOtroComparativoAcumulativoSinCC
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infControlRentabilidadOtroComparativoDiferencia
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infControlRentabilidadOtroFormato
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infControlRentabilidadOtroResumido
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infControlRentabilidadOtroResumidoGeneral
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infDepartamento
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    ''' <summary>
    ''' This is a separate type from infDescuentoClienteProducto despite the near-identical name,
    ''' and changing one does not affect the other; the same holds for infRangoAdelantosSubAgente
    ''' and infRangoAdelantosSubAgentes, and for infRangoComisionSubAgente and
    ''' infRangoComisionSubAgente1.
    ''' </summary>
    Public Class infDescuentoClienteProd
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infDescuentoClienteProducto
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infDescuentoProducto
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infEjecutivoCta
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infEstadisticoComprasCantidad
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infEstadisticoComprasImporte
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infEstadisticoVentasCantidad
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infEstadisticoVentasImporte
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infEstadisticoVentasVendedor
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infEstadoProducto
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infExistenciaDetallado
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    ''' <summary>
    ''' This is a distinct report type from infExistenciaDetallado and
    ''' infExistenciaDetalladoReconstruido, and callers choose among them by type name.
    ''' </summary>
    Public Class infExistenciaDetallado2
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infExistenciaDetalladoReconstruido
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infExistenciaTotalVendedores
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infFacturasAnuladas
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infFacturasEmitidas
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infFamilia
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infGastoCompra
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infHistoricoVendedor
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infIVA
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infLimiteProductoSuc
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infLinea
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infListaPrecios
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class InfMarca
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infMoneda
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infMonedaCotizacion
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infMovimientoDevolucionCompra
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infMovimientoInventario
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infMovimientoVenta
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infPais
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infPlanillaAcopioReparto
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infPlanillaReparto
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infPrecioPrioridad
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infRangoAdelantosSubAgente
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infRangoAdelantosSubAgentes
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infRangoCliente
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infRangoComisionSubAgente
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infRangoComisionSubAgente1
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infRangoComisionSubAgenteRecibo
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infRangoDiferenciaInventario
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infRangoProveedor
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infRangoVendedor
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infResponsableCompra
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infResumenCobranzasPOS
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infResumenCobranzasPOSEquipo
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infResumenCobranzasPOSFecha
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infResumenComprasCliente
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infRubro
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infStockValorizado
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infStockValorizadoCuentaContable
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infStockValorizadoGrupo
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infStockValorizadoSucursal
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class InfSubcategoria
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infSucursal
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infSucursalLimiteProd
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infSupervisor
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infTalle
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infTipoCliente
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infTipoComprobante
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class InfTipoListaPrecio
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infTipoTransporte
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infTipoVendedor
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infTomaInventario
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infUnidadMedida
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infVendedor
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infVentasConfig
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infZona
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class RendicionDiaria
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
End Namespace
Namespace Global.ReportesGraficos
    Partial Public Class Graficos
        ''' <summary>
        ''' This is a public field with no initializer, so it holds 0 until some caller assigns it,
        ''' and any code holding the instance can overwrite it.
        ''' </summary>
        Public empCodigo As Long
        ''' <summary>
        ''' This field is Nothing until assigned, so code that reads it before a caller sets it gets
        ''' Nothing, not an empty string.
        ''' </summary>
        Public empDescripcion As String
    End Class
    ''' <summary>
    ''' Like Graficos, this sits in the root-level ReportesGraficos namespace declared with Global,
    ''' not under Reportes, so it is referenced as ReportesGraficos.infProductosVendidos.
    ''' </summary>
    Public Class infProductosVendidos
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
    Public Class infVendedorUtilidad
        Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    End Class
End Namespace
