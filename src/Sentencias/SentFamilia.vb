Imports SentCatalogo

Namespace Global.SentFamilia
    ''' <summary>Product families (FAMILIA): bought and/or sold, with the sellers' commission.</summary>
    Public Class Familia
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("FAMILIA", "CODFAMILIA", EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcion(ByVal parametro As Long) As DataTable
            ' PORCENTAJECOMISION comes back as text of up to 30 characters, so the caller receives
            ' a string rather than a number.
            Return Tabla("SELECT NUMFAMILIA, DESFAMILIA, CONVERT(VARCHAR(30), PORCENTAJECOMISION) AS PORCENTAJECOMISION, COMPRA, VENTA FROM FAMILIA WHERE CODFAMILIA = " & parametro)
        End Function
        ''' <summary>A family that a product has is kept.</summary>
        Public Function Eliminar(ByVal p1 As Long, ByVal NUMFAMILIA As String, ByVal DESFAMILIA As String, ByVal PRODUCTO1 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The delete is limited to the company's row, while the product check passed to Baja
            ' looks at CODFAMILIA alone; the number, description and PRODUCTO1 are not used.
            Return Baja("FAMILIA", "CODFAMILIA = " & p1 & " AND CODEMPRESA = " & EmpCodigo, "PRODUCTOS WHERE CODFAMILIA = " & p1)
        End Function
        Public Function Insertar(ByVal NUMFAMILIA As String, ByVal DESFAMILIA As String, ByVal PRODUCTO1 As String, ByVal CheckCompra As Byte, ByVal CheckVenta As Byte, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal Importe8 As String) As Boolean
            ' Any nonzero check value counts as true for Bit, e.g. 1 or 255; PRODUCTO1 is taken
            ' but not written.
            Return Alta("FAMILIA", "CODFAMILIA", "NUMFAMILIA", NUMFAMILIA, "DESFAMILIA, COMPRA, VENTA, PORCENTAJECOMISION", _
                Q(DESFAMILIA) & ", " & Bit(CheckCompra <> 0) & ", " & Bit(CheckVenta <> 0) & ", " & Importe(Importe8), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal p1 As Long, ByVal NUMFAMILIA As String, ByVal DESFAMILIA As String, ByVal PRODUCTO1 As String, ByVal CheckCompra As Byte, ByVal CheckVenta As Byte, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal Importe9 As String) As Boolean
            ' The number is not changed, and the row must match both the code and the company, so
            ' another company's code matches no row.
            Return Cambio("FAMILIA", "DESFAMILIA = " & Q(DESFAMILIA) & ", COMPRA = " & Bit(CheckCompra <> 0) & ", VENTA = " & Bit(CheckVenta <> 0) & ", PORCENTAJECOMISION = " & Importe(Importe9), _
                "CODFAMILIA = " & p1 & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
    End Class
End Namespace
