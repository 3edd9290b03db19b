Imports PuntoVenta
Partial Public Class DevolucionCompra
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "Tabla Temporal Tpy"

    ''' <summary>
    ''' Builds the schema of detTpy in memory and assigns it to the form-level field; nothing is
    ''' returned. The table name "Tpy" must stay equal to the MappingName used in MakeStyleTpy, or
    ''' the grid ignores that style. Lin is numeric so line numbers sort and compare as numbers,
    ''' while every other column is held as text, Cantidad included.
    ''' </summary>
    Private Function MakeTableTpy()
        detTpy = New DataTable("Tpy")
        Dim detLin As New DataColumn("Lin", GetType(System.Int64))
        Dim detCodTpy As New DataColumn("CodTpy", GetType(System.String))
        Dim detCodProducto As New DataColumn("CodProducto", GetType(System.String))
        Dim detNumTpy As New DataColumn("NumTpy", GetType(System.String))
        Dim detCantidad As New DataColumn("Cantidad", GetType(System.String))

        detTpy.Columns.Add(detLin)
        detTpy.Columns.Add(detCodTpy)
        detTpy.Columns.Add(detCodProducto)
        detTpy.Columns.Add(detNumTpy)
        detTpy.Columns.Add(detCantidad)
    End Function

    ''' <summary>
    ''' Appends one line to detTpy from the form-level values CodTpy, CodProducto, NumTpy and
    ''' cantidad. detTpy must already exist through MakeTableTpy; if it doesn't, the exception is
    ''' caught and shown in a message box and nothing is added.
    ''' </summary>
    Private Sub MakeDatasetTpy()
        Try
            Dim filaTpy As Integer
            Dim drDetTpy As DataRow
            ' Lin is the new row count, so lines stay numbered 1..n with no gaps. With three rows
            ' present, the new line gets Lin = 4 and lands at index 3.
            filaTpy = detTpy.Rows.Count + 1
            drDetTpy = detTpy.NewRow()
            ' The row is added before its fields are filled, so index filaTpy - 1 refers to the
            ' row just appended.
            detTpy.Rows.Add(drDetTpy)
            detTpy.Rows(filaTpy - 1)("Lin") = filaTpy
            detTpy.Rows(filaTpy - 1)("CodTpy") = CodTpy
            detTpy.Rows(filaTpy - 1)("CodProducto") = CodProducto
            detTpy.Rows(filaTpy - 1)("NumTpy") = NumTpy
            detTpy.Rows(filaTpy - 1)("Cantidad") = cantidad
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Builds the column layout for dgTpy and replaces any earlier one. It is called again whenever
    ''' dgTpy is rebound to detTpy.
    ''' </summary>
    Private Function MakeStyleTpy()
        Dim DescColumn As DataGridTextBoxColumn
        Dim TableStyleDet As New DataGridTableStyle

        TableStyleDet.MappingName = "Tpy"
        TableStyleDet.AlternatingBackColor = Color.LightGray
        TableStyleDet.AllowSorting = False

        DescColumn = New DataGridTextBoxColumn
        DescColumn.MappingName = "Lin"
        DescColumn.HeaderText = "Línea"
        DescColumn.Width = 50
        TableStyleDet.GridColumnStyles.Add(DescColumn)

        DescColumn = New DataGridTextBoxColumn
        DescColumn.MappingName = "CodTpy"
        DescColumn.HeaderText = "CodTpy"
        DescColumn.Width = 90
        TableStyleDet.GridColumnStyles.Add(DescColumn)

        DescColumn = New DataGridTextBoxColumn
        DescColumn.MappingName = "CodProducto"
        DescColumn.HeaderText = "CodProducto"
        DescColumn.Width = 90
        TableStyleDet.GridColumnStyles.Add(DescColumn)

        DescColumn = New DataGridTextBoxColumn
        DescColumn.MappingName = "NumTpy"
        DescColumn.HeaderText = "NumTpy"
        ' NumTpy takes the width left over after the fixed columns, which total 270 pixels (50 +
        ' 90 + 90 + 40), plus margin. It therefore grows and shrinks with the form. On a form
        ' narrower than 390 pixels the result would be negative.
        DescColumn.Width = Me.Width - 390
        TableStyleDet.GridColumnStyles.Add(DescColumn)

        DescColumn = New DataGridTextBoxColumn
        DescColumn.MappingName = "Cantidad"
        DescColumn.HeaderText = "Cantidad"
        DescColumn.Width = 40
        TableStyleDet.GridColumnStyles.Add(DescColumn)

        TableStyleDet.SelectionBackColor = Color.PaleGreen
        dgTpy.ReadOnly = True
        ' Clearing first lets repeated calls replace the style instead of adding a second style
        ' with the same MappingName.
        dgTpy.TableStyles.Clear()
        dgTpy.TableStyles.Add(TableStyleDet)
    End Function

#End Region

    ''' <summary>
    ''' Fills dgRangosGenerados with the ranges returned for the number typed in TextBox1. Val turns
    ''' non-numeric text into 0 rather than throwing. When TextBox1 is blank, the grid is left
    ''' exactly as it was.
    ''' </summary>
    Private Sub CargarRangoGenerados()
        If TextBox1.Text.Trim.Length > 0 Then
            detRango = sentDevolucion.CargarRangosGenerados(Val(TextBox1.Text))
            ' An empty result unbinds the grid, so ranges from an earlier lookup are not left on
            ' screen.
            If detRango.Rows.Count > 0 Then
                dgRangosGenerados.DataSource = detRango
                Call MakeStyleRangosGenerados()
            Else
                dgRangosGenerados.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the column layout for the ranges grid. It only takes effect when the table bound by
    ''' CargarRangoGenerados is named "Rangos".
    ''' </summary>
    Private Function MakeStyleRangosGenerados()
        Dim DescColumn As DataGridTextBoxColumn
        Dim TableStyleDet As New DataGridTableStyle

        'Definiendo los estilos para las columnas del grid detalle
        TableStyleDet.MappingName = "Rangos"
        TableStyleDet.AlternatingBackColor = Color.LightGray
        TableStyleDet.AllowSorting = False

        DescColumn = New DataGridTextBoxColumn
        DescColumn = New DataGridTextBoxColumn
        DescColumn.MappingName = "NUMVENTA"
        DescColumn.HeaderText = "Ventas Nro."
        DescColumn.Width = 85
        TableStyleDet.GridColumnStyles.Add(DescColumn)

        DescColumn = New DataGridTextBoxColumn
        DescColumn.MappingName = "CodigoBarra"
        DescColumn.HeaderText = "Cod. Producto"
        DescColumn.Width = 90
        TableStyleDet.GridColumnStyles.Add(DescColumn)

        DescColumn = New DataGridTextBoxColumn
        DescColumn.MappingName = "CodProducto"
        DescColumn.HeaderText = "CodProducto"
        ' A width of 0 hides CodProducto from view. The column still exists in the style, so the
        ' grid can be read by its column position.
        DescColumn.Width = 0
        TableStyleDet.GridColumnStyles.Add(DescColumn)

        DescColumn = New DataGridTextBoxColumn
        DescColumn.MappingName = "Rango1"
        DescColumn.HeaderText = "Desde"
        DescColumn.Width = 120
        TableStyleDet.GridColumnStyles.Add(DescColumn)

        DescColumn = New DataGridTextBoxColumn
        DescColumn.MappingName = "Rango2"
        DescColumn.HeaderText = "Hasta"
        DescColumn.Width = 120
        TableStyleDet.GridColumnStyles.Add(DescColumn)

        DescColumn = New DataGridTextBoxColumn
        DescColumn.MappingName = "Cantidad"
        DescColumn.HeaderText = "Cantidad"
        DescColumn.Width = 221
        TableStyleDet.GridColumnStyles.Add(DescColumn)

        TableStyleDet.SelectionBackColor = Color.PaleGreen
        dgRangosGenerados.ReadOnly = True
        dgRangosGenerados.TableStyles.Clear()
        dgRangosGenerados.TableStyles.Add(TableStyleDet)
    End Function


    ''' <summary>
    ''' Closes the card-range panel and returns the form to its normal entry state. EstadoDetalle3
    ''' goes back to 0 so that the next range typed is treated as a new line.
    ''' </summary>
    Private Sub cmdCancelarTarjeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarTarjeta.Click
        Panel4.Visible = False
        Call CapturarRangos()
        EstadoDetalle3 = 0
        ' cmdGrabar.Enabled tells whether a document is being edited. If it is, the detail panels
        ' are re-enabled and focus returns to the product code; if not, only Panel2 is enabled and
        ' focus goes to the New button.
        If cmdGrabar.Enabled = True Then
            Call HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdNuevo.Focus()
        End If
    End Sub


    Private Sub pbEliminarTarjetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarTarjetas.Click
        Call EliminarTarjeta()
    End Sub


    ''' <summary>
    ''' Removes the card-range line chosen in dgtarjetas after the user confirms. It also removes
    ''' every detTpy line for the same product and renumbers both tables so their Lin values match
    ''' row positions again.
    ''' </summary>
    Private Sub EliminarTarjeta()
        Dim res As MsgBoxResult
        Dim resp As Boolean

        If detTarjeta.Rows.Count = 0 Then
            TextBox5.Focus()
        Else
            ' Linea_3 is the 1-based line picked by clicking the grid. A value of 0 means no line
            ' is selected, and then nothing happens.
            If Linea_3 <> 0 Then
                res = MsgBox("Desea eliminar el Detalle?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Devolución de equipos")
                If res = MsgBoxResult.Yes Then

                    Dim ds As New DataSet
                    Dim i As Integer
                    Dim linea As Integer
                    linea = Linea_3 - 1
                    detTarjeta.Rows(linea).Delete()
                    EstadoDetalle3 = 0
                    Linea_3 = 0

                    Dim dtMat As New DataTable
                    ' Works on a copy, because detTpy itself is cleared below and then rebuilt
                    ' from the filtered copy.
                    dtMat = detTpy.Copy
                    ' TextBox5.Tag holds the product code of the line being removed, set by
                    ' CargarLineaTarjeta. It is joined unquoted, so the filter compares it as a
                    ' value and needs a non-empty Tag.
                    dtMat.DefaultView.RowFilter = "CodProducto <> " & TextBox5.Tag & " "
                    Dim cant As Long
                    cant = dtMat.DefaultView.Count

                    detTpy.Rows.Clear()

                    For i = 0 To dtMat.DefaultView.Count - 1
                        Dim filaDet As Integer
                        Dim drDet As DataRow

                        filaDet = detTpy.Rows.Count + 1
                        drDet = detTpy.NewRow()
                        detTpy.Rows.Add(drDet)
                        detTpy.Rows(filaDet - 1)("Lin") = filaDet
                        detTpy.Rows(filaDet - 1)("CodTpy") = dtMat.DefaultView(i).Item("CodTpy")
                        detTpy.Rows(filaDet - 1)("CodProducto") = dtMat.DefaultView(i).Item("CodProducto")
                        detTpy.Rows(filaDet - 1)("NumTpy") = dtMat.DefaultView(i).Item("NumTpy")
                        detTpy.Rows(filaDet - 1)("Cantidad") = dtMat.DefaultView(i).Item("Cantidad")
                    Next i
                    resp = detTarjeta.Rows.Count = 0
                    If resp = True Then
                        dgtarjetas.TableStyles.Clear()
                        dgtarjetas.DataSource = Nothing
                    Else
                        ' Renumbers the remaining card lines so Lin again equals position + 1.
                        ' CargarLineaTarjeta and the Linea_3 - 1 index above rely on this.
                        For i = 0 To detTarjeta.Rows.Count - 1
                            detTarjeta.Rows(i)("Lin") = i + 1
                        Next i
                    End If
                    resp = detTpy.Rows.Count > 0
                    If resp = True Then
                        dgTpy.DataSource = detTpy
                        Call MakeStyleTpy()
                    Else
                        dgTpy.DataSource = Nothing
                    End If
                    ' The card grid's style is rebuilt on both paths, including just after its
                    ' TableStyles were cleared when the table became empty.
                    Call MakeStyleTarjetas()
                    TextBox5.Text = ""
                    TextBox20.Text = ""
                    TextBox5.Focus()

                Else
                    ' Declining keeps the form in edit mode (2) for the selected line.
                    EstadoDetalle3 = 2
                End If
            End If
        End If
    End Sub



    ''' <summary>
    ''' Enter moves to the end of the range, and '*' opens a lookup instead of typing the character.
    ''' The lookup lists stock items of the branch in TextBox11.Tag with status 0 for the product in
    ''' TextBox9.Tag. The chosen number is copied into TextBox5 unless the lookup returns the key
    ''' "0".
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)
        If nKeyAscii = 13 Then
            TextBox20.Focus()
        End If
        If nKeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("TPYSTOCK T INNER JOIN PRODUCTOS P ON T.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "T.CODTPY", "T.NUMPTY", "Buscar Tpy", "T.CODSUCURSAL = " & TextBox11.Tag & " AND T.ESTADO = 0 " & "AND T.CODPRODUCTO = " & TextBox9.Tag & "---", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox5.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Enter moves on to the accept button. '*' copies the start value into the end, giving a range
    ''' of one item.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)
        If nKeyAscii = 13 Then
            cmdAceptarTarjeta.Focus()
        End If
        If nKeyAscii = 42 Then
            TextBox20.Text = TextBox5.Text
            e.Handled = True
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Up and Down both toggle focus between the start box and the end box of the range.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox20.Focus()
            Case Keys.Up
                TextBox20.Focus()
        End Select
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox5.Focus()
            Case Keys.Up
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Reads the Lin value from column 0 of the clicked row and loads that line for editing. A
    ''' click outside the data rows makes the row index invalid; the exception is swallowed, so
    ''' Linea_3 and the edit boxes stay unchanged.
    ''' </summary>
    Private Sub dgtarjetas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgtarjetas.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea_3 = dgtarjetas.Item(hti.Row, 0)
            dgtarjetas.Select(hti.Row)
            Call CargarLineaTarjeta()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected card line into the range boxes, using Linea_3 - 1 as the row index. It
    ''' sets EstadoDetalle3 to 2, which tells TextBox5_Validated not to recompute the end value.
    ''' </summary>
    Private Sub CargarLineaTarjeta()
        TextBox5.Tag = detTarjeta.Rows(Linea_3 - 1)("CodProducto")
        TextBox5.Text = detTarjeta.Rows(Linea_3 - 1)("DesdeCodigo")
        TextBox20.Text = detTarjeta.Rows(Linea_3 - 1)("HastaCodigo")
        TextBox5.Focus()
        EstadoDetalle3 = 2
    End Sub

    ''' <summary>
    ''' After a start value is typed, checks that the cards already entered for the current product
    ''' leave room for more. In new-line mode it then proposes an end value that covers the rest of
    ''' CantidadAux.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim i As Long
        Dim ii As Long
        Dim cantReferencia As Decimal
        Dim CantidadRango As Integer
        cantReferencia = 0

        If TextBox5.Text.Trim.Length > 0 Then
            If IsNumeric(TextBox5.Text.Trim) Then
                ' Sums Cantidad only for card lines of the product in TextBox9.Tag. The filter is
                ' then cleared so other code sees the full default view again.
                detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                For i = 0 To detTarjeta.DefaultView.Count - 1
                    cantReferencia = cantReferencia + detTarjeta.DefaultView(i).Item("Cantidad")
                Next
                detTarjeta.DefaultView.RowFilter = ""

                ' When the quantities already entered reach or pass CantidadAux, no further range
                ' is allowed. The boxes are emptied and focus returns to the start box.
                If CantidadAux <= cantReferencia Then
                    Mensaje("La cantidad no puede sobrepasar el Total devuelto...")
                    TextBox5.Text = ""
                    TextBox20.Text = ""
                    TextBox5.Focus()
                    Exit Sub
                End If

                If EstadoDetalle3 = 0 Then
                    ' End = start + (CantidadAux - 1 - already entered). For example, start
                    ' "0012", CantidadAux 10 and 3 already entered give 12 + 6 = 18.
                    TextBox20.Text = (CDec(TextBox5.Text.Trim) + CDec(CantidadAux - 1 - cantReferencia)).ToString("0")
                    ' Restores leading zeros lost by the numeric sum, padding to the start's
                    ' length. "18" becomes "0018" for start "0012". If the end comes out longer
                    ' than the start, the loop does not run.
                    If TextBox20.Text.Trim.Length <> TextBox5.Text.Trim.Length Then
                        For ii = 1 To TextBox5.Text.Trim.Length - TextBox20.Text.Trim.Length
                            TextBox20.Text = "0" + TextBox20.Text
                        Next
                    End If
                Else
                    TextBox20.Text = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter and Down lead to Fecha1 and Up leads back to TextBox4, keeping keyboard order through
    ''' the header fields.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)
        If nKeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Fecha1.Focus()
            Case Keys.Up
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged
    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click
    End Sub


    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox45.Focus()

            Case Keys.Up
                TextBox9.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to the lot box. '*' opens the expiry lookup for the product in TextBox6.Tag at
    ''' the branch in TextBox11.Tag, and fills Fecha3 and TextBox45 from the chosen row. Input is
    ''' swallowed while Fecha3 is read-only, which TextBox9_Validated sets for products that don't
    ''' need an expiry date.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)
        If nKeyAscii = 13 Then
            TextBox45.Focus()
        End If
        If nKeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("PRODUCTOS p inner join PRODUCTOSUCURSALVENCIMIENTO pv on pv.CODPRODUCTO = p.codproducto", "pv.LOTE", "p.codproducto", "convert(varchar(10),pv.FECHAVCTO, 103)", "Existencias productos", "p.CODPRODUCTO = " & TextBox6.Tag & " and pv.CODSUCURSAL = " & TextBox11.Tag & " and p.CODEMPRESA = ", "", "", "pv.CANTIDAD", "Existencia", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Fecha3.Text = MdBuscador.Campo_numero_tablas
                TextBox45.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If Fecha3.ReadOnly Then
            e.Handled = True
        End If

        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged
    End Sub


    ''' <summary>
    ''' For products whose expiry date can be edited, requires a valid ten-character date. Read-only
    ''' dates are cleared instead. A date that passes must match a stock lot of the product in the
    ''' branch by month and year.
    ''' </summary>
    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Dim resp As String
        ' "  /  /    " is what the date mask shows when left empty.
        If (Not Fecha3.ReadOnly) And Fecha3.Text = "  /  /    " Or (Not Fecha3.ReadOnly) And Fecha3.TextLength <> 10 Or (Not Fecha3.ReadOnly) And Not IsDate(Fecha3.Text) Then
            Call Mensaje("Debe cargar una Fecha de Vencimiento!!")
            TextBox9.Focus()
            Exit Sub
        Else
            If Fecha3.ReadOnly Then
                Fecha3.Text = ""
                Exit Sub
            End If
        End If

        If Fecha3.Text <> "  /  /    " Then
            ' Today's short date string is converted back to a date for the comparison. A date
            ' that is not in the future only produces a warning and the check goes on.
            If CDate(Fecha3.Text) <= Today.ToShortDateString Then
                MsgBox("La fecha de Vencimiento es menor o igual a la fecha de hoy!!")
                TextBox9.Focus()
            End If
            ' Substring(3, 7) takes the month/year part of a dd/MM/yyyy text. The query returns
            ' that same part from the first lot with stock whose date ends in it, so a mismatch
            ' means no such lot exists and the day is ignored. Quotes in the text are doubled
            ' before it goes into the LIKE pattern.
            resp = Principal.funcion.ExecuteScalar("SELECT TOP 1 SUBSTRING(CONVERT(VARCHAR(10),FECHAVCTO,103),4,7) AS FECHAVCTO, * FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox11.Tag & " AND CONVERT(VARCHAR(10),FECHAVCTO,103) LIKE '%" & Fecha3.Text.Substring(3, 7).Replace("'", "''") & "' AND CANTIDAD > 0")
            If Fecha3.Text.Substring(3, 7) <> resp Then
                Call Mensaje("El Producto con la Fecha de vencimiento cargado no tiene Stock en esta Sucursal!")
                Fecha3.Text = ""
                TextBox9.Focus()
            Else
                Call CargarLote()
            End If
        End If
    End Sub


    Private Sub TextBox45_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox45.KeyDown
    End Sub


    Private Sub TextBox45_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox45.KeyPress
    End Sub

    Private Sub TextBox45_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox45.TextChanged
    End Sub


    ''' <summary>
    ''' Puts into TextBox45 the lot of the stocked row for the product, branch and month/year in
    ''' Fecha3; ISNULL turns a missing lot into an empty string. When several rows match,
    ''' ExecuteScalar keeps the first one. Fecha3 must hold at least ten characters, or Substring
    ''' throws.
    ''' </summary>
    Public Sub CargarLote()
        Dim res As String
        res = Principal.funcion.ExecuteScalar("SELECT ISNULL(LOTE,'') AS LOTE FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox11.Tag & " AND CONVERT(VARCHAR(10),FECHAVCTO,103) LIKE '%" & Fecha3.Text.Substring(3, 7).Replace("'", "''") & "' AND CANTIDAD > 0 ")
        TextBox45.Text = res
    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
    End Sub

    Private Sub TextBox9_MarginChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.MarginChanged
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
    End Sub

End Class
