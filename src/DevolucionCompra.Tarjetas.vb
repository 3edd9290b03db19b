Imports SentDevolucionCompra.DevolucionCompra
Imports System.Data.SqlClient
Partial Public Class DevolucionCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each time Panel4 is shown or hidden, the ranges grid style is rebuilt and the form
    ''' repainted, so the Cantidad column again takes its width from the current form width.
    ''' </summary>
    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.VisibleChanged
        MakeStyleTarjetas()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Builds a text summary of the entered card ranges, one product at a time, following the order
    ''' of the return detail rows. For each detDevolucion row, every detTarjeta row with the same
    ''' CodProducto adds its "Desde / Hasta" pair, followed by a " -- " separator padded with
    ''' spaces. A product with no ranges adds nothing, and a product listed twice in detDevolucion
    ''' has its ranges added twice. An empty detTarjeta gives "".
    ''' </summary>
    Public Function CapturarRangos() As String
        Dim Capturar As String = ""
        Dim i, j As Long
        ' Obtengo el Número de Tpy que esta ingresado en el Detalle para buscar el Rango
        If detTarjeta.Rows.Count = 0 Then Capturar = "0"
        Capturar = ""
        For i = 0 To detDevolucion.Rows.Count - 1
            ' The row filter only tests whether the product has any range at all. It is cleared on
            ' both branches, so DefaultView is left unfiltered for any other code that reads it,
            ' and the inner loop walks the full table.
            detTarjeta.DefaultView.RowFilter = "CodProducto = " & detDevolucion.Rows(i)("CodProducto") & " "
            If detTarjeta.DefaultView.Count > 0 Then
                detTarjeta.DefaultView.RowFilter = ""
                For j = 0 To detTarjeta.Rows.Count - 1
                    If detDevolucion.Rows(i)("CodProducto") = detTarjeta.Rows(j)("CodProducto") Then Capturar = Capturar & detTarjeta.Rows(j)("DesdeCodigo") & " / " & detTarjeta.Rows(j)("HastaCodigo") & Space(2) & " -- " & Space(2)
                Next
            Else
                detTarjeta.DefaultView.RowFilter = ""
            End If
        Next
        Return Capturar
    End Function

    Private Sub cmdMostrarDetalles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarDetalles.Click
        ' A product code of zero means no product is selected, so no ranges are loaded and the
        ' panel stays hidden.
        If CodigProducto = 0 Then Exit Sub

        detRangoTpy = New DataTable("RangosTpy")
        'Cargo la Tabla de los Rangos del Producto en la Factura
        detRangoTpy = sentDevolucion.CargarRangos(Val(TextBox1.Text), CodigProducto, Rango1, Rango2)
        ' The grid is bound and styled only when there are rows. Otherwise it is unbound, so rows
        ' from an earlier product do not linger. Panel7 is shown either way, and Label75 displays
        ' the count, including 0.
        If detRangoTpy.Rows.Count > 0 Then
            Me.dgRangoTpy.DataSource = detRangoTpy
            MakeStyleRangos()
        Else
            Me.dgRangoTpy.DataSource = Nothing
        End If
        Me.Panel7.Visible = True
        Me.Label75.Text = detRangoTpy.Rows.Count
        Me.Panel7.BringToFront()
        cmdAceptarTpy.Focus()
    End Sub

    ''' <summary>
    ''' Accepts one card range for the product in TextBox9.Tag. Leaving both bounds empty ends range
    ''' entry: Panel4 closes and focus returns to the product field. Otherwise the range must pass,
    ''' in order, these checks: presence, minimum length, equal length, numeric last four digits,
    ''' start not after end, no overlap and total quantity. After that the stock query confirms it
    ''' and GenerarTarjetas writes the row.
    ''' </summary>
    Private Sub cmdAceptarTarjeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarTarjeta.Click
        Dim TPyFacturado As Decimal
        Dim CantidadRango As Decimal
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0

        If TextBox5.Text.Trim.Length = 0 And TextBox20.Text.Trim.Length = 0 Then
            HabilitarPaneles()
            Panel4.Visible = False
            TextBox9.Focus()
            CapturarRangos()
            Exit Sub
        End If
        If TextBox5.Text.Trim.Length = 0 Then Mensaje("Ingrese el Primer Número") : TextBox5.Focus() : Exit Sub
        If TextBox20.Text.Trim.Length = 0 Then Mensaje("Ingrese el Último Número") : TextBox20.Focus() : Exit Sub
        ' The equal-length rule matters for the overlap test further down. That test compares
        ' strings, and equal-length digit strings sort the same way as their numeric values.
        If TextBox5.Text.Trim.Length < 11 Then Mensaje("El Primer Número debe tener al menos 11 Digitos") : TextBox5.Focus() : Exit Sub
        If TextBox20.Text.Trim.Length < 11 Then Mensaje("El Último Número debe tener al menos 11 Digitos") : TextBox20.Focus() : Exit Sub
        If TextBox5.Text.Trim.Length <> TextBox20.Text.Trim.Length Then Mensaje("Los Numeros deben tener la misma Longitud") : TextBox5.Focus() : Exit Sub

        Try
            ' The length of at least 11 was already checked, so taking the last four characters
            ' cannot run out of text here.
            CuatroPrimero = TextBox5.Text.Trim.Substring(TextBox5.Text.Trim.Length - 4)
            CuatroUltimo = TextBox20.Text.Trim.Substring(TextBox20.Text.Trim.Length - 4)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        If Not IsNumeric(CuatroPrimero) Then Mensaje("Los Cuatro Últimos digitos del Primer Número no es válido") : TextBox5.Focus() : Exit Sub
        If Not IsNumeric(CuatroUltimo) Then Mensaje("Los Cuatro Últimos digitos del Último Número no es válido") : TextBox20.Focus() : Exit Sub
        If Val(TextBox5.Text.Trim) > Val(TextBox20.Text.Trim) Then Mensaje("El Primer Número debe ser menor al Último Número") : TextBox5.Focus() : Exit Sub
        ' Counts the cards from the last four digits only. For example, ...0125 to ...0150 gives
        ' 150 - 125 + 1 = 26.
        Dim CantidadAuxTPY As Decimal = (Val(CuatroUltimo.Trim) - Val(CuatroPrimero.Trim)) + 1
        TPyFacturado = 0
        For i As Long = 0 To detTarjeta.Rows.Count - 1
            ' Rejects the new range if its start falls inside an existing range of the same
            ' product, if its end does, or if it encloses one. Example: existing
            ' 00000000010–00000000020 and new 00000000015–00000000030 give a start inside, so the
            ' range is refused. The test runs only when EstadoDetalle3 is 0, so a range being
            ' edited (state 2) is not checked against the rows.
            If (((TextBox5.Text.Trim >= detTarjeta.Rows(i)("DesdeCodigo") And TextBox5.Text.Trim <= detTarjeta.Rows(i)("HastaCodigo")) Or (TextBox20.Text.Trim >= detTarjeta.Rows(i)("DesdeCodigo") And TextBox20.Text.Trim <= detTarjeta.Rows(i)("HastaCodigo")) Or (TextBox5.Text.Trim <= detTarjeta.Rows(i)("DesdeCodigo") And TextBox20.Text.Trim >= detTarjeta.Rows(i)("HastaCodigo"))) And EstadoDetalle3 = 0) And detTarjeta.Rows(i)("CodProducto") = TextBox9.Tag Then
                Mensaje("El Rango ingresado no es válido...")
                TextBox5.Focus()
                Exit Sub
            End If
        Next
        ' Adds up the quantities already entered for this product. Cantidad is a String column, so
        ' each value is converted during the late-bound addition.
        For i As Long = 0 To detTarjeta.Rows.Count - 1
            If detTarjeta.Rows(i)("CodProducto") = TextBox9.Tag Then
                TPyFacturado = TPyFacturado + detTarjeta.Rows(i)("Cantidad")
            End If
        Next
        If IsDBNull(TPyFacturado) Then TPyFacturado = 0
        ' Example: 10 cards already entered plus a new range 00000000001–00000000005 gives 10 + 5
        ' = 15. If that exceeds CantidadAux, both bounds are cleared and edit mode is dropped back
        ' to adding.
        CantidadRango = TPyFacturado + (Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim) + 1)
        If TPyFacturado + (Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim) + 1) > CantidadAux Then
            Mensaje("El rango no corresponde a la cantidad ingresada...Verifique!!!")
            TextBox5.Text = ""
            TextBox20.Text = ""
            TextBox5.Focus()
            EstadoDetalle3 = 0
            Exit Sub
        End If
        Dim detTarjetaBak As New DataTable()
        If detTarjeta.Rows.Count > 0 Then detTarjetaBak = detTarjeta.Copy()

        ' CargarTarjetas returns "0" on success and message text otherwise. On failure it is
        ' called a second time to get the text that is shown. On success the row is generated, and
        ' the bounds are cleared for the next range only when MostrarPaneles is true.
        If CargarTarjetas(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, (Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim) + 1), TextBox11.Tag) <> "0" Then
            MsgBox(CargarTarjetas(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, (Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim) + 1), TextBox11.Tag), MsgBoxStyle.Critical, "Tarjetas")
            Exit Sub
        Else
            If GenerarTarjetas() Then
                If MostrarPaneles Then
                    TextBox5.Text = ""
                    TextBox20.Text = ""
                    TextBox5.Focus()
                End If
            Else
                MsgBox("Ha ocurrido un error durante la generación...", MsgBoxStyle.Exclamation, "Tarjetas")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks the data layer how many cards exist in the range for this product and branch. The
    ''' CANTIDAD value is kept in the shared field contador, which GenerarTarjetas uses to work out
    ''' the real end of the range. The result is "0" on success, or a message when no rows come
    ''' back, when the count is zero, or when reading fails. detTpy is then styled and bound to
    ''' dgTpy.
    ''' </summary>
    Private Function CargarTarjetas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String
        Dim TarjetasBak As New DataTable()
        ' With no product the function exits without a value. The callers' comparison with "0"
        ' treats that Nothing as a failure.
        If TextBox9.Tag = 0 Then Exit Function
        If detTpy.Rows.Count > 0 Then
            TarjetasBak = detTpy.Copy()
        Else
            ' When detTpy is empty, the table is rebuilt so there is always a table to bind below.
            MakeTableTpy()
        End If
        dr = sentDevolucion.CargarTarjetas(codigo, desde.Trim, hasta.Trim, sucursal)
        ' The reader is closed here because this early return comes before the Try whose Finally
        ' closes it on the other paths.
        If Not dr.HasRows Then
            dr.Close()
            Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        End If
        Try
            While dr.Read
                ' If several rows come back, only the last one's CANTIDAD stays in contador.
                contador = dr("CANTIDAD")
            End While
            If contador = 0 Then
                Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
            End If
        Catch ex As Exception
            Return "Ha ocurrido un error durante la Venta de Tpy´s"
        Finally
            dr.Close()
        End Try
        MakeStyleTpy()
        If Me.detTpy.Rows.Count > 0 Then
            Me.dgTpy.DataSource = Me.detTpy
        Else
            Me.dgTpy.DataSource = Nothing
        End If
        Return "0"
    End Function

    ''' <summary>
    ''' Runs the same check as CargarTarjetas, but against the validated-stock query.
    ''' GenerarTarjetas calls it after it has recomputed the end number from contador. The reader is
    ''' closed on every return path, and contador is left holding the last CANTIDAD read.
    ''' </summary>
    Private Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String
        Dim TarjetasBak As New DataTable()
        If TextBox9.Tag = 0 Then Exit Function
        If detTpy.Rows.Count > 0 Then
            TarjetasBak = detTpy.Copy()
        Else
            MakeTableTpy()
        End If
        dr = sentDevolucion.CargarTarjetasValidadas(codigo, desde.Trim, hasta.Trim, sucursal)
        If Not dr.HasRows Then
            dr.Close()
            Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        End If
        Try
            While dr.Read
                contador = dr("CANTIDAD")
            End While
            If contador = 0 Then
                Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
            End If
        Catch ex As Exception
            Return "Ha ocurrido un error durante la Venta de Tpy´s"
        Finally
            dr.Close()
        End Try
        MakeStyleTpy()
        If Me.detTpy.Rows.Count > 0 Then
            Me.dgTpy.DataSource = Me.detTpy
        Else
            Me.dgTpy.DataSource = Nothing
        End If
        Return "0"
    End Function

    ''' <summary>
    ''' Writes the accepted range into detTarjeta. It first recomputes the end number from contador,
    ''' re-checks the range against validated stock, and warns if any cards in the range are already
    ''' invoiced. In edit mode (EstadoDetalle3 = 2) it overwrites row Linea_3, a 1-based index;
    ''' otherwise it appends a new row. It returns False after showing a message on any failure.
    ''' </summary>
    Private Function GenerarTarjetas() As Boolean
        Try
            ' The table is created only when it is empty, so existing ranges are kept. A table
            ' with no rows is still recreated.
            If detTarjeta.Rows.Count = 0 Then MakeTableTarjetas()
            Dim j As Integer
            Dim campo As Long
            Dim campo3 As String = ""
            Dim DesdeEntero1 As Long
            Dim HastaEntero1 As Long
            Dim Fila As DataRow

            DesdeEntero1 = Val(TextBox5.Text.Trim)
            ' The end becomes start + contador - 1, left-padded with zeros to the start's length.
            ' Example: 00000000100 with contador 25 gives 124, which becomes "00000000124".
            TextBox20.Text = CStr(Val(TextBox5.Text) + contador - 1).PadLeft(TextBox5.Text.Trim.Length, "0"c)
            HastaEntero1 = Val(TextBox20.Text.Trim)
            If CargarTarjetasValidadas(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, (Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim) + 1), TextBox11.Tag) <> "0" Then
                MsgBox(CargarTarjetasValidadas(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, (Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim) + 1), TextBox11.Tag), MsgBoxStyle.Critical, "Tarjetas")
                Return False
            End If
            ' Apostrophes are doubled before going into the SQL text. A result above 0 only
            ' informs the user and does not stop the range from being added.
            Dim validacion As Long = Principal.funcion.Maximo("CODTPY", "TPYSTOCK WHERE CODPRODUCTO = " & TextBox9.Tag & " AND NUMPTY BETWEEN '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND '" & TextBox20.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & TextBox11.Tag & " AND ESTADO  = 1 AND CODDEVOLUCIONCOMPRAS IS NOT NULL")
            If validacion > 0 Then
                MsgBox("Existen TPY Facturados en el rango Ingresado...", MsgBoxStyle.Information, "Atención")
            End If
            If EstadoDetalle3 = 2 Then
                campo3 = ""
                ' Val drops leading zeros, so this loop puts them back to the original length.
                ' Example: "00000000100" becomes 100, so 8 zeros are added to rebuild
                ' "00000000100".
                If CStr(DesdeEntero1).Trim.Length <> TextBox5.Text.Trim.Length Then
                    Dim l As Integer = TextBox5.Text.Trim.Length - CStr(DesdeEntero1).Trim.Length
                    For campo = 1 To l
                        campo3 = campo3 & "0"
                    Next
                End If
                campo3 = campo3.Trim & CStr(DesdeEntero1).Trim
                detTarjeta.Rows(Linea_3 - 1)("CodProducto") = TextBox9.Tag
                detTarjeta.Rows(Linea_3 - 1)("CodSucursal") = TextBox11.Tag
                detTarjeta.Rows(Linea_3 - 1)("NumTpy") = TextBox5.Text
                detTarjeta.Rows(Linea_3 - 1)("Cantidad") = contador
                detTarjeta.Rows(Linea_3 - 1)("CantidadTotal") = CantidadAux
                detTarjeta.Rows(Linea_3 - 1)("DesdeCodigo") = campo3.Trim

                campo3 = ""
                If CStr(HastaEntero1).Trim.Length <> TextBox5.Text.Trim.Length Then
                    Dim l As Integer = TextBox5.Text.Trim.Length - CStr(HastaEntero1).Trim.Length
                    For campo = 1 To l
                        campo3 = campo3 & "0"
                    Next
                End If
                campo3 = campo3.Trim & CStr(HastaEntero1).Trim
                detTarjeta.Rows(Linea_3 - 1)("HastaCodigo") = campo3.Trim
                ' Despite their names, these two columns receive the full trimmed start and end
                ' numbers.
                detTarjeta.Rows(Linea_3 - 1)("CuatroPrimero") = TextBox5.Text.Trim
                detTarjeta.Rows(Linea_3 - 1)("CuatroUltimo") = TextBox20.Text.Trim
                detTarjeta.Rows(Linea_3 - 1)("Anteriores") = 1
                detTarjeta.Rows(Linea_3 - 1)("Despues") = 1

                ' Clearing Linea_3 and EstadoDetalle3 puts the form back into add mode. The next
                ' accepted range is then appended and goes through the overlap check again.
                Linea_3 = 0
                EstadoDetalle3 = 0
            Else
                ' Rows.Add appends at the end, so the new row sits at index j - 1 and its Lin
                ' equals its 1-based position.
                j = detTarjeta.Rows.Count + 1
                campo3 = ""
                Fila = detTarjeta.NewRow
                Fila.Item("Lin") = j
                detTarjeta.Rows.Add(Fila)
                detTarjeta.Rows(j - 1)("CodProducto") = TextBox9.Tag
                detTarjeta.Rows(j - 1)("CodSucursal") = TextBox11.Tag
                If CStr(DesdeEntero1).Trim.Length <> TextBox5.Text.Trim.Length Then
                    Dim l As Integer = TextBox5.Text.Trim.Length - CStr(DesdeEntero1).Trim.Length
                    For campo = 1 To l
                        campo3 = campo3 & "0"
                    Next
                End If
                campo3 = campo3.Trim & CStr(DesdeEntero1).Trim
                detTarjeta.Rows(j - 1)("NumTpy") = TextBox5.Text.Trim
                detTarjeta.Rows(j - 1)("Cantidad") = contador
                detTarjeta.Rows(j - 1)("CantidadTotal") = CantidadAux
                detTarjeta.Rows(j - 1)("DesdeCodigo") = campo3.Trim
                campo3 = ""
                If CStr(HastaEntero1).Trim.Length <> TextBox5.Text.Trim.Length Then
                    Dim l As Integer = TextBox5.Text.Trim.Length - CStr(HastaEntero1).Trim.Length
                    For campo = 1 To l
                        campo3 = campo3 & "0"
                    Next
                End If
                campo3 = campo3.Trim & CStr(HastaEntero1).Trim
                detTarjeta.Rows(j - 1)("HastaCodigo") = campo3.Trim
                detTarjeta.Rows(j - 1)("CuatroPrimero") = TextBox5.Text.Trim
                detTarjeta.Rows(j - 1)("CuatroUltimo") = TextBox20.Text.Trim
                detTarjeta.Rows(j - 1)("Anteriores") = 1
                detTarjeta.Rows(j - 1)("Despues") = 1
            End If
            ' The grid is rebound and restyled, then the current cell moves to the last row so the
            ' newest range is visible.
            Me.dgtarjetas.DataSource = detTarjeta
            MakeStyleTarjetas()
            ' A failure to move the selection is ignored, so the row stays added and the function
            ' still reports success.
            Try
                Dim RowTarjeta As Integer = detTarjeta.Rows.Count - 1
                Dim Celda As New DataGridCell(RowTarjeta, 0)
                Me.dgtarjetas.CurrentCell = Celda
            Catch ex As Exception
            End Try
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates a new empty detTarjeta, replacing whatever table the field held. Every column is
    ''' String except Lin, so quantities and codes are stored as text. The table name "Tarjeta" must
    ''' match the MappingName set in MakeStyleTarjetas, or the grid style will not apply.
    ''' </summary>
    Private Function MakeTableTarjetas()
        detTarjeta = New DataTable("Tarjeta")
        'columns
        Dim ColumnKey As DataColumn = New DataColumn("Lin", GetType(Int64))
        Dim ColumnCodigoProducto As DataColumn = New DataColumn("CodProducto", GetType(String))
        Dim ColumnCodigoSucursal As DataColumn = New DataColumn("CodSucursal", GetType(String))
        Dim ColumnNumTpy As DataColumn = New DataColumn("NumTpy", GetType(String))
        Dim ColumnCantidad As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim ColumnCantidadTotal As DataColumn = New DataColumn("CantidadTotal", GetType(String))
        Dim ColumnDesde1 As DataColumn = New DataColumn("DesdeCodigo", GetType(String))
        Dim ColumnHasta1 As DataColumn = New DataColumn("HastaCodigo", GetType(String))
        Dim ColumnCuatroPrimero1 As DataColumn = New DataColumn("CuatroPrimero", GetType(String))
        Dim ColumnCuatroUltimo1 As DataColumn = New DataColumn("CuatroUltimo", GetType(String))
        Dim ColumnAnteriores As DataColumn = New DataColumn("Anteriores", GetType(String))
        Dim ColumnDespues As DataColumn = New DataColumn("Despues", GetType(String))
        'aqui agrego las columnas incluidas arriba
        detTarjeta.Columns.Add(ColumnKey)
        detTarjeta.Columns.Add(ColumnCodigoProducto)
        detTarjeta.Columns.Add(ColumnCodigoSucursal)
        detTarjeta.Columns.Add(ColumnNumTpy)
        detTarjeta.Columns.Add(ColumnCantidad)
        detTarjeta.Columns.Add(ColumnCantidadTotal)
        detTarjeta.Columns.Add(ColumnDesde1)
        detTarjeta.Columns.Add(ColumnHasta1)
        detTarjeta.Columns.Add(ColumnCuatroPrimero1)
        detTarjeta.Columns.Add(ColumnCuatroUltimo1)
        detTarjeta.Columns.Add(ColumnAnteriores)
        detTarjeta.Columns.Add(ColumnDespues)
    End Function

    ''' <summary>
    ''' Builds the display style for dgtarjetas and applies it to the table named "Tarjeta".
    ''' CodProducto and Descripcion are given width 0, so they are hidden. The order in which column
    ''' styles are added sets the column order on screen.
    ''' </summary>
    Private Function MakeStyleTarjetas()
        Dim estiloTabla As New DataGridTableStyle
        With estiloTabla
            .MappingName = "Tarjeta"
            .AlternatingBackColor = Color.LightGray
            .AllowSorting = False

            Dim estiloColumnaText As DataGridTextBoxColumn
            'datagrid texstyle1
            estiloColumnaText = New DataGridTextBoxColumn
            estiloColumnaText.MappingName = "Lin"
            estiloColumnaText.HeaderText = "Línea"
            estiloColumnaText.Width = 50
            .GridColumnStyles.Add(estiloColumnaText)
            'datagrid texstyle2
            estiloColumnaText = New DataGridTextBoxColumn
            estiloColumnaText.MappingName = "CodProducto"
            estiloColumnaText.HeaderText = "CodProducto"
            estiloColumnaText.Width = 0
            .GridColumnStyles.Add(estiloColumnaText)

            estiloColumnaText = New DataGridTextBoxColumn
            estiloColumnaText.MappingName = "Descripcion"
            estiloColumnaText.HeaderText = "Descripcion"
            estiloColumnaText.Width = 0
            .GridColumnStyles.Add(estiloColumnaText)

            'datagrid texstyle5
            estiloColumnaText = New DataGridTextBoxColumn
            estiloColumnaText.MappingName = "DesdeCodigo"
            estiloColumnaText.HeaderText = "Desde"
            estiloColumnaText.Width = 95
            .GridColumnStyles.Add(estiloColumnaText)
            'datagrid texstyle6
            estiloColumnaText = New DataGridTextBoxColumn
            estiloColumnaText.MappingName = "HastaCodigo"
            estiloColumnaText.HeaderText = "Hasta"
            estiloColumnaText.Width = 95
            .GridColumnStyles.Add(estiloColumnaText)
            'datagrid texstyle7

            estiloColumnaText = New DataGridTextBoxColumn
            estiloColumnaText.MappingName = "CantidadTotal"
            estiloColumnaText.HeaderText = "Cantidad Total"
            estiloColumnaText.Width = 80
            .GridColumnStyles.Add(estiloColumnaText)

            estiloColumnaText = New DataGridTextBoxColumn
            estiloColumnaText.MappingName = "Cantidad"
            estiloColumnaText.HeaderText = "Cantidad"
            ' The quantity column takes the remaining width. For example, a form 1000 pixels wide
            ' gives 1000 - 755 = 245 pixels.
            estiloColumnaText.Width = Me.Width - 755
            .GridColumnStyles.Add(estiloColumnaText)

            .SelectionBackColor = Color.PaleGreen

        End With
        dgtarjetas.ReadOnly = True
        ' The styles are cleared before adding, so repeated calls, such as those from
        ' Panel4_VisibleChanged, replace the style rather than adding a second one for the same
        ' table.
        dgtarjetas.TableStyles.Clear()
        dgtarjetas.TableStyles.Add(estiloTabla)
    End Function

End Class
