Imports System.Data.SqlClient
Imports System.Globalization

Namespace Global.SentProductoPrecio

    ''' <summary>
    ''' What the data classes of products, prices, costs and promotions share: a query read into a
    ''' table, a change that says whether it worked, and values written as T-SQL literals.
    ''' </summary>
    Friend Module PP

        Function Tabla(ByVal sql As String, Optional ByVal nombre As String = "Table") As DataTable
            Dim t As DataTable = BD.ABD.Consulta(sql).Tables(0)
            t.TableName = nombre
            Return t
        End Function

        ''' <summary>Runs the statements in one batch; False (written to the error output) when SQL refuses them.</summary>
        Function Cambiar(ByVal sql As String) As Boolean
            Try
                BD.ABD.Ejecutar(sql)
                Return True
            Catch ex As SqlException
                Console.Error.WriteLine("SentProductoPrecio: " & ex.Message & " [" & sql & "]")
                Return False
            End Try
        End Function

        Function Valor(ByVal sql As String) As Object
            Dim t As DataTable = BD.ABD.Consulta(sql).Tables(0)
            If t.Rows.Count = 0 OrElse IsDBNull(t.Rows(0)(0)) Then Return 0
            Return t.Rows(0)(0)
        End Function

        ''' <summary>The next key of a table: MAX + 1.</summary>
        Function Siguiente(ByVal tabla As String, ByVal codigo As String) As Long
            Return CLng(Valor("SELECT ISNULL(MAX(" & codigo & "), 0) + 1 FROM " & tabla)) 
        End Function

        ''' <summary>Text as a literal: 'D''Alessandro'.</summary>
        Function Q(ByVal v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return "''"
            Return "'" & CStr(v).Trim.Replace("'", "''") & "'"
        End Function

        ''' <summary>A number given in SQL form (TxtMonedaBase, a Decimal, a Tag): "1500.5"; 0 when empty.</summary>
        Function N(ByVal v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return "0"
            If TypeOf v Is String Then
                Dim d As Decimal
                If Not Decimal.TryParse(CStr(v).Trim, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return NT(v)
                Return d.ToString(CultureInfo.InvariantCulture)
            End If
            If TypeOf v Is Boolean Then Return IIf(v, "1", "0")
            Return Convert.ToDecimal(v).ToString(CultureInfo.InvariantCulture)
        End Function

        ''' <summary>A number written in the current culture (a box's Text, CStr of a Decimal): "1.500,5"; 0 when empty.</summary>
        Function NT(ByVal v As Object) As String
            Dim d As Decimal
            If v Is Nothing OrElse IsDBNull(v) Then Return "0"
            Decimal.TryParse(CStr(v), NumberStyles.Number, CultureInfo.CurrentCulture, d)
            Return d.ToString(CultureInfo.InvariantCulture)
        End Function

        ''' <summary>A date typed day first ("25/12/2024", or the culture's short date) as CONVERT(DATETIME, …, 103); NULL when empty or not a date.</summary>
        Function F(ByVal v As Object) As String
            Dim d As Date
            If Not EsFecha(v, d) Then Return "NULL"
            Return "CONVERT(DATETIME, '" & d.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & "', 103)"
        End Function

        Function EsFecha(ByVal v As Object, ByRef d As Date) As Boolean
            If v Is Nothing OrElse IsDBNull(v) Then Return False
            If TypeOf v Is Date Then d = v : Return True
            Dim t As String = CStr(v).Trim
            Return Date.TryParseExact(t, New String() {"d/M/yyyy", "d/M/yyyy H:mm:ss", "d/M/yy"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) _
                OrElse Date.TryParse(t, CultureInfo.CurrentCulture, DateTimeStyles.None, d)
        End Function

        ''' <summary>A file's bytes as a binary literal (0x…); NULL when there is no such file.</summary>
        Function Imagen(ByVal archivo As String) As String
            If archivo Is Nothing OrElse archivo = "" OrElse Not IO.File.Exists(archivo) Then Return "NULL"
            Return "0x" & BitConverter.ToString(IO.File.ReadAllBytes(archivo)).Replace("-", "")
        End Function

    End Module

End Namespace
