Imports SentProductoPrecio
Namespace Global.SentCompras
    ''' <summary>
    ''' Purchase lookups plus scanned documents: loading them, assigning one to a purchase and
    ''' deleting one.
    ''' </summary>
    Public Class Compras
        ''' <summary>
        ''' COSTOUNITARIO is COSTOBRUTO divided by COHEFICIENTE (1 + IVA/100), rounded to 5
        ''' decimals. The INNER JOIN drops lines whose product is gone, and a missing currency,
        ''' line, due date or lot comes back as 0 or ''.
        ''' </summary>
        Public Function DsRecorrerDetalle(ByVal CODCOMPRA As Long, ByVal p2 As Integer) As DataTable
            ' A purchase's lines as a return takes them: COSTOBRUTO includes the line's IVA (%),
            ' COSTOUNITARIO is without it.
            Return BD.ABD.Consulta("SELECT D.CODCOMPRA, D.LINEA, D.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, ISNULL(P.CODMONEDA, 0) AS CODMONEDA, ISNULL(P.CODLINEA, 0) AS CODLINEA," & _
                " D.CANTIDADCOMPRA, D.COSTOBRUTO, ROUND(D.COSTOBRUTO / (1 + D.IVA / 100), 5) AS COSTOUNITARIO, D.IVA, 1 + D.IVA / 100 AS COHEFICIENTE, P.COSTOPROMEDIO," & _
                " ISNULL(CONVERT(VARCHAR(10), D.FECHAVCTO, 103), '') AS FECHAVCTO, ISNULL(D.LOTE, '') AS LOTE FROM COMPRASDETALLE D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO" & _
                " WHERE D.CODCOMPRA = " & CODCOMPRA & " ORDER BY D.LINEA").Tables(0)
        End Function
        ''' <summary>
        ''' Returns names and codes only; DsRecorrerImagen_Asignar_IMAGEN returns the IMAGEN bytes
        ''' for one code.
        ''' </summary>
        Public Function DsRecorrerImagen_Asignar(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long) As DataTable
            ' The scanned documents not yet assigned to a purchase (COD, their code).
            Return BD.ABD.Consulta("SELECT D.CODIMAGEN AS COD, D.NOMBRE FROM MOVIIMAGENDET D WHERE D.CODEMPRESA = " & EmpCodigo & _
                " AND NOT EXISTS (SELECT 1 FROM MOVIIMAGENMOVI M WHERE M.CODIMAGEN = D.CODIMAGEN) ORDER BY D.CODIMAGEN").Tables(0)
        End Function
        Public Function DsRecorrerImagen_Asignar_IMAGEN(ByVal COD As String) As DataTable
            ' Filtered by code only; Val of an empty string gives 0.
            Return BD.ABD.Consulta("SELECT CODIMAGEN, NOMBRE, IMAGEN FROM MOVIIMAGENDET WHERE CODIMAGEN = " & Val(COD)).Tables(0)
        End Function
        ''' <summary>
        ''' A code of 0 returns False at once. The assignment is deleted before the document, and
        ''' AUDITORIA is written only after Planilla.Lote succeeds, with its text cut to 255
        ''' characters by Left.
        ''' </summary>
        Public Function EliminarDigitalizacion_NUEVO(ByVal COD As String, ByVal _nombre As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal SucCodigo As Long) As Boolean
            ' Deletes the scanned document (and its assignment), recorded in AUDITORIA by its name.
            If Val(COD) = 0 OrElse Not SentOTTelecel.Planilla.Lote("DELETE FROM MOVIIMAGENMOVI WHERE CODIMAGEN = " & Val(COD), "DELETE FROM MOVIIMAGENDET WHERE CODIMAGEN = " & Val(COD) & " AND CODEMPRESA = " & EmpCodigo) Then Return False
            Call New SentAuditoria.Auditoria().Insertar(UsuCodigo, "DIGITALIZACION", "ELIMINAR", Left("Imagen " & _nombre, 255), SucCodigo, EmpCodigo)
            Return True
        End Function
        ''' <summary>
        ''' Saving in RawFormat fails for a picture drawn in memory, which has no encoder for its
        ''' format. SetLength(0) discards any bytes written before the failure, so the PNG starts
        ''' clean.
        ''' </summary>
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
            ' Codes are taken once and raised only for rows actually queued, so a skipped name
            ' uses no code.
            Dim cod As Long = PP.Siguiente("MOVIIMAGENDET", "CODIMAGEN")
            For Each r As DataRow In dtImagen.Rows
                If CStr(PP.Valor("SELECT COUNT(*) FROM MOVIIMAGENDET WHERE NOMBRE = " & PP.Q(r("Nombre")) & " AND CODEMPRESA = " & EmpCodigo)) <> "0" Then Continue For
                Dim bytes() As Byte = r("Imagen")
                ' The bytes become a hex literal after 0x (bytes 1 and 171 give 0x01AB), with one
                ' INSERT per line.
                sql.Append("INSERT INTO MOVIIMAGENDET (CODIMAGEN, NOMBRE, IMAGEN, FECHACREACION, FECHAMODIFICACION, CODSUCURSAL, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & PP.Q(r("Nombre")) & ", 0x" & _
                    BitConverter.ToString(bytes).Replace("-", "") & ", " & PP.F(r("FechaCreacion")) & ", " & PP.F(r("FechaModificacion")) & ", " & SucCodigo & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")" & vbCrLf)
                cod += 1
            Next
            ' With no new picture there is no database call and the result is True; otherwise
            ' every INSERT goes in one PP.Cambiar call.
            Return sql.Length = 0 OrElse PP.Cambiar(sql.ToString)
        End Function
        Public Function insertarDigitalizacionFact_Nuevo(ByVal p1 As Object, ByVal COD As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal SucCodigo As Long) As Boolean
            ' Assigns the scanned document COD to the purchase p1 (once).
            If Val(COD) = 0 OrElse Val(p1) = 0 Then Return False
            ' INSERT ... SELECT adds nothing when the document doesn't exist or already has an
            ' assignment, so the call is True only when a row was inserted.
            Return BD.ABD.Ejecutar("INSERT INTO MOVIIMAGENMOVI (CODIMAGEN, CODCOMPRA, CODSUCURSAL, CODUSUARIO, FECGRA, CODEMPRESA) SELECT CODIMAGEN, " & Val(p1) & ", " & SucCodigo & ", " & UsuCodigo & _
                ", GETDATE(), " & EmpCodigo & " FROM MOVIIMAGENDET WHERE CODIMAGEN = " & Val(COD) & " AND NOT EXISTS (SELECT 1 FROM MOVIIMAGENMOVI WHERE CODIMAGEN = " & Val(COD) & ")") > 0
        End Function
    End Class
End Namespace
