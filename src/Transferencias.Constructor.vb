' Holds the construction, disposal and shared field state of a Windows Forms form: the constructor
' builds the designer controls, and Dispose releases them. The fields give every other part of the
' class the same line codes, data-access objects, named DataTables and counters.
Option Strict Off
Option Explicit On
Imports SentTransferencias.Transferencias
Imports SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
Imports System.Data.SqlClient
Partial Public Class Transferencias
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        ' The base Form must be constructed before InitializeComponent creates and attaches the
        ' designer controls.
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit dispose, not during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base class is always called last so the form's own handles are released.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' These codes are read from Principal once, when each form instance is created.
    ''' </summary>
    Dim CodLineaTarjeta As Long = Principal.TARJETAS
    Dim CodLineaDsn As Long = Principal.ESN
    Dim CodLineaSimCard As Long = Principal.SIMCARD
    Dim SentTransferencias As New SentTransferencias.Transferencias
    Dim SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle

    Dim detTransferencias As New DataTable("detTransferencias") 'crea el datetable para el detalle
    Dim detNoCubierto As New DataTable("detNoCubierto")
    Dim detTarjeta As New DataTable("Tarjeta")
    Dim detTpy As New DataTable("Tpy")
    Dim CargarDatos As Boolean = True
    Dim dtDatos As New DataTable
    ''' <summary>
    ''' Each table has its own name, so several detail sets can live side by side.
    ''' </summary>
    Dim detRango As New DataTable("Rangos")
    Dim detRangoTpy As New DataTable("RangosTpy")
    Dim detDsn As New DataTable("detEsn")
    Dim detSimcard As New DataTable("SimCard")
    Dim detIndoor As New DataTable("INDOOR")
    Dim detRouter As New DataTable("ROUTER")
    Dim detSwitch As New DataTable("SWITCH")
    Dim detOutdoor As New DataTable("OUTDOOR")

    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim CodigoProducto As Long = 0
    Dim contador As Long = 0

    Dim NumeroSugerido As String = ""

#End Region

End Class
