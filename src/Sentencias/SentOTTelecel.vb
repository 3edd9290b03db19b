Namespace Global.SentOTTelecel
    Public Class Orden
        Public Function Desactivar(ByVal CODOPERACION As String, ByVal ANHO As Long, ByVal p3 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal dtDetalle As DataTable) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODOPERACION As Double) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDetalleDuplicados(ByVal p1 As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerFilas(ByVal CODOPERACION As Double, ByVal fechacomprobantesdesde As String, ByVal fechacomprobanteshasta As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsValidarparaEliminar(ByVal p1 As Double) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsVerifica(ByVal MES As String, ByVal ANHO As String, ByVal agecod As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal p1 As Double, ByVal dtDetalle As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Importar(ByVal libro As String, ByVal hoja As String, ByVal rango As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function ImportarEXPRECIO(ByVal libro As String, ByVal hoja As String, ByVal rango As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable, ByVal fechacomprobantesdesde As String, ByVal fechacomprobanteshasta As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODOPERACION As String, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class OrdenAdelantos
        Public Function Desactivar(ByVal CODOPERACION As String, ByVal ANHO As String, ByVal p3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal dtDetalle As DataTable) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODOPERACION As Double) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDetalleDuplicados(ByVal CODOPERACION As Double) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerFilas(ByVal CODOPERACION As Double, ByVal fechaAdelanto As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsValidarparaEliminar(ByVal CODOPERACION As Double) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsVerificaAdelanto(ByVal MES As String, ByVal ANHO As String, ByVal FechaAdelanto As Object, ByVal Agecod As Object) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODOPERACION As Double, ByVal dtDetalle As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable, ByVal fechaAdelanto As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function InsertarSubDetalle(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal CODOPERACION As String, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable, ByVal Fecha7 As String, ByVal Fecha8 As String, ByVal a As String, ByVal pc As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function InsertarSubPlanilla(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal CODOPERACION As String, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable, ByVal Fecha7 As String, ByVal Fecha8 As String, ByVal nuop As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function InsertarUnoAdelanto(ByVal CODOPERACION As Double, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal MES As String, ByVal ANHO As String, ByVal Fecha6 As String, ByVal Fecha7 As String, ByVal Fecha8 As String, ByVal dtDetalle As DataTable, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Importe16 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ModificarSoloMarcados(ByVal CODOPERACION As String, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function VerificarSaldoCliente(ByVal CodProveedorPDA As String, ByVal Adelanto As Object, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
