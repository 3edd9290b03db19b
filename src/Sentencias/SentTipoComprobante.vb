Imports SentCatalogo

Namespace Global.SentTipoComprobante
    ''' <summary>
    ''' Voucher types (TIPOCOMPROBANTE). The screen hands each flag as Val(CheckBox.Checked), -1 or
    ''' 0; any value but 0 is stored as 1. The two unnamed flags it always passes as 0 are not kept.
    ''' </summary>
    Public Class TipoComprobante
        ''' <summary>
        ''' The order of these ten columns must match the order of the v arrays in Insertar and
        ''' Modificar; Modificar splits this text to pair column i with v(i). A new flag therefore
        ''' goes in here and in both arrays at the same place.
        ''' </summary>
        Private Const Banderas As String = "COMPRAS, VENTAS, COBROS, PAGOS, INVENTARIO, NCREDITO, NDEBITO, OTROS, CONTROLTIMBRADO, RANGOPORSUCURSAL"

        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Codes come through Codigos with CODCOMPROBANTE as the code column.
            Return Codigos("TIPOCOMPROBANTE", "CODCOMPROBANTE", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODCOMPROBANTE As Long) As DataTable
            ' The flags are read back through the same constant, so exactly the ten written
            ' columns come out. The account code comes as text, '0' when unset, and the account
            ' number and name are empty when no PLANCUENTAS row matches.
            Return Tabla("SELECT T.NUMTIPOCOMPRO, T.DESCOMPROBANTE, CONVERT(VARCHAR(30), ISNULL(T.CODPLANCUENTA, 0)) AS CODPLANCUENTA, ISNULL(P.NUMPLANCUENTA, '') AS NUMPLANCUENTA, ISNULL(P.DESPLANCUENTA, '') AS DESPLANCUENTA, " & _
                Banderas & " FROM TIPOCOMPROBANTE T LEFT JOIN PLANCUENTAS P ON P.CODPLANCUENTA = T.CODPLANCUENTA WHERE T.CODCOMPROBANTE = " & CODCOMPROBANTE)
        End Function
        Public Function Eliminar(ByVal CODCOMPROBANTE As Long, ByVal NUMTIPOCOMPRO As String, ByVal DESCOMPROBANTE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Baja("TIPOCOMPROBANTE", "CODCOMPROBANTE = " & CODCOMPROBANTE & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Insertar(ByVal NUMTIPOCOMPRO As String, ByVal DESCOMPROBANTE As String, ByVal COMPRAS As Double, ByVal VENTAS As Double, ByVal COBROS As Double, ByVal PAGOS As Double, ByVal INVENTARIO As Double, ByVal p8 As Integer, ByVal p9 As Integer, ByVal NCREDITO As Double, ByVal NDEBITO As Double, ByVal OTROS As Double, ByVal CODPLANCUENTA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CONTROLTIMBRADO As Double, ByVal RANGOPORSUCURSAL As Double) As Boolean
            ' v lists the ten flags in the order of Banderas.
            Dim v() As Double = {COMPRAS, VENTAS, COBROS, PAGOS, INVENTARIO, NCREDITO, NDEBITO, OTROS, CONTROLTIMBRADO, RANGOPORSUCURSAL}
            ' Array.ConvertAll turns each flag into Bit of its test against 0, and String.Join
            ' lays the ten results after description and account in Banderas order. Example:
            ' VENTAS -1 with the others 0 gives Bit(True) in the second place and Bit(False)
            ' elsewhere.
            Return Alta("TIPOCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", NUMTIPOCOMPRO, "DESCOMPROBANTE, CODPLANCUENTA, " & Banderas, _
                Q(DESCOMPROBANTE) & ", " & Ref(CODPLANCUENTA) & ", " & String.Join(", ", Array.ConvertAll(v, Function(x) Bit(x <> 0))), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODCOMPROBANTE As Long, ByVal NUMTIPOCOMPRO As String, ByVal DESCOMPROBANTE As String, ByVal COMPRAS As Double, ByVal VENTAS As Double, ByVal COBROS As Double, ByVal PAGOS As Double, ByVal INVENTARIO As Double, ByVal p9 As Integer, ByVal p10 As Integer, ByVal NCREDITO As Double, ByVal NDEBITO As Double, ByVal OTROS As Double, ByVal CODPLANCUENTA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CONTROLTIMBRADO As Double, ByVal RANGOPORSUCURSAL As Double) As Boolean
            Dim v() As Double = {COMPRAS, VENTAS, COBROS, PAGOS, INVENTARIO, NCREDITO, NDEBITO, OTROS, CONTROLTIMBRADO, RANGOPORSUCURSAL}
            ' Split leaves a leading space on every name but the first, such as " VENTAS"; Trim in
            ' the loop removes it.
            Dim campos() As String = Banderas.Split(","c)
            Dim asignaciones As String = "DESCOMPROBANTE = " & Q(DESCOMPROBANTE) & ", CODPLANCUENTA = " & Ref(CODPLANCUENTA)
            ' v and campos both have ten entries, so the loop appends ", COMPRAS = ...", ", VENTAS
            ' = ..." and so on after description and account.
            For i As Integer = 0 To v.Length - 1
                asignaciones &= ", " & campos(i).Trim & " = " & Bit(v(i) <> 0)
            Next
            ' Cambio gets the assignment list, the condition by code and company, and the user.
            Return Cambio("TIPOCOMPROBANTE", asignaciones, "CODCOMPROBANTE = " & CODCOMPROBANTE & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
