Imports SentProductoPrecio
Namespace Global.SentActualizacionPrecio
    Public Class ActualizacionPrecio
        ''' <summary>
        ''' condiciones, condicionMoneda, condicionTipoCliente and condicionesAfecta are appended
        ''' raw after the company filter, so each must be empty or start with AND, using the aliases
        ''' of Desde (and TD and B for condicionesAfecta).
        ''' </summary>
        Public Function actualizaPrecio(ByVal EmpCodigo As Long, ByVal porcentaje As String, ByVal decimales As String, ByVal importe As String, ByVal afectarRelacionadas As Boolean, ByVal UsuCodigo As Long, ByVal p7 As Object, ByVal p8 As Object, ByVal p9 As Object, ByVal p10 As Object, ByVal p11 As Object, ByVal p12 As Object, ByVal p13 As Object, ByVal p14 As Object, ByVal p15 As Object, ByVal p16 As Object, ByVal condicionTipoCliente As String, ByVal condicionMoneda As String, ByVal condiciones As String, ByVal condicionesAfecta As String) As Long
            ' The prices in the ranges go up by the percentage plus the fixed amount (negative values lower
            ' them), rounded to the decimals given. With afectarRelacionadas, prices of lists whose base list
            ' is one of those changed (same product, branch, currency, priority and customer type) are set
            ' again from the new base price with their list's percentage and rounding. Returns how many
            ' prices changed; 1000000001 when the update failed.
            Const Desde As String = " FROM PRECIO PC INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PC.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PC.CODSUCURSAL LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = P.CODPROVEEDOR" & _
                " LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO LEFT JOIN TIPOLISTA TL ON TL.CODLISTA = PC.CODLISTA"
            Try
                ' The matching CODPRECIO ids are gathered first, so the main update and the
                ' related-price query both work from the same fixed list.
                Dim filas As DataTable = PP.Tabla("SELECT PC.CODPRECIO" & Desde & " WHERE PC.CODEMPRESA = " & EmpCodigo & " " & condiciones & " " & condicionMoneda & " " & condicionTipoCliente)
                ' When nothing matches, the result is 0 and no SQL is sent.
                If filas.Rows.Count = 0 Then Return 0
                Dim ids As New List(Of String)
                For Each r As DataRow In filas.Rows
                    ids.Add(CStr(r(0)))
                Next
                Dim lista As String = String.Join(", ", ids.ToArray)
                ' With price 200, porcentaje 10, importe 5 and decimales 0, the result is
                ' ROUND(200 * 110 / 100 + 5, 0) = 225; decimales passes through CInt(Val()), so
                ' non-numeric text gives 0.
                Dim sql As New System.Text.StringBuilder("UPDATE PRECIO SET PRECIOVENTA = ROUND(PRECIOVENTA * (100 + " & PP.N(porcentaje) & ") / 100 + " & PP.N(importe) & ", " & CInt(Val(decimales)) & _
                    "), CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODPRECIO IN (" & lista & ")" & vbCrLf)
                Dim cuantos As Long = ids.Count
                If afectarRelacionadas Then
                    ' BASE applies the same formula to the base price as it stands before any
                    ' update, so it equals what the first UPDATE will write. NOT IN keeps prices
                    ' already in the list from being set twice.
                    Dim rel As DataTable = PP.Tabla("SELECT PC.CODPRECIO, TD.PORCENTAJE, TD.REDONDEO, ROUND(B.PRECIOVENTA * (100 + " & PP.N(porcentaje) & ") / 100 + " & PP.N(importe) & ", " & CInt(Val(decimales)) & ") AS BASE" & _
                        Desde & " INNER JOIN TIPOLISTA TD ON TD.CODLISTA = PC.CODLISTA INNER JOIN PRECIO B ON B.CODLISTA = TD.CODLISTABASE AND B.CODPRODUCTO = PC.CODPRODUCTO AND B.CODSUCURSAL = PC.CODSUCURSAL" & _
                        " AND B.CODMONEDA = PC.CODMONEDA AND B.CODPRIORIDAD = PC.CODPRIORIDAD AND B.CODTIPOCLIENTE = PC.CODTIPOCLIENTE WHERE B.CODPRECIO IN (" & lista & ") AND PC.CODPRECIO NOT IN (" & lista & ")" & _
                        " AND PC.CODEMPRESA = " & EmpCodigo & " " & condicionesAfecta)
                    For Each r As DataRow In rel.Rows
                        ' With BASE 225, list PORCENTAJE 20 and REDONDEO 0, the price becomes 270.
                        ' AwayFromZero rounds 12.5 up to 13, and a REDONDEO outside 0 to 28 makes
                        ' Math.Round throw, which lands in the Catch.
                        sql.Append("UPDATE PRECIO SET PRECIOVENTA = " & PP.N(Math.Round(CDec(r("BASE")) * (100 + CDec(r("PORCENTAJE"))) / 100, CInt(r("REDONDEO")), MidpointRounding.AwayFromZero)) & _
                            ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODPRECIO = " & r("CODPRECIO") & vbCrLf)
                        cuantos += 1
                    Next
                End If
                ' All statements go to PP.Cambiar as one batch. The count returned is the number
                ' of prices targeted, not the rows the server reports as affected.
                If Not PP.Cambiar(sql.ToString) Then Return 1000000001
                Return cuantos
            Catch ex As Exception
                ' The message goes only to standard error, so callers can tell a failure only by
                ' comparing the result with 1000000001.
                Console.Error.WriteLine("actualizaPrecio: " & ex.Message)
                Return 1000000001
            End Try
        End Function
    End Class
End Namespace
