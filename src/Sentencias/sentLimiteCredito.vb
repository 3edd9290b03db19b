Imports SentProductoPrecio
Namespace Global.sentLimiteCredito
    Public Class LimiteCredito
        Public Function Actualizar(ByVal importes As Decimal, ByVal modo As Integer, ByVal condiciones As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' modo 0 sets the credit limit of the customers in the ranges to the amount; modo 1 raises it
            ' by that percentage (a negative one lowers it), rounded to the main currency's decimals.
            ' False when no customer is in the ranges.
            Dim donde As String = " WHERE CODEMPRESA = " & EmpCodigo & " " & condiciones
            If CStr(PP.Valor("SELECT COUNT(*) FROM CLIENTES" & donde)) = "0" Then Return False
            Dim decimales As Integer = IIf(CStr(PP.Valor("SELECT M.DECIMALES FROM MONEDA M INNER JOIN CONFIGURACION C ON C.MONEDA1 = M.NUMMONEDA AND C.CODEMPRESA = M.CODEMPRESA WHERE M.CODEMPRESA = " & EmpCodigo)) = "0", 0, 2)
            Dim limite As String = IIf(modo = 0, PP.N(importes), "ROUND(LIMCREDITO * (100 + " & PP.N(importes) & ") / 100, " & decimales & ")")
            Return PP.Cambiar("UPDATE CLIENTES SET LIMCREDITO = " & limite & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE()" & donde)
        End Function
        Public Function Cargar_Grilla(ByVal condicion As String, ByVal EmpCodigo As Long, ByVal canDecimales As Integer) As DataTable
            Return PP.Tabla("SELECT C.NUMCLIENTE, RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS DESCLIENTE, ROUND(C.LIMCREDITO, " & canDecimales & ") AS LIMCREDITO FROM CLIENTES C" & _
                " WHERE C.CODEMPRESA = " & EmpCodigo & " " & condicion & " ORDER BY C.NUMCLIENTE", "VerDetalle")
        End Function
    End Class
End Namespace
