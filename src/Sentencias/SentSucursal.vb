Imports SentPais.Datos
Imports SentCatalogo.Catalogo

Namespace Global.SentSucursal
    Public Class Sucursal
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Every branch code of the company, ascending.
            Return Tabla("SELECT CODSUCURSAL FROM SUCURSAL WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODSUCURSAL")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODSUCURSAL As Long) As DataTable
            ' SUCURSAL is joined to itself: P is the parent named by CODSUCURSALPERTENECE. The
            ' LEFT OUTER JOIN keeps a branch without a parent, which then reads parent code 0 and
            ' empty parent number and name; an unset zone reads 0.
            Return Tabla("SELECT S.NUMSUCURSAL, S.DESSUCURSAL, S.DIRECCION, S.TELEFONO, ISNULL(S.CODZONA, 0) AS CODZONA, ISNULL(S.CODSUCURSALPERTENECE, 0) AS CODSUCURSALPERTENECE," & _
                " ISNULL(P.NUMSUCURSAL, '') AS NUMSUCURSALPERTENECE, ISNULL(P.DESSUCURSAL, '') AS DESSUCURSALPERTENECE, S.ESTADO2, S.ESTADO3" & _
                " FROM SUCURSAL S LEFT OUTER JOIN SUCURSAL P ON P.CODSUCURSAL = S.CODSUCURSALPERTENECE WHERE S.CODSUCURSAL = " & CODSUCURSAL)
        End Function
        Public Function Eliminar(ByVal CODSUCURSAL As Long, ByVal NUMSUCURSAL As String, ByVal DESSUCURSAL As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The three NOT EXISTS tests sit inside the DELETE. A branch that is another branch's
            ' parent, or has rows in SUCURSALLIMITEPROD or CAJA, matches no row and stays, with no
            ' error raised.
            Return Cambiar("DELETE FROM SUCURSAL WHERE CODSUCURSAL = " & CODSUCURSAL & " AND CODEMPRESA = " & EmpCodigo & " AND NOT EXISTS (SELECT 1 FROM SUCURSAL WHERE CODSUCURSALPERTENECE = " & CODSUCURSAL & ")" & _
                " AND NOT EXISTS (SELECT 1 FROM SUCURSALLIMITEPROD WHERE CODSUCURSAL = " & CODSUCURSAL & ") AND NOT EXISTS (SELECT 1 FROM CAJA WHERE CODSUCURSAL = " & CODSUCURSAL & ")")
        End Function
        Public Function Insertar(ByVal NUMSUCURSAL As String, ByVal DESSUCURSAL As String, ByVal CODZONA As Object, ByVal DIRECCION As String, ByVal TELEFONO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSALPERTENECE As Object, ByVal DepositoCentral As Boolean, ByVal ESTADO3 As Integer) As Boolean
            ' The seven values must follow the order of the seven columns named before them.
            ' ESTADO2 stores the central-depot box as 1 or 0; zone, parent branch and ESTADO3 go
            ' through N.
            Return Alta("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", NUMSUCURSAL, "DESSUCURSAL, CODZONA, DIRECCION, TELEFONO, CODSUCURSALPERTENECE, ESTADO2, ESTADO3", _
                Q(DESSUCURSAL) & ", " & N(CODZONA) & ", " & Q(DIRECCION) & ", " & Q(TELEFONO) & ", " & N(CODSUCURSALPERTENECE) & ", " & IIf(DepositoCentral, 1, 0) & ", " & N(ESTADO3), UsuCodigo, EmpCodigo)
        End Function
        ''' <summary>The highest campo (a number kept as text) of tabla's rows WHERE CODEMPRESA = condicion (the company and more conditions); 0 when none.</summary>
        Public Function MaximoVendedor(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String) As Long
            ' p1 is cast to INT inside MAX, so every value of the column must be integer text for
            ' the query to run; ISNULL turns an empty set into 0. p3 is placed right after
            ' CODEMPRESA =. Example: values '7' and '12' give 12, where a plain text maximum would
            ' give '7'.
            Dim dt As DataTable = BD.ABD.Consulta("SELECT ISNULL(MAX(CAST(" & p1 & " AS INT)), 0) FROM " & p2 & " WHERE CODEMPRESA = " & p3).Tables(0)
            ' The single value sits at row 0, column 0, and CLng turns it into the Long returned.
            Return CLng(dt.Rows(0)(0))
        End Function
        Public Function Modificar(ByVal CODSUCURSAL As Long, ByVal NUMSUCURSAL As String, ByVal DESSUCURSAL As String, ByVal p4 As Object, ByVal DIRECCION As String, ByVal TELEFONO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSALPERTENECE As Object, ByVal DepositoCentral As Boolean, ByVal ESTADO3 As Object) As Boolean
            ' The same columns as Insertar, with p4 as the zone. The row is found by code and
            ' company; CODUSUARIO and FECGRA are stamped again.
            Return Cambiar("UPDATE SUCURSAL SET DESSUCURSAL = " & Q(DESSUCURSAL) & ", CODZONA = " & N(p4) & ", DIRECCION = " & Q(DIRECCION) & ", TELEFONO = " & Q(TELEFONO) & _
                ", CODSUCURSALPERTENECE = " & N(CODSUCURSALPERTENECE) & ", ESTADO2 = " & IIf(DepositoCentral, 1, 0) & ", ESTADO3 = " & N(ESTADO3) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE()" & _
                " WHERE CODSUCURSAL = " & CODSUCURSAL & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Zona(ByVal EmpCodigo As Long) As DataTable
            ' Zones for a picker: CODZONA cast to FLOAT as CODIGO and DESZONA as DESCRIPCION,
            ' ordered by description.
            Return Tabla("SELECT CAST(CODZONA AS FLOAT) AS CODIGO, DESZONA AS DESCRIPCION FROM ZONA WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY DESZONA")
        End Function
    End Class
End Namespace
