Imports System.Windows.Forms

Namespace Global.Funcion

    ''' <summary>
    ''' Checks run when a code box is left. Each returns the text for Principal.Mensaje, where "0"
    ''' means there is nothing to show.
    ''' </summary>
    Partial Public Class Funcion

        Private Const NoExiste As String = "Código no existe"

        ''' <summary>
        ''' The code box of a maintenance screen while a new record is typed (boton, its Grabar
        ''' button, enabled and not captioned "&amp;Grabar Mod."): a number already in tabla's numero
        ''' column is refused and the box gets the focus back. In any other mode nothing is checked.
        ''' </summary>
        Public Shared Function crear_validated_codigo(ByVal boton As Control, ByVal codigo As Control, ByVal descripcion As Control, ByVal campoCodigo As String, ByVal tabla As String, ByVal numero As String, ByVal empresa As Object) As String
            If Not boton.Enabled OrElse boton.Text = "&Grabar Mod." Then Return "0"
            Dim texto As String = codigo.Text.Trim
            If texto = "" Then Return "0"
            If Validar_Tabla_cod_string(campoCodigo, tabla, numero, texto.Replace("'", "''"), empresa) Then
                codigo.Focus()
                Return "El código " & texto & " ya existe"
            End If
            Return "0"
        End Function

        ''' <summary>
        ''' A code typed in a box that refers to another table: while boton is enabled the typed
        ''' number (tabla's numero column) gives the box's Tag (the codigo column) and the label's
        ''' text (the descripcion expression). An unknown number empties the box, leaves Tag 0 and
        ''' sends the focus back; an empty box gives Tag 0 and an empty label.
        ''' </summary>
        Public Shared Function validacion_codigo_tabla_dependiente(ByVal boton As Control, ByVal caja As Control, ByVal etiqueta As Control, ByVal codigo As String, ByVal tabla As String, ByVal descripcion As String, ByVal numero As String, ByVal empresa As Object) As String
            If Not boton.Enabled Then Return "0"
            etiqueta.Text = ""
            Dim texto As String = caja.Text.Trim.Replace("'", "''")
            If texto = "" Then
                caja.Tag = 0
                Return "0"
            End If
            Dim v As Object() = Fila("SELECT " & codigo & " FROM " & tabla & Donde(numero, texto) & " AND CODEMPRESA = " & empresa)
            caja.Tag = PrimerValor(v)
            If v Is Nothing Then
                caja.Text = ""
                caja.Focus()
                Return NoExiste
            End If
            etiqueta.Text = Descripcion_Tabla(descripcion, tabla, numero, texto, empresa)
            Return "0"
        End Function

        ''' <summary>
        ''' A bound of a report range: the label gets the description of the typed number, or
        ''' nothing when the box is empty or the number unknown (then reported); a description
        ''' of "0" counts as unknown, as everywhere.
        ''' </summary>
        Public Shared Function descripcion_rango(ByVal caja As Control, ByVal etiqueta As Control, ByVal numero As String, ByVal tabla As String, ByVal descripcion As String, ByVal empresa As Object) As String
            etiqueta.Text = ""
            Dim texto As String = caja.Text.Trim.Replace("'", "''")
            If texto = "" Then Return "0"
            Dim d As String = Descripcion_Tabla(descripcion, tabla, numero, texto, empresa)
            If d = "0" Then Return NoExiste
            etiqueta.Text = d
            Return "0"
        End Function

        ''' <summary>
        ''' A report range typed in two boxes must not run backwards: numbers compare as numbers,
        ''' other text as text. An empty bound is not checked.
        ''' </summary>
        Public Shared Function validacion_rango_informe(ByVal desde As Control, ByVal hasta As Control) As String
            Dim d As String = desde.Text.Trim, h As String = hasta.Text.Trim
            If d = "" OrElse h = "" Then Return "0"
            Dim alreves As Boolean
            If IsNumeric(d) AndAlso IsNumeric(h) Then
                alreves = CDec(d) > CDec(h)
            Else
                alreves = String.Compare(d, h, StringComparison.OrdinalIgnoreCase) > 0
            End If
            If alreves Then
                hasta.Focus()
                Return "El valor final del rango debe ser mayor o igual al inicial"
            End If
            Return "0"
        End Function

        ''' <summary>
        ''' Adds to condiciones the range typed in desde and hasta on campo: " AND campo BETWEEN
        ''' .. AND ..", or only the bound given; nothing when both are empty. With tipo 0 the codes
        ''' are compared as text padded with zeros to largo characters, so that "9" comes before
        ''' "10"; with any other tipo they are compared as typed.
        ''' </summary>
        Public Shared Function armar_condiciones_informe(ByVal condiciones As String, ByVal campo As String, ByVal desde As Control, ByVal hasta As Control, ByVal largo As Integer, ByVal tipo As Integer) As String
            Dim d As String = desde.Text.Trim.Replace("'", "''"), h As String = hasta.Text.Trim.Replace("'", "''")
            If d = "" AndAlso h = "" Then Return condiciones
            If tipo = 0 AndAlso largo > 0 Then
                Dim ceros As New String("0"c, largo)
                campo = "RIGHT('" & ceros & "' + LTRIM(RTRIM(" & campo & ")), " & largo & ")"
                If d <> "" Then d = Right(ceros & d, largo)
                If h <> "" Then h = Right(ceros & h, largo)
            End If
            If d <> "" AndAlso h <> "" Then Return condiciones & " AND " & campo & " BETWEEN '" & d & "' AND '" & h & "' "
            If d <> "" Then Return condiciones & " AND " & campo & " >= '" & d & "' "
            Return condiciones & " AND " & campo & " <= '" & h & "' "
        End Function

    End Class

End Namespace
