Namespace Global.SentProductosucursal
    Public Class Productosucursal
        ' The branch's cost of the product: once the net price (doce, with IVA, follows from it).
        Public Sub Actualizar(ByVal codigo_producto As String, ByVal codigo_sucursal As String, ByVal once As String, ByVal doce As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long)
            Dim costo = Val(once).ToString(Globalization.CultureInfo.InvariantCulture)
            BD.ABD.Ejecutar("UPDATE PRODUCTOSUCURSAL SET ULTIMOCOSTO = " & costo & ", COSTOPROMEDIO = " & costo & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE()" & _
                " WHERE CODPRODUCTO = " & Val(codigo_producto) & " AND CODSUCURSAL = " & Val(codigo_sucursal) & " AND CODEMPRESA = " & EmpCodigo)
        End Sub
        ' Column p1 of table p2 where p3 is the product and CODSUCURSAL the branch; 0 when there is no row.
        Public Function GET_COD(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal codigo_producto As String, ByVal codigo_sucursal As String) As Long
            Return Val(Funcion.Funcion.Validar_Tabla_Sin_Empresa(p1, p2, p3 & " = " & Val(codigo_producto) & " AND CODSUCURSAL", Val(codigo_sucursal)) & "")
        End Function
        ' The product's row at the branch, no stock yet, cost once (the net price); p7 is the date expression stamped.
        Public Sub Insertar(ByVal codigo_producto As String, ByVal codigo_sucursal As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal once As String, ByVal doce As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long)
            Dim costo = Val(once).ToString(Globalization.CultureInfo.InvariantCulture)
            BD.ABD.Ejecutar("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, ULTIMOCOSTO, COSTOPROMEDIO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & _
                Val(codigo_producto) & ", " & Val(codigo_sucursal) & ", 0, " & costo & ", " & costo & ", " & UsuCodigo & ", " & If(p7 = "", "GETDATE()", p7) & ", " & EmpCodigo & ")")
        End Sub
    End Class
End Namespace
