' Holds the declarations for a Windows form: a constructor, a Dispose override, controls declared
' WithEvents, and form-level fields such as DataTables, counters, codes and dates. The constructor
' calls InitializeComponent, which builds the controls held in these fields. Dispose releases them
' through the components container before the base form is disposed. The class is declared
' Partial, so its members can be split across more than one declaration of the same class. Every
' field is per form instance, so two open copies of the form do not share tables or counters.
Imports Funcion.Funciones
Imports System.Data.SqlClient


Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Instance field initializers such as the New DataTable fields run right after MyBase.New and
    ''' before InitializeComponent, so those tables already exist, empty and without columns, when
    ''' the controls are built.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not during finalization, so managed
        ' components are released only in that case.
        If disposing Then
            ' components stays Nothing if InitializeComponent never assigned it, and this check
            ' keeps Dispose from failing in that case.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed on both paths, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring a control WithEvents lets methods with Handles clauses attach to its events, and
    ''' assigning a new control to the field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
#End Region


    ''' <summary>
    ''' Defaults to False until code sets it.
    ''' </summary>
    Dim actualizaDetalle As Boolean
    ''' <summary>
    ''' Each form instance creates its own helper objects here, so they live as long as the form
    ''' does.
    ''' </summary>
    Dim SentTransferencias As New SentTransferencias.Transferencias
    Dim SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' The string passed to New becomes the table's TableName. It does not add any columns.
    ''' </summary>
    Dim detTransferencias As New DataTable("detTransferencias")


    ''' <summary>
    ''' The Linea_n and EstadoDetalle n Integer fields all start at 0. Their numeric suffixes pair
    ''' up, but the suffixes skip several numbers.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim Linea_6 As Integer
    Dim Linea_7 As Integer
    Dim Linea_9 As Integer
    Dim Linea_10 As Integer
    Dim Linea_11 As Integer
    Dim Linea_12 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim EstadoDetalle6 As Integer
    Dim EstadoDetalle7 As Integer
    Dim EstadoDetalle9 As Integer
    Dim EstadoDetalle10 As Integer
    Dim EstadoDetalle11 As Integer
    Dim EstadoDetalle12 As Integer
    Dim detTarjeta As New DataTable("Tarjeta")
    Dim detTarjetaModificacion As New DataTable("detTarjetaModificacion")
    Dim detTarjetaUltimo As New DataTable("detTarjetaUltimo")
    Dim detTpy As New DataTable("Tpy")

    ''' <summary>
    ''' CargarDatos starts as True, while the other Boolean field here starts as False.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Unlike the tables below, dtCodigo and dtDescripcion are not created with New, so they hold
    ''' Nothing until something assigns them.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dtDatos As New DataTable
    Dim detRango As New DataTable("Rangos")
    Dim detRangoTpy As New DataTable("RangosTpy")
    Dim detDsn As New DataTable("detEsn")
    Dim detEquipoModificacion As New DataTable("detEquipoModificacion")
    Dim detSimcard As New DataTable("SimCard")

    Dim detIndoor As New DataTable("INDOOR")
    Dim detRouter As New DataTable("ROUTER")
    Dim detSwitch As New DataTable("SWITCH")
    Dim detOutdoor As New DataTable("OUTDOOR")

    Dim Candecimales As Integer
    Dim decimales As Integer
    ''' <summary>
    ''' A SqlDataReader held at form level keeps its connection busy until it is closed.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim Estado As Integer
    ''' <summary>
    ''' txtPrecio is created here but is not declared WithEvents, so Handles clauses cannot attach
    ''' to its events.
    ''' </summary>
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Principal.TARJETAS is read once when the form is created. A Long is a value type, so this
    ''' field keeps that value even if the source changes later.
    ''' </summary>
    Private CodLineaTarjeta As Long = Principal.TARJETAS

    ''' <summary>
    ''' These two codes are Public, so code outside the form can read or replace them. They start
    ''' from Principal.ESN and Principal.SIMCARD.
    ''' </summary>
    Public CodLineaDsn As Long = Principal.ESN
    Public CodLineaSimCard As Long = Principal.SIMCARD

    Dim CuatroPrimero As String
    Dim CuatroUltimo As String
    Dim CantidadAux As Decimal
    ''' <summary>
    ''' CodigoProducto, CodigProducto and CodProducto are three separate Long fields, so a write to
    ''' one does not change the others. Only CodigoProducto has an explicit initializer, and it is
    ''' 0, the same as the default.
    ''' </summary>
    Dim CodigoProducto As Long = 0
    Dim CodigProducto As Long
    Dim Rango1 As String
    Dim Rango2 As String
    Dim CodTpy As Long
    Dim CodProducto As Long
    ''' <summary>
    ''' cantidad and cantidadmaxima are Strings, so any arithmetic on them needs a conversion first.
    ''' </summary>
    Dim cantidad As String

    Dim NumTpy As String
    Dim cantidadmaxima As String
    ''' <summary>
    ''' contador is Public and starts at 0, so code outside the form can read or reset it.
    ''' </summary>
    Public contador As Long = 0
    ''' <summary>
    ''' Private and 0 until assigned. No value is read from Principal for this field.
    ''' </summary>
    Private CodSucursalDestino As Long = 0
    Dim NumeroSugerido As String = ""
    ''' <summary>
    ''' Date fields that have no initializer hold the default Date value until they are assigned.
    ''' </summary>
    Dim FECHA_temp As Date
    Dim FechaPeriodo1 As Date
    Dim FechaPeriodo2 As Date
    Dim HOY As Date
    Dim FecValidez As Date
    Dim validez As String

    ''' <summary>
    ''' This control and the ones after it are declared outside the designer region but are still
    ''' created and wired the same way through WithEvents.
    ''' </summary>
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda

    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' dgDetalle is one of several DataGrid controls on the form. The others are dgTarjeta, dgTpy,
    ''' dgRangosGenerados, dgRangoTpy, dgDsn, dgSimcard, dgActual and dgEquipoActual.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' txtFocus is declared like any other TextBox, and nothing in these declarations sets how it
    ''' is used.
    ''' </summary>
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents CodigoLinea As System.Windows.Forms.TextBox
    Friend WithEvents pbEliminarTarjetas As System.Windows.Forms.PictureBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents dgTarjeta As System.Windows.Forms.DataGrid
    Friend WithEvents cmdCancelarTarjeta As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarTarjeta As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents dgTpy As System.Windows.Forms.DataGrid
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cmdSalirRango As System.Windows.Forms.Button
    Friend WithEvents dgRangosGenerados As System.Windows.Forms.DataGrid
    Friend WithEvents cmdMostrarTPY As System.Windows.Forms.Button
    Friend WithEvents cmdMostrarDetalles As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents dgRangoTpy As System.Windows.Forms.DataGrid
    Friend WithEvents cmdAceptarTpy As System.Windows.Forms.Button
    ''' <summary>
    ''' A WithEvents Timer raises Tick only while it is enabled.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CmdMostrarESN As System.Windows.Forms.Button
    Friend WithEvents cmdMostrarSimcard As System.Windows.Forms.Button
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents pbEliminarDsn As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarDsn As System.Windows.Forms.PictureBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents dgDsn As System.Windows.Forms.DataGrid
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents pbEliminarSimcard As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarSimcard As System.Windows.Forms.PictureBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents dgSimcard As System.Windows.Forms.DataGrid
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' CheckBox1 is a standard check box, and FlatCheckBox1 is a separate control from the
    ''' vbWindowsUI library, so each one raises its own events.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents cmddisponible As System.Windows.Forms.Button
    Friend WithEvents dgActual As System.Windows.Forms.DataGrid
    Friend WithEvents dgEquipoActual As System.Windows.Forms.DataGrid
    Friend WithEvents cmdEquipoDisponible As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Label12 is the last control declared in the class.
    ''' </summary>
    Friend WithEvents Label12 As System.Windows.Forms.Label
End Class
