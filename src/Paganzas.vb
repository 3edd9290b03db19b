' Declares a Windows Forms form's working state and its controls: data sets, four data tables
' created with fixed names, integer, string and Long working fields, and buttons, text boxes,
' labels, panels, radio buttons and TxtMoneda controls declared WithEvents. Construction runs the
' base Form constructor and then InitializeComponent, which must come first because control fields
' stay Nothing until assigned. Disposal releases the components container only on an explicit
' dispose and always passes on to the base Form. All fields are instance members, so each open
' form keeps its own copies.
Imports System.data
Imports System.data.SqlClient


Partial Public Class Paganzas
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Two separate instances of the same type are held here and on the next line, so any state
    ''' inside one is not seen through the other.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim Funcion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim SentPaganzas As New SentPaganzas.Paganzas
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim DsR As New DataSet
    Dim DsReten As New DataSet
    Dim DsCheque As New DataSet
    Dim dsConsultaFP As New DataSet
    ''' <summary>
    ''' Declared As Object, so member calls on this field and the next are late-bound and resolved
    ''' only at run time, which needs Option Strict Off.
    ''' </summary>
    Dim myDataSet As Object = New DataSet("myDataSet")
    Dim myDataSet2 As Object = New DataSet
    ''' <summary>
    ''' The names given here become each table's TableName, which must be unique if the tables are
    ''' added to the same DataSet.
    ''' </summary>
    Dim detFormaPago As New DataTable("FormaPago")
    Dim detCheque As New DataTable("Cheques")
    Dim detFactura As New DataTable("Factura")
    Dim detRetencion As New DataTable("Retencion")
    Dim Linea As Integer
    Dim totfilasforma As String
    ''' <summary>
    ''' Both fields on this line start at 0 until assigned.
    ''' </summary>
    Dim cantdecimalRecibo As Integer, candecimalMonedaPrincipal As Integer
    Dim codMonedaPrincipal As Long
    Dim SimboloMonedaRecibo As String
    Dim control As String
    Dim Color1 As String
    Dim Color2 As String
    Dim EstadoFP As Integer
    Dim LineaFP As Integer
    Dim EstadoChe As Integer
    Dim LineaChe As Integer
    Dim LineaFactu As Integer
    Dim EstadoFactura As Integer
    ''' <summary>
    ''' Unlike the tables above, these two are not created here and stay Nothing until assigned, so
    ''' they must be set before use.
    ''' </summary>
    Dim dtDatosFacturas As DataTable
    Dim dtCompras As DataTable
    ''' <summary>
    ''' Starts at 0, and the next field starts as Nothing.
    ''' </summary>
    Dim codigoBanco As Long
    Dim NumeroCheque As String

    ''' <summary>
    ''' MyBase.New must run before InitializeComponent so the Form is built before its controls are
    ''' created and attached.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose call (disposing True) releases the container; components can be
        ' Nothing when no component needed it, hence the check.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs in every case, so the base Form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means assigning each field hooks up any handlers declared with Handles on it, and
    ''' Friend makes the controls reachable from the rest of the assembly.
    ''' </summary>
    Friend WithEvents cmdFormaPago As System.Windows.Forms.Button
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdDebitos As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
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
    Friend WithEvents PanelDebitos As System.Windows.Forms.Panel
    Friend WithEvents CmdCargar2 As cmdCargar.cmdCargar
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents CmdBorrar1 As cmdBorrar.cmdBorrar
    Friend WithEvents CmdNuevo1 As cmdNuevo.cmdNuevo
    Friend WithEvents CmdGrabar1 As cmdGrabar.cmdGrabar
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents label30 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
End Class
