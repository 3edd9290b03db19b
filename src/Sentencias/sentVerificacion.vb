Imports System.Data.SqlClient

Namespace Global.sentVerificacion
    ''' <summary>
    ''' The stock check of the branches that condicionSucursal picks ("WHERE NUMSUCURSAL IN ('1 ')", or blank
    ''' for all): every product of the company gets its PRODUCTOSUCURSAL row in each branch
    ''' (quantity 0 when missing), and the stock of the products kept one by one (EQUIPOSSTOCK,
    ''' SIMCCARDSTOCK, TPYSTOCK) is rebuilt as the count of their items still in the branch
    ''' (ESTADO 0). All or nothing: 0 done, 1 failed, 2 no branch or no product to check.
    ''' </summary>
    Public Class Verificacion
        Public Function VerificacionGeneral(ByVal EmpCodigo As Long, ByVal condicionSucursal As String) As Long
            ' Trailing blanks of a compared literal do not count in T-SQL: they are dropped.
            Dim donde As String = Text.RegularExpressions.Regex.Replace(condicionSucursal, " +'", "'").Trim
            donde = If(donde = "", "WHERE ", donde & " AND ") & "CODEMPRESA = " & EmpCodigo
            Dim sucursales As String = "SELECT CODSUCURSAL FROM SUCURSAL " & donde
            Dim series As String = ""
            For Each t As String In New String() {"EQUIPOSSTOCK", "SIMCCARDSTOCK", "TPYSTOCK"}
                series &= If(series = "", "", " UNION ALL ") & "SELECT CODPRODUCTO, CODSUCURSAL, ESTADO FROM " & t & " WHERE CODEMPRESA = " & EmpCodigo
            Next
            Using cn As SqlConnection = BD.ABD.Conectar()
                Dim tr As SqlTransaction = cn.BeginTransaction()
                Try
                    Dim hay As Integer = CInt(New SqlCommand("SELECT COUNT(*) FROM SUCURSAL " & donde & " AND EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODEMPRESA = " & EmpCodigo & ")", cn, tr).ExecuteScalar())
                    If hay = 0 Then
                        tr.Rollback()
                        Return 2
                    End If
                    Call New SqlCommand("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                        " SELECT P.CODPRODUCTO, S.CODSUCURSAL, 0, " & Stock.Principal.UsuCodigo & ", GETDATE(), " & EmpCodigo & " FROM PRODUCTOS P, (" & sucursales & ") S" & _
                        " WHERE P.CODEMPRESA = " & EmpCodigo & " AND NOT EXISTS (SELECT 1 FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = S.CODSUCURSAL)", cn, tr).ExecuteNonQuery()
                    Call New SqlCommand("UPDATE PRODUCTOSUCURSAL SET CANTIDAD = (SELECT COUNT(*) FROM (" & series & ") X WHERE X.CODPRODUCTO = PRODUCTOSUCURSAL.CODPRODUCTO" & _
                        " AND X.CODSUCURSAL = PRODUCTOSUCURSAL.CODSUCURSAL AND X.ESTADO = 0), FECGRA = GETDATE()" & _
                        " WHERE CODSUCURSAL IN (" & sucursales & ") AND CODPRODUCTO IN (SELECT Y.CODPRODUCTO FROM (" & series & ") Y)", cn, tr).ExecuteNonQuery()
                    tr.Commit()
                    Return 0
                Catch ex As SqlException
                    Console.Error.WriteLine("Verificacion: " & ex.Message)
                    tr.Rollback()
                    Return 1
                End Try
            End Using
        End Function
    End Class
End Namespace
