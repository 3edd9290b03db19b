' Declares the per-instance state of a Windows Forms form: counters, dates, decimals, strings,
' DataTables and SQL data readers, plus the WithEvents control fields in the designer region.
' Option Strict Off lets assignments between these fields narrow implicitly, such as a Decimal
' stored into a Long, and allows late-bound member calls. Option Explicit On still requires every
' variable to be declared. No field has an initializer, so each one starts at its type's default
' value until some code assigns it.
Option Strict Off
Option Explicit On 
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Stock.Funciones
Imports Stock.BD
Imports System.Data.SqlClient
Imports System.Windows.Forms

Partial Public Class Ventas
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Long fields begin at 0. Under Option Strict Off, assigning a Decimal or String to them
    ''' converts implicitly, and the conversion throws at run time if the value does not fit or does
    ''' not parse.
    ''' </summary>
    Private codcompro As Long
    Private contImpresion As Long
    ''' <summary>
    ''' Date fields begin at 1/1/0001 rather than Nothing, so a date that was never set cannot be
    ''' told apart from that minimum value.
    ''' </summary>
    Private Fecha_TEMP As Date
    Private FechaPeriodo1 As Date
    Private FechaPeriodo2 As Date
    Private HOY As Date
    ''' <summary>
    ''' String fields begin as Nothing. Concatenating with &amp; treats Nothing as an empty string,
    ''' but calling a member such as Length or Trim on it throws NullReferenceException.
    ''' </summary>
    Private validez As String
    Private tim As String
    ''' <summary>
    ''' DataTable fields begin as Nothing, so a table must be created or assigned before rows,
    ''' columns or Select are used on it.
    ''' </summary>
    Private detallePedido As DataTable
    Private detPedidoNo As DataTable

    Private manejavenc As Long
    Private sino As String

    Private Color1 As String
    Private Color2 As String
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private dtTipoIngreso As DataTable
    Private dtTipoIngreso_Aux As DataTable
    ''' <summary>
    ''' Decimal keeps its exact scale, so amounts held here do not pick up binary floating-point
    ''' rounding before any explicit rounding is applied.
    ''' </summary>
    Private LimiteCredito As Decimal
    Private ClienteExento As Integer
    Private diasVencimiento As Integer
    Private precioventalista As Decimal
    Private CargarFormaPago As Integer
    Private PrecioSinIva As Decimal
    Private actualizaDetalle As Boolean

    'BUSCA LA CODLINEACELULAR EN LUGAR DE COLOCARLO MANUALMENTE------------------
    '----------------------------------------------------------------------------------

    'BUSCAR EL CLIENTE POR DEFECTO ====================================================
    '===================================================================================

    'BUSCA LAS TPY ASOCIADAS A LINEAS =================================================
    '==================================================================================

    'DSN

    Private Linea_3 As Integer
    ''' <summary>
    ''' These Integer fields begin at 0, so reading one before it is assigned yields 0 rather than
    ''' an error.
    ''' </summary>
    Private Linea As Integer
    Private Linea_2 As Integer
    Private Linea_6 As Integer
    Private Linea_7 As Integer

    ''' <summary>
    ''' These Integer fields begin at 0 as well, which is indistinguishable from an explicit 0
    ''' assigned later.
    ''' </summary>
    Private EstadoDetalle As Integer
    Private EstadoDetalle2 As Integer
    Private EstadoDetalle3 As Integer
    Private EstadoDetalle6 As Integer
    Private EstadoDetalle7 As Integer

    ''' <summary>
    ''' These two String fields start as Nothing, like the other String fields.
    ''' </summary>
    Private CuatroPrimero As String
    Private CuatroUltimo As String

    ''' <summary>
    ''' Decimal default is 0D. Adding to it without first resetting keeps any earlier total.
    ''' </summary>
    Private CantidadAux As Decimal
    Private CantidadAux1 As Decimal
    Private CodTpy As Long
    Private CodProducto As Long
    Private cantidad As String
    Private NumTpy As String
    Private CodigProducto As Long
    Private Rango1 As String
    Private Rango2 As String

    ''' <summary>
    ''' One As clause covers all three names, so dr, dr2 and dr_main are each a SqlDataReader. While
    ''' one of them is open, its SqlConnection cannot run another command unless multiple active
    ''' result sets is enabled, so each reader has to be closed before its connection is reused.
    ''' </summary>
    Private dr, dr2, dr_main As SqlClient.SqlDataReader
    Private codmoneda As Long
    ''' <summary>
    ''' Dim at class level declares a Private field, the same access as the Private declarations
    ''' above.
    ''' </summary>
    Dim totalsaldo As Decimal

    Dim canDecimales As Integer
    ''' <summary>
    ''' cantidadcuotas and frecuencia are Decimal while cuentacuota is Long. Under Option Strict
    ''' Off, moving a fractional value into the Long rounds it to the nearest integer, with ties
    ''' going to even: 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Dim cantidadcuotas As Decimal
    Dim cuentacuota As Long
    Dim Estado As Integer
    Dim decimales As Integer
    Dim frecuencia As Decimal

    Dim descuentogra As Decimal
    Dim descuentoexe As Decimal

    Dim numcompro As String

    Dim canDecimalesFormaCobro As Integer

    'Forma de cobro
    Dim dtFormaCobro As DataTable
    ''' <summary>
    ''' The DataTable fields in this group start as Nothing, like the other DataTable fields.
    ''' </summary>
    Dim dtCheque As DataTable
    Dim dtTarjeta As DataTable
    Dim dtNotaCredito As DataTable
    Dim codForCobro As Long
    Dim codBanco As Long
    Dim codEstado As Long
    Dim codTarjeta As Long
    ''' <summary>
    ''' Fecha is a String, not a Date. Converting it relies on the current culture's date format, so
    ''' text such as "03/04" can turn into different dates on different machines.
    ''' </summary>
    Dim Fecha As String
    Dim Moneda As String
    ''' <summary>
    ''' In VB.NET one As clause types every name before it, so FormaCobro, Banco, Cheque and
    ''' Librador are all String.
    ''' </summary>
    Dim FormaCobro, Banco, Cheque, Librador As String
    Dim TipoTarjeta, Tarjeta As String
    Dim NumNotaCredito As String
    ''' <summary>
    ''' importeIngresado, importeTotal and diferencia are all Decimal through the single As clause.
    ''' </summary>
    Dim importeIngresado, importeTotal, diferencia As Decimal
    Dim vuelto As Decimal
    Dim importeAuxiliar As Decimal
    Dim importeCobro As Decimal
    Dim aux As Decimal
    ''' <summary>
    ''' canDecimalesRedondeo is an Integer. If it is passed to Math.Round as the decimals argument,
    ''' it must be between 0 and 28, or Math.Round throws.
    ''' </summary>
    Dim canDecimalesRedondeo As Integer
    Dim lineaCobro As Integer
    'fin forma de cobro

    '-------------------For each que cuenta
    '------------------------------

    Private codcomprobante As Long

    '-------------------Detalle de venta

    Private NROCEL As String
    ''' <summary>
    ''' listaprecio is a Long, so under Option Strict Off a value read from a data reader or a text
    ''' box is converted implicitly when stored here.
    ''' </summary>
    Private listaprecio As Long

    Private precioventalistaActual As Decimal
    Private precioventaNeto As Decimal
   
    ''' <summary>
    ''' TotalGravadaHaberAux is a plain field, whereas TotalExentaHaberAux below is an
    ''' auto-implemented property. The property is backed by a hidden _TotalExentaHaberAux field, so
    ''' it cannot be passed ByRef in a way that updates it in place.
    ''' </summary>
    Private TotalGravadaHaberAux As Decimal
    ''' <summary>
    ''' A DataRow obtained from DataTable.NewRow stays detached, and is not saved with its table,
    ''' until it is added to that table's Rows.
    ''' </summary>
    Private newRow1 As DataRow
    Private Property TotalExentaHaberAux As Decimal


#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' components starts as Nothing and is the designer's container for components created with it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents on these Friend fields lets methods with a Handles clause bind to their events.
    ''' Assigning a new control to a field moves those handlers to the new instance. Friend makes
    ''' the controls reachable from anywhere in the assembly.
    ''' </summary>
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
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdAnular As System.Windows.Forms.Button
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' CheckBox1 is a vbWindowsUI.FlatCheckBox rather than a standard CheckBox, so its members
    ''' follow that type.
    ''' </summary>
    Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdSalirRango As System.Windows.Forms.Button
    ''' <summary>
    ''' These are System.Windows.Forms.DataGrid controls, the older grid that binds through a
    ''' DataSource and DataMember, not DataGridView.
    ''' </summary>
    Friend WithEvents dgRangosGenerados As System.Windows.Forms.DataGrid
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents cmdAceptarTpy As System.Windows.Forms.Button
    Friend WithEvents dgRangoTpy As System.Windows.Forms.DataGrid
    Friend WithEvents cmdMostrarSimcard As System.Windows.Forms.Button
    Friend WithEvents CmdMostrarESN As System.Windows.Forms.Button
    Friend WithEvents cmdMostrarTPY As System.Windows.Forms.Button
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    ''' <summary>
    ''' These PictureBox fields are declared WithEvents, so their Click and other events can be
    ''' handled like the buttons' events.
    ''' </summary>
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
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' MostrarTpy is a legacy ContextMenu; MenuItem1 is a legacy MenuItem rather than a
    ''' ToolStripMenuItem, so it takes part only in a ContextMenu or MainMenu.
    ''' </summary>
    Friend WithEvents MostrarTpy As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents TextBox37 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Panel11 is declared WithEvents like the other panels, so its events can be bound with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents TextBox38 As System.Windows.Forms.TextBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
#End Region

End Class
