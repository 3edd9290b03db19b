' Handles the card-range panel of the transfer form. The accept handler checks the first and last
' number the user typed against the ranges already in detTarjeta and against CantidadAux, then
' asks the database through SentTransferencias how many cards exist in that range. GenerarTarjetas
' recomputes the last number from that count, checks the range again with the validated query, and
' appends or updates a row in detTarjeta shown in dgTarjeta. Form fields carry state between the
' steps: contador holds the database count, EstadoDetalle2 and Linea_2 choose between appending
' and editing, and dr is the shared reader.
Imports SentTransferencias.Transferencias
Imports System.Data.SqlClient
Imports BD.Funcion

Partial Public Class Transferencias
    Inherits System.Windows.Forms.Form

#Region " Codigo generado por el Diseñador de Windows Forms "

#End Region

    Private Sub cmdAceptarTarjeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarTarjeta.Click

        ' An empty TxtMoneda3 is set to 0 first, so it holds a number even when the handler leaves
        ' early below.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        ' Both bounds blank means the user is closing the panel. It takes the same steps as
        ' cmdCancelarTarjeta_Click, and nothing is checked or saved.
        If TextBox9.Text.Trim.Length = 0 And TextBox20.Text.Trim.Length = 0 Then
            Call HabilitarPaneles()
            Panel1.Visible = False
            TextBox6.Focus()
            Call CapturarRangos()
            Exit Sub
        End If

        ' The checks run in this order and each stops at the first failure, focusing the box at
        ' fault. Both numbers must be present, have at least 11 characters and be the same length,
        ' so the later string comparisons of the two bounds order them as numbers.
        If TextBox9.Text.Trim.Length = 0 Then
            Call Mensajes("Ingrese el Primer Número")
            TextBox9.Focus()
            Exit Sub
        End If

        If TextBox20.Text.Trim.Length = 0 Then
            Call Mensajes("Ingrese el Último Número")
            TextBox20.Focus()
            Exit Sub
        End If

        If TextBox9.Text.Trim.Length < 11 Then
            Call Mensajes("El Primer Número debe tener al menos 11 Digitos")
            TextBox9.Focus()
            Exit Sub
        End If

        If TextBox20.Text.Trim.Length < 11 Then
            Call Mensajes("El Último Número debe tener al menos 11 Digitos")
            TextBox20.Focus()
            Exit Sub
        End If

        If TextBox9.Text.Trim.Length <> TextBox20.Text.Trim.Length Then
            Call Mensajes("Los Numeros deben tener la misma Longitud")
            TextBox9.Focus()
            Exit Sub
        End If

        Try
            ' The length checks above guarantee at least 11 characters, so Length - 4 is never
            ' negative and the form fields receive the last four characters, e.g. "12345678901"
            ' gives "8901".
            CuatroPrimero = TextBox9.Text.Trim.Substring(TextBox9.Text.Trim.Length - 4)
            CuatroUltimo = TextBox20.Text.Trim.Substring(TextBox20.Text.Trim.Length - 4)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        ' Only the last four characters are tested as numeric here; the rest of each number is not
        ' checked by this handler.
        If Not IsNumeric(CuatroPrimero) Then
            Call Mensajes("Los Cuatro Últimos digitos del Primer Número no es válido")
            TextBox9.Focus()
            Exit Sub
        End If

        If Not IsNumeric(CuatroUltimo) Then
            Call Mensajes("Los Cuatro Últimos digitos del Último Número no es válido")
            TextBox20.Focus()
            Exit Sub
        End If

        ' Val compares the whole numbers as values, so leading zeros do not matter: "00000001000"
        ' against "00000000999" compares 1000 with 999.
        If Val(TextBox9.Text.Trim) > Val(TextBox20.Text.Trim) Then
            Call Mensajes("El Primer Número debe ser menor al Último Número")
            TextBox9.Focus()
            Exit Sub
        End If

        Dim contador As Decimal
        Dim Contador2 As Decimal

        contador = Val(CuatroUltimo.Trim) - Val(CuatroPrimero.Trim) + 1
        Dim acu As Decimal

        '//Verificamos que el rango ingresado no este dentro de otro ya existente.
        For i As Long = 0 To detTarjeta.Rows.Count - 1
            ' Two ranges overlap when the new first is not above an existing last and the new last
            ' is not below an existing first. Example: existing 1000-1019, new 1010-1030 is
            ' rejected. The comparison is on strings, so it follows numeric order only for codes
            ' of equal length. It applies only outside edit mode and only to rows of the same
            ' product.
            If ((TextBox9.Text.Trim <= detTarjeta.Rows(i).Item("HastaCodigo")) And (TextBox20.Text.Trim >= detTarjeta.Rows(i).Item("DesdeCodigo"))) And (EstadoDetalle2 = 0) And (detTarjeta.Rows(i).Item("CodProducto") = TextBox6.Tag) Then
                Call Mensajes("El Rango ingresado no es válido...")
                TextBox9.Focus()
                Exit Sub
            End If
        Next i

        '//Verificamos que la cantidad de tarjetas ya ingresadas de determinado producto no supere a la cantidad de la FC
        For i As Long = 0 To detTarjeta.Rows.Count - 1
            ' Adds up Cantidad of every row of this product. The column holds strings, so the sum
            ' relies on VB's implicit conversion to Decimal.
            If detTarjeta.Rows(i).Item("CodProducto") = TextBox6.Tag Then
                acu = acu + detTarjeta.Rows(i).Item("Cantidad")
            End If
        Next i

        If IsDBNull(acu) Then
            acu = 0
        End If

        Contador2 = acu + (Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim) + 1)
        ' Example: 30 cards already loaded for the product plus a range 1000..1019 (20 cards)
        ' gives 50. With CantidadAux at 40 the range is refused and both boxes are cleared. Edit
        ' mode skips this limit.
        If (acu + (Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim) + 1)) > CantidadAux And EstadoDetalle2 = 0 Then
            Call Mensajes("El rango no corresponde a la cantidad ingresada...Verifique!!!")
            TextBox9.Text = ""
            TextBox20.Text = ""
            TextBox9.Focus()
            Exit Sub
        End If

        Dim dtBackup As New DataTable
        If detTarjeta.Rows.Count > 0 Then
            dtBackup = detTarjeta.Copy
        Else
        End If

        ' CargarTarjetas returns "0" on success, otherwise the message to show. On failure it is
        ' called again to get that text, which queries the database a second time.
        If CargarTarjetas(TextBox6.Tag, TextBox9.Text.Trim, TextBox20.Text.Trim, Convert.ToInt64(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim) + 1), TextBox1.Tag) <> "0" Then
            MsgBox(CargarTarjetas(TextBox6.Tag, TextBox9.Text.Trim, TextBox20.Text.Trim, Convert.ToInt64(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim) + 1), TextBox1.Tag), MsgBoxStyle.Critical, "Tarjetas")
        Else
            ' On success the boxes are cleared for the next range while the panel stays open. On
            ' failure detTarjeta may already hold what GenerarTarjetas wrote before the error.
            If GenerarTarjetas() Then
                MsgBox("Generación de Códigos de Tarjetas Finalizada Exitosamente....", MsgBoxStyle.Information, "Tarjetas")
                TextBox9.Text = ""
                TextBox20.Text = ""
                TextBox9.Focus()
            Else
                MsgBox("Ha ocurrido un error durante la generación...", MsgBoxStyle.Exclamation, "Tarjetas")
            End If
        End If

    End Sub

    Private Function GenerarTarjetas() As Boolean
        Try
            Dim codigo As String

            ' The table is only built when it has no rows, because MakeTableTarjeta replaces
            ' detTarjeta with a new empty table.
            If detTarjeta.Rows.Count = 0 Then
                Call MakeTableTarjeta()
            Else
            End If

            codigo = ""
            Dim numeroDesde As Long = CLng(Val(TextBox9.Text.Trim))
            ' contador here is the form field set by CargarTarjetas from the database CANTIDAD, so
            ' the last number is rewritten as first + count - 1, padded with zeros to the first
            ' number's length. Example: "00000001000" with a count of 20 becomes "00000001019".
            ' numeroHasta is read after this rewrite.
            TextBox20.Text = CStr(Val(TextBox9.Text) + (contador - 1)).PadLeft(TextBox9.Text.Trim.Length, "0"c)
            Dim numeroHasta As Long = CLng(Val(TextBox20.Text.Trim))

            ' Queries again with the adjusted range, which sets contador once more. On failure it
            ' shows the text and returns False without touching detTarjeta.
            If CargarTarjetasValidadas(TextBox6.Tag, TextBox9.Text.Trim, TextBox20.Text.Trim, Convert.ToInt64(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim) + 1), TextBox1.Tag) <> "0" Then
                MsgBox(CargarTarjetasValidadas(TextBox6.Tag, TextBox9.Text.Trim, TextBox20.Text.Trim, Convert.ToInt64(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim) + 1), TextBox1.Tag), MsgBoxStyle.Critical, "Tarjetas")
                Return False
            Else
            End If

            ' EstadoDetalle2 = 2 means a row is being edited: Linea_2 is its 1-based line, hence
            ' the - 1. Both are reset to 0 at the end, so the next accept appends.
            If EstadoDetalle2 = 2 Then
                Dim i As Long
                codigo = ""
                ' CLng drops leading zeros, and this loop puts them back up to the first number's
                ' length. Example: "00000001000" gives 1000, seven zeros are prepended, and the
                ' result is "00000001000" again. The same padding is done for the last number
                ' below.
                If CStr(numeroDesde).Trim.Length <> TextBox9.Text.Trim.Length Then
                    For i = 1 To TextBox9.Text.Trim.Length - CStr(numeroDesde).Trim.Length
                        codigo = codigo & "0"
                    Next i
                End If

                codigo = codigo.Trim & CStr(numeroDesde).Trim
                detTarjeta.Rows(Linea_2 - 1)("CodProducto") = TextBox9.Tag
                detTarjeta.Rows(Linea_2 - 1)("NumTpy") = TextBox9.Text
                ' Cantidad stores contador, the count returned by the validated query, not the
                ' size typed by the user.
                detTarjeta.Rows(Linea_2 - 1)("Cantidad") = contador
                detTarjeta.Rows(Linea_2 - 1)("CantidadTotal") = CantidadAux
                detTarjeta.Rows(Linea_2 - 1)("DesdeCodigo") = codigo.Trim
                codigo = ""
                If CStr(numeroHasta).Trim.Length <> TextBox9.Text.Trim.Length Then
                    For i = 1 To TextBox9.Text.Trim.Length - CStr(numeroHasta).Trim.Length
                        codigo = codigo & "0"
                    Next i
                End If

                codigo = codigo.Trim & CStr(numeroHasta).Trim
                detTarjeta.Rows(Linea_2 - 1)("HastaCodigo") = codigo.Trim
                ' These two columns receive the whole trimmed numbers, not just four digits.
                detTarjeta.Rows(Linea_2 - 1)("CuatroPrimero") = TextBox9.Text.Trim
                detTarjeta.Rows(Linea_2 - 1)("CuatroUltimo") = TextBox20.Text.Trim
                detTarjeta.Rows(Linea_2 - 1)("Anteriores") = 1
                detTarjeta.Rows(Linea_2 - 1)("Despues") = 1
                Linea_2 = 0
                EstadoDetalle2 = 0

            Else

                Dim fila As Integer
                Dim i As Long

                ' Lin is the next 1-based line. The new row is added at the end, so index fila - 1
                ' reaches it.
                fila = detTarjeta.Rows.Count + 1
                codigo = ""
                Dim dr5 As DataRow
                dr5 = detTarjeta.NewRow
                dr5("Lin") = fila
                detTarjeta.Rows.Add(dr5)
                detTarjeta.Rows(fila - 1)("CodProducto") = TextBox6.Tag
                If CStr(numeroDesde).Trim.Length <> TextBox9.Text.Trim.Length Then
                    For i = 1 To TextBox9.Text.Trim.Length - CStr(numeroDesde).Trim.Length
                        codigo = codigo & "0"
                    Next i
                End If

                codigo = codigo.Trim & CStr(numeroDesde).Trim
                detTarjeta.Rows(fila - 1)("NumTpy") = TextBox9.Text.Trim
                detTarjeta.Rows(fila - 1)("Cantidad") = contador
                detTarjeta.Rows(fila - 1)("CantidadTotal") = CantidadAux
                detTarjeta.Rows(fila - 1)("DesdeCodigo") = codigo.Trim
                codigo = ""
                If CStr(numeroHasta).Trim.Length <> TextBox9.Text.Trim.Length Then
                    For i = 1 To TextBox9.Text.Trim.Length - CStr(numeroHasta).Trim.Length
                        codigo = codigo & "0"
                    Next i
                End If

                codigo = codigo.Trim & CStr(numeroHasta).Trim
                detTarjeta.Rows(fila - 1)("HastaCodigo") = codigo.Trim
                detTarjeta.Rows(fila - 1)("CuatroPrimero") = TextBox9.Text.Trim
                detTarjeta.Rows(fila - 1)("CuatroUltimo") = TextBox20.Text.Trim
                detTarjeta.Rows(fila - 1)("Anteriores") = 1
                detTarjeta.Rows(fila - 1)("Despues") = 1

            End If

            ' The grid is rebound and restyled after every generation, and then the first cell of
            ' the last row is selected. In append mode that row is the one just added.
            dgTarjeta.DataSource = detTarjeta
            Call MakeStyleTarjeta()

            Dim numeroFila As Integer
            numeroFila = detTarjeta.Rows.Count - 1
            Dim celda As DataGridCell

            '// Creo la nueva celda. Primera Columna de la fila indicada.
            celda = New DataGridCell(numeroFila, 0)
            dgTarjeta.CurrentCell = celda 'Activa la celda

            Return True
        Catch ex As Exception
            ' Any exception ends in False, and the caller shows a general error message. Changes
            ' already made to detTarjeta are not undone.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Asks the database for the cards in the range and returns "0" on success or a message for the
    ''' user. When TextBox6.Tag is 0 it leaves with Nothing, which VB compares as an empty string,
    ''' so the caller treats it as a failure. The query gets the product code, the trimmed bounds,
    ''' TextBox1.Tag and a fixed 1.
    ''' </summary>
    Private Function CargarTarjetas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String

        Dim dtBackup As New DataTable
        If TextBox6.Tag = 0 Then
            Exit Function
        End If

        If detTpy.Rows.Count > 0 Then
            dtBackup = detTpy.Copy
        Else
            ' detTpy is only built when it has no rows, since MakeTableTpy replaces it.
            Call MakeTableTpy()
        End If

        ' dr is a form-level reader. The empty case closes it here; every other exit closes it in
        ' Finally, which also runs when Return is inside Try.
        dr = SentTransferencias.CargarTarjetas(codigo, desde.Trim, hasta.Trim, TextBox1.Tag, 1)
        If Not dr.HasRows Then
            dr.Close()
            Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        End If

        Try
            Do While dr.Read
                ' After the loop contador holds the CANTIDAD of the last row read. GenerarTarjetas
                ' later uses this form field to work out the last card number. A count of 0 is
                ' reported as no cards in the range.
                contador = dr.Item("CANTIDAD")
            Loop

            If contador = 0 Then
                Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
            Else
            End If
        Catch ex As Exception
            Return "Ha ocurrido un error durante la Transferencia de Tpy´s"
        Finally
            dr.Close()
        End Try

        Call MakeStyleTpy()
        ' The grid is bound only when detTpy already has rows; this function adds no rows itself,
        ' so an empty table leaves dgTpy unbound.
        If detTpy.Rows.Count > 0 Then

            dgTpy.DataSource = detTpy
            Dim numeroFila As Integer
            numeroFila = detTpy.Rows.Count - 1
            Dim celda As DataGridCell

            '// Creo la nueva celda. Primera Columna de la fila indicada.
            celda = New DataGridCell(numeroFila, 0)
        Else
            dgTpy.DataSource = Nothing
        End If

        Return "0"

    End Function

    ''' <summary>
    ''' Same flow and return convention as CargarTarjetas, but with the validated query, which takes
    ''' no trailing constant. It also overwrites contador, so the last call made decides the count
    ''' that GenerarTarjetas stores.
    ''' </summary>
    Private Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String

        Dim dtBackup As New DataTable
        If TextBox6.Tag = 0 Then
            Exit Function
        End If

        If detTpy.Rows.Count > 0 Then
            dtBackup = detTpy.Copy
        Else
            Call MakeTableTpy()
        End If

        dr = SentTransferencias.CargarTarjetasValidadas(codigo, desde.Trim, hasta.Trim, TextBox1.Tag)
        If Not dr.HasRows Then
            dr.Close()
            Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        End If

        Try
            Do While dr.Read
                contador = dr.Item("CANTIDAD")
            Loop

            If contador = 0 Then
                Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
            Else
            End If
        Catch ex As Exception
            Return "Ha ocurrido un error durante la Transferencia de Tpy´s"
        Finally
            dr.Close()
        End Try

        Call MakeStyleTpy()
        If detTpy.Rows.Count > 0 Then

            dgTpy.DataSource = detTpy
            Dim numeroFila As Integer
            numeroFila = detTpy.Rows.Count - 1
            Dim celda As DataGridCell

            '// Creo la nueva celda. Primera Columna de la fila indicada.
            celda = New DataGridCell(numeroFila, 0)
        Else
            dgTpy.DataSource = Nothing
        End If

        Return "0"

    End Function

    ''' <summary>
    ''' Appends one row to detTpy from the form fields CodTpy, CodProducto, NumTpy and cantidad,
    ''' with Lin set to the next 1-based line. The columns must already exist through MakeTableTpy.
    ''' Errors are shown to the user rather than raised.
    ''' </summary>
    Private Sub MakeDatasetTpy()
        Try
            Dim fila As Integer
            fila = detTpy.Rows.Count + 1
            Dim dr3 As DataRow
            dr3 = detTpy.NewRow
            detTpy.Rows.Add(dr3)
            detTpy.Rows(fila - 1)("Lin") = fila
            detTpy.Rows(fila - 1)("CodTpy") = CodTpy
            detTpy.Rows(fila - 1)("CodProducto") = CodProducto
            detTpy.Rows(fila - 1)("NumTpy") = NumTpy
            detTpy.Rows(fila - 1)("Cantidad") = cantidad
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new empty detTarjeta. The table name "Tarjeta" must match the MappingName in
    ''' MakeStyleTarjeta or the grid style does not apply. Quantities are stored as strings.
    ''' </summary>
    Private Function MakeTableTarjeta()
        detTarjeta = New DataTable("Tarjeta")
        Dim workCol1 As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim workCol2 As DataColumn = New DataColumn("CodProducto", GetType(String))
        Dim workCol3 As DataColumn = New DataColumn("NumTpy", GetType(String))
        Dim workCol4 As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim workCol22 As DataColumn = New DataColumn("CantidadTotal", GetType(String))
        Dim workCol5 As DataColumn = New DataColumn("DesdeCodigo", GetType(String))
        Dim workCol6 As DataColumn = New DataColumn("HastaCodigo", GetType(String))
        Dim workCol7 As DataColumn = New DataColumn("CuatroPrimero", GetType(String))
        Dim workCol8 As DataColumn = New DataColumn("CuatroUltimo", GetType(String))
        Dim workCol9 As DataColumn = New DataColumn("Anteriores", GetType(String))
        Dim workCol10 As DataColumn = New DataColumn("Despues", GetType(String))

        detTarjeta.Columns.Add(workCol1)
        detTarjeta.Columns.Add(workCol2)
        detTarjeta.Columns.Add(workCol3)
        detTarjeta.Columns.Add(workCol4)
        detTarjeta.Columns.Add(workCol22)
        detTarjeta.Columns.Add(workCol5)
        detTarjeta.Columns.Add(workCol6)
        detTarjeta.Columns.Add(workCol7)
        detTarjeta.Columns.Add(workCol8)
        detTarjeta.Columns.Add(workCol9)
        detTarjeta.Columns.Add(workCol10)
    End Function

    ''' <summary>
    ''' Builds a new empty detTpy named "Tpy", which matches the MappingName used by MakeStyleTpy.
    ''' </summary>
    Private Function MakeTableTpy()
        detTpy = New DataTable("Tpy")
        Dim workCol1 As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim workCol2 As DataColumn = New DataColumn("CodTpy", GetType(String))
        Dim workCol3 As DataColumn = New DataColumn("CodProducto", GetType(String))
        Dim workCol4 As DataColumn = New DataColumn("NumTpy", GetType(String))
        Dim workCol5 As DataColumn = New DataColumn("Cantidad", GetType(String))

        detTpy.Columns.Add(workCol1)
        detTpy.Columns.Add(workCol2)
        detTpy.Columns.Add(workCol3)
        detTpy.Columns.Add(workCol4)
        detTpy.Columns.Add(workCol5)
    End Function

    ''' <summary>
    ''' Lays out dgTarjeta for the "Tarjeta" table: alternating grey rows, no sorting, read-only,
    ''' green selection.
    ''' </summary>
    Private Function MakeStyleTarjeta()
        Dim detalles As New DataGridTableStyle
        Dim Columna As DataGridTextBoxColumn
        Dim color As Color

        'tableStyle
        detalles.MappingName = "Tarjeta"
        detalles.AlternatingBackColor = Color.LightGray
        detalles.AllowSorting = False
        'Number Coumn
        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Lin"
        Columna.HeaderText = "Línea"
        Columna.Width = 50
        detalles.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "CodProducto"
        Columna.HeaderText = "CodProducto"
        ' A width of 0 keeps the column in the style but hides it from the user.
        Columna.Width = 0
        detalles.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Descripcion"
        Columna.HeaderText = "Descripcion"
        Columna.Width = 0
        detalles.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "DesdeCodigo"
        Columna.HeaderText = "Desde"
        Columna.Width = 95
        detalles.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "HastaCodigo"
        Columna.HeaderText = "Hasta"
        Columna.Width = 95
        detalles.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "CantidadTotal"
        Columna.HeaderText = "Cantidad Total"
        Columna.Width = 80
        detalles.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Cantidad"
        Columna.HeaderText = "Cantidad"
        ' Cantidad takes the width left over by the form, e.g. a 900-pixel form gives 250 pixels.
        Columna.Width = Me.Width - 650
        detalles.GridColumnStyles.Add(Columna)

        detalles.SelectionBackColor = Color.PaleGreen

        dgTarjeta.ReadOnly = True
        ' Clearing first lets this method run after every generation without clashing with the
        ' "Tarjeta" style added the previous time.
        dgTarjeta.TableStyles.Clear()

        'Asocia el estilo al DataGrid para mostrar.
        dgTarjeta.TableStyles.Add(detalles)

    End Function

    ''' <summary>
    ''' Lays out dgTpy for the "Tpy" table the same way as MakeStyleTarjeta. NumTpy takes the width
    ''' left over, e.g. a 900-pixel form gives 560 pixels.
    ''' </summary>
    Private Function MakeStyleTpy()
        ' crea un objeto DataGridTableStyle
        Dim detalles As New DataGridTableStyle
        Dim Columna As DataGridTextBoxColumn
        Dim color As Color

        ' Aplica el estilo de tabla para el objeto DataGridTableStyle
        detalles.MappingName = "Tpy"
        detalles.AlternatingBackColor = Color.LightGray
        detalles.AllowSorting = False

        'Number Coumn
        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Lin"
        Columna.HeaderText = "Línea"
        Columna.Width = 50
        detalles.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "CodTpy"
        Columna.HeaderText = "CodTpy"
        Columna.Width = 90
        detalles.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "CodProducto"
        Columna.HeaderText = "CodProducto"
        Columna.Width = 90
        detalles.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "NumTpy"
        Columna.HeaderText = "NumTpy"
        Columna.Width = Me.Width - 340
        detalles.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Cantidad"
        Columna.HeaderText = "Cantidad"
        Columna.Width = 40
        detalles.GridColumnStyles.Add(Columna)

        detalles.SelectionBackColor = Color.PaleGreen

        dgTpy.ReadOnly = True
        dgTpy.TableStyles.Clear()

        ' Asocia el estilo al DataGrid para mostrar.
        dgTpy.TableStyles.Add(detalles)

    End Function

    ''' <summary>
    ''' Closes the card panel without checking or saving anything: the same steps as accepting with
    ''' both bounds blank.
    ''' </summary>
    Private Sub cmdCancelarTarjeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarTarjeta.Click
        Call HabilitarPaneles()
        Panel1.Visible = False
        TextBox6.Focus()
        Call CapturarRangos()
    End Sub

    Private Sub pbEliminarTarjetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarTarjetas.Click
        EliminarTarjeta()
    End Sub
End Class
