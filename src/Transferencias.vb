' Declares the state of a Windows Forms form: the child controls it shows and the private fields
' its procedures share. Each control is declared WithEvents, so event handlers elsewhere in the
' class can attach to it with Handles clauses. Fields at class level keep their values for the
' life of one form instance, so anything one handler stores is visible to the next handler until
' it is reassigned.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports WinPopup.WinPopup
Imports System.Threading
Imports vbWindowsUI
Partial Public Class Transferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A class-level Dim is Private. This Boolean starts as False until something sets it.
    ''' </summary>
    Dim actualizaDetalle As Boolean
    ''' <summary>
    ''' Long fields start at 0, so reading this field before assignment gives 0 rather than an
    ''' error.
    ''' </summary>
    Dim tipo As Long
    ''' <summary>
    ''' Date fields start at Date.MinValue. Code that compares these dates must assign them first,
    ''' or every comparison sees the minimum date.
    ''' </summary>
    Private HOY As Date
    Private FecValidez As Date
    Private validez As String
    ''' <summary>
    ''' Declared as Decimal rather than Integer, so these fields can hold fractional amounts and add
    ''' them exactly, with no binary floating-point rounding.
    ''' </summary>
    Private contarDetalleAgrupado As Decimal
    Private contarRemision As Decimal
    ''' <summary>
    ''' Integer arithmetic on these fields throws OverflowException past 2,147,483,647 under VB's
    ''' default overflow checking.
    ''' </summary>
    Private ContadorLinea As Integer
    Private ContadorTotal As Integer
    Private manejavenc As Long
    Private FECHA As Date
    Private FechaPeriodo1 As Date
    Private FechaPeriodo2 As Date
    ''' <summary>
    ''' String fields start as Nothing. In VB, Nothing = "" evaluates to True, but calling a method
    ''' such as Length on Nothing throws NullReferenceException.
    ''' </summary>
    Private FEC_TEM1 As String
    ''' <summary>
    ''' Assigning a new instance to a WithEvents field moves any Handles-bound handlers to that
    ''' instance automatically.
    ''' </summary>
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Private tim As String
    Friend WithEvents cmdPantalla As System.Windows.Forms.Button
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdImprimirAcopio As System.Windows.Forms.Button
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents Label27 As System.Windows.Forms.Label
    ''' <summary>
    ''' Long, like manejavenc and tipo, so it starts at 0.
    ''' </summary>
    Private conAcopio As Long

    ''' <summary>
    ''' An IContainer that components can be added to, so they can be disposed as one group.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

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
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' The older WinForms DataGrid control. It displays whatever object is assigned to its
    ''' DataSource, such as a DataTable.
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
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Several TxtMoneda controls are numbered out of sequence (8 here, 9 further down, 15 and 18
    ''' above). Each one is a distinct field.
    ''' </summary>
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda

#Region " Cuerpo "

    Private Color1 As String
    Private Color2 As String


    ''' <summary>
    ''' The Linea fields pair with the EstadoDetalle fields below through matching suffixes:
    ''' unsuffixed, 2, 6, 7, 9, 10, 11 and 12. That gives eight Integer pairs, all starting at 0.
    ''' </summary>
    Private Linea As Integer
    Private Linea_2 As Integer
    Private Linea_6 As Integer
    Private Linea_7 As Integer
    Private Linea_9 As Integer
    Private Linea_10 As Integer
    Private Linea_11 As Integer
    Private Linea_12 As Integer
    ''' <summary>
    ''' Each EstadoDetalle field shares its suffix with one Linea field above.
    ''' </summary>
    Private EstadoDetalle As Integer
    Private EstadoDetalle2 As Integer
    Private EstadoDetalle6 As Integer
    Private EstadoDetalle7 As Integer
    Private EstadoDetalle9 As Integer
    Private EstadoDetalle10 As Integer
    Private EstadoDetalle11 As Integer
    Private EstadoDetalle12 As Integer


    ''' <summary>
    ''' DataTable fields start as Nothing. Using them before a table is assigned throws
    ''' NullReferenceException.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable

    ''' <summary>
    ''' Candecimales and decimales are two separate Integer fields, even though their names are
    ''' close.
    ''' </summary>
    Private Candecimales As Integer
    Private decimales As Integer
    ''' <summary>
    ''' A SqlDataReader kept in a field holds its connection busy until Close is called. Having this
    ''' reader and dr_venc open at once on one connection requires MultipleActiveResultSets.
    ''' </summary>
    Private dr As SqlDataReader
    Private dr_venc As SqlDataReader
    Private Estado As Integer
    Private CuatroPrimero As String
    Private CuatroUltimo As String
    Private CantidadAux As Decimal
    ''' <summary>
    ''' CodigProducto and CodProducto are distinct Long fields. Writing one leaves the other
    ''' unchanged.
    ''' </summary>
    Private CodigProducto As Long
    ''' <summary>
    ''' Rango1 and Rango2 are Strings, so ordering between them is textual unless they are
    ''' converted.
    ''' </summary>
    Private Rango1 As String
    Private Rango2 As String
    Private CodTpy As Long
    Private CodProducto As Long
    ''' <summary>
    ''' cantidad and cantidadmaxima are Strings. Comparing them as text orders "10" before "9", so a
    ''' numeric check must convert both first, for example with CDec.
    ''' </summary>
    Private cantidad As String
    Private NumTpy As String
    Private cantidadmaxima As String


#End Region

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
    ''' A WinForms Timer raises Tick on the UI thread, so its handler can update controls directly
    ''' without Invoke.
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
    ''' CheckBox1 is a standard WinForms check box and FlatCheckBox1 comes from vbWindowsUI. They
    ''' are independent controls, each with its own checked state.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' WinPopup.WinPopup is also imported at the top, which brings that type's shared members into
    ''' scope without qualification.
    ''' </summary>
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' cmdimprimir is a separate button from cmdImprimirAcopio. VB identifiers are
    ''' case-insensitive, so no other field may reuse this name with different casing.
    ''' </summary>
    Friend WithEvents cmdimprimir As System.Windows.Forms.Button
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
End Class
