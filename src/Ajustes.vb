' Declares the state and designer-built controls of a Windows Forms window, as one part of a
' partial class. Fields hold dates, helper objects created with the form, per-line counters and
' status codes, decimal working values, and eight named DataTables created empty. The constructor
' lets the base form initialize and then builds the controls. Dispose releases the designer's
' component container before handing off to the base class. Field initializers run between the two
' constructor steps, so the helper objects and tables already exist when the controls are created.
Imports vb = Microsoft.VisualBasic
Imports System.Data.SqlClient
Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form
    Dim FECHA As Date
    Dim FechaPeriodo1 As Date
    Dim FechaPeriodo2 As Date
    ''' <summary>
    ''' Created once per form instance, along with the two objects below, before InitializeComponent
    ''' runs; all three live as long as the form.
    ''' </summary>
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim sentAjustes As New SentAjustes.Ajustes
    Dim SentTransferencias As New SentTransferencias.Transferencias
    Dim Linea As Integer
    ''' <summary>
    ''' Starts True on every new form instance.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim Color1 As String
    Dim Color2 As String
    Dim EstadoDetalle As Integer

    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Built empty with the TableName "detAjustes" and no columns, so columns must be added before
    ''' rows can be.
    ''' </summary>
    Dim detAjustes As New DataTable("detAjustes")
    Dim Candecimales As Integer
    Dim Decimales As Integer
    Dim numero As String
    Dim actualizaDetalle As Boolean
    Dim tipocliente As Long
    Dim costo As Decimal
    Dim cotiproducto As Decimal
    Dim cotizacion As Decimal
    Dim cantidad As Decimal
    ''' <summary>
    ''' Holds no reader until one is assigned. An open SqlDataReader keeps its connection busy until
    ''' it is closed, so it must be closed before that connection runs another command.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim CantidadAux As Decimal
    ''' <summary>
    ''' Seven integers, Linea_6 through Linea_12, are matched by EstadoDetalle6 through
    ''' EstadoDetalle12 below, and all fourteen start at zero.
    ''' </summary>
    Dim Linea_6 As Integer
    Dim Linea_7 As Integer
    Dim Linea_8 As Integer
    Dim Linea_9 As Integer
    Dim Linea_10 As Integer
    Dim Linea_11 As Integer
    Dim Linea_12 As Integer

    Dim EstadoDetalle6 As Integer
    Dim EstadoDetalle7 As Integer
    Dim EstadoDetalle8 As Integer
    Dim EstadoDetalle9 As Integer
    Dim EstadoDetalle10 As Integer
    Dim EstadoDetalle11 As Integer
    Dim EstadoDetalle12 As Integer

    ''' <summary>
    ''' The TableName here is "detEsn", not the field name, so any lookup by table name must use
    ''' that string.
    ''' </summary>
    Dim detDsn As New DataTable("detEsn")
    Dim detSimcard As New DataTable("SimCard")
    Dim detTarjetas As New DataTable("Tarjetas")
    Dim detRango As New DataTable("Rangos")
    Dim detindoor As New DataTable("INDOOR")
    Dim detRouter As New DataTable("ROUTER")
    Dim detOutdoor As New DataTable("OUTDOOR")
    Dim detSwitch As New DataTable("SWITCH")
    Dim CuatroPrimero As String
    Dim CuatroUltimo As String
    ''' <summary>
    ''' The only Public field, so code outside the form can read or reset it; it starts at zero for
    ''' each new form.
    ''' </summary>
    Public contador As Long = 0
#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' MyBase.New must come first so the base form exists before InitializeComponent adds controls
    ''' to it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Dispone de recursos el formulario pasado.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' True when called through Dispose() or a Using block, and False from the finalizer, where
        ' other managed objects must not be touched.
        If disposing Then
            ' components stays Nothing when the designer created no container-owned components,
            ' and this check avoids a null reference in that case.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Called on both paths so the base form still releases its window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind to these controls' events. Each control
    ''' stays Nothing until InitializeComponent assigns it, so touching one earlier in construction
    ''' fails.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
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
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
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
