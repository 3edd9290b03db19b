' Holds the state of a Windows Forms form: SQL Server data readers and tables, per-line status and
' counter values, Decimal sale amounts and totals, dates, and the controls it displays. Every
' field starts at its type's default (Nothing, 0 or the minimum Date) until code assigns it, so
' any read before assignment sees that default.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Math



Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both tables are declared in one statement and are Nothing until a DataTable is assigned, so
    ''' using them before then throws a NullReferenceException.
    ''' </summary>
    Private dtCodigo, dtDescripcion As DataTable
    'Datareader
    Private dr, drVentas As SqlDataReader
    Private Color1, Color2 As String
    ''' <summary>
    ''' At class level, Dim declares Private fields, so these status values are only visible inside
    ''' this class.
    ''' </summary>
    Dim EstadoDetalle, EstadoDetalle6, EstadoDetalle7, EstadoDetalle8 As Integer
    Dim Candecimales As Integer
    ''' <summary>
    ''' The four line values are separate fields, so each one has to be set on its own and none is
    ''' derived from another.
    ''' </summary>
    Dim Linea, Linea_6, Linea_7, Linea_8 As Integer
    Dim precioventalista As Decimal
    Dim tipoCliente As Long
    ''' <summary>
    ''' Decimal keeps these price, cost, tax, discount and commission amounts in base ten, so sums
    ''' such as 0.1 + 0.2 come out as exactly 0.3, which Double cannot guarantee; all of them start
    ''' at 0.
    ''' </summary>
    Dim canventa, prelisventa, prenetventa, prebruventa, cosventa, ivaventa, descventa, porcomiventa, costopromedio As Decimal
    Dim CargarFormaPago As Integer
    ''' <summary>
    ''' Declared together as Integer, so both start at 0 until assigned.
    ''' </summary>
    Dim RetornarPrioridad, encontro As Integer
    ''' <summary>
    ''' Being Decimal fields, these totals start at 0 and keep whatever value they were last given.
    ''' </summary>
    Dim totalsaldo, totalsaldofactura As Decimal
    Dim CantidadAux As Decimal

    ''' <summary>
    ''' Stored as a String, so it is Nothing, not an empty string, until assigned.
    ''' </summary>
    Private TimbradoVendedor As String
    ''' <summary>
    ''' Long allows the count to go well past the Integer limit of 2,147,483,647.
    ''' </summary>
    Private contImpresion As Long
    Dim manejavenc As Long

    ''' <summary>
    ''' Date fields are value types, so before assignment they hold the minimum Date rather than
    ''' Nothing.
    ''' </summary>
    Private HOY As Date
    Private FecValidez As Date
    Private validez As String

    ''' <summary>
    ''' FECHA, FechaPeriodo1 and FechaPeriodo2 are Date values, while FEC_TEM1 is a String, so
    ''' moving a value between them needs a conversion.
    ''' </summary>
    Dim FECHA As Date
    Dim FechaPeriodo1 As Date
    Dim FechaPeriodo2 As Date
    Dim FEC_TEM1 As String

    ''' <summary>
    ''' WithEvents lets methods attach to these controls with Handles clauses; assigning a new
    ''' instance to the field moves those handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha3 As Fecha.Fecha
    ''' <summary>
    ''' ShowDialog on a PrintDialog returns DialogResult.OK only when the user accepts, so that
    ''' result is what separates accepting from cancelling.
    ''' </summary>
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Dim tim As String

#Region " Código generado por el Diseñador de Windows Forms "

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Typed as IContainer and Nothing until a container is assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Designer-declared controls: each is Friend, so other code in the same assembly can reach it,
    ''' and WithEvents, so event handlers can use Handles.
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
    ''' DataGrid is the older Windows Forms grid control that predates DataGridView; it shows data
    ''' through its DataSource and DataMember properties.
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
    ''' <summary>
    ''' Radio buttons placed in the same container exclude each other, so checking one unchecks the
    ''' other.
    ''' </summary>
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
    ''' <summary>
    ''' The checkbox's type comes from the vbWindowsUI namespace instead of System.Windows.Forms.
    ''' </summary>
    Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
#End Region
#End Region

End Class
