' Holds the form-level state of a Windows Forms form that works with SQL Server data: dates,
' amounts, counters, flags, DataTables and references to its controls. Because the class is
' Partial, the methods that use these fields live in other parts of the same class. Every field
' here can be read and written by all of those parts, and it keeps its value between event
' handlers. The Imports line lets SqlDataReader below be written without its namespace.
' Object-typed fields (DataTables, TxtMoneda, the Sent* types) start as Nothing and must be
' assigned before first use.
Imports System.Data.SqlClient
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Date is a value type, so these fields can never be Nothing. Until they are assigned they
    ''' hold Date.MinValue, and comparing them with Nothing in VB gives the same value.
    ''' </summary>
    Dim HOY As Date
    Dim FecValidez As Date
    Dim validez As String
    
    Dim FECHA_temp As Date
    ''' <summary>
    ''' Each variable here carries its own As clause, so both are Date.
    ''' </summary>
    Dim FechaPeriodo1 As Date, FechaPeriodo2 As Date
    ''' <summary>
    ''' These three fields are only declared here, never created, so they stay Nothing until some
    ''' method assigns an instance. Calling a member on one of them before that throws
    ''' NullReferenceException.
    ''' </summary>
    Dim sentVentas As SentVentas.Ventas
    Dim sentIva As SentIva.IVA
    Dim SentCierreCaja As SentCierreCaja.CierreCaja
  
    ''' <summary>
    ''' In VB.NET one As clause at the end applies to every name in the list, so all three fields
    ''' are DataTable. The same holds for the other multi-name declarations in this class, such as
    ''' the Color1, Color2 String pair.
    ''' </summary>
    Dim detRemision, detVentas, detCobranza As DataTable
    ''' <summary>
    ''' Declared As Object, so any member access on this field is late-bound and resolved at run
    ''' time. That needs Option Strict Off, and a wrong member name fails only when the line runs.
    ''' </summary>
    Dim myDataSet2 As Object
                
    'variables usadas para color de grilla 
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Boolean fields default to False. Any code path that tests this flag before setting it sees
    ''' False.
    ''' </summary>
    Dim CargarDatos As Boolean

    ''' <summary>
    ''' The three DataTables start as Nothing. Reading Rows from one before it is filled throws an
    ''' exception instead of giving zero rows.
    ''' </summary>
    Dim dtCodigo, dtDescripcion, detPrecio As DataTable

    ''' <summary>
    ''' Amounts use Decimal rather than Double so that sums of currency values keep exact decimal
    ''' digits. For example, 0.1 + 0.2 equals exactly 0.3.
    ''' </summary>
    Dim LimiteCredito As Decimal
    Dim ClienteExento As Integer
    Dim diasVencimiento As Integer
    Dim precioventalista As Decimal
    Dim CargarFormaPago As Integer
    Dim PrecioSinIva As Decimal
    ''' <summary>
    ''' Declared with Dim, not WithEvents, so a Handles clause cannot name this control. Any event
    ''' of it must be attached with AddHandler after an instance is assigned.
    ''' </summary>
    Dim txtPrecio As TxtMoneda.TxtMoneda
    Dim actualizaDetalle As Boolean
    ''' <summary>
    ''' All three are Long and start at 0. Code that treats 0 as "not yet set" depends on that
    ''' default.
    ''' </summary>
    Dim CodLineaTarjeta, CodLineaDsn, CodLineaSimCard As Long
    Dim CodClienteGeneral As Long
    Dim VentasMinimo As Decimal
    ''' <summary>
    ''' Six DataTables declared together. Each one is independent and must be created or filled on
    ''' its own before use.
    ''' </summary>
    Dim detTarjeta, detTpy, detRangoTpy, detRango, detDsn, detSimcard As DataTable
    ''' <summary>
    ''' The Linea counters and the EstadoDetalle values on the next line are Integer and start at 0.
    ''' Any method can read them, so they can carry a position or state from one handler call to the
    ''' next.
    ''' </summary>
    Dim Linea_3, Linea, Linea_2, Linea_6, Linea_7 As Integer
    Dim EstadoDetalle, EstadoDetalle2, EstadoDetalle3, EstadoDetalle6, EstadoDetalle7 As Integer
    Dim CuatroPrimero, CuatroUltimo As String
    ''' <summary>
    ''' Decimal keeps fractional quantities without binary rounding error.
    ''' </summary>
    Dim CantidadAux, CantidadAux1 As Decimal
    Dim CodTpy, CodProducto As Long
    ''' <summary>
    ''' These values are kept as String. Arithmetic on them needs an explicit conversion, and text
    ''' that is not numeric makes that conversion throw.
    ''' </summary>
    Dim cantidad, NumTpy As String
    Private CodigProducto As Long
    Dim Rango1, Rango2 As String
    Dim MostrarPanel, YaMostroPrimerPanel As Boolean
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until Close is called. Without Multiple Active
    ''' Result Sets enabled, a second command on the same connection fails while this reader is
    ''' open.
    ''' </summary>
    Private dr As SqlDataReader
    Private codmoneda As Long
    Private totalsaldo As Decimal
    ''' <summary>
    ''' Integer digit counts such as this one and decimales below start at 0. Rounding to 0 places
    ''' gives whole numbers until the field is set.
    ''' </summary>
    Private canDecimales As Integer
    Private cantidadcuotas As Decimal
    Private cuentacuota As Long
    Private Estado As Integer
    Private fechaPV As String
    Private decimales As Integer
    Private frecuencia As Decimal
    Private descuentogra, descuentoexe As Decimal
    Private nombrereport As String
    Private numcompro As String
    Private canDecimalesFormaCobro As Integer
    ''' <summary>
    ''' Like txtPrecio, these are plain Dim fields rather than WithEvents, so their events can only
    ''' be handled through AddHandler.
    ''' </summary>
    Dim cotizacion1 As TxtMoneda.TxtMoneda
    Dim cotizacion2 As TxtMoneda.TxtMoneda
    Dim dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito As DataTable
    ''' <summary>
    ''' The modificar* flags and aceptar on the next line all start as False.
    ''' </summary>
    Private modificarFormaCobro, modificarCheque, modificarTarjeta As Boolean
    Private modificarNotaCredito, aceptar As Boolean
    Private codForCobro, codBanco, codEstado As Long
    Private codTarjeta As Long
    Private Fecha, Moneda, FormaCobro, Banco As String
    Private Cheque, Librador, TipoTarjeta, Tarjeta As String
    Private NumNotaCredito As String
    ''' <summary>
    ''' cotizacion and importeFactura are both TxtMoneda because one As clause covers both names.
    ''' </summary>
    Dim cotizacion, importeFactura As TxtMoneda.TxtMoneda
    Dim importeFormaCobro As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Several running monetary values kept at class level so that separate handlers can share
    ''' them. All start at 0.
    ''' </summary>
    Private importeIngresado, importeTotal, diferencia As Decimal
    Private vuelto, importeAuxiliar, importeCobro, aux As Decimal
    Private canDecimalesRedondeo As Integer
    Private lineaCobro As Integer
    ''' <summary>
    ''' Public, unlike most fields here, so code outside the class can read or change it directly.
    ''' </summary>
    Public contador As Long
    Private FechaActual As Date
    Private FechaMenor As Long
    Private FechaMayor As Long
    Private CondicionGrabar As Boolean
    Private ValorDevuelto As Integer
    ''' <summary>
    ''' Public as well, so the value can be read from outside after the form has finished its work.
    ''' </summary>
    Public RetornarPrioridad As Long
    Private TipoImpresion As String
    ' variables para crear factura virtual
    Private codcomprobante As Long
    ''' <summary>
    ''' ArrayList stores items as Object. Values read back need a cast, and a wrong cast fails at
    ''' run time. All three lists are Nothing until New ArrayList is assigned.
    ''' </summary>
    Private VectorProductoCodigo, VectorProductoBarra, VectorProductoCantidad As System.Collections.ArrayList
    Private dt As DataTable
    Private ImporteManoOBra As Decimal
    Private Sucursal, Ip As String
    Dim MostrarPaneles As Boolean
    Private ASR As Integer 'dice si asr es 1 o mayor que esta vendiendo con asr
    Dim NumeroSugerido, PrimerTpyObtenido, NROCEL As String
    ''' <summary>
    ''' Unlike its neighbours this field is WithEvents, so a method in another part of the class can
    ''' handle its events with a Handles DateTimePicker1 clause.
    ''' </summary>
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Dim CodVentaModificar As String
#End Region

#Region "Windows Form Designer generated code "

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Controls declared WithEvents can be bound to handlers by Handles clauses. When a new
    ''' instance is assigned to the field, those handlers move to the new object.
    ''' </summary>
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This is the older Windows Forms DataGrid control, not DataGridView. Its columns are shaped
    ''' through table and column styles.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    ''' <summary>
    ''' TxtMoneda fields in this region are WithEvents, unlike the Dim TxtMoneda fields declared
    ''' earlier.
    ''' </summary>
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion1Venta As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion2Venta As System.Windows.Forms.RadioButton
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
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents rbCotizacion1Compra As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion2Compra As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents pbEliminarTarjetas As System.Windows.Forms.PictureBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelarTarjeta As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarTarjeta As System.Windows.Forms.Button
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents dgtarjetas As System.Windows.Forms.DataGrid
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents dgTpy As System.Windows.Forms.DataGrid
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents cmdMostrarDetalles As System.Windows.Forms.Button
    Friend WithEvents cmdSalirRango As System.Windows.Forms.Button
    Friend WithEvents dgRangosGenerados As System.Windows.Forms.DataGrid
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents cmdAceptarTpy As System.Windows.Forms.Button
    Friend WithEvents dgRangoTpy As System.Windows.Forms.DataGrid
    Friend WithEvents cmdMostrarSimcard As System.Windows.Forms.Button
    Friend WithEvents CmdMostrarESN As System.Windows.Forms.Button
    Friend WithEvents cmdMostrarTPY As System.Windows.Forms.Button
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents pbEliminarDsn As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarDsn As System.Windows.Forms.PictureBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents dgDsn As System.Windows.Forms.DataGrid
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents pbEliminarSimcard As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarSimcard As System.Windows.Forms.PictureBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents dgSimcard As System.Windows.Forms.DataGrid
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents pbEliminarEsn As System.Windows.Forms.PictureBox
    Friend WithEvents cmdcancelaresn As System.Windows.Forms.Button
    Friend WithEvents cmdaceptaresn As System.Windows.Forms.Button
    Friend WithEvents dgEsn As System.Windows.Forms.DataGrid
    Friend WithEvents Label70 As System.Windows.Forms.Label
    ''' <summary>
    ''' These last controls are Private WithEvents rather than Friend. Other classes in the same
    ''' assembly cannot reach them, while Handles clauses in this class still can.
    ''' </summary>
    Private WithEvents Label82 As System.Windows.Forms.Label
    Private WithEvents Label81 As System.Windows.Forms.Label
    Private WithEvents Label79 As System.Windows.Forms.Label
    Private WithEvents Label78 As System.Windows.Forms.Label
    Private WithEvents TextBox39 As System.Windows.Forms.TextBox
    Private WithEvents TextBox40 As System.Windows.Forms.TextBox
#End Region

End Class
