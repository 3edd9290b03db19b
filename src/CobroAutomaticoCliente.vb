' Declares the state and control fields of a Windows Forms form and its designer-style
' construction and disposal. Every DataSet, DataTable and helper object is created with each form
' instance, so two open forms never share them. The constructor calls the base Form constructor
' and then InitializeComponent. Dispose frees the designer component container before the base
' form releases its own resources.
Partial Public Class CobroAutomaticoCliente
    Inherits System.Windows.Forms.Form

    Dim campo_clave_tablas As Long
    ''' <summary>
    ''' These helper objects are built as field initializers, so they exist before the constructor
    ''' body runs and before InitializeComponent is called.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim SentCobranzas As New SentCobranzas.Cobranzas
    ''' <summary>
    ''' CargarDatos starts as True. Any code that reads it sees True until something assigns another
    ''' value.
    ''' </summary>
    Dim CargarDatos As Boolean = True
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
    ''' myDataSet and myDataSet2 are typed As Object. Calls on their members are therefore
    ''' late-bound, which compiles only with Option Strict Off and fails at run time, not compile
    ''' time, if a member is missing.
    ''' </summary>
    Dim myDataSet As Object = New DataSet("myDataSet")
    Dim myDataSet2 As Object = New DataSet
    ''' <summary>
    ''' The names passed here become each DataTable's TableName. Tables in one DataSet must have
    ''' distinct names, and code can look them up in its Tables collection by these strings.
    ''' </summary>
    Dim detFormaCobro As New DataTable("FormaCobro")
    Dim detCheque As New DataTable("Cheques")
    Dim detFactura As New DataTable("Factura")
    Dim detTarjeta As New DataTable("Tarjeta")
    Dim detNCredito As New DataTable("NCredito")
    Dim detDefinido As New DataTable("Definido")
    ''' <summary>
    ''' Numeric fields from here on start at 0 and String fields start as Nothing until assigned.
    ''' </summary>
    Dim Linea As Integer
    Dim totfilasforma As String
    Dim cantdecimalRecibo As Integer
    Dim candecimalMonedaPrincipal As Integer
    Dim codMonedaPrincipal As Long
    Dim EsUnPagare As Integer
    Dim SimboloMonedaRecibo As String
    Dim Color1 As String
    Dim Color2 As String
    Dim EstadoFP As Integer
    Dim LineaFP As Integer
    Dim EstadoChe As Integer
    Dim LineaChe As Integer
    Dim LineaFactu As Integer
    Dim EstadoFactura As Integer
#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' The base constructor runs first, so Form properties are in place before InitializeComponent
    ''' touches them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, so managed components are released
        ' only then and never from a finalizer.
        If disposing Then
            ' components stays Nothing unless something assigns it, so this check keeps Dispose
            ' from throwing on a form without a component container.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Form gets the call in both paths, so its window handle and child controls are
        ' released even when disposing is False.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents on these control fields lets methods attach to their events with Handles clauses.
    ''' Assigning a new object to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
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
    Friend WithEvents Label16 As System.Windows.Forms.Label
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
    Friend WithEvents PanelFP As System.Windows.Forms.Panel
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents CmdCargar1 As cmdCargar.cmdCargar
    Friend WithEvents CmdNuevo2 As cmdNuevo.cmdNuevo
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label

#End Region
End Class
