' Declares a Windows Forms form with its working fields and its designer controls. The working
' fields are dates, counters, decimal amounts, a reader and a set of named DataTables. The
' constructor runs the base Form constructor and then InitializeComponent to build the controls.
' Dispose releases the components container only when disposing is True, then always hands off to
' the base Form.
Imports System.Data.SqlClient
Imports BD.Funcion

Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form
    Private FECHA As Date
    Private FechaPeriodo1 As Date
    Private FechaPeriodo2 As Date
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string operations on it do not need a null
    ''' check before it is first assigned.
    ''' </summary>
    Private directorio As String = ""
    Private Archivos As OpenFileDialog
    Public CONT As Integer

    Private serieImportada, codigoBarraImportado As String

    ''' <summary>
    ''' These helper objects are created once when the form instance is constructed, and they live
    ''' as long as the form does.
    ''' </summary>
    Private SentOrdenTrabajo As New SentOTTelecel.Orden
    Private marca As Boolean
    Private sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Private sentAjustes As New SentAjustes.Ajustes
    Private SentTransferencias As New SentTransferencias.Transferencias
    Private Linea As Integer
    ''' <summary>
    ''' Starts True, so its first check sees True until the flag is changed.
    ''' </summary>
    Private CargarDatos As Boolean = True
    Private Color1, Color2 As String
    Private EstadoDetalle As Integer
    Private dtCodigo, dtDescripcion As DataTable
    Private detAjustes As New DataTable("detAjustes")
    Private Candecimales, Decimales As Integer
    Private numero As String
    Private actualizaDetalle As Boolean
    Private tipocliente As Long
    ''' <summary>
    ''' These values are Decimal rather than Double, so amounts are held in base ten without binary
    ''' rounding.
    ''' </summary>
    Private costo, cotiproducto, cotizacion, cantidad As Decimal
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until it is closed, so a reader held at form level
    ''' must be closed before the same connection runs another command.
    ''' </summary>
    Private dr As SqlDataReader
    Private CantidadAux As Decimal

    ''' <summary>
    ''' Linea_6 to Linea_12 pair by suffix with EstadoDetalle6 to EstadoDetalle12 below, giving
    ''' seven line and state pairs alongside the unsuffixed Linea and EstadoDetalle.
    ''' </summary>
    Private Linea_6 As Integer
    Private Linea_7 As Integer
    Private Linea_8 As Integer
    Private Linea_9 As Integer
    Private Linea_10 As Integer
    Private Linea_11 As Integer
    Private Linea_12 As Integer
    Private EstadoDetalle6 As Integer
    Private EstadoDetalle7 As Integer
    Private EstadoDetalle8 As Integer
    Private EstadoDetalle9 As Integer
    Private EstadoDetalle10 As Integer
    Private EstadoDetalle11 As Integer
    Private EstadoDetalle12 As Integer
    ''' <summary>
    ''' The string passed to the DataTable constructor becomes its TableName, and that name, not the
    ''' field name, identifies the table. Here it is "detEsn", while the field is detDsn.
    ''' </summary>
    Private detDsn As New DataTable("detEsn")
    Private detSimcard As New DataTable("SimCard")
    Private detTarjetas As New DataTable("Tarjetas")
    Private detRango As New DataTable("Rangos")
    Private detindoor As New DataTable("INDOOR")
    Private detRouter As New DataTable("ROUTER")
    Private detOutdoor As New DataTable("OUTDOOR")
    Private detSwitch As New DataTable("SWITCH")
    Private CuatroPrimero, CuatroUltimo As String
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' Public and starting at 0, so code outside the form can read or reset the count.
    ''' </summary>
    Public contador As Long = 0
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Private _Cantidad As Decimal

#Region "  Código generado por el Diseñador de Windows Forms  "

    ''' <summary>
    ''' MyBase.New must run first, so that the base Form exists before InitializeComponent creates
    ''' and attaches the controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()
        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not from a finalizer, so the managed
        ' components are released only on that path.
        If disposing Then
            ' components can be Nothing when no designer component needed a container, so it is
            ' checked before the call.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Called whether or not disposing is True, so the base Form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events through Handles clauses. Reassigning
    ''' a field moves those bindings to the new control.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' These are two color picker controls, one for the top-left color and one for the bottom-right
    ''' color.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Textbox4 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Each grid is paired with picture boxes for adding and removing rows: this one and the next
    ''' for dgDsn, then a pair for dgSimcard and a pair for dgTarjeta.
    ''' </summary>
    Friend WithEvents pbEliminarDsn As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarDsn As System.Windows.Forms.PictureBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents dgDsn As System.Windows.Forms.DataGrid
    Friend WithEvents CodigoLinea As System.Windows.Forms.TextBox
    Friend WithEvents pbEliminarSimcard As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarSimcard As System.Windows.Forms.PictureBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents dgSimcard As System.Windows.Forms.DataGrid
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents cmdMostrarSimcard As System.Windows.Forms.Button
    Friend WithEvents CmdMostrarESN As System.Windows.Forms.Button
    Friend WithEvents cmdMostrarTPY As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cmdSalirRango As System.Windows.Forms.Button
    ''' <summary>
    ''' This grid sits in Panel3 alongside cmdSalirRango.
    ''' </summary>
    Friend WithEvents dgRangosGenerados As System.Windows.Forms.DataGrid
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents pbEliminarTpy As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarTpy As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelarTpy As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarTpy As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents dgTarjeta As System.Windows.Forms.DataGrid
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Label16 As System.Windows.Forms.Label

#End Region

End Class
