' The main window: an MDI parent whose menu opens every screen that no other screen opens.
Public Class MDIStock
    Inherits System.Windows.Forms.Form

    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents MenuPrincipal As System.Windows.Forms.MenuStrip

    ' Each area of the menu with its screens: the title shown and the form class opened.
    Private Shared ReadOnly Menus As String()() = {
        New String() {"Catálogos: geografía, sucursales y monedas", "Pais|Pais", "Departamento|Departamento", "Ciudad|Ciudad", "Zona|Zona", "Segmento|SubzonaCliente", "Circuito|Circuito", "Sucursal|Sucursal", "Limite de Producto por Sucursal|SucursalLimiteProd", "Moneda|Monedas", "Cotización de Monedas|Cotizacion", "Rango de Monedas y Cotizaciones|RangoMonedaCotizacion"},
        New String() {"Catálogos: personas y clasificación comercial", "Cobrador|Cobrador", "Ejecutivo de Cuenta|EjecutivoCta", "Supervisor|Supervisor", "Tipo de Vendedor|TipoVendedor", "HistoricoTipoVendedor|HistoricoVendedor", "Vendedores|Vendedor", "Tipo de Cliente|TipoCliente", "Segmento|Segmento", "Línea de negocio|LineaNegocio", "Línea de negocio de clientes y proveedores|LineaNegocioCliPro", "Choferes|Choferes", "Tipo de Transporte|TipoTransporte", "Responsable de Compra|ResponsableCompra", "Proveedores asignados a Vendedores|EscalaTarjetas", "Traspaso de Clientes|TraspasoDeClientes"},
        New String() {"Catálogos contables y de comprobantes", "IVA|IVA", "Concepto de Ajuste|Concepto", "Tipo de Comprobante|TipoComprobante", "Centro de Costo|CentroCosto", "Gasto de Compra|GastoCompra", "Gasto Contable|TipoGasto", "Cuenta Contable - Tipo de Gasto|ComprasTipoGasto", "Formas de Pago|ComprasFormaPago", "Tipo de Lista de Precio|TipoListaPrecio", "Configuración de Stock|VentasConfig"},
        New String() {"Catálogos de producto", "Categoria de Productos|categoria", "SubCategoria|SubCategoria", "Familia|Familia", "Línea|Linea", "Rubro|Rubro", "Marca|Marca", "Talle|Talle", "Colores|Colores", "Unidad de Medida|UnidadMedida", "Estado del Producto|EstadoProducto", "Tipo de Atributo 1|TipoAtributo1", "Tipo de Atributo 2|TipoAtributo2"},
        New String() {"Producto", "Productos|Producto", "Imágenes|Imagenes", "Cargar Imagen|CargarImagen"},
        New String() {"Precios, costos y promociones", "Lista de Precios|MantenimientoPrecio", "Lista de Precios|MantenimientoPrecioTelefonia", "Listado de Precios|ListaPreciosTelefonia", "Costos por Sucursal|MantenimientoCosto", "Costos por Sucursal|MantenimientoListaVendedor", "Productos en Promoción|MantenimientoPromocion", "Promociones|Promociones", "Prioridad de Precio|PrecioPrioridad", "Prioridad de Precio|PrecioPrioridadNuevo", "% Descuento|DescuentoProducto", "Descuento de Producto  por Cliente|DescuentoClienteProducto", "Proceso Actualización de Precio|ProcesoActualizacionPrecio", "Actualizar Costos y Stock|ActualizarStockValorizado", "Actualizar Límite Crédito|ActualizarLimiteCredito"},
        New String() {"Ventas", "Ventas|Ventas", "Ventas sin Impresión de Comprobante|Ventas|1", "Ventas - Imprimir Giros|Ventas|3", "Ventas - Comprobante Grabado con Número|Ventas|10", "Disponibilidades|VerificarVencimientos"},
        New String() {"Modificación y anulación de ventas", "Modificación de Ventas|Ventas_modifica", "Modificación de Ventas sin Impresión de Comprobante|Ventas_modifica|1", "Modificación de Ventas - Comprobante Grabado con Número|Ventas_modifica|10", "Anular|Anular", "Autorizar Reimpresión|AutorizarImpresión", "Facturas|CambiarDatosFactura"},
        New String() {"Impresión de comprobantes y cierre de ticket", "Cierre de Ticket|CierreTicket", "ReImpresión de Ticket|ReImpresiónTicket", "Impresión de Facturas|RangoImpresionFacturas", "Impresión de Facturas|RangoImpresionTicket", "Transferencia con Impresión de Nota de Remisión|RangoImpresionTransferencia"},
        New String() {"Devoluciones de venta", "Devolución|Devolucion", "Devolución con Aplicación por Factura|Devolucion|AplicaciónFactura", "Devolución|DevolucionTORVELIX", "Devolución con Aplicación por Factura|DevolucionTORVELIX|AplicaciónFactura", "Anular Devolución  por Venta|AnularDevolucionVenta"},
        New String() {"Pedidos y acopio", "Cargar Pedido|Pedidos", "Planilla de Acopio|PlanillaAcopio", "Planilla de Acopio de Reparto|PlanillaAcopioReparto"},
        New String() {"Compras", "Orden de Compra|OrdenCompra", "Devolución de Compras|DevolucionCompra", "Movimiento de Devolución de Compras|MovimientoDevolucionCompra"},
        New String() {"Rangos de comprobantes y timbrado", "Proveedor Timbrado|ProveedorTimbrado", "Rango de Comprobantes|RangodeComprobantes", "Rangos Activos|RangosActivos", "Rango de Comprobantes para Vendedores|RangoVendedores"},
        New String() {"Ajustes e inventario", "Ajustes|Ajustes", "Ajustes|AjustesNuevo", "Inventario|Inventario", "Toma de Inventario|TomaInventario", "Cierre de Inventario General|CierreInventarioGeneral", "Cierre de inventario parcial|CierreInventarioParcial"},
        New String() {"Transferencias", "Transferencias|Transferencias", "Transferencias con Impresión de Comprobante|Transferencias|1", "Transferencias|TransferenciasModificacion", "Anular Transferencia|AnularTransferencias", "Generar Transferencias por Giros Tigo|AjustesGirosTigo"},
        New String() {"Cobros a clientes", "Cobro Cliente|CobroCliente", "Cobro Automatico a Clientes|CobroAutomaticoCliente", "Rendición Diaria de Ingresos/Egresos|RendiciionDiariaIngresosEgresos"},
        New String() {"Pagos a proveedores", "Paganzas|Paganzas", "Pago Automatico a Proveedor|PagoAutomaticoProveedor"},
        New String() {"Informes de existencias y movimientos", "Stock valorizado|StockValorizado", "Existencia de Productos Detallado|RangoExistenciaProductosDetallado", "Existencia de Productos Detallado|RangoExistenciaProductosDetallado2", "Existencia de Productos Detallado Reconstruido a la fecha|RangoExistenciaProductosDetalladoReconstruido", "Existencia Total de Productos|RangoExistenciaTotalVendedores", "Diferencia de Inventario|RangoDiferenciaInventario", "Movimiento de Productos en Inventario|MovimientoInventario", "Movimiento de Productos en Venta|MovimientoVenta", "Control de Carga de Ajustes|ControlCargaAjustes", "Control de Carga de Compras|ControlCargaCompras", "Control de Carga de Inventario|ControlCargaInventario"},
        New String() {"Informes de ventas, compras y clientes", "Estadístico de Compras por Cantidad|EstadisticoComprasCantidad", "Estadístico de Compras por Importe|EstadisticoComprasImporte", "Estadístico de Ventas por Cantidad|EstadisticoVentasCantidad", "Estadístico de Ventas por Importe|EstadisticoVentasImporte", "Estadístico de ventas por vendedor|EstadisticoVentasVendedor", "Ranking de Productos Vendidos|ProductosVendidos", "Ranking de Vendedores por Utilidad|VendedoresUtilidad", "Control de Rentabilidad|ControlRentabilidad", "Listado de Cliente|RangoCliente", "Listado de Proveedor|RangoProveedor", "Resumen de Compras Realizadas por Cliente|RangoResumenCompraCliente", "Facturas Anuladas|RangoFacturasAnuladas", "Facturas Emitidas|RangoFacturasEmitidas", "Cobranzas POS|RangoCobranzasPOS"},
        New String() {"Comisiones y sub agentes", "Comisiones Sub Agentes|RangoComisionSubAgente", "Control de Comisiones Sub Agentes|RangoComisionSubAgente_control", "Comisiones Supervisor|RangoComisionSupervisor", "Comisiones Mostrador|RangoComisionVendedor", "Comisiones Desarrollador|RangoComisionVendedorDesarrollador", "Comisiones Tarjetas|RangoComisionVendedorTarjetas", "Control de Comisiones|controlcomisiones", "Generar Pago Adelanto a Sub Agentes|GenerarAdelantoSubAgente", "Generar Pago a Sub Agentes|GenerarPagoSubAgentes", "Adelantos de Comisiones Sub Agentes|RangoAdelantoSubAgente"},
        New String() {"Telefonía: consultas e importaciones", "Consulta de ESN|ConsultaESN", "Consulta de Simcard|ConsultaSimcard", "Consulta de TPY|ConsultaTPY", "Importar Planilla de Adelantos|PlanillaAdelantosExcel", "Importar Datos de Excel Productos|productosplanilla", "Importar Datos de Excel Precios|productosprecio", "Importar Datos de Excel Inventario|inventariomigr", "Control Hechauka|ControlHechauka"},
        New String() {"Administración", "Usuarios|UsuariosContraseña", "Módulos|Modulos", "Copia de Seguridad de Elrivo|Backup", "Restaurar Copia de Seguridad|Restauracion", "Verificacion|Verificacion", "Acceso|AccesoCajero", "Texto|Texto"}}

    Public Sub New()
        MyBase.New()
        Me.components = New System.ComponentModel.Container
        Me.MenuPrincipal = New System.Windows.Forms.MenuStrip
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.IsMdiContainer = True
        Me.Text = "Stock"
        ' As on Windows, an error left unhandled in a screen's event is shown and the program goes on; Mono would end it.
        RemoveHandler Application.ThreadException, AddressOf ErrorEnPantalla
        AddHandler Application.ThreadException, AddressOf ErrorEnPantalla
        RemoveHandler Application.Idle, AddressOf SinFinalizar
        AddHandler Application.Idle, AddressOf SinFinalizar
        Me.WindowState = FormWindowState.Maximized
        Me.MainMenuStrip = Me.MenuPrincipal
        Me.MenuPrincipal.LayoutStyle = ToolStripLayoutStyle.Flow
        ' An item without a font of its own gets a new one from Mono each time it is measured or painted: all share the menu's.
        For Each area As String() In Menus
            Dim grupo As New ToolStripMenuItem(area(0)) With {.Font = Me.MenuPrincipal.Font}
            For i As Integer = 1 To area.Length - 1
                Dim partes As String() = area(i).Split("|"c)
                Dim item As New ToolStripMenuItem(partes(0)) With {.Font = Me.MenuPrincipal.Font}
                ' Two screens of an area with the same title are told apart by their class.
                For Each otro As ToolStripItem In grupo.DropDownItems
                    If otro.Text = partes(0) Then item.Text = partes(0) & " (" & partes(1) & ")"
                Next
                item.Tag = area(i)
                AddHandler item.Click, AddressOf AbrirPantalla
                grupo.DropDownItems.Add(item)
            Next
            If area(0).StartsWith("Administraci") Then
                Dim modulos As New ToolStripMenuItem("Verificar Módulos") With {.Font = Me.MenuPrincipal.Font}
                AddHandler modulos.Click, AddressOf VerificarModulos_Click
                grupo.DropDownItems.Add(modulos)
            End If
            Me.MenuPrincipal.Items.Add(grupo)
        Next
        Me.WinPopup1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.WinPopup1.Size = New Size(250, 100)
        Me.WinPopup1.Visible = False
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.MenuPrincipal)
        Me.ClientSize = New Size(1024, 700)
        Me.WinPopup1.Location = New Point(Me.ClientSize.Width - 260, Me.ClientSize.Height - 110)
    End Sub

    Private components As System.ComponentModel.IContainer

    ' Creates the screen named by the item's Tag ("title|class|screen tag") and shows it as a child of this window.
    Private Sub AbrirPantalla(ByVal sender As Object, ByVal e As EventArgs)
        Dim partes As String() = CStr(CType(sender, ToolStripMenuItem).Tag).Split("|"c)
        Dim tipo As Type = Me.GetType().Assembly.GetType("Stock." & partes(1), False, True)
        ' Imágenes is a module, not a screen: it opens the picture window empty, to load and edit a picture.
        If Not GetType(Form).IsAssignableFrom(tipo) Then
            Dim img As Image = Nothing, ruta As String = ""
            Imagenes.MostrarImagen(Color.White, Color.SteelBlue, "Código", "Descripción", "", "", img, ruta)
            Return
        End If
        Dim pantalla As Form = CType(Activator.CreateInstance(tipo), Form)
        If partes.Length > 2 Then pantalla.Tag = partes(2)
        pantalla.MdiParent = Me
        pantalla.WindowTarget = New Cierre(pantalla)
        ' Mono sizes a maximized child from the screen rather than from this window, which puts its
        ' right-anchored buttons out of reach: such a screen is opened normal and sized to the client area.
        Dim area As Rectangle = Me.Controls.OfType(Of MdiClient)().First().ClientRectangle
        Dim ocupaTodo As Boolean = pantalla.WindowState = FormWindowState.Maximized
        If ocupaTodo Then pantalla.WindowState = FormWindowState.Normal
        pantalla.Show()
        If ocupaTodo Then pantalla.Bounds = area
    End Sub

    ' Mono's Form.WmClose validates every box of a closing screen (ValidateChildren), which runs the handlers written
    ' for leaving each box: they pull the focus back or fail on an empty box, and the screen stays open. Windows validates
    ' at most the box with the focus; so while a screen handles WM_CLOSE, only that box and what holds it cause validation.
    Private Class Cierre
        Implements IWindowTarget
        Private ReadOnly pantalla As Form, destino As IWindowTarget

        Public Sub New(ByVal f As Form)
            pantalla = f
            destino = f.WindowTarget
        End Sub

        Public Sub OnHandleChange(ByVal newHandle As IntPtr) Implements IWindowTarget.OnHandleChange
            destino.OnHandleChange(newHandle)
        End Sub

        Public Sub OnMessage(ByRef m As Message) Implements IWindowTarget.OnMessage
            Const WM_CLOSE As Integer = &H10
            If m.Msg <> WM_CLOSE Then
                destino.OnMessage(m)
                Return
            End If
            Dim foco As Control = pantalla.ActiveControl
            Dim otras As List(Of Control) = Cajas(pantalla).Where(Function(c) c.CausesValidation AndAlso c IsNot foco AndAlso Not c.Contains(foco)).ToList()
            otras.ForEach(Sub(c) c.CausesValidation = False)
            Try
                destino.OnMessage(m)
            Finally
                otras.ForEach(Sub(c) c.CausesValidation = True)
            End Try
        End Sub
    End Class

    ' Every control inside padre, at any depth.
    Private Shared Iterator Function Cajas(ByVal padre As Control) As IEnumerable(Of Control)
        For Each c As Control In padre.Controls
            Yield c
            For Each hija As Control In Cajas(c)
                Yield hija
            Next
        Next
    End Function

    Private Shared Sub ErrorEnPantalla(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        ' Mono's DataGrid fails when focus leaves it after its data was unbound, which Windows allows: nothing to show.
        If TypeOf e.Exception Is NullReferenceException AndAlso e.Exception.TargetSite IsNot Nothing AndAlso _
            e.Exception.TargetSite.DeclaringType Is GetType(DataGrid) AndAlso e.Exception.TargetSite.Name = "OnLeave" Then Exit Sub
        MsgBox(e.Exception.Message, MsgBoxStyle.Critical, "Stock")
    End Sub

    Private Shared ReadOnly vistas As New Runtime.CompilerServices.ConditionalWeakTable(Of Form, Object)

    ' Mono finalizes a window or font left undisposed (a closed dialog) on its finalizer thread, where
    ' Form.Dispose(False) and GDI+ race this thread and can end the program; Windows does no such work
    ' there. Each window shown, its controls and their fonts, also those given later, are kept from Mono's
    ' finalizer; what its building left behind (a font replaced by another) is finalized here, while this
    ' thread waits; and each window that a screen shows itself (a dialog) closes as the screens of the menu do (Cierre).
    Private Shared Sub SinFinalizar(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms
            Dim vista As Object = Nothing
            If Not vistas.TryGetValue(f, vista) Then
                vistas.Add(f, f.Text)
                If Not TypeOf f.WindowTarget Is Cierre Then f.WindowTarget = New Cierre(f)
                For Each c As Control In Cajas(f).Concat({f})
                    GC.SuppressFinalize(c)
                    FuenteNueva(c, EventArgs.Empty)
                    AddHandler c.FontChanged, AddressOf FuenteNueva
                Next
                GC.Collect()
                GC.WaitForPendingFinalizers()
            End If
        Next
    End Sub

    Private Shared Sub FuenteNueva(ByVal sender As Object, ByVal e As EventArgs)
        GC.SuppressFinalize(CType(sender, Control).Font)
        GC.SuppressFinalize(CType(sender, Control).Font.FontFamily)
    End Sub

    Private Sub VerificarModulos_Click(ByVal sender As Object, ByVal e As EventArgs)
        Principal.VerificarModulos()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
