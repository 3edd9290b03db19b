''' <summary>
''' Holds public, writable fields with no methods, so each value keeps its type default (zero for
''' numbers, Nothing for strings and the DataTable) until a caller assigns it.
''' </summary>
Public Class parametros
    Public Nivel As Integer
    Public CodUsurio As Integer
    Public CodEmpresa As Integer
    Public CodSucursal As Integer
    Public Usuario As String
    Public Empresa As String
    Public Sucursal As String
    Public CodBuscar As String
    Public CodBuscarCuenta As Long
    Public NumBuscarCuenta As Long
    Public NumBuscar As String
    ''' <summary>
    ''' Nothing here ties these three totals to one another.
    ''' </summary>
    Public TotalImporte As Decimal
    Public TotalImpuesto As Decimal
    Public TotalGrabada As Decimal
    ''' <summary>
    ''' Stays Nothing until assigned.
    ''' </summary>
    Public MagicIVATable As DataTable
    Public CodigoBuscar As String
    Public NumeroBuscar As String
    Public DescripcionBuscar As String
    Public Campo1 As String
    Public Campo2 As String
    Public Campo3 As String
    Public Campo4 As String
    Public Campo5 As String
End Class
