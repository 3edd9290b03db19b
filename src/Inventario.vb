' Declares an inventory entry form: a Windows Forms form whose fields hold a main detail
' DataTable, three more DataTables, a SqlDataReader, several line and state counters, and the
' controls that work on them. The constructor runs the base Form constructor and then
' InitializeComponent, so no control field may be touched before that call returns. Dispose
' releases the components container only on an explicit dispose and always hands off to the base
' Form. The controls are declared WithEvents, so any handler bound with a Handles clause follows
' whatever instance is assigned to the field.
Imports System.Data.SqlClient
Partial Public Class Inventario
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Field initializers like this one run right after the base Form constructor and before
    ''' InitializeComponent, so each form instance gets its own object here.
    ''' </summary>
    Dim sentInventario As New SentIventario.Inventario

    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' dtCodigo and dtDescripcion start as Nothing, so code that reads them needs a table assigned
    ''' first or it throws NullReferenceException.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' The name given here becomes the TableName, which a DataGridTableStyle's MappingName must
    ''' equal for its column styles to apply when this table is shown in a DataGrid.
    ''' </summary>
    Private detInventario As New DataTable("InventarioDetalle")
    Dim CargarDatos As Boolean = True
    Private EstadoDetalle As Integer
    Private Linea As Integer
    Private tipocliente As Long
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy until it is closed, so while this field
    ''' holds an open reader no other command can run on that connection unless MARS is enabled.
    ''' </summary>
    Private dr As SqlDataReader
    Private CantidadAux As Decimal
    ''' <summary>
    ''' Linea_6 to Linea_8 and EstadoDetalle6 to EstadoDetalle8 are separate Integer fields, each
    ''' starting at 0, and setting one never changes the plain Linea or EstadoDetalle fields.
    ''' </summary>
    Private Linea_6 As Integer
    Private Linea_7 As Integer
    Private Linea_8 As Integer
    Private EstadoDetalle6 As Integer
    Private EstadoDetalle7 As Integer
    Private EstadoDetalle8 As Integer
    Private manejavenc As Long
    ''' <summary>
    ''' detDsn, detSimcard and detTarjetas are created with the form under the table names detEsn,
    ''' SimCard and Tarjetas, and they start with no columns, so columns must exist before rows can
    ''' carry values.
    ''' </summary>
    Private detDsn As DataTable = New DataTable("detEsn")
    Private detSimcard As DataTable = New DataTable("SimCard")
    ''' <summary>
    ''' Fecha3, TextBox45, Label12 and Label13 sit outside the designer region but behave like the
    ''' fields inside it, with WithEvents tying their Handles clauses to whatever instance each
    ''' field holds.
    ''' </summary>
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Private detTarjetas As DataTable = New DataTable("Tarjetas")

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        ' VB requires the base constructor call to be the first statement, and the DataTable field
        ' initializers above run right after it.
        MyBase.New()
        InitializeComponent()
    End Sub
    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when the call comes from the finalizer, where managed objects such as
        ' the components container must not be touched.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs for both values of disposing so the Form always releases its own window handle and
        ' resources.
        MyBase.Dispose(disposing)
    End Sub
    ''' <summary>
    ''' This field can be Nothing, which the Nothing check in Dispose allows for.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' dgDetalle, dgDsn, dgSimcard and dgTarjeta are classic DataGrid controls, which show a table
    ''' through DataSource and DataMember and style it by TableStyles matched on the table name.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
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
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents RadioButton1 As vbWindowsUI.FlatRadioButton
    Friend WithEvents RadioButton2 As vbWindowsUI.FlatRadioButton
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' Panel8, Panel9 and Panel1 are each declared with the same set of controls: an add and a
    ''' delete picture box, a label, two buttons, a second label, a text box and a grid.
    ''' </summary>
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents pbEliminarDsn As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarDsn As System.Windows.Forms.PictureBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents dgDsn As System.Windows.Forms.DataGrid
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents pbEliminarSimcard As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarSimcard As System.Windows.Forms.PictureBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents dgSimcard As System.Windows.Forms.DataGrid
    Friend WithEvents CodigoLinea As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pbEliminarTpy As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarTpy As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelarTpy As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarTpy As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents dgTarjeta As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' One Mostrar button is declared for each of the Simcard, ESN and TPY groups.
    ''' </summary>
    Friend WithEvents cmdMostrarSimcard As System.Windows.Forms.Button
    Friend WithEvents CmdMostrarESN As System.Windows.Forms.Button
    Friend WithEvents cmdMostrarTPY As System.Windows.Forms.Button
#End Region

End Class
