Imports SentProductoPrecio
Namespace Global.SentCompras
    Public Class Compras
        Public Function DsRecorrerDetalle(ByVal CODCOMPRA As Long, ByVal p2 As Integer) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerImagen_Asignar(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerImagen_Asignar_IMAGEN(ByVal COD As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function EliminarDigitalizacion_NUEVO(ByVal COD As String, ByVal _nombre As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal SucCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ImageToByteArray(ByVal image As Image) As Byte()
            ' The picture in its own format (PNG when it has none, as a picture drawn in memory).
            Using ms As New IO.MemoryStream
                Try
                    image.Save(ms, image.RawFormat)
                Catch ex As Exception
                    ms.SetLength(0)
                    image.Save(ms, Drawing.Imaging.ImageFormat.Png)
                End Try
                Return ms.ToArray
            End Using
        End Function
        Public Function insertarDigitalizacion(ByVal dtImagen As DataTable, ByVal SucCodigo As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Each picture (Nombre, Imagen, FechaCreacion, FechaModificacion) becomes an unassigned scanned
            ' document; a name the company already has is not loaded twice.
            Dim sql As New System.Text.StringBuilder
            Dim cod As Long = PP.Siguiente("MOVIIMAGENDET", "CODIMAGEN")
            For Each r As DataRow In dtImagen.Rows
                If CStr(PP.Valor("SELECT COUNT(*) FROM MOVIIMAGENDET WHERE NOMBRE = " & PP.Q(r("Nombre")) & " AND CODEMPRESA = " & EmpCodigo)) <> "0" Then Continue For
                Dim bytes() As Byte = r("Imagen")
                sql.Append("INSERT INTO MOVIIMAGENDET (CODIMAGEN, NOMBRE, IMAGEN, FECHACREACION, FECHAMODIFICACION, CODSUCURSAL, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & PP.Q(r("Nombre")) & ", 0x" & _
                    BitConverter.ToString(bytes).Replace("-", "") & ", " & PP.F(r("FechaCreacion")) & ", " & PP.F(r("FechaModificacion")) & ", " & SucCodigo & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")" & vbCrLf)
                cod += 1
            Next
            Return sql.Length = 0 OrElse PP.Cambiar(sql.ToString)
        End Function
        Public Function insertarDigitalizacionFact_Nuevo(ByVal p1 As Object, ByVal COD As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal SucCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
