' Declares the fields and controls of a Windows Forms window, with its constructor and Dispose.
' Construction runs in a fixed order. First the field initializers create the sentDevolucion,
' sentIva and sentCompras objects, build the named DataTables and read three line codes from
' Principal. Then the constructor creates the controls and calls MakeTable, Limpiar,
' Principal.AsignarEventos and Configuraciones. The module-level fields are shared state that
' keeps flags, counters, a reader and tables between calls to the form's methods. Option Strict
' Off allows implicit narrowing conversions and late binding, so type mismatches surface only at
' run time.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class DevolucionCompra
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' In a VB Dim list, a trailing As applies to every name, so all three fields are Date and
    ''' start at Date's default value.
    ''' </summary>
    Dim FECHA, FechaPeriodo1, FechaPeriodo2 As Date
    Dim tim, Color1, Color2 As String
    Dim estadoDetalle As Integer
    ''' <summary>
    ''' One reader is shared by the whole form. A SqlDataReader keeps its connection busy until it
    ''' is closed, so each reader stored here must be closed before another command runs on that
    ''' connection.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim linea, i As Integer
    Dim newRow1 As DataRow
    ''' <summary>
    ''' This is the only Public mutable field here, so code outside the form can read or change this
    ''' counter.
    ''' </summary>
    Public contador As Long = 0
    Dim canDecimales As Integer
    Dim importe As Decimal
    Dim MostrarPanel As Boolean = False
    Dim actualizaDetalle As Boolean
    Dim agregaDetalle As Boolean
    Dim YaMostroPrimerPanel As Boolean = False
    Dim Estado As Integer
    ''' <summary>
    ''' All three are Integer and start at 0.
    ''' </summary>
    Dim EstadoDetalle1, EstadoDetalle2, EstadoDetalle3 As Integer
    Dim CuatroPrimero, CuatroUltimo As String
    Dim CantidadAux As Decimal
    Dim CantidadAux1 As Decimal
    Dim cantidadmaxima As String
    Dim Linea_1, Linea_2, Linea_3 As Integer
    Dim decimales As Integer
    ''' <summary>
    ''' Field initializers run after MyBase.New and before the rest of the constructor body, so
    ''' these objects already exist when MakeTable, Limpiar and Configuraciones run.
    ''' </summary>
    Dim sentDevolucion As New SentDevolucionCompra.DevolucionCompra
    Dim sentIva As New SentIva.IVA
    Dim sentCompras As New SentCompras.Compras
    ''' <summary>
    ''' Unlike dtDatos, these tables are not instantiated. They stay Nothing until assigned, and any
    ''' access to their rows or columns before that throws NullReferenceException.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As DataTable
    Dim dtDatos As New DataTable
    ''' <summary>
    ''' These also stay Nothing until assigned, as dtTarjeta does.
    ''' </summary>
    Dim detDevolucion, dtCompra As DataTable
    Dim detCosto As New DataTable
    Dim CargarDatos As Boolean = True
    Dim Linea_6, EstadoDetalle6 As Integer
    ''' <summary>
    ''' All seven are Decimal and start at 0, which keeps money arithmetic exact, with no binary
    ''' floating-point rounding.
    ''' </summary>
    Dim canCompra, cantidadDevuelta, prenetCompra, prebruCompra, cosCompra, ivaCompra, descCompra As Decimal
    Dim costopromedio, descuentogra, descuentoexe As Decimal
    Dim tipoProveedor, CodigProducto As Long
    Dim Rango1, Rango2 As String
    Dim CargarFormaPago As Integer
    Dim RetornarPrioridad As Integer
    Dim dtTarjeta As DataTable
    Dim totalSaldo, totalSaldoFactura As Decimal
    ''' <summary>
    ''' This control is declared without WithEvents, so no Handles clause can bind to its events. It
    ''' is also not added to any Controls collection here.
    ''' </summary>
    Dim txtCosto As New TxtMoneda.TxtMoneda

    Dim MostrarPaneles As Boolean = True
    ''' <summary>
    ''' These three codes are read once per form instance, during field initialization. A later
    ''' change to the Principal values does not reach a form that is already open.
    ''' </summary>
    Dim CodLineaTarjeta As Long = Principal.TARJETAS
    Dim CodLineaDsn As Long = Principal.ESN
    Dim CodLineaSimCard As Long = Principal.SIMCARD
    ''' <summary>
    ''' A DataGridTableStyle applies to a bound table only when its MappingName equals the TableName
    ''' set in these constructors. Renaming a table would therefore stop any such style from
    ''' matching.
    ''' </summary>
    Dim detSimcard As New DataTable("SimCard")
    Dim detDsn As New DataTable("detEsn")
    Dim detTarjeta As New DataTable("Tarjeta")
    Dim detTpy As New DataTable("Tpy")
    Dim detRangoTpy As New DataTable("RangosTpy")
    Dim detRango As New DataTable("Rangos")
    ''' <summary>
    ''' All four are Integer, because the As clause covers the whole list.
    ''' </summary>
    Dim Linea_7, EstadoDetalle7, Linea_8, EstadoDetalle8 As Integer
    Dim CodTpy, CodProducto As Long
    Dim cantidad As String
    Dim NumTpy As String
    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents Label21 As System.Windows.Forms.Label
#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' This runs only after InitializeComponent has created the controls. The field
        ' initializers have also finished by now, so this call and the next three can rely on both
        ' the controls and the tables.
        MakeTable()
        Limpiar()
        ' The whole form instance is passed in, so the call can reach every control created above.
        Principal.AsignarEventos(Me)
        ' This is the last construction step, so it sees the form after it has been built, its
        ' tables made and its fields reset.
        Configuraciones()
    End Sub

    ''' <summary>
    ''' disposing is True when called through Dispose(). Only then are the managed components in the
    ''' container released, and a finalizer call (False) skips them.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' components is Nothing when no container-owned component was created, so this check
            ' avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases and releases the form's window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    ''' <summary>
    ''' This is the Windows Forms DataGrid, not DataGridView. Its column layout comes from
    ''' DataGridTableStyle objects matched by table name.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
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
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents ColorPicker1 As LaMarvin.Windows.Forms.ColorPicker
    ''' <summary>
    ''' This container holds the components registered with it, and Dispose releases them together.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' A ToolTip shows text only for controls registered on it through SetToolTip.
    ''' </summary>
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents pbEliminarSimcard As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarSimcard As System.Windows.Forms.PictureBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents CodigoLinea As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This is another DataGrid. Like dgDsn, dgRangosGenerados and dgRangoTpy, it uses table-style
    ''' mapping by name.
    ''' </summary>
    Friend WithEvents dgSimcard As System.Windows.Forms.DataGrid
    Friend WithEvents cmdMostrarSimcard As System.Windows.Forms.Button
    Friend WithEvents cmdMostrarTPY As System.Windows.Forms.Button
    Friend WithEvents CmdMostrarESN As System.Windows.Forms.Button
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents pbEliminarDsn As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarDsn As System.Windows.Forms.PictureBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents dgDsn As System.Windows.Forms.DataGrid
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents cmdMostrarDetalles As System.Windows.Forms.Button
    Friend WithEvents cmdSalirRango As System.Windows.Forms.Button
    Friend WithEvents dgRangosGenerados As System.Windows.Forms.DataGrid
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents cmdAceptarTpy As System.Windows.Forms.Button
    Friend WithEvents dgRangoTpy As System.Windows.Forms.DataGrid
#End Region


End Class
