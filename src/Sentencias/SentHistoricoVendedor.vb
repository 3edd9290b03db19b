Imports SentCatalogo

Namespace Global.SentHistoricoVendedor
    ''' <summary>
    ''' The seller types a seller had, by period (HISTORICOVENDEDOR, key CODIGO). The row saved with
    ''' tipo 1 is the current one: the seller's other rows lose the mark and the seller takes its type.
    ''' Dates come as dd/MM/yyyy; an empty end date is an open period.
    ''' </summary>
    Public Class HistoricoVendedor
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Tabla("SELECT CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR AS VENDEDOR FROM VENDEDOR WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODVENDEDOR")
        End Function
        ''' <summary>The seller's periods, oldest first; Opcion1 (the screen's check box) is not a filter here.</summary>
        Public Function DsRecorrerHistoricoSucursal(ByVal Opcion1 As Double, ByVal CODVENDEDOR As Long) As DataTable
            Return Tabla("SELECT H.CODIGO, CONVERT(VARCHAR(10), H.FECHAVIGENCIADESDE, 103) AS FECHAVIGENCIADESDE, ISNULL(CONVERT(VARCHAR(10), H.FECHAVIGENCIAHASTA, 103), '') AS FECHAVIGENCIAHASTA, " & _
                "H.CODTIPOVENDEDOR, T.NUMTIPOVENDEDOR, T.DESTIPOVENDEDOR, H.TIPO FROM HISTORICOVENDEDOR H INNER JOIN TIPOVENDEDOR T ON T.CODTIPOVENDEDOR = H.CODTIPOVENDEDOR " & _
                "WHERE H.CODVENDEDOR = " & CODVENDEDOR & " ORDER BY H.FECHAVIGENCIADESDE, H.CODIGO")
        End Function
        ''' <summary>The period Fecha1 (its CODIGO), or with Fecha1 0 every period of the seller.</summary>
        Public Function Eliminar(ByVal Fecha1 As Long, ByVal CODVENDEDOR As Long, ByVal Fecha3 As String, ByVal Fecha4 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Baja("HISTORICOVENDEDOR", "CODVENDEDOR = " & CODVENDEDOR & IIf(Fecha1 = 0, "", " AND CODIGO = " & Fecha1))
        End Function
        Public Function Insertar(ByVal CODVENDEDOR As Long, ByVal p2 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal Fecha5 As String, ByVal Fecha6 As String, ByVal tipo As Integer) As Boolean
            If CODVENDEDOR = 0 OrElse p2 = 0 OrElse Fecha5 = "" Then Return False
            Vigente(CODVENDEDOR, p2, tipo, UsuCodigo)
            Return Cambiar("INSERT INTO HISTORICOVENDEDOR (CODIGO, CODVENDEDOR, CODTIPOVENDEDOR, FECHAVIGENCIADESDE, FECHAVIGENCIAHASTA, TIPO, CODUSUARIO, FECGRA, CODEMPRESA) " & _
                "SELECT ISNULL(MAX(CODIGO), 0) + 1, " & CODVENDEDOR & ", " & p2 & ", " & Fecha(Fecha5) & ", " & Fecha(Fecha6) & ", " & Bit(tipo = 1) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & " FROM HISTORICOVENDEDOR")
        End Function
        Public Function Modificar(ByVal Fecha1 As Long, ByVal CODVENDEDOR As Long, ByVal p3 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal Fecha6 As String, ByVal Fecha7 As String, ByVal tipo As Integer) As Boolean
            If p3 = 0 OrElse Fecha6 = "" Then Return False
            Vigente(CODVENDEDOR, p3, tipo, UsuCodigo)
            Return Cambio("HISTORICOVENDEDOR", "CODTIPOVENDEDOR = " & p3 & ", FECHAVIGENCIADESDE = " & Fecha(Fecha6) & ", FECHAVIGENCIAHASTA = " & Fecha(Fecha7) & ", TIPO = " & Bit(tipo = 1), _
                "CODIGO = " & Fecha1 & " AND CODVENDEDOR = " & CODVENDEDOR, UsuCodigo)
        End Function

        Private Sub Vigente(ByVal vendedor As Long, ByVal tipoVendedor As Long, ByVal tipo As Integer, ByVal usuario As Long)
            If tipo <> 1 Then Exit Sub
            Cambiar("UPDATE HISTORICOVENDEDOR SET TIPO = 0 WHERE CODVENDEDOR = " & vendedor)
            Cambio("VENDEDOR", "CODTIPOVENDEDOR = " & tipoVendedor, "CODVENDEDOR = " & vendedor, usuario)
        End Sub

        Private Function Fecha(ByVal f As String) As String
            Return IIf(f = "", "NULL", "CONVERT(DATETIME, " & Q(f) & ", 103)")
        End Function
    End Class
End Namespace
