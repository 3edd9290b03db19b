' A Windows Forms form holds its working state as fields: two named DataSets, DataTables for
' detail and lookup rows, counters and flags, a SqlDataReader, and designer-declared controls
' including a DataGrid. The constructor runs the base Form constructor, then the field
' initializers, then InitializeComponent. Dispose releases the designer components container only
' when disposing is True, and then hands off to the base Form.
Partial Public Class OrdenCompra
    Inherits System.Windows.Forms.Form
    Dim sentOrdenCompra As New SentOrdenCompra.OrdenCompra
    Private SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim actualizaDetalle As Boolean
    Dim myDataSet = New Data.DataSet("myDataSet")
    Dim myDataSet2 = New Data.DataSet("myDataSet2")
    Dim detOrdenCompra As New DataTable("detOrdenCompra")
    Dim detPrecio As New DataTable
    Dim Color1, Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim CargarDatos As Boolean = True
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dtDatos As New DataTable
    Dim Candecimales As Integer
    Dim decimales As Integer
    Dim dr As SqlClient.SqlDataReader
    Dim cuentacuota As Long
    Dim Estado As Integer
    Dim numero As String
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' Created by a field initializer, so it exists before InitializeComponent runs.
    ''' </summary>
    Dim txtPrecio As New TxtMoneda.TxtMoneda
#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        ' VB runs field initializers right after this base call, so the DataSets, DataTables and
        ' txtPrecio already exist when InitializeComponent builds the controls.
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, where other managed objects
        ' must not be touched, so only the base disposal runs.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Stays Nothing unless designer code creates the container, which is why Dispose checks it
    ''' first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid

#End Region

End Class
