' Declares a Windows Forms dialog's state: public fields a caller sets or reads before and after
' showing it (codes, totals, decimal counts and ten DataTables), private working fields, and the
' controls it shows. Construction runs in a fixed order: the base form, then InitializeComponent,
' then Principal.AsignarEventos, Texto and Limpiar on the finished form. Controls come in two
' kinds: Friend WithEvents fields whose events can be handled with Handles clauses, and currency
' and date controls created directly with New. Dispose releases the components container before
' the base form.
Partial Public Class ComprasFormaPago
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public so a caller can assign them before showing the form; as Integer fields they are 0
    ''' until then.
    ''' </summary>
    Public modificar, canDecimales As Integer
    Public TotalImporte As Decimal

    Public CodigoCompra, Origen As Long

    ''' <summary>
    ''' The lines a caller hands in to be shown; empty (no lines) until it assigns its own.
    ''' </summary>
    Public detFormaPagoDatos As New DataTable, detChequeDatos As New DataTable, detTarjetaDatos As New DataTable
    Public detNotaCreditoDatos As New DataTable, detRetencionDatos As New DataTable

    Private codmoneda As Long
    ''' <summary>
    ''' Created with New and not declared WithEvents, so no Handles clause can subscribe to its
    ''' events; being Public, a caller can read or replace it.
    ''' </summary>
    Public Fecha1 As New Fecha.Fecha
    Private aux As Decimal
    Private importeAuxiliar As Decimal
    Public Moneda, NumMoneda As String
    Private canDecimalesFormaPago As Integer
    Public CodProveedor As Long, DesProveedor As String
    ''' <summary>
    ''' Starts True, unlike the other Boolean fields, which default to False.
    ''' </summary>
    Private aceptar As Boolean = True
    ''' <summary>
    ''' A second set of five tables, separate from the caller-supplied ones above; each starts
    ''' empty, with no columns or rows, and being Public can be read or replaced from outside.
    ''' </summary>
    Public detFormaPago As New DataTable
    Public dtCheque As New DataTable
    Public dtTarjeta As New DataTable
    Public dtNotaCredito As New DataTable
    Public dtRetencion As New DataTable
    ''' <summary>
    ''' None of these private working fields is initialized, so the Long fields start at 0 and the
    ''' String fields at Nothing.
    ''' </summary>
    Private codBanco As Long
    Public TipoComprobante As Long
    Private Banco As String
    Private Cheque, Cuenta, CodTipoDebito, NumTipoDebito, DesTipoDebito, CodTipoCheque, NumTipoCheque, DesTipoCheque, Beneficiario, Fecha As String
    Private NumNotaCredito As String
    Private CodTarjeta As Long
    Private TipoTarjeta, Tarjeta As String
    Private CodTipoPago As Long
    Private TipoPago As String
    Private CodComprobanteRet As Long
    Private NumComprobanteRet, DesComprobanteRet, CodigoRet, NumeroRet, FechaRet, TimbradoRet As String
    Private NumCaja As Long, NumeroCaja As String
    Private CodConcepto As Long
    Private NumConcepto, DesConcepto As String
    ''' <summary>
    ''' Initialized to an empty string, so it can be concatenated or compared before any assignment,
    ''' whereas the other String fields here start as Nothing.
    ''' </summary>
    Private NumeroEgreso As String = ""

    ''' <summary>
    ''' Currency controls built in code and not declared WithEvents, so no Handles clause can wire
    ''' them; the Private ones are reachable only from this class, while TxtMonedaC1,
    ''' TxtTotalFormaPago and TxtTotalImporteRetencion are Public for the caller.
    ''' </summary>
    Private cotizacion1 As New TxtMoneda.TxtMoneda
    Private cotizacion2 As New TxtMoneda.TxtMoneda
    Private TxtImporteFormaPago As New TxtMoneda.TxtMoneda
    Private TxtImporteIngresado As New TxtMoneda.TxtMoneda
    Public TxtMonedaC1 As New TxtMoneda.TxtMoneda
    Public TxtTotalFormaPago As New TxtMoneda.TxtMoneda
    Private TxtMonedaVuelto As New TxtMoneda.TxtMoneda
    Public importeTotal As Decimal
    Public TxtTotalImporteRetencion As New TxtMoneda.TxtMoneda
    Public timbradoRetencion As String
    Public Fecha3 As New Fecha.Fecha
    Private importeIngresado, importePago As Decimal
    Private canDecimalesRedondeo, canDecimalesRedondeoFormaPago As Integer
    Private lineaPago As Integer
    Private diferencia, vuelto As Decimal
    ''' <summary>
    ''' Five independent Boolean flags, all False at construction.
    ''' </summary>
    Private modificarFormaPago, modificarCheque, modificarTarjeta, modificarNotaCredito, modificarRetencion As Boolean
    Private actualizarStock As Integer
    Private CodDebito, CodigoDebito As Long
    Private linea_6, linea As Long
    Private newRow1 As DataRow
    Private Color1, Color2 As String
    ''' <summary>
    ''' Date fields hold DateTime.MinValue until assigned.
    ''' </summary>
    Private HOY, FecValidez, FEC1 As Date
    Private validez As String
    Private FECHAVAL, FechaPeriodo1, FechaPeriodo2 As Date
    Private FEC_TEM1 As String
    ''' <summary>
    ''' Set explicitly to 0, the same value an Integer field would have by default.
    ''' </summary>
    Private control As Integer = 0
    Private tim As String
    Public grabar As Long

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The order matters: InitializeComponent must run first so the designer fields are no longer
    ''' Nothing when Principal.AsignarEventos receives the form and when Texto and Limpiar run;
    ''' Limpiar comes last, on a form whose controls already exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Principal.AsignarEventos(Me)
        Me.Texto()
        Limpiar()
    End Sub

    ''' <summary>
    ''' Releases the components container only on an explicit Dispose (disposing True), when managed
    ''' objects may still be touched; the base form's Dispose runs in both cases.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Friend WithEvents fields hold Nothing until assigned, so any code that uses them must run
    ''' after InitializeComponent; WithEvents lets methods of this class handle their events with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' One of five DataGrid controls on the form, alongside dgCheque, dgTarjeta, dgNotaCredito and
    ''' dgRetencion.
    ''' </summary>
    Friend WithEvents dgFormaPago As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda36 As TxtMoneda.TxtMoneda
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents cmdAceptaFormaPago As System.Windows.Forms.Button
    Friend WithEvents cmdEliminaFormaPago As System.Windows.Forms.Button
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents tabIndex3 As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents dgCheque As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents tabIndex4 As System.Windows.Forms.TextBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents dgTarjeta As System.Windows.Forms.DataGrid
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents tabIndex5 As System.Windows.Forms.TextBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents dgNotaCredito As System.Windows.Forms.DataGrid
    Friend WithEvents tabIndex6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Fecha2 and Fecha4 are declared WithEvents, unlike Fecha1 and Fecha3, which are created with
    ''' New, so only these two can have their events handled through Handles clauses.
    ''' </summary>
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Fecha4 As Fecha.Fecha
    Friend WithEvents dgRetencion As System.Windows.Forms.DataGrid
    Friend WithEvents Label13 As System.Windows.Forms.Label

End Class
