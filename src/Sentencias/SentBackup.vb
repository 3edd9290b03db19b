Imports System.IO
Imports System.IO.Compression

Namespace Global.SentBackup
    ''' <summary>
    ''' Copies of the database the program is connected to, made and put back by the server itself
    ''' (BACKUP / RESTORE DATABASE ... DISK). A copy is the file "&lt;base&gt;_yyyyMMdd_HHmmss.ONDABCK" in
    ''' the chosen folder; compressed (GZip) when asked, the uncompressed dump beside it (.bak) is
    ''' kept unless the temporary files are to be removed. Restaurar takes either kind of file.
    ''' Errors of the server come out as SqlException, which the screens report.
    ''' </summary>
    Public Class Backup
        Public Function Backup(ByVal Direccion As String, ByVal Comprimir As Boolean, ByVal EliminarTemporales As Boolean) As Boolean
            Dim base As String = NombreBase()
            Dim destino As String = Path.Combine(Direccion, base & "_" & Now.ToString("yyyyMMdd_HHmmss") & ".ONDABCK")
            Dim volcado As String = If(Comprimir, Path.ChangeExtension(destino, ".bak"), destino)
            BD.ABD.Ejecutar("BACKUP DATABASE " & base & " TO DISK = N'" & volcado.Replace("'", "''") & "' WITH INIT")
            If Comprimir Then
                Using origen As FileStream = File.OpenRead(volcado), salida As FileStream = File.Create(destino), gz As New GZipStream(salida, CompressionMode.Compress)
                    origen.CopyTo(gz)
                End Using
                If EliminarTemporales Then File.Delete(volcado)
            End If
            Return File.Exists(destino)
        End Function

        Public Function Restaurar(ByVal Direccion As String) As Boolean
            Dim archivo As String = Direccion
            Dim temporal As String = Nothing
            Dim cabecera(1) As Byte
            Using f As FileStream = File.OpenRead(Direccion)
                f.Read(cabecera, 0, 2)
            End Using
            If cabecera(0) = &H1F AndAlso cabecera(1) = &H8B Then
                temporal = Path.Combine(Path.GetTempPath(), Path.GetFileNameWithoutExtension(Direccion) & ".bak")
                Using gz As New GZipStream(File.OpenRead(Direccion), CompressionMode.Decompress), salida As FileStream = File.Create(temporal)
                    gz.CopyTo(salida)
                End Using
                archivo = temporal
            End If
            Try
                BD.ABD.Ejecutar("RESTORE DATABASE " & NombreBase() & " FROM DISK = N'" & archivo.Replace("'", "''") & "' WITH REPLACE")
                SqlClient.SqlConnection.ClearAllPools()
            Finally
                If temporal IsNot Nothing Then File.Delete(temporal)
            End Try
            Return True
        End Function

        Private Shared Function NombreBase() As String
            Using cn As SqlClient.SqlConnection = BD.ABD.Conectar()
                Return cn.Database
            End Using
        End Function
    End Class
End Namespace
