Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports BD

Namespace Global.Funcion

    ''' <summary>
    ''' The helpers every screen shares: the lookups and searches on the tables (Consultas.vb,
    ''' Buscadores.vb), the checks of typed codes (Validaciones.vb), and here colours, rounding and
    ''' the PDF export. The SQL is T-SQL text and runs through BD.ABD. Every member is Shared:
    ''' screens reach them through Principal.funcion or, importing Funcion.Funcion, by name alone.
    ''' </summary>
    Partial Public Class Funcion

        Private Shared ReadOnly cadenasCompartidas As New Global.Funcion.Cadenas

        ''' <summary>The string helpers, for calls written as funcion.Cadenas.Contiene(...).</summary>
        Public Shared ReadOnly Property Cadenas() As Global.Funcion.Cadenas
            Get
                Return cadenasCompartidas
            End Get
        End Property

#Region "Colores"
        ' A colour setting (CONFIGURACION.COLOR1..10) is the text of a Color, as Color.ToString
        ' writes it: "Color [A=255, R=0, G=0, B=128]" or "Color [Navy]". A bare name ("Navy"),
        ' "#000080" and "0,0,128" are read too; anything else is black.

        Public Shared Function ColorRed(ByVal color As Object) As Integer
            Return LeerColor(color).R
        End Function

        Public Shared Function ColorGreen(ByVal color As Object) As Integer
            Return LeerColor(color).G
        End Function

        Public Shared Function ColorBlue(ByVal color As Object) As Integer
            Return LeerColor(color).B
        End Function

        Private Shared Function LeerColor(ByVal valor As Object) As Color
            Dim s As String = Global.Funcion.Cadenas.AllTrim(valor)
            Try
                If s.Contains("R=") Then
                    Return Color.FromArgb(Parte(s, "R"), Parte(s, "G"), Parte(s, "B"))
                End If
                If s.StartsWith("#") Then Return ColorTranslator.FromHtml(s)
                Dim n() As String = s.Split(","c)
                If n.Length = 3 AndAlso IsNumeric(n(0)) AndAlso IsNumeric(n(1)) AndAlso IsNumeric(n(2)) Then
                    Return Color.FromArgb(CInt(n(0)), CInt(n(1)), CInt(n(2)))
                End If
                s = s.Replace("Color [", "").Replace("]", "").Trim
                If s <> "" Then
                    Dim c As Color = Color.FromName(s)
                    If c.IsKnownColor Then Return c
                End If
            Catch
            End Try
            Return Color.Black
        End Function

        Private Shared Function Parte(ByVal s As String, ByVal letra As String) As Integer
            Return CInt(Regex.Match(s, "\b" & letra & "=(\d+)").Groups(1).Value)
        End Function
#End Region

        ''' <summary>valor rounded to decimales places, halves away from zero: Ajuste(37.505, 2) = 37.51.</summary>
        Public Shared Function Ajuste(ByVal valor As Decimal, ByVal decimales As Integer) As Decimal
            Return Math.Round(valor, Math.Max(0, Math.Min(decimales, 28)), MidpointRounding.AwayFromZero)
        End Function

        ''' <summary>
        ''' Exports a report as PDF into the folder carpeta under the name archivo and returns the
        ''' file's path.
        ''' </summary>
        Public Shared Function ExportToPDF(ByVal reporte As Object, ByVal archivo As String, ByVal carpeta As String) As String
            Dim ruta As String = carpeta
            If ruta <> "" AndAlso Not ruta.EndsWith("\") AndAlso Not ruta.EndsWith("/") Then ruta &= "\"
            ruta &= archivo
            reporte.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, ruta)
            Return ruta
        End Function

#Region "Acceso a los datos"
        ' The first row of a query, or Nothing when it brings none. An SQL error is written to the
        ' error output and counts as no row, as a lookup that finds nothing.
        Private Shared Function Fila(ByVal sql As String) As Object()
            Try
                Using dr As SqlDataReader = ABD.Lector(sql)
                    If dr.Read Then
                        Dim v(dr.FieldCount - 1) As Object
                        dr.GetValues(v)
                        Return v
                    End If
                End Using
            Catch ex As SqlException
                Console.Error.WriteLine("Funcion: " & ex.Message & " [" & sql & "]")
            End Try
            Return Nothing
        End Function

        ' The first column of a row as a value: 0 for no row or NULL, 1/0 for a bit.
        Private Shared Function PrimerValor(ByVal v As Object()) As Object
            If v Is Nothing OrElse IsDBNull(v(0)) Then Return 0
            If TypeOf v(0) Is Boolean Then Return IIf(v(0), 1, 0)
            Return v(0)
        End Function

        ' The last column of a row as text without trailing spaces; "0" for no row or NULL. The
        ' last, so that a column expression like "'') AS NADA, ISNULL(X, 0" gives X. A number comes
        ' without thousands separators or trailing zeros, so that a whole one reads alike to Val, CDec
        ' and SQL. Alone in the row it is the column as SQL writes it as text, with a point ("1.1", as
        ' the screens read it with Val or TextoSQL); after "'') AS NADA," it is the value in the
        ' culture ("1,1", as they read it with CDec or into a Decimal).
        Private Shared Function Texto(ByVal v As Object()) As String
            If v Is Nothing Then Return "0"
            Dim x As Object = v(v.Length - 1)
            If IsDBNull(x) Then Return "0"
            If TypeOf x Is Boolean Then Return IIf(x, "1", "0")
            If TypeOf x Is TimeSpan Then Return Date.MinValue.Add(x).ToLongTimeString()
            If TypeOf x Is Decimal OrElse TypeOf x Is Double OrElse TypeOf x Is Single Then
                Return CDec(x).ToString("0.############################", If(v.Length = 1, Globalization.CultureInfo.InvariantCulture, Globalization.CultureInfo.CurrentCulture))
            End If
            Return CStr(x).TrimEnd
        End Function
#End Region

    End Class

End Namespace
