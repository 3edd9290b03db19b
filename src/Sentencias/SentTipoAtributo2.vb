Imports SentCatalogo

Namespace Global.SentTipoAtributo2
    ''' <summary>Product attribute 2 (ATRIBUTO2PRO).</summary>
    Public Class ATRIBUTO2PRO
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Codes come through Codigos with CODATRIBUTO2PRO as the code column, for the company
            ' given.
            Return Codigos("ATRIBUTO2PRO", "CODATRIBUTO2PRO", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODATRIBUTO2PRO As Long) As DataTable
            ' One row with number and description, matched by code alone; a code that has no row
            ' gives an empty table.
            Return Tabla("SELECT NUMATRIBUTO2PRO, DESATRIBUTO2PRO FROM ATRIBUTO2PRO WHERE CODATRIBUTO2PRO = " & CODATRIBUTO2PRO)
        End Function
        ''' <summary>An attribute that a product has is kept.</summary>
        Public Function Eliminar(ByVal CODATRIBUTO2PRO As Long, ByVal NUMATRIBUTO2PRO As String, ByVal DESATRIBUTO2PRO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The row to delete must match code and company. The third argument, the rest of a
            ' query after FROM, looks for products by attribute code only.
            Return Baja("ATRIBUTO2PRO", "CODATRIBUTO2PRO = " & CODATRIBUTO2PRO & " AND CODEMPRESA = " & EmpCodigo, "PRODUCTOS WHERE CODATRIBUTO2PRO = " & CODATRIBUTO2PRO)
        End Function
        Public Function Insertar(ByVal NUMATRIBUTO2PRO As String, ByVal DESATRIBUTO2PRO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String) As Boolean
            ' Alta is told CODATRIBUTO2PRO is the code column and NUMATRIBUTO2PRO the number
            ' column, with the description already through Q.
            Return Alta("ATRIBUTO2PRO", "CODATRIBUTO2PRO", "NUMATRIBUTO2PRO", NUMATRIBUTO2PRO, "DESATRIBUTO2PRO", Q(DESATRIBUTO2PRO), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODATRIBUTO2PRO As Long, ByVal NUMATRIBUTO2PRO As String, ByVal DESATRIBUTO2PRO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The description is the only column set, so the attribute number keeps the value
            ' Insertar stored.
            Return Cambio("ATRIBUTO2PRO", "DESATRIBUTO2PRO = " & Q(DESATRIBUTO2PRO), "CODATRIBUTO2PRO = " & CODATRIBUTO2PRO & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
