Namespace Global.SentClientes
    Public Class Clientes
        ''' <summary>Gives every customer of the seller Origen (CODVENDEDOR) to the seller Destino.</summary>
        Public Sub TraspasarPorVendedores(ByVal Origen As Object, ByVal Destino As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long)
            BD.ABD.Ejecutar("UPDATE CLIENTES SET CODVENDEDOR = " & Val(Destino) & " WHERE CODVENDEDOR = " & Val(Origen) & " AND CODEMPRESA = " & EmpCodigo)
        End Sub
        ''' <summary>The zones customers are in, for the listings' combos: CODIGO and DESCRIPCION.</summary>
        Public Function Zona(ByVal EmpCodigo As Long) As DataTable
            Return BD.ABD.Consulta("SELECT CODZONA AS CODIGO, DESZONA AS DESCRIPCION FROM ZONA WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY DESZONA").Tables(0)
        End Function
    End Class
End Namespace
