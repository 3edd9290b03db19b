Partial Public Class PlanillaAdelantosExcel
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ImportarExtractoCuenta = New SentOTTelecel.OrdenAdelantos
    End Sub

    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' dtCodigo is fetched again on the next VerificarDatos while CargarDatos is True.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim actualizaDetalle As Boolean
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Created empty here because Limpiar clears it on load, before MakeTableDuplicados runs.
    ''' </summary>
    Dim dtDuplicado As New DataTable("dtDuplicado")

End Class
