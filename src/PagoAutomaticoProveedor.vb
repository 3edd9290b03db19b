' Declares the state of a partial Windows Forms form: helper objects from the Funcion and
' SentPaganzas libraries, a set of empty DataSets, six named DataTables, and counters and flags
' for position and status. Each field initializer runs once per form instance, after MyBase.New
' and before the rest of the constructor body, so all of these objects exist before
' InitializeComponent runs. The constructor only runs InitializeComponent. Dispose releases the
' components container before handing off to the base Form. Fields without an initializer start at
' their type defaults, so code that reads them must assign them first.
Imports System.Data.SqlClient
Imports System.Data

Partial Public Class PagoAutomaticoProveedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These helpers are created per form instance, so two open copies of the form never share
    ''' helper state.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim SentPaganzas As New SentPaganzas.Paganzas
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Every DataSet starts empty and nothing here fills it, so code that reads from one must load
    ''' it first or it will find no tables.
    ''' </summary>
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim DsR As New DataSet
    Dim DsReten As New DataSet
    Dim DsCheque As New DataSet
    Dim DsTarjeta As New DataSet
    Dim DsNCredito As New DataSet
    Dim DsDefinido As New DataSet
    Dim dsConsultaFP As New DataSet

    ''' <summary>
    ''' Typed as Object, so any member access on these two is late-bound and compiles only with
    ''' Option Strict Off; typing mistakes surface at run time, not at compile time.
    ''' </summary>
    Private myDataSet As Object = New DataSet("myDataSet")
    Private myDataSet2 As Object = New DataSet

    ''' <summary>
    ''' The names given here become each table's key if it is added to a DataSet, for example
    ''' Tables("FormaPago"), and they must not clash with another table's name in that same DataSet.
    ''' </summary>
    Private detFormaPago As DataTable = New DataTable("FormaPago")
    Private detCheque As DataTable = New DataTable("Cheques")
    Private detFactura As DataTable = New DataTable("Factura")

    Private detTarjeta As DataTable = New DataTable("Tarjeta")
    Private detNCredito As DataTable = New DataTable("NCredito")
    Private detDefinido As DataTable = New DataTable("Definido")

    ''' <summary>
    ''' Integer and Long fields start at 0 and String fields at Nothing, so a String field read
    ''' before assignment is Nothing rather than an empty text.
    ''' </summary>
    Private Linea As Integer
    Private totfilasforma As String
    Private cantdecimalRecibo As Integer
    Private candecimalMonedaPrincipal As Integer
    Private codMonedaPrincipal As Long
    Private EsUnPagare As Integer
    Private SimboloMonedaRecibo As String
    Private control As String
    ''' <summary>
    ''' Along with CargarDatos, this is the only Boolean field that starts True; all the others
    ''' start False.
    ''' </summary>
    Private pri_vez As Boolean = True
    Private Color1 As String
    Private Color2 As String
    Private EstadoFP As Integer
    Private LineaFP As Integer
    Private EstadoChe As Integer
    Private LineaChe As Integer
    Private LineaFactu As Integer
    Private EstadoFactura As Integer

    ''' <summary>
    ''' MyBase.New must stay the first statement, and InitializeComponent must run before any code
    ''' touches the controls declared below.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()
        'Agregar cualquier inicialización después de la llamada a InitializeComponent()


    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call; on the finalizer path only the base
        ' class cleanup runs, because managed objects may already be gone.
        If disposing Then
            ' components stays Nothing when no component was given this container, so the check
            ' avoids a null reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both paths and releases the window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field is Nothing until assigned; any method with a Handles clause for it is
    ''' attached when the field is set and detached when it is replaced.
    ''' </summary>
    Friend WithEvents cmdFormaPago As System.Windows.Forms.Button
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents cmdDebitos As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cot1venta As System.Windows.Forms.RadioButton
    Friend WithEvents cot1compra As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cot2venta As System.Windows.Forms.RadioButton
    Friend WithEvents cot2compra As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PanelFP As System.Windows.Forms.Panel
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents CmdBorrar2 As cmdBorrar.cmdBorrar
    Friend WithEvents CmdCargar1 As cmdCargar.cmdCargar
    Friend WithEvents CmdNuevo2 As cmdNuevo.cmdNuevo
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents lblDiferencia As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    ''' <summary>
    ''' Like the other controls, the ToolTip is only usable after it has been assigned.
    ''' </summary>
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
End Class
