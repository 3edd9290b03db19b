Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Xml

Namespace Global.BD

    ''' <summary>
    ''' The way to the database. The connection string is the Conect key of Total.xml beside the
    ''' executable (configuration/Usuario/add key="Conect"); it is read again whenever the file
    ''' changes, so a server saved by Acceso's Ctrl+Alt+G is used from the next call on. Each query
    ''' takes its own connection from that one string (SqlClient pools them), so a reader that a
    ''' screen keeps open never blocks the lookups it makes while reading it.
    ''' </summary>
    Public Class ABD
        ''' <summary>The connection string, filled by Leer.</summary>
        Public Conect As String

        Private Shared cadena As String
        Private Shared leida As Date

        ''' <summary>Total.xml, joined the way the screens join their settings files.</summary>
        Public Shared ReadOnly Property Archivo() As String
            Get
                Return Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) & "\Total.xml"
            End Get
        End Property

        Public Sub Leer()
            Conect = CadenaConexion()
        End Sub

        Public Shared Function CadenaConexion() As String
            Dim f As New FileInfo(Archivo)
            If cadena Is Nothing OrElse f.LastWriteTime <> leida Then
                Dim doc As New XmlDocument
                doc.XmlResolver = Nothing
                doc.Load(f.FullName)
                cadena = doc.SelectSingleNode("//add[@key='Conect']").Attributes("value").Value
                leida = f.LastWriteTime
            End If
            Return cadena
        End Function

        ''' <summary>An open connection; the caller closes it with Cerrar.</summary>
        Public Function Abrir() As SqlConnection
            Return Conectar()
        End Function

        Public Sub Cerrar(ByVal cn As SqlConnection)
            If cn IsNot Nothing Then cn.Close()
        End Sub

        Public Shared Function Conectar() As SqlConnection
            Dim cn As New SqlConnection(CadenaConexion())
            cn.Open()
            Return cn
        End Function

        ''' <summary>The rows of a query in a DataSet whose table is named "Table".</summary>
        Public Shared Function Consulta(ByVal sql As String) As DataSet
            Dim ds As New DataSet
            Using cn As SqlConnection = Conectar()
                Dim da As New SqlDataAdapter(sql, cn)
                da.Fill(ds)
            End Using
            Return ds
        End Function

        ''' <summary>A reader that closes its connection when it is closed.</summary>
        Public Shared Function Lector(ByVal sql As String) As SqlDataReader
            Dim cn As SqlConnection = Conectar()
            Try
                Return New SqlCommand(sql, cn).ExecuteReader(CommandBehavior.CloseConnection)
            Catch
                cn.Close()
                Throw
            End Try
        End Function

        ''' <summary>Runs an INSERT, UPDATE or DELETE and returns the rows it touched.</summary>
        Public Shared Function Ejecutar(ByVal sql As String) As Integer
            Using cn As SqlConnection = Conectar()
                Return New SqlCommand(sql, cn).ExecuteNonQuery()
            End Using
        End Function
    End Class

End Namespace
