Imports System.ComponentModel
Imports System.Drawing.Color
Imports System.Net.Sockets
Imports Funcion.LetraaNumero
Imports System.Threading.Thread
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Data.OleDb
Imports Funcion.Traslado
Imports System.Convert
Imports System.Net.Dns
Imports System.Net.Mail

Partial Public Class Ventas
    Inherits System.Windows.Forms.Form
    Private WithEvents myDataGrid As DataGrid 'grilla de pedido de productos
    Private WithEvents mydatagrid2 As DataGrid 'grilla de disponible
#Region " Windows Form Designer generated code "


    Friend WithEvents lblPedido As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents CheckBox2 As vbWindowsUI.FlatCheckBox
    Friend WithEvents TextBox43 As System.Windows.Forms.TextBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents cmdCargarGastosCompras As System.Windows.Forms.Button
    Friend WithEvents TextBox44 As System.Windows.Forms.TextBox
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents cmdExportarPDF As System.Windows.Forms.Button
    Friend WithEvents TextBox46 As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents TextBox47 As System.Windows.Forms.TextBox
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


    Public WithEvents sentVentas As New SentVentas.Ventas
    Public WithEvents sentIva As New SentIva.IVA
    Public WithEvents SentCierreCaja As New SentCierreCaja.CierreCaja
    Dim sentpromociones As New SentPromociones.Promociones


    Dim detRemision As New DataTable("detRemision")
    Dim detVentas As New DataTable("detVentas")
    Dim detCobranza As New DataTable("detCobranza")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim CargarDatos As Boolean = True
    Dim detPrecio As New DataTable()
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim CodLineaTarjeta As String = TARJETAS
    Dim CodLineaDsn As String = ESN
    Dim CodLineaSimCard As String = SIMCARD
    Dim CodClienteGeneral As String = CLIENTESGENERALES
    Dim VentasMinimo As Decimal = 15000

    Private detTarjeta As New DataTable("Tarjeta")
    Private detTpy As New DataTable("Tpy")

    Private detRangoTpy As New DataTable("RangosTpy")
    Private detRango As New DataTable("Rangos")
    Private detDsn As New DataTable("detEsn")
    Private detSimcard As New DataTable("SimCard")

    Dim MostrarPanel As Boolean = False
    Dim YaMostroPrimerPanel As Boolean = False
    Dim cotizacion1 As New TxtMoneda.TxtMoneda
    Dim cotizacion2 As New TxtMoneda.TxtMoneda

    Dim modificarFormaCobro As Boolean = False
    Dim modificarCheque As Boolean = False
    Dim modificarTarjeta As Boolean = False
    Dim modificarNotaCredito As Boolean = False
    Dim aceptar As Boolean = True
    Dim cotizacion As New TxtMoneda.TxtMoneda
    Dim importeFactura As New TxtMoneda.TxtMoneda
    Dim importeFormaCobro As New TxtMoneda.TxtMoneda
    Dim contador As Long = 0
    Dim FechaActual As Date = Now.ToShortDateString
    Dim FechaMenor As Long = 1
    Dim FechaMayor As Long = 1
    Dim CondicionGrabar As Boolean = False
    Dim ValorDevuelto As Integer = 0
    Dim RetornarPrioridad As Long = 0
    Dim TipoImpresion As String = "Ticket"
    Dim VectorProductoCodigo As New ArrayList
    Dim VectorProductoBarra As New ArrayList
    Dim VectorProductoCantidad As New ArrayList
    Dim dt As New DataTable
    Dim ImporteManoOBra As Decimal = 0
    Dim Sucursal As String = ""
    Dim Ip As String = ""
    Dim MostrarPaneles As Boolean = True
    Public WithEvents sentEscalaTarjeta As SentEscalaTarjeta.EscalaTarjeta
    Dim NumeroSugerido As String = ""
    Dim detVencimientos As New DataTable



    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
#End Region

End Class
