Imports System.Data.SqlClient
Imports SentVentas.Ventas
Imports Funcion
Imports System.Data
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Windows.Forms
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form
    Dim WithEvents myDataGrid As DataGrid
    Dim WithEvents mydatagrid2 As DataGrid
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Every table, collection and money box is created before InitializeComponent runs. Any
    ''' handler fired while the designer code sets properties then finds these objects already in
    ''' place.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' VB names are case-insensitive, so the fields sentVentas, sentIva and SentCierreCaja
        ' share their names with these namespaces. The Global. prefix makes the type name resolve
        ' from the root namespace instead of binding to the form's own field.
        sentVentas = New Global.SentVentas.Ventas()
        sentIva = New Global.SentIva.IVA()
        Me.SentCierreCaja = New Global.SentCierreCaja.CierreCaja()
        detRemision = New DataTable("detRemision")
        detVentas = New DataTable("detVentas")
        detCobranza = New DataTable("detCobranza")
        myDataSet2 = New DataSet("myDataSet2")
        CargarDatos = True
        detPrecio = New DataTable()
        txtPrecio = New TxtMoneda.TxtMoneda()
        ' These line codes are copied from Principal once, when the form is built. Changes made to
        ' them later are not seen by this instance.
        CodLineaTarjeta = Principal.TARJETAS
        CodLineaDsn = Principal.ESN
        CodLineaSimCard = Principal.SIMCARD
        CodClienteGeneral = Principal.CLIENTESGENERALES
        VentasMinimo = 15000D
        detTarjeta = New DataTable("Tarjeta")
        detTpy = New DataTable("Tpy")
        detRangoTpy = New DataTable("RangosTpy")
        detRango = New DataTable("Rangos")
        detDsn = New DataTable("detEsn")
        detSimcard = New DataTable("SimCard")
        MostrarPanel = False
        YaMostroPrimerPanel = False
        cotizacion1 = New TxtMoneda.TxtMoneda()
        cotizacion2 = New TxtMoneda.TxtMoneda()
        modificarFormaCobro = False
        modificarCheque = False
        modificarTarjeta = False
        modificarNotaCredito = False
        aceptar = True
        cotizacion = New TxtMoneda.TxtMoneda()
        importeFactura = New TxtMoneda.TxtMoneda()
        importeFormaCobro = New TxtMoneda.TxtMoneda()
        contador = 0
        ' Formatting to a short date and parsing it back drops the time of day, leaving today at
        ' midnight. Both steps use the current culture, so comparisons against dates without a
        ' time part still match.
        FechaActual = CDate(Now.ToShortDateString())
        FechaMenor = 2
        FechaMayor = 1
        CondicionGrabar = False
        ValorDevuelto = 0
        RetornarPrioridad = 0
        TipoImpresion = "Ticket"
        VectorProductoCodigo = New ArrayList()
        VectorProductoBarra = New ArrayList()
        VectorProductoCantidad = New ArrayList()
        dt = New DataTable()
        ImporteManoOBra = 0D
        Me.Sucursal = ""
        Ip = ""
        MostrarPaneles = True
        ASR = 0
        NumeroSugerido = ""
        PrimerTpyObtenido = ""

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose. On the finalizer path they
        ' may already be collected.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form must always be disposed, whatever the value of disposing, so its own
        ' window and resources are freed.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
#End Region
End Class
