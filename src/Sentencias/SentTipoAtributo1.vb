Imports SentCatalogo

Namespace Global.SentTipoAtributo1
    ''' <summary>Product attribute 1 (ATRIBUTO1PRO).</summary>
    Public Class ATRIBUTO1PRO
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Codes come through Codigos with CODATRIBUTO1PRO as the code column, for the company
            ' given.
            Return Codigos("ATRIBUTO1PRO", "CODATRIBUTO1PRO", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODATRIBUTO1PRO As Long) As DataTable
            ' Number and description for one code, matched by code alone; an unknown code gives an
            ' empty table.
            Return Tabla("SELECT NUMATRIBUTO1PRO, DESATRIBUTO1PRO FROM ATRIBUTO1PRO WHERE CODATRIBUTO1PRO = " & CODATRIBUTO1PRO)
        End Function
        ''' <summary>An attribute that a product has is kept.</summary>
        Public Function Eliminar(ByVal CODATRIBUTO1PRO As Long, ByVal NUMATRIBUTO1PRO As String, ByVal DESATRIBUTO1PRO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The attribute row must match code and company, while the product check in the third
            ' argument matches PRODUCTOS by attribute code only.
            Return Baja("ATRIBUTO1PRO", "CODATRIBUTO1PRO = " & CODATRIBUTO1PRO & " AND CODEMPRESA = " & EmpCodigo, "PRODUCTOS WHERE CODATRIBUTO1PRO = " & CODATRIBUTO1PRO)
        End Function
        Public Function Insertar(ByVal NUMATRIBUTO1PRO As String, ByVal DESATRIBUTO1PRO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String) As Boolean
            ' Alta gets CODATRIBUTO1PRO as the code column and NUMATRIBUTO1PRO as the number
            ' column; the description is passed already through Q.
            Return Alta("ATRIBUTO1PRO", "CODATRIBUTO1PRO", "NUMATRIBUTO1PRO", NUMATRIBUTO1PRO, "DESATRIBUTO1PRO", Q(DESATRIBUTO1PRO), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODATRIBUTO1PRO As Long, ByVal NUMATRIBUTO1PRO As String, ByVal DESATRIBUTO1PRO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the description is set. The number is not in the assignment, so it keeps its
            ' value from Insertar.
            Return Cambio("ATRIBUTO1PRO", "DESATRIBUTO1PRO = " & Q(DESATRIBUTO1PRO), "CODATRIBUTO1PRO = " & CODATRIBUTO1PRO & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
