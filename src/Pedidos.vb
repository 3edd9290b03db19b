' Defines the fields and lifetime of the Pedidos Windows Forms window, a partial class whose other
' parts supply the controls' behaviour. The constructor creates the designer controls first. It
' then runs MakeTable, limpiar, event wiring on the form and on Panel2, Configuraciones and
' Principal.CargarVentasConfig in that fixed order, and only then sets the line count to 15. The
' private fields are state shared by every method of the class: data tables, SQL data readers,
' currency and price settings, discount, cost and commission figures, and client flags. Dispose
' releases the designer's component container before the base form.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Funcion.ModFunciones
Imports SentPedidos.Pedidos
Imports SentPromociones.Promociones


Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One SentPedidos.Pedidos object and one SentPromociones.Promociones object are created with
    ''' each form instance and live as long as the form.
    ''' </summary>
    Dim sentPedidos As New SentPedidos.Pedidos
    Dim sentpromociones As New SentPromociones.Promociones
    ''' <summary>
    ''' The DataTable fields have no initializer, so they stay Nothing until some method assigns
    ''' them.
    ''' </summary>
    Dim dtDetalle As DataTable
    Dim detPrecio As DataTable
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dtIva As DataTable
    ''' <summary>
    ''' The three readers are fields rather than locals, so a reader opened in one method stays
    ''' reachable from the other methods until it is replaced or closed.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    Dim dr2 As SqlClient.SqlDataReader
    Dim dr_main As SqlClient.SqlDataReader
    Dim Color1 As String
    Dim Color2 As String
    Dim EstadoDetalle As Integer
    Dim modsubcat As Integer
    ''' <summary>
    ''' CargarDatos is the only plain field here with an explicit starting value; it is True from
    ''' construction until some method changes it.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim codmoneda As Long
    Dim precioventalista As Decimal
    Dim decimales As Integer
    Dim canDecimales As Integer
    ''' <summary>
    ''' txtPrecio is created in code and is not declared WithEvents, so no Handles clause can attach
    ''' to its events.
    ''' </summary>
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim tipoprecio As Integer
    Dim descuentogra As Decimal
    Dim descuentoexe As Decimal
    Dim porcen As Decimal
    Dim porcenComision As Decimal
    ''' <summary>
    ''' TablaDescuento starts as an empty DataTable with no columns, unlike the other tables, so it
    ''' is never Nothing.
    ''' </summary>
    Dim TablaDescuento As New DataTable
    Dim cod_tipo_cliente As Decimal
    Dim ultimocosto As Decimal
    Dim costopro As Decimal
    Dim costoacumulado As Decimal
    Dim costoahora As Decimal
    Dim costoproorigen As Decimal
    Dim comision As Decimal
    Dim cantidadLineas As Integer


    ''' <summary>
    ''' WithEvents fields let methods of this class handle these controls' events through Handles
    ''' clauses; like every control field here, they start as Nothing.
    ''' </summary>
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Dim ClienteExento As Integer
    Dim modalidad As Integer

    ''' <summary>
    ''' Linea is declared Private while the neighbouring fields use Dim; inside a class both give
    ''' private access.
    ''' </summary>
    Private Linea As Integer
    Dim codproductopromocion As Long

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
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
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label

    ''' <summary>
    ''' Builds the form and prepares its state; the calls run in a fixed order because later steps
    ''' depend on earlier ones.
    ''' </summary>
    Sub New()
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        MakeTable()
        ' limpiar, the event wiring, Configuraciones and CargarVentasConfig all run after
        ' InitializeComponent. Panel2 has no initializer, so calling AsignarEventos(Me.Panel2)
        ' before that point would pass Nothing.
        limpiar()
        AsignarEventos(Me)
        AsignarEventos(Me.Panel2)
        Configuraciones()
        Principal.CargarVentasConfig()
        ' cantidadLineas is assigned last, so during every earlier call in this constructor it
        ' still holds the Integer default 0, and only afterwards does it hold 15.
        cantidadLineas = 15
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True when Dispose is called explicitly and False when it is called from the
        ' finalizer. Only the first case releases the component container, and the Nothing check
        ' covers a form that has no designer components.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form's Dispose runs in both cases, so its own window resources are released
        ' whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

End Class
