Imports System.Data.SqlClient
Imports BD.DB

Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form


    Private Sub saldofactura()
        Dim i As Integer
        ' The total is reset first so that repeated calls report only the current invoice and do
        ' not add onto an earlier sum.
        totalsaldofactura = 0
        ' dr is not declared here, so the reader is shared with the rest of the class. The query
        ' is filtered by the invoice code held in TextBox7.Tag and by the company.
        dr = SentCobranzas.Debitos_ClienteFactura(TextBox7.Tag, EmpCodigo)
        Try
            Do While dr.Read
                ' Each returned debit row adds its balance in the main currency. For example, rows
                ' of 100 and 250 leave totalsaldofactura at 350.
                totalsaldofactura = totalsaldofactura + dr.Item("SALDOMONEDAPRINCIPAL")
            Loop
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' The Finally block closes the reader even when a read fails, so the shared dr is
            ' released before its next use.
            dr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Validates the salesperson and then suggests the next voucher number from that salesperson's
    ''' range for the voucher type in TextBox3.Tag. The number goes into TextBox4, and the printed
    ''' form goes into Label61. The range's last number and upper limit, the timbrado and its
    ''' validity, duplicates in VENTAS, and the local printer are all checked before NumeroSugerido
    ''' is set.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Dim Chofer, estado As String
        Dim codsucursal, Nmax As Long
        Dim numsucursal As String
        Dim fechanull, codigotimbrado As String
        Dim result, ultimof As String
        Dim i, limit1 As Long
        ' Outside new or edit mode the handler does nothing, so browsing records never changes the
        ' suggested number.
        If cmdGrabar.Enabled = True Then
            TextBox13.Text = TextBox13.Text.ToUpper
            ' Tag receives the salesperson code; 0 means the number entered did not match any
            ' salesperson.
            TextBox13.Tag = funcion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
            If TextBox13.Tag = 0 Then
                Mensajes("Codigo no existe...Verifique!!!")
                Label29.Text = ""
                TextBox13.Focus()
                Exit Sub
            Else
                Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
            End If
        Else
            Exit Sub
        End If
        ' The code treats a result of "0" as no validity date for this salesperson and voucher
        ' type, which leads to the message near the end of the method.
        fechanull = funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox13.Tag, EmpCodigo)
        If fechanull <> "0" Then
            FechaValidez = CDate(fechanull)
            Dim fech As Date = Fecha1.Text
            ' If the validity date is earlier than the date in Fecha1, the else branch clears the
            ' salesperson and shows its message.
            If CDate(FechaValidez) >= fech Then
                codsucursal = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                numsucursal = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, EmpCodigo)
                If cmdGrabar.Enabled = True And TextBox13.ReadOnly = False Then
                    If Not TextBox13.Tag = 0 Then
                        Dim huboError As Boolean = False
                        Try
                            ' When ULTIMO has no value, TextBox4 stays empty, and the Finally
                            ' block then reports that the voucher has no number range.
                            If funcion.Validar_Tabla_cod_string("ULTIMO", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox13.Tag, EmpCodigo) Then
                                TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                            Else
                                TextBox4.Text = ""
                            End If
                            TimbradoVendedor = funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                            ' Sucursal and Ip are reset here, so ticket vouchers leave them empty.
                            Sucursal = ""
                            Ip = ""
                            If TextBox4.Text <> "" Then
                                ' The next number is the last one used plus one. For example,
                                ' ULTIMO "152" gives 153.
                                TextBox4.Text = Val(TextBox4.Text) + 1
                                If TextBox3.Tag <> RANGOTICKET Then
                                    NumsucursalTimb = numsucursal
                                    ' The branch number is left-padded to three digits. For
                                    ' example, "7" becomes "007".
                                    If NumsucursalTimb.Trim.Length < 3 Then
                                        For limit1 = 1 To 3 - NumsucursalTimb.Trim.Length
                                            NumsucursalTimb = "0" & NumsucursalTimb
                                        Next
                                    End If
                                    ' A branch number of four or more characters that starts with
                                    ' 9 loses that first digit. For example, "9012" becomes "012".
                                    If NumsucursalTimb.Length >= 4 And NumsucursalTimb.IndexOf("9") = 0 Then
                                        NumsucursalTimb = NumsucursalTimb.Substring(1, NumsucursalTimb.Length - 1)
                                    End If
                                    Sucursal = NumsucursalTimb
                                    ipboleta = funcion.Descripcion_Tabla("PUNTOEXPEDISION", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                                    ' The expedition point is padded to three digits in the same
                                    ' way. For example, "1" becomes "001".
                                    If ipboleta.Trim.Length < 3 Then
                                        For limit1 = 1 To 3 - ipboleta.Trim.Length
                                            ipboleta = "0" & ipboleta
                                        Next
                                    End If
                                    Ip = ipboleta
                                    ultimof = TextBox4.Text.Trim
                                    ' The sequence is padded to seven digits. For example, "153"
                                    ' becomes "0000153".
                                    If ultimof.Trim.Length < 7 Then
                                        For limit1 = 1 To 7 - ultimof.Trim.Length
                                            ultimof = "0" & ultimof
                                        Next
                                    End If
                                    ' The full number is branch + point + sequence. For example,
                                    ' "007" + "001" + "0000153" gives "0070010000153".
                                    Label61.Text = NumsucursalTimb & ipboleta & ultimof
                                    TextBox20.Text = TimbradoVendedor
                                    ' The validity date is looked up again, this time by timbrado
                                    ' number, and it replaces the value read by salesperson for
                                    ' the expiry check below.
                                    FechaValidez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND NROTIMBRADO", TimbradoVendedor, EmpCodigo)
                                    codigotimbrado = funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag, EmpCodigo)
                                    ' The timbrado checks run only when the voucher type has
                                    ' CONTROLTIMBRADO equal to 1.
                                    If codigotimbrado = 1 Then
                                        If TimbradoVendedor = "0" Then
                                            Mensajes("El numero de comprobante no esta dentro del rango de ese timbrado. Favor verificar!")
                                            TextBox20.Text = ""
                                            TextBox20.Focus()
                                            ' This Exit Sub still passes through the Finally
                                            ' block. TextBox4 holds a number at that point, so the
                                            ' Finally block takes its printer branch.
                                            Exit Sub
                                        End If
                                        If CDate(FechaValidez) < fech Then
                                            Mensajes("El número de timbrado ha expirado. Favor verificar!")
                                            TextBox20.Focus()
                                            Exit Sub
                                        End If
                                    End If

                                Else
                                    ' Ticket vouchers show only the incremented counter, with no
                                    ' branch, point or padding.
                                    Label61.Text = TextBox4.Text
                                End If
                                ' A sale that already has this number and voucher type only
                                ' produces a warning. The suggested number stays in place.
                                If funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Label61.Text.Trim, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ") > 0 Then
                                    Mensajes("Número de Comprobante ya Existe.!!!")
                                    TextBox13.Focus()
                                End If
                                ' A number above RANGO2 means the range is used up. For example,
                                ' RANGO2 500 with ULTIMO 500 gives 501. Clearing TextBox4 makes
                                ' the Finally block reset the salesperson.
                                If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox13.Tag, EmpCodigo) Then
                                    TextBox4.Text = ""
                                    Label61.Text = ""
                                End If
                            End If

                        Catch ex As Exception
                            ' huboError stops the Finally block from showing a second message
                            ' after this one.
                            huboError = True
                            Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                            nomImpresora = ""
                            TextBox13.Tag = 0
                            TextBox13.Text = ""
                            Label29.Text = ""
                            TextBox4.Text = ""
                        Finally
                            ' An empty TextBox4 here covers three cases: no ULTIMO, a range that
                            ' is used up, or an error caught above. In each case the salesperson
                            ' fields are cleared, and focus goes back to the salesperson.
                            If TextBox4.Text = "" Then
                                If Not huboError Then Mensajes("Este comprobante no tiene un rango de número asignado")
                                nomImpresora = ""
                                TextBox13.Tag = 0
                                TextBox13.Text = ""
                                Label29.Text = ""
                                TextBox4.Text = ""
                                TextBox13.Focus()
                            Else
                                ' NumeroSugerido keeps the suggested sequence, not the formatted
                                ' Label61 text.
                                NumeroSugerido = TextBox4.Text
                                ' nomImpresora is not assigned in this method. Its current value
                                ' is checked, and it is cleared when the printer settings report
                                ' it is not valid.
                                If nomImpresora = "" Or nomImpresora = "0" Then
                                    Mensajes("Esta maquina no tiene definida una impresora válida")
                                Else
                                    Dim pd As New Printing.PrintDocument
                                    pd.PrinterSettings.PrinterName = nomImpresora
                                    If Not pd.PrinterSettings.IsValid Then
                                        Mensajes("La impresora especificada no es válida")
                                        nomImpresora = ""
                                    End If
                                    pd.Dispose()
                                End If
                            End If
                        End Try
                    Else
                        nomImpresora = ""
                        TextBox4.Text = ""
                    End If
                End If
            Else
                Mensajes("EL vendedor no pertenece a esta sucursal")
                ' Focus goes to the voucher type when that field is empty, because the range
                ' lookups above depend on it.
                If TextBox3.Text = "" Then
                    TextBox13.Text = ""
                    TextBox3.Focus()
                Else
                    TextBox13.Text = ""
                    TextBox13.Focus()
                End If
            End If
        Else
            Mensajes("El comprobante de este vendedor no tiene fecha de validez")
            TextBox13.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to Label61. An asterisk opens the salesperson search instead of being typed.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim ds As DataSet
        If KeyAscii = 13 Then
            Label61.Focus()
        End If
        If KeyAscii = 42 Then
            ds = New DataSet
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of "0" means the search closed without a choice, so the current salesperson
            ' stays.
            If Not Campo_clave_tablas = "0" Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            ' The asterisk is marked as handled, so it never reaches the text box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Label61_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Label61.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows step through TextBox3, TextBox13, Label61 and Fecha1 in form order.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()

            Case Keys.Down
                Label61.Focus()


        End Select
    End Sub

    Private Sub Label61_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Label61.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox13.Focus()

            Case Keys.Down
                Fecha1.Focus()


        End Select
    End Sub

    ''' <summary>
    ''' An empty branch number leaves the previous Tag and description as they were. Otherwise the
    ''' Tag receives the branch code, with 0 meaning not found.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If cmdGrabar.Enabled Then
            If TextBox11.Text.Length = 0 Then
                Exit Sub
            Else
                Label30.Text = ""
                TextBox11.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox11.Text, EmpCodigo)
                If TextBox11.Tag = 0 Then
                    Mensajes("Codigo no existe...Verifique!!!")
                    Label30.Text = ""
                    TextBox11.Focus()
                Else
                    Label30.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox11.Text, EmpCodigo)
                End If
            End If
        End If
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Characters missing from StringCadena become 0 and are discarded at the end. Enter and
        ' the asterisk only work if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", " NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                ' Here the key goes through Val, so the Tag holds a number. In the salesperson
                ' search the key is stored as it arrives.
                TextBox11.Tag = Val(Campo_clave_tablas)
                TextBox11.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Searches products by barcode. On a choice, TextBox9.Tag receives the product code, TextBox9
    ''' the barcode and TextBox10 the description.
    ''' </summary>
    Private Sub BuscarProductos()
        MdBuscador.Buscar_Tabla("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox9.Tag = Val(MdBuscador.Campo_clave_tablas)
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub

    Private Sub Devolucion_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' Any error while rebuilding the grid style is ignored, so a resize never shows a
            ' message.
            MakeDataStyle()
        Catch ex As Exception

        End Try
        Refresh()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Hiding Panel8 closes the ESN entry. Both buttons then return to the product code.
        HabilitarPaneles()
        Panel8.Visible = False
        TextBox9.Focus()
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        HabilitarPaneles()
        Panel8.Visible = False
        TextBox9.Focus()
    End Sub

    Private Sub dgDsn_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        Try
            Dim d As DataGrid = sender
            Dim hti As DataGrid.HitTestInfo
            ' The click position is turned into a grid row. Column 0 is Lin, because MakeStyleDSN
            ' lists it first, so Linea_6 receives the 1-based line number. A click outside any row
            ' lands in the empty Catch.
            hti = d.HitTest(e.X, e.Y)
            Linea_6 = dgDsn(hti.Row, 0)
            dgDsn.Select(hti.Row)
            CargarLineaDsn()
        Catch
        Finally
        End Try
    End Sub

    Private Sub CargarLineaDsn()
        ' Linea_6 is 1-based, so the row index is Linea_6 - 1.
        Panel8.Tag = detDsn.Rows(Linea_6 - 1).Item("CodProducto")
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1).Item("CodDsn")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1).Item("ESN")
        TextBox21.Focus()
        ' EstadoDetalle6 = 2 marks edit mode. In that mode the next save replaces this row instead
        ' of adding one, and the quantity limit is skipped.
        EstadoDetalle6 = 2
    End Sub

    Private Sub pbAgregarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click
        CargarDsn()
    End Sub

    Private Sub pbEliminarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        EliminarESN()
    End Sub

    Private Sub EliminarESN()
        ' With no ESN rows there is nothing to delete. A Linea_6 of 0 means no row is selected.
        If detDsn.Rows.Count = 0 Then
            TextBox21.Focus()
        Else
            If Not Linea_6 = 0 Then
                Dim f As New frmMensaje
                f.lblMensaje.Text = "Desea eliminar el Detalle " & detDsn.Rows(Linea_6 - 1).Item("ESN") & " "
                f.ShowDialog()
                If f.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                    Dim ds As New DataSet

                    Dim IndiceFila As Integer
                    IndiceFila = Linea_6 - 1
                    detDsn.Rows.RemoveAt(IndiceFila)
                    EstadoDetalle6 = 0
                    Linea_6 = 0
                    For IndiceFila = 0 To detDsn.Rows.Count - 1
                        detDsn.Rows(IndiceFila).Item("Lin") = IndiceFila + 1
                    Next
                    If detDsn.Rows.Count = 0 Then
                        ' Once the last row is gone, the grid is unbound so no old columns stay
                        ' visible.
                        dgDsn.TableStyles.Clear()
                        dgDsn.DataSource = Nothing
                    End If
                    MakeStyleDSN()
                    TextBox21.Text = ""
                    TextBox21.Focus()
                Else
                    ' Answering No keeps the selected row in edit mode.
                    EstadoDetalle6 = 2
                End If
                f.Dispose()
            End If
        End If
    End Sub

    Private Sub CargarDsn()
        Dim i As Long
        Dim precio1, precio2 As String

        ' The ESN must be at least 10 characters after trimming. An empty entry only returns
        ' focus.
        If TextBox21.Text.Trim.Length = 0 Then
            TextBox21.Focus()
            Exit Sub
        Else
            If TextBox21.Text.Trim.Length > 0 And TextBox21.Text.Trim.Length < 10 Then
                Mensajes("El ESN debe tener al menos 10 digitos...")
                TextBox21.Focus()
                Exit Sub
            End If
        End If
        ' The filter counts the ESN rows of the current product only.
        detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        ' When adding, the number of ESNs for a product cannot exceed CantidadAux. For example,
        ' with CantidadAux 3 and three ESNs already entered, the fourth is refused. An edit
        ' replaces a row, so it is allowed.
        If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 0 Then
            Mensajes("La cantidad de ESN cargada no puede superar a la Cantidad de Devolución...")
            ' The row filter is cleared on every path, because a filter left on DefaultView would
            ' hide rows in the grid.
            detDsn.DefaultView.RowFilter = ""
            TextBox21.Text = ""
            TextBox21.Focus()
            Exit Sub
        End If
        detDsn.DefaultView.RowFilter = ""

        ' The duplicate check covers every product's rows, not only the current product's.
        For i = 0 To detDsn.Rows.Count - 1
            If TextBox21.Text = detDsn.Rows(i).Item("ESN") Then
                Mensajes("ESN ya fue cargado en el detalle...")
                TextBox21.Focus()
                Exit Sub
            End If
        Next

        MakeDataseDsn()
        MakeStyleDSN()
        ' The source is set again after each save, because MakeDataseDsn can replace detDsn with a
        ' new table.
        dgDsn.DataSource = detDsn
        TextBox21.Text = ""
        TextBox21.Focus()
    End Sub

    Private Sub MakeDataseDsn()
        Dim linea As Integer
        Dim FilaNueva As DataRow


        ' When there are no rows, a new table is built, so a table emptied by deletions is
        ' replaced rather than reused.
        If detDsn.Rows.Count = 0 Then
            MakeTableDsn()
        End If
        If EstadoDetalle6 = 2 Then
            ' An edit keeps the product stored in Panel8.Tag from the selected row. The
            ' description is taken from the current TextBox10.
            detDsn.Rows(Linea_6 - 1).Item("CodProducto") = Panel8.Tag
            detDsn.Rows(Linea_6 - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(Linea_6 - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(Linea_6 - 1).Item("ESN") = TextBox21.Text
            ' Each ESN row counts as one unit.
            detDsn.Rows(Linea_6 - 1).Item("Cantidad") = 1

            Linea_6 = 0
            EstadoDetalle6 = 0
        Else
            ' The new line number is the row count plus one, so the row added next sits at index
            ' linea - 1.
            linea = detDsn.Rows.Count + 1

            FilaNueva = detDsn.NewRow
            FilaNueva("Lin") = linea
            detDsn.Rows.Add(FilaNueva)
            detDsn.Rows(linea - 1).Item("CodProducto") = TextBox9.Tag
            detDsn.Rows(linea - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(linea - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(linea - 1).Item("ESN") = TextBox21.Text
            detDsn.Rows(linea - 1).Item("Cantidad") = 1
        End If

    End Sub

    ''' <summary>
    ''' Builds the ESN table. Its name "detEsn" must match the MappingName in MakeStyleDSN, or the
    ''' style is not applied.
    ''' </summary>
    Private Function MakeTableDsn()
        detDsn = New System.Data.DataTable("detEsn")

        Dim Col6(5) As DataColumn
        Col6(0) = New DataColumn("Lin", System.Type.GetType("System.Int64"))
        Col6(1) = New DataColumn("CodDsn", System.Type.GetType("System.String"))
        Col6(2) = New DataColumn("CodProducto", System.Type.GetType("System.String"))
        Col6(3) = New DataColumn("Descripcion", System.Type.GetType("System.String"))
        Col6(4) = New DataColumn("ESN", System.Type.GetType("System.String"))
        Col6(5) = New DataColumn("Cantidad", System.Type.GetType("System.String"))
        ' Columns are added in the order Lin, CodProducto, CodDsn, Descripcion, ESN, Cantidad.
        detDsn.Columns.Add(Col6(0))
        detDsn.Columns.Add(Col6(2))
        detDsn.Columns.Add(Col6(1))
        detDsn.Columns.Add(Col6(3))
        detDsn.Columns.Add(Col6(4))
        detDsn.Columns.Add(Col6(5))

    End Function

    ''' <summary>
    ''' Rebuilds the grid style for the ESN table. Lin comes first so that column 0 is the line
    ''' number read in dgDsn_MouseUp.
    ''' </summary>
    Private Function MakeStyleDSN()
        Dim tableStyle As New DataGridTableStyle
        Dim textColumn As DataGridTextBoxColumn
        tableStyle.MappingName = "detEsn"
        tableStyle.AlternatingBackColor = Color.LightGray
        tableStyle.AllowSorting = False
        textColumn = New DataGridTextBoxColumn
        textColumn.MappingName = "Lin"
        textColumn.HeaderText = "Línea"
        textColumn.Width = 50
        tableStyle.GridColumnStyles.Add(textColumn)

        textColumn = New DataGridTextBoxColumn
        textColumn.MappingName = "CodProducto"
        textColumn.HeaderText = "CodProducto"
        ' A width of 0 hides CodProducto and Descripcion. CodDsn has no column style, so it is not
        ' shown.
        textColumn.Width = 0
        tableStyle.GridColumnStyles.Add(textColumn)

        textColumn = New DataGridTextBoxColumn
        textColumn.MappingName = "Descripcion"
        textColumn.HeaderText = "Descripcion"
        textColumn.Width = 0
        tableStyle.GridColumnStyles.Add(textColumn)

        textColumn = New DataGridTextBoxColumn
        textColumn.MappingName = "ESN"
        textColumn.HeaderText = "ESN"
        ' The ESN column takes the form width minus 520. For example, a form 1000 pixels wide
        ' gives 480, which is why the style is rebuilt on resize.
        textColumn.Width = Me.Width - 520
        tableStyle.GridColumnStyles.Add(textColumn)

        textColumn = New DataGridTextBoxColumn
        textColumn.MappingName = "Cantidad"
        textColumn.HeaderText = "Cantidad"
        textColumn.Width = 55
        tableStyle.GridColumnStyles.Add(textColumn)

        tableStyle.SelectionBackColor = Color.PaleGreen
        dgDsn.ReadOnly = True
        ' The old styles are cleared first, so the "detEsn" mapping appears only once in the
        ' collection.
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(tableStyle)
    End Function

End Class
