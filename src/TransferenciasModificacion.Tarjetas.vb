' Handles range entry for card numbers on the transfer edit form and keeps the card detail grid
' and the TPY grid in step with the database. cmdAceptarTarjeta_Click checks a first/last number
' pair, calls CargarTarjetas to load matching TPY rows, then calls GenerarTarjetas.
' GenerarTarjetas recomputes the last number from contador, checks the range again through
' CargarTarjetasValidadas, and writes one row into detTarjeta. Form fields carry state between
' these calls: contador, EstadoDetalle2, Linea_2, CantidadAux and the reader dr. On close, the
' window state and the two colour values are saved back to the XML settings file.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Drawing.Color
Imports System.Runtime.InteropServices
Imports System.EventArgs
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rewrites ElriVo.xml next to the running assembly. If that file is missing or is not
    ''' well-formed XML, Load throws out of this Closing handler.
    ''' </summary>
    Private Sub TransferenciasModificacion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Fichero As IO.FileInfo
        Dim Ruta As String = Ensamblado.Location
        Dim NewRuta As String = Ruta
        NewRuta = System.IO.Path.GetDirectoryName(Ruta)
        Fichero = New IO.FileInfo(NewRuta & "\ElriVo.xml")
        Dim Documento As New Xml.XmlDocument
        ' With no resolver, Load does not fetch external DTDs or entities referenced by the file.
        Documento.XmlResolver = Nothing

        Documento.Load(Fichero.FullName)

        Dim FilaId As Xml.XmlNode
        ' Walks the children of configuration/Usuario; if either element is absent the indexer
        ' yields Nothing and the loop throws.
        For Each FilaId In Documento("configuration")("Usuario")
            If FilaId.Name = "add" Then
                ' Every add element reached here must carry key and value attributes, otherwise
                ' GetNamedItem returns Nothing and reading Value throws.
                If FilaId.Attributes.GetNamedItem("key").Value = "Transferencias" Then
                    If WindowState = FormWindowState.Maximized Then
                        FilaId.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        FilaId.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If FilaId.Attributes.GetNamedItem("key").Value = "TransferenciasColor1" Then
                    FilaId.Attributes.GetNamedItem("value").Value = Color1
                End If
                If FilaId.Attributes.GetNamedItem("key").Value = "TransferenciasColor2" Then
                    FilaId.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving overwrites the file in place, keeping entries other than the three keys handled
        ' above unchanged.
        Documento.Save(Fichero.FullName)

    End Sub
    ''' <summary>
    ''' Scrolling the grid moves focus out of it, to TextBox6 while cmdGrabar is enabled and to
    ''' cmdNuevo otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox6.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub cmdAceptarTarjeta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptarTarjeta.Click
        ' A blank TxtMoneda3 is set to "0" before any validation runs.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0

        ' When both range boxes are empty, the click finishes card entry: the panels are
        ' re-enabled, Panel1 is hidden and CapturarRangos runs.
        If TextBox9.Text.Trim.Length = 0 And TextBox20.Text.Trim.Length = 0 Then
            HabilitarPaneles()
            Panel1.Visible = False
            TextBox6.Focus()
            CapturarRangos()
        Else


            If TextBox9.Text.Trim.Length = 0 Then
                Mensajes("Ingrese el Primer Número")
                TextBox9.Focus()
                Exit Sub
            End If
            If TextBox20.Text.Trim.Length = 0 Then
                Mensajes("Ingrese el Último Número")
                TextBox20.Focus()
                Exit Sub
            End If
            ' Both numbers need 11 or more characters and the same length. This also keeps the
            ' Substring calls below from going out of range.
            If TextBox9.Text.Trim.Length < 11 Then
                Mensajes("El Primer Número debe tener al menos 11 Digitos")
                TextBox9.Focus()
                Exit Sub
            End If
            If TextBox20.Text.Trim.Length < 11 Then
                Mensajes("El Último Número debe tener al menos 11 Digitos")
                TextBox20.Focus()
                Exit Sub
            End If
            If TextBox9.Text.Trim.Length <> TextBox20.Text.Trim.Length Then
                Mensajes("Los Numeros deben tener la misma Longitud")
                TextBox9.Focus()
                Exit Sub
            End If
            Try
                ' Keeps the last four characters. For example, "00000001000" gives "1000" and
                ' "00000001049" gives "1049".
                CuatroPrimero = TextBox9.Text.Trim.Substring(TextBox9.Text.Trim.Length - 4)
                CuatroUltimo = TextBox20.Text.Trim.Substring(TextBox20.Text.Trim.Length - 4)
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            If Not IsNumeric(CuatroPrimero) Then
                Mensajes("Los Cuatro Últimos digitos del Primer Número no es válido")
                TextBox9.Focus()
                Exit Sub
            Else
                If Not IsNumeric(CuatroUltimo) Then
                    Mensajes("Los Cuatro Últimos digitos del Último Número no es válido")
                    TextBox20.Focus()
                    Exit Sub
                Else
                    ' Val compares the whole strings as numbers, so leading zeros do not affect
                    ' the order.
                    If Val(TextBox9.Text.Trim) > Val(TextBox20.Text.Trim) Then
                        Mensajes("El Primer Número debe ser menor al Último Número")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            End If


            ' Counts only from the four-character suffixes; with 1000 and 1049 this is 1049 - 1000
            ' + 1 = 50.
            Dim total As Decimal = CDec(Val(CuatroUltimo.Trim) - Val(CuatroPrimero.Trim)) + 1

            Dim suma As Decimal = 0
            ' Example: an existing row 1000–1049 and a new range 1040–1060 give 1040 <= 1049 and
            ' 1060 >= 1000, so the new range is refused; a new range 1050–1060 passes.
            For A As Long = 0 To detTarjeta.Rows.Count - 1
                ' A range is rejected if it overlaps an existing range for the
                ' same product. The check only runs when EstadoDetalle2 = 0, so editing a row
                ' skips it.
                If ((((Val(TextBox9.Text.Trim) <= CDbl(detTarjeta.Rows(A).Item("HastaCodigo"))) And (Val(TextBox20.Text.Trim) >= CDbl(detTarjeta.Rows(A).Item("DesdeCodigo")))) And EstadoDetalle2 = 0) And detTarjeta.Rows(A).Item("CodProducto") = TextBox6.Tag) Then
                    Mensajes("El Rango ingresado no es válido...")
                    TextBox9.Focus()
                    Exit Sub
                End If
            Next
            ' Adds up Cantidad over every detail row for the product in TextBox6.Tag, giving the
            ' number of cards already assigned.
            For A As Long = 0 To detTarjeta.Rows.Count - 1
                If detTarjeta.Rows(A).Item("CodProducto") = TextBox6.Tag Then suma = suma + detTarjeta.Rows(A).Item("Cantidad")
            Next
            If IsDBNull(suma) Then suma = 0

            Dim TotalGrilla As Decimal = suma + (CDec(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim)) + 1)


            ' For a new row, the assigned total plus the new range size must not exceed
            ' CantidadAux. Example: suma 50, range 1050–1099 adds 50, giving 100; with CantidadAux
            ' 80 the range is refused and both boxes are cleared.
            If (suma + (CDec(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim)) + 1)) > CantidadAux And EstadoDetalle2 = 0 Then
                Mensajes("El rango no corresponde a la cantidad ingresada...Verifique!!!")
                TextBox9.Text = ""
                TextBox20.Text = ""
                TextBox9.Focus()

            Else
                Dim DtaTablaAux As New DataTable
                Dim YaTieneCantidad As Decimal
                If detTarjeta.Rows.Count > 0 Then
                    DtaTablaAux = detTarjeta.Copy
                End If
                YaTieneCantidad = 0
                Dim CodigoSucursal As Long = 0
                ' Asks whether a TRANSFERENCIASDETALLE row exists for this product and the
                ' transfer number in TextBox8; a result above zero is taken as found, and the
                ' quantity is then read with null counted as 0.
                If Principal.funcion.Validar_Tabla("CODPRODUCTO", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " + CStr(Val(TextBox6.Tag)) + " AND CODTRANSFERENCIA" _
                                         , CStr(Val(TextBox8.Text)) + "'---", CStr(Principal.EmpCodigo)) > 0 Then
                    YaTieneCantidad = Principal.funcion.Descripcion_Tabla("'') AS NADA,ISNULL(CANTIDADTRANFERENCIA,0", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " + CStr(TextBox6.Tag) + " " _
                                                        + "AND CODTRANSFERENCIA = " + CStr(Val(TextBox8.Text)) + " ---", "", CStr(Principal.EmpCodigo))
                Else
                    YaTieneCantidad = 0
                End If
                ' Chooses the branch office for the lookup. Case 0 is tested first, so it wins
                ' even when CantidadAux is 0. Example with CantidadAux 100: a stored quantity of
                ' 40 uses TextBox1.Tag, and 100 uses CodSucursalDestino.
                Select Case YaTieneCantidad
                    Case 0
                        If CodSucursalDestino = Val(TextBox2.Tag) Then
                            CodigoSucursal = Val(TextBox1.Tag)
                        Else
                            CodigoSucursal = Val(CodSucursalDestino)
                        End If
                    Case Is >= CantidadAux
                        CodigoSucursal = Val(CodSucursalDestino)
                    Case Is < CantidadAux
                        CodigoSucursal = Val(TextBox1.Tag)
                End Select
                ' CargarTarjetas returns "0" on success and a message otherwise. The count passed
                ' is last minus first plus one.
                If CargarTarjetas(TextBox6.Tag, TextBox9.Text.Trim, TextBox20.Text.Trim, CDec(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim)) + 1, Val(CodigoSucursal)) <> "0" Then
                    ' Calls CargarTarjetas again with the same arguments to get its message text,
                    ' so the reader query, contador and detTpy updates run a second time.
                    MsgBox(CargarTarjetas(TextBox6.Tag, TextBox9.Text.Trim, TextBox20.Text.Trim, CDec(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim)) + 1, Val(CodigoSucursal)), MsgBoxStyle.Critical, "Tarjetas")
                Else
                    ' GenerarTarjetas relies on contador as just left by CargarTarjetas.
                    If GenerarTarjetas() Then
                        MsgBox("Generación de Códigos de Tarjetas Finalizada Exitosamente....", MsgBoxStyle.Information, "Tarjetas")
                        TextBox9.Text = ""
                        TextBox20.Text = ""
                        TextBox9.Focus()
                    Else
                        MsgBox("Ha ocurrido un error durante la generación...", MsgBoxStyle.Exclamation, "Tarjetas")
                    End If

                End If
            End If
        End If
    End Sub

    Private Function GenerarTarjetas() As Boolean
        Try
            ' Creates the detTarjeta columns only when the table has no rows yet.
            If detTarjeta.Rows.Count = 0 Then MakeTableTarjeta()
            Dim y As Long
            Dim cod As String = ""
            Dim Desde2 As Long = Val(TextBox9.Text.Trim)
            Dim reg As Integer

            ' Rewrites the last number as first + contador - 1, zero-padded to the first number's
            ' length. For example, "00000001000" with contador 50 becomes "00000001049".
            TextBox20.Text = CStr(Val(TextBox9.Text) + (contador - 1)).PadLeft(TextBox9.Text.Trim.Length, "0"c)
            Dim Hasta As Long = Val(TextBox20.Text.Trim)
            Dim YaTieneCantidad As Decimal = 0
            Dim CodigoSucursal As Long = 0
            Dim EsOrigen As Integer = 0
            ' Same stored-quantity lookup and branch choice as in the click handler, repeated here
            ' so the validated query uses the same branch office.
            If Principal.funcion.Validar_Tabla("CODPRODUCTO", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " + CStr(Val(TextBox6.Tag)) + " AND CODTRANSFERENCIA" _
                                         , CStr(Val(TextBox8.Text)) + "'---", CStr(Principal.EmpCodigo)) > 0 Then
                YaTieneCantidad = Principal.funcion.Descripcion_Tabla("'') AS NADA,ISNULL(CANTIDADTRANFERENCIA,0", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " + CStr(TextBox6.Tag) + " " _
                                                        + "AND CODTRANSFERENCIA = " + CStr(Val(TextBox8.Text)) + " ---", "", CStr(Principal.EmpCodigo))
            Else
                YaTieneCantidad = 0
            End If

            Select Case YaTieneCantidad

                Case 0
                    If CodSucursalDestino = Val(TextBox2.Tag) Then
                        CodigoSucursal = Val(TextBox1.Tag)
                    Else
                        CodigoSucursal = Val(CodSucursalDestino)
                    End If
                    EsOrigen = 0
                Case Is >= CantidadAux
                    CodigoSucursal = Val(CodSucursalDestino)

                Case Is < CantidadAux
                    CodigoSucursal = Val(TextBox1.Tag)

            End Select

            ' CargarTarjetasValidadas replaces contador with the CANTIDAD it reads, and that value
            ' is later written to the Cantidad column. On failure its message is shown, which
            ' repeats the query, and the function returns False without touching detTarjeta.
            If CargarTarjetasValidadas(TextBox6.Tag, TextBox9.Text.Trim, TextBox20.Text.Trim, CDec(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim)) + 1, Val(CodigoSucursal)) <> "0" Then

                MsgBox(CargarTarjetasValidadas(TextBox6.Tag, TextBox9.Text.Trim, TextBox20.Text.Trim, CDec(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim)) + 1, Val(CodigoSucursal)), MsgBoxStyle.Critical, "Tarjetas")
                Return False
            End If

            ' EstadoDetalle2 = 2 means the row at the 1-based position Linea_2 is being edited in
            ' place instead of a new row being appended.
            If EstadoDetalle2 = 2 Then
                cod = ""
                ' Prepends zeros until the number is as long as TextBox9. For example, Desde2 1000
                ' with an 11-character entry gets 7 zeros: "00000001000".
                If CStr(Desde2).Trim.Length <> TextBox9.Text.Trim.Length Then
                    For y = 1 To TextBox9.Text.Trim.Length - CStr(Desde2).Trim.Length
                        cod = cod & "0"
                    Next
                End If
                cod = cod.Trim & (CStr(Desde2).Trim)
                detTarjeta.Rows(Linea_2 - 1).Item("CodProducto") = TextBox9.Tag
                detTarjeta.Rows(Linea_2 - 1).Item("NumTpy") = TextBox9.Text
                detTarjeta.Rows(Linea_2 - 1).Item("Cantidad") = contador
                detTarjeta.Rows(Linea_2 - 1).Item("CantidadTotal") = CantidadAux
                detTarjeta.Rows(Linea_2 - 1).Item("DesdeCodigo") = cod.Trim
                cod = ""
                If CStr(Hasta).Trim.Length <> TextBox9.Text.Trim.Length Then
                    For y = 1 To TextBox9.Text.Trim.Length - CStr(Hasta).Trim.Length
                        cod = cod & "0"
                    Next
                End If
                cod = cod.Trim & (CStr(Hasta).Trim)
                detTarjeta.Rows(Linea_2 - 1).Item("HastaCodigo") = cod.Trim
                detTarjeta.Rows(Linea_2 - 1).Item("CuatroPrimero") = TextBox9.Text.Trim
                detTarjeta.Rows(Linea_2 - 1).Item("CuatroUltimo") = TextBox20.Text.Trim
                detTarjeta.Rows(Linea_2 - 1).Item("Anteriores") = 1
                detTarjeta.Rows(Linea_2 - 1).Item("Despues") = 1
                detTarjeta.Rows(Linea_2 - 1).Item("Estado") = 0
                ' Resetting Linea_2 and EstadoDetalle2 makes the next accept add a new row, so the
                ' overlap and quantity checks apply again.
                Linea_2 = 0
                EstadoDetalle2 = 0
            Else
                ' Lin is 1-based, and the new row is appended last, so index reg - 1 addresses it.
                reg = detTarjeta.Rows.Count + 1
                cod = ""
                Dim row As DataRow
                row = detTarjeta.NewRow
                row("Lin") = reg
                detTarjeta.Rows.Add(row)
                detTarjeta.Rows(reg - 1).Item("CodProducto") = TextBox6.Tag
                If CStr(Desde2).Trim.Length <> TextBox9.Text.Trim.Length Then
                    For y = 1 To TextBox9.Text.Trim.Length - CStr(Desde2).Trim.Length
                        cod = cod & "0"
                    Next
                End If
                cod = cod.Trim & (CStr(Desde2).Trim)
                detTarjeta.Rows(reg - 1).Item("NumTpy") = TextBox9.Text.Trim
                detTarjeta.Rows(reg - 1).Item("Cantidad") = contador
                detTarjeta.Rows(reg - 1).Item("CantidadTotal") = CantidadAux
                detTarjeta.Rows(reg - 1).Item("DesdeCodigo") = cod.Trim
                cod = ""
                If CStr(Hasta).Trim.Length <> TextBox9.Text.Trim.Length Then
                    For y = 1 To TextBox9.Text.Trim.Length - CStr(Hasta).Trim.Length
                        cod = cod & "0"
                    Next
                End If
                cod = cod.Trim & (CStr(Hasta).Trim)
                detTarjeta.Rows(reg - 1).Item("HastaCodigo") = cod.Trim
                detTarjeta.Rows(reg - 1).Item("CuatroPrimero") = TextBox9.Text.Trim
                detTarjeta.Rows(reg - 1).Item("CuatroUltimo") = TextBox20.Text.Trim
                detTarjeta.Rows(reg - 1).Item("Anteriores") = 1
                detTarjeta.Rows(reg - 1).Item("Despues") = 1
                detTarjeta.Rows(reg - 1).Item("Estado") = 0
            End If
            ' Rebinds the grid, reapplies its style and moves the current cell to the last row.
            dgTarjeta.DataSource = detTarjeta
            MakeStyleTarjeta()
            Dim lin As Integer = detTarjeta.Rows.Count - 1
            Dim ax As New DataGridCell(lin, 0)
            dgTarjeta.CurrentCell = ax
            GenerarTarjetas = True
        Catch ex As Exception
            GenerarTarjetas = False
        End Try
    End Function

    Private Function CargarTarjetas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String

        Dim dt As New DataTable
        Dim ax As DataGridCell
        Dim lin As Integer
        ' With no product selected, the function exits with Nothing. VB compares that as an empty
        ' string, so callers see it as not "0" and treat it as failure.
        If TextBox6.Tag = 0 Then
            Exit Function
        End If

        ' When detTpy is empty, MakeTableTpy sets up its columns before any rows are added.
        If detTpy.Rows.Count > 0 Then
            dt = detTpy.Copy
        Else
            MakeTableTpy()
        End If
        ' dr is a form-level reader, shared with CargarTarjetasValidadas, and the Finally below
        ' closes it.
        dr = SentTransferencias.CargarTarjetas(codigo, desde.Trim, hasta.Trim, sucursal, 0)
        If Not dr.HasRows Then
            dr.Close()
            Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        Else
            Try
                ' contador is reset here and then becomes the sum of CANTIDAD over every returned
                ' row.
                contador = 0
                Do While dr.Read
                    contador = contador + dr("CANTIDAD")

                    CodTpy = CLng(dr("CODIGO"))

                    CodProducto = CLng(dr("CODPRODUCTO"))
                    cantidad = CStr(dr("CANTIDAD"))
                    NumTpy = CStr(dr("NUMTPY"))

                    ' Filters on the row's CODTPY, and MakeDatasetTpy is called only when that
                    ' code is not already in detTpy, so repeated loads do not duplicate TPY rows.
                    ' The shared fields CodTpy, CodProducto, cantidad and NumTpy are set before
                    ' the call.
                    detTpy.DefaultView.RowFilter = "CODTPY = " + CStr(CodTpy)
                    If detTpy.DefaultView.Count = 0 Then
                        MakeDatasetTpy()
                    End If
                    ' Clearing the filter makes the default view show every row again before the
                    ' next check and the grid binding.
                    detTpy.DefaultView.RowFilter = ""
                Loop
                ' Rows that exist but whose quantities sum to zero count as an empty range.
                If contador = 0 Then
                    Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
                End If

            Catch ex As Exception
                Return "Ha ocurrido un error durante la Transferencia de Tpy´s"
            Finally
                ' Runs on every path out of the Try, including the early Return statements, so the
                ' reader is closed each time.
                dr.Close()
            End Try
            MakeStyleTpy()
            If detTpy.Rows.Count > 0 Then
                dgTpy.DataSource = detTpy
                lin = detTpy.Rows.Count - 1
                ax = New System.Windows.Forms.DataGridCell(lin, 0)
            Else
                dgTpy.DataSource = Nothing
            End If

            ' "0" is the success sentinel that both callers test against.
            Return "0"
        End If

    End Function
    Private Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String

        Dim dt As New DataTable
        Dim ax As DataGridCell
        Dim lin As Integer
        If TextBox6.Tag = 0 Then
            Exit Function
        End If

        If detTpy.Rows.Count > 0 Then
            dt = detTpy.Copy
        Else
            MakeTableTpy()
        End If
        ' Unlike CargarTarjetas, this query takes no trailing flag argument, and the branch office
        ' is passed through Val.
        dr = SentTransferencias.CargarTarjetasValidadas(codigo, desde.Trim, hasta.Trim, Val(sucursal))

        If Not dr.HasRows Then
            dr.Close()
            Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        Else
            Try

                ' contador ends up holding the CANTIDAD of the last row read, not a sum. An empty
                ' read leaves it unchanged, but the HasRows check above already returned in that
                ' case.
                Do While dr.Read
                    contador = CLng(dr("CANTIDAD"))
                Loop

                If contador = 0 Then
                    Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
                End If

            Catch ex As Exception
                Return "Ha ocurrido un error durante la Transferencia de Tpy´s"
            Finally

                dr.Close()

            End Try
            MakeStyleTpy()
            If detTpy.Rows.Count > 0 Then
                dgTpy.DataSource = detTpy
                lin = detTpy.Rows.Count - 1
                ax = New System.Windows.Forms.DataGridCell(lin, 0)
            Else
                dgTpy.DataSource = Nothing
            End If

            Return "0"
        End If

    End Function

End Class
