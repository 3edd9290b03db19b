Namespace Global.SentPromociones
    Public Class Promociones
        Public Function CargarPROMOCIONES(ByVal CODPRODUCTO As Object, ByVal p2 As Integer, ByVal EmpCodigo As Long, ByVal p4 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long, ByVal p2 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODPRODUCTO As Long, ByVal EmpCodigo As Long, ByVal p3 As Object) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function EliminarPROMOCIONES(ByVal p1 As Double, ByVal CODPRODUCTO As Object, ByVal p3 As String, ByVal p4 As String, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal p7 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function EliminarTodo(ByVal CODPRODUCTO As Object, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ExisteDetallePROMOCIONES(ByVal CODPRODUCTO As Object, ByVal p2 As String, ByVal p3 As String, ByVal p4 As Object, ByVal p5 As Object, ByVal Importe6 As String, ByVal p7 As Object, ByVal p8 As Object) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ExisteDetallePROMOCIONES_subCat(ByVal CODPRODUCTO As Object, ByVal p2 As String, ByVal p3 As String, ByVal p4 As Object, ByVal p5 As Object, ByVal Importe6 As String, ByVal p7 As Object, ByVal p8 As Object) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ExisteProductoEnPromocion(ByVal p1 As Object, ByVal FECHAPEDIDO As String, ByVal Importe3 As Object, ByVal p4 As Object, ByVal CODSUCURSAL As Object, ByVal cod_tipo_cliente As Decimal) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function ExisteSubCategoriaEnPromocion(ByVal codsubcatpromocion As Decimal, ByVal FECHAPEDIDO As String, ByVal txtcantidadtemp As Object, ByVal p4 As Object, ByVal CODSUCURSAL As Object, ByVal cod_tipo_cliente As Decimal) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal EmpCodigo As Long, ByVal CODPRODUCTO As Object, ByVal p3 As Object, ByVal Importe4 As String, ByVal UsuCodigo As Long, ByVal p6 As String, ByVal p7 As String, ByVal p8 As Object, ByVal Importe9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal p12 As Object, ByVal Importe13 As String, ByVal p14 As Object, ByVal p15 As Object) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar_subCat(ByVal EmpCodigo As Long, ByVal CODPRODUCTO As Object, ByVal p3 As Object, ByVal Importe4 As String, ByVal UsuCodigo As Long, ByVal p6 As String, ByVal p7 As String, ByVal p8 As Object, ByVal Importe9 As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal p12 As Object, ByVal Importe13 As String, ByVal p14 As Object, ByVal p15 As Object) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal p1 As Double, ByVal EmpCodigo As Long, ByVal CODPRODUCTO As Object, ByVal p4 As Object, ByVal Importe5 As String, ByVal UsuCodigo As Long, ByVal p7 As String, ByVal p8 As String, ByVal p9 As Object, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal p13 As Object, ByVal Importe14 As String, ByVal p15 As Object, ByVal p16 As Object) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar_SubCat(ByVal p1 As Double, ByVal EmpCodigo As Long, ByVal CODPRODUCTO As Object, ByVal p4 As Object, ByVal Importe5 As String, ByVal UsuCodigo As Long, ByVal p7 As String, ByVal p8 As String, ByVal p9 As Object, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Importe12 As String, ByVal p13 As Object, ByVal Importe14 As String, ByVal p15 As Object, ByVal p16 As Object) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
