Imports SentPais.Datos
Imports SentCatalogo.Catalogo

Namespace Global.sentSucursalLimiteProd
    ''' <summary>The most of a product (PRODUCTOS) a branch may hold: SUCURSALLIMITEPROD, one row per branch and product.</summary>
    Public Class sentSucursalLimiteProd
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Ordered by FECGRA first, so a limit moves to the end of the list each time Modificar
            ' saves it.
            Return Tabla("SELECT CODSUCURSAL, CODPRODUCTO FROM SUCURSALLIMITEPROD WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY FECGRA, CODSUCURSAL, CODPRODUCTO")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODSUCURSAL As Long, ByVal CODPRODUCTO As Long) As DataTable
            ' The inner joins mean a limit whose branch or product row is missing returns no row.
            ' The product number shown is its barcode.
            Return Tabla("SELECT S.NUMSUCURSAL, S.DESSUCURSAL, P.CODIGOBARRA AS NUMPRODUCTO, P.DESPRODUCTO, L.CANTIDADMAXIMA FROM SUCURSALLIMITEPROD L" & _
                " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = L.CODSUCURSAL INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = L.CODPRODUCTO" & _
                " WHERE L.CODSUCURSAL = " & CODSUCURSAL & " AND L.CODPRODUCTO = " & CODPRODUCTO)
        End Function
        Public Function Eliminar(ByVal CODSUCURSAL As Long, ByVal DESSUCURSAL As String, ByVal CODPRODUCTO As Long, ByVal DESPRODUCTO As String, ByVal Importe5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the two codes and the company select the row; the descriptive arguments and the
            ' quantity are not used.
            Return Cambiar("DELETE FROM SUCURSALLIMITEPROD WHERE CODSUCURSAL = " & CODSUCURSAL & " AND CODPRODUCTO = " & CODPRODUCTO & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>A branch and product that already have a limit are refused.</summary>
        Public Function Insertar(ByVal CODSUCURSAL As Long, ByVal CODPRODUCTO As Long, ByVal Importe3 As String, ByVal DESSUCURSAL As String, ByVal DESPRODUCTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' A zero code means no branch or product was chosen, so nothing is sent to the
            ' database.
            If CODSUCURSAL = 0 OrElse CODPRODUCTO = 0 Then Return False
            ' The NOT EXISTS looks at branch and product only and makes the SELECT yield no row
            ' when that pair already has a limit, so no second row is written.
            Return Cambiar("INSERT INTO SUCURSALLIMITEPROD (CODSUCURSAL, CODPRODUCTO, CANTIDADMAXIMA, CODUSUARIO, FECGRA, CODEMPRESA) SELECT " & CODSUCURSAL & ", " & CODPRODUCTO & ", " & N(Importe3) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & _
                " WHERE NOT EXISTS (SELECT 1 FROM SUCURSALLIMITEPROD WHERE CODSUCURSAL = " & CODSUCURSAL & " AND CODPRODUCTO = " & CODPRODUCTO & ")")
        End Function
        Public Function Modificar(ByVal CODSUCURSAL As Long, ByVal DESSUCURSAL As String, ByVal CODPRODUCTO As Long, ByVal DESPRODUCTO As String, ByVal Importe5 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the quantity, user and FECGRA change; the branch and product of a limit stay
            ' fixed once saved.
            Return Cambiar("UPDATE SUCURSALLIMITEPROD SET CANTIDADMAXIMA = " & N(Importe5) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODSUCURSAL = " & CODSUCURSAL & " AND CODPRODUCTO = " & CODPRODUCTO & " AND CODEMPRESA = " & EmpCodigo)
        End Function
    End Class
End Namespace
