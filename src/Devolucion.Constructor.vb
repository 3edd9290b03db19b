' Holds the form's shared state (data-access objects, detail DataTables and setting strings) and
' handles creating and tearing down the form. The constructor runs the designer's
' InitializeComponent, and Dispose releases the designer's component container before the base
' form cleans up.
Imports System.Data
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing

Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form
    Private sentDevolucion As New SentDevolucion.Devolucion
    Private sentIva As New SentIva.IVA
    Private sentVentas As New SentVentas.Ventas
    Private SentCobranzas As New SentCobranzas.Cobranzas
    Private detDevolucion As New DataTable("DevolucionDetalle")
    Private detVentas As New DataTable("VentasDetalle")
    Private detPrecio As New DataTable
    Private CargarDatos As Boolean = True
    Private activotxt As New TextBox
    Private txtPrecio As New TxtMoneda.TxtMoneda
    Dim ClienteExento As Integer = 0
    Dim detDsn As New DataTable("detEsn")
    Dim detSimcard As New DataTable("SimCard")
    Dim detTarjetas As New DataTable("Tarjetas")
    Dim Sucursal As String = ""
    Dim Ip As String = ""
    Dim NumsucursalTimb As String = ""
    Dim ipboleta As String = ""
    Dim NumeroSugerido As String = ""
    Dim TipoImpresion As String = "Ticket"
#Region " Código generado por el Diseñador de Windows Forms "

#End Region

#Region " Propiedades del Formulario "


    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True; when it is False, only the base
        ' class cleanup runs.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call comes last, so the form's own cleanup always runs first, and it runs even
        ' when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
