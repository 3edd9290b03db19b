' Partial Windows Forms form class that holds the form's working state and its designer controls,
' and builds its data tables when it is constructed. Construction runs in this order: the base
' form constructor, the field initializers, InitializeComponent to create the controls, then
' MakeTableServicioTelecel and MakeTableDuplicados. The DataTable, counter, string and Decimal
' fields are class-level state shared by the class's methods. Dispose releases the designer's
' component container.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports System
Imports System.IO.StringWriter
Imports System.IO.File
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Funcion
Imports SentOTTelecel

Partial Public Class controlcomisiones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers that use New run right after MyBase.New() and before InitializeComponent,
    ''' so these three helper objects already exist when the controls are created.
    ''' </summary>
    Dim ImportarExtractoCuenta As New Orden
    Dim sentFuncion As New Funcion.Funcion
    Dim sentCadena As New Funcion.Cadenas
    ''' <summary>
    ''' Starts True, while the other Boolean field, actualizaDetalle, starts False by default.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' These DataTable fields stay Nothing until something assigns them, so any code that reads
    ''' them must run after they are built.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dtDetalle As DataTable
    Dim dtDuplicado As DataTable
    Dim dtLinea As DataTable
    Dim dtLin As DataTable
    ''' <summary>
    ''' In VB.NET every name in this list is a String, not only the last one; the same holds for the
    ''' Integer, String and Decimal lists below.
    ''' </summary>
    Dim Color1, Color2 As String
    Dim linea, estadoDetalle As Integer
    Dim newRow1 As DataRow
    Dim i As Integer
    Dim canDecimales As Integer
    Dim dias As Decimal
    Dim dos, uno, tres, cuatro, cinco, seis As String
    Dim siete, ocho, cero, nueve, diez As String
    Dim once, doce, trece, catorce, quince, dieciseis As String
    Dim actualizaDetalle As Boolean
    ''' <summary>
    ''' These Decimal fields hold zero until they are assigned.
    ''' </summary>
    Dim fac, des, ret, apa As Decimal

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these controls; assigning a new
    ''' control to one of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents dgdetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdverificar As System.Windows.Forms.Button
    Friend WithEvents DgDetalle2 As System.Windows.Forms.DataGrid
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtFocus As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Runs only after InitializeComponent, so every designer control exists before the two
        ' table-building calls execute.
        MakeTableServicioTelecel()
        MakeTableDuplicados()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True on an explicit Dispose call and False when called from the finalizer,
        ' where other managed objects such as the component container must not be touched.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Called whatever the value of disposing, so the base form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
