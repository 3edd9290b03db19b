' Holds the form-level state and control declarations for a Windows Forms form. Field initializers
' create three data-access objects, several DataTables and a few helper controls, while other
' fields such as the readers, dates and strings stay at their defaults until assigned. The
' constructor runs the base Form constructor, then the field initializers, then
' InitializeComponent. Dispose releases the components container before the base form cleans up.
' The long run of Friend WithEvents fields at the end holds the controls, so any Handles clauses
' for them attach when they are assigned.
Imports System.Data.SqlClient

Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form
#Region " Declaraciones "
    ''' <summary>
    ''' These New initializers run once per form instance, after MyBase.New and before
    ''' InitializeComponent, so the objects already exist when control setup or any event handler
    ''' first runs.
    ''' </summary>
    Private sentDevolucion As New SentDevolucion.Devolucion
    Private sentIva As New SentIva.IVA
    Private sentVentas As New SentVentas.Ventas
    Private SentCobranzas As New SentCobranzas.Cobranzas
    ''' <summary>
    ''' dtCodigo and dtDescripcion have no New, so they are Nothing until some code assigns them,
    ''' and reading Rows or Columns first throws NullReferenceException.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' The name passed to the constructor becomes TableName, which a DataGrid table style matches
    ''' through its MappingName; detPrecio is created without a name, so its TableName is empty.
    ''' </summary>
    Private detDevolucion As New DataTable("DevolucionDetalle")
    Private detVentas As New DataTable("VentasDetalle")
    Private detPrecio As New DataTable()
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy until it is closed, so each of these shared
    ''' readers must be closed before another command runs on the same connection, unless multiple
    ''' active result sets are enabled.
    ''' </summary>
    Private dr As SqlDataReader
    Private drVentas As SqlDataReader
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Dim at class level declares Private fields, the same as the Private declarations above.
    ''' Integers and Decimals start at 0, and Dates start at Date.MinValue rather than Nothing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle6 As Integer
    Dim EstadoDetalle7 As Integer
    Dim EstadoDetalle8 As Integer
    Dim Candecimales As Integer
    ''' <summary>
    ''' Linea, Linea_6, Linea_7 and Linea_8 are Integers, while Linea1 through Linea6 further down
    ''' are Labels. Linea_6 and Linea6 differ only by the underscore.
    ''' </summary>
    Dim Linea As Integer
    Dim Linea_6 As Integer
    Dim Linea_7 As Integer
    Dim Linea_8 As Integer
    Dim precioventalista As Decimal
    Dim tipoCliente As Int64
    Dim activotxt As New TextBox
    ''' <summary>
    ''' One Dim with a single As Decimal clause makes all nine names Decimal, each starting at 0.
    ''' </summary>
    Dim canventa, prelisventa, prenetventa, prebruventa, cosventa, ivaventa, descventa, porcomiventa, costopromedio As Decimal
    Dim CargarFormaPago As Integer
    ''' <summary>
    ''' txtPrecio is created here in code, apart from the WithEvents TxtMoneda fields, and it has
    ''' the same TxtMoneda.TxtMoneda type as they do.
    ''' </summary>
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim RetornarPrioridad As Integer
    Dim encontro As Integer
    Dim totalsaldo As Decimal
    Dim totalsaldofactura As Decimal
    ''' <summary>
    ''' The explicit 0 matches the Integer default, so a new form starts in the same state with or
    ''' without it.
    ''' </summary>
    Dim ClienteExento As Integer = 0
    Dim CantidadAux As Decimal
    ''' <summary>
    ''' These three tables get fixed TableNames at construction, so any grid style mapped to
    ''' "detEsn", "SimCard" or "Tarjetas" depends on these exact strings.
    ''' </summary>
    Dim detDsn As New DataTable("detEsn")
    Dim detSimcard As New DataTable("SimCard")
    Dim detTarjetas As New DataTable("Tarjetas")
    ''' <summary>
    ''' These five strings start as "" rather than Nothing, so .Length and comparisons with "" work
    ''' on them before any assignment.
    ''' </summary>
    Dim Sucursal As String = ""
    Dim Ip As String = ""
    Dim NumsucursalTimb As String = ""
    Dim ipboleta As String = ""
    Dim NumeroSugerido As String = ""
    Dim TimbradoVendedor As String
    Dim HOY As Date
    Dim FecValidez As Date
    Dim validez As String
    Dim FECHA As Date
    Dim FechaPeriodo1 As Date
    Dim FechaPeriodo2 As Date
    Dim FEC_TEM1 As String
    Dim tim As String

#End Region

    ''' <summary>
    ''' MyBase.New must come first in a VB constructor. The field initializers above run right after
    ''' it, then InitializeComponent builds and assigns the control fields.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The components container is disposed only when disposing is True, which is an explicit
    ''' Dispose call and not finalization. MyBase.Dispose runs in both cases so the base Form always
    ''' releases its own resources.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' This stays Nothing when no component was added to a container, which is why Dispose checks
    ''' it before calling components.Dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these controls reachable from anywhere in the assembly. WithEvents means that
    ''' assigning a new instance to a field moves any Handles-clause handlers onto it and detaches
    ''' them from the old one.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' System.Windows.Forms.DataGrid is the older grid control. It is bound through DataSource and
    ''' DataMember, and its column layouts come from TableStyles whose MappingName must equal the
    ''' bound DataTable's TableName.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion1Venta As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion1Compra As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion2Venta As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion2Compra As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' TxtMonedaTemp, TxtMonedaTemp2 and TxtMonedaTemp3 have the same type as the numbered
    ''' TxtMoneda fields, so code cannot tell them apart by type.
    ''' </summary>
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox4 is declared as a Label despite its name, so it displays text but accepts no typing,
    ''' and TextBox-only members such as ReadOnly or SelectionStart are not available on it.
    ''' </summary>
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Fecha1 has the type Fecha.Fecha, while the FECHA field above is a plain Date.
    ''' </summary>
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents CodigoLinea As System.Windows.Forms.TextBox
    Friend WithEvents cmdMostrarSimcard As System.Windows.Forms.Button
    Friend WithEvents CmdMostrarESN As System.Windows.Forms.Button
    Friend WithEvents cmdMostrarTPY As System.Windows.Forms.Button
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents pbEliminarDsn As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarDsn As System.Windows.Forms.PictureBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' dgDsn, dgSimcard and dgTarjeta are DataGrid controls like dgDetalle, so the same TableStyles
    ''' and MappingName rule applies to each of them.
    ''' </summary>
    Friend WithEvents dgDsn As System.Windows.Forms.DataGrid
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents pbEliminarSimcard As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarSimcard As System.Windows.Forms.PictureBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents dgSimcard As System.Windows.Forms.DataGrid
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pbEliminarTpy As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarTpy As System.Windows.Forms.PictureBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelarTpy As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarTpy As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents dgTarjeta As System.Windows.Forms.DataGrid
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label61 As System.Windows.Forms.Label
    ''' <summary>
    ''' CheckBox1 is a vbWindowsUI.FlatCheckBox rather than a System.Windows.Forms.CheckBox, so any
    ''' check state is read through that type's own members.
    ''' </summary>
    Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox
    ''' <summary>
    ''' TextBox18 and TextBox20 are plain TextBoxes, so their Text is an unformatted string that any
    ''' numeric use must parse itself.
    ''' </summary>
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
End Class
