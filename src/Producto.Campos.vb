Imports System.IO

Partial Public Class Producto
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' dtCodigo is fetched again on the next VerificarDatos while CargarDatos is True.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim sentProducto As New SentProducto.Producto
    Dim Color1 As String
    Dim Color2 As String
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dtListaPrecio As DataTable
    ''' <summary>
    ''' Code of the family, line or rubro chosen in FlatComboBox1; "0" means no filter.
    ''' </summary>
    Dim filtro As String = "0"
    Dim tipo As Integer
    Dim direccionImagen As String = ""
    Dim direccionTemporal As String = ""
    Dim datos() As Byte
    Dim MemoryFile As MemoryStream
    Dim canDecimalesLista As Integer
    ''' <summary>
    ''' Off-screen amount boxes used only to round and format the list prices shown in the grid.
    ''' </summary>
    Dim PrecioNeto As New TxtMoneda.TxtMoneda
    Dim PrecioBruto As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Not placed on the form; Texto only clears its caption.
    ''' </summary>
    Dim FlatCheckBox8 As New vbWindowsUI.FlatCheckBox

End Class
