Imports Funcion.MetodosVarios
Imports System.Drawing.Printing

Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form


#Region "tarjetas"
    ''' <summary>
    ''' Adds or updates one row of detTarjeta for a numbered range that starts at TextBox5 and spans
    ''' contador numbers, and returns True once the row is written. It shows a message and returns
    ''' False when CargarTarjetasValidadas reports a problem or any exception occurs. When
    ''' EstadoDetalle3 is 2, it overwrites the row at Linea_3; any other value appends a new row.
    ''' </summary>
    Private Function GenerarTarjetas() As Boolean
        Dim desdeCodigo As String
        Dim aux, desde, hasta As Long
        Dim cantCaracteres As Integer
        Dim fila As DataRow
        Dim MyCell As DataGridCell
        Dim fila1 As Integer
        Try
            ' detTarjeta is rebuilt only while it has no rows, so rows already entered are kept
            ' and the columns written below exist before the first row.
            If detTarjeta.Rows.Count = 0 Then
                MakeTableTarjetas()
            End If
            desdeCodigo = ""
            desde = Val(TextBox5.Text.Trim)
            ' Computes the end of the range and pads it to the width of the start text. Example:
            ' TextBox5 = "00120" and contador = 5 give Val 120 + 4 = 124, which is padded to
            ' "00124". PadLeft never shortens a string, so a wider result stays as it is.
            TextBox20.Text = CStr(Val(TextBox5.Text) + (contador - 1)).PadLeft(TextBox5.Text.Trim.Length, "0"c)
            hasta = Val(TextBox20.Text.Trim)
            ' The count passed is end - start + 1, which is 5 in the example above. Any reply
            ' other than "0" is treated as an error text: it is shown to the user, and the method
            ' stops before detTarjeta changes.
            If CargarTarjetasValidadas(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, System.Convert.ToInt64(CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1), TextBox35.Tag) <> "0" Then
                MsgBox(CargarTarjetasValidadas(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, System.Convert.ToInt64(CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1), TextBox35.Tag), MsgBoxStyle.Critical, "Tarjetas")
                Return False
            End If
            ' A positive Maximo over the same product, branch and range, for ESTADO 1 rows with a
            ' CODVENTA, only produces a warning. The range is still recorded below.
            If funcion.Maximo("CODTPY", "TPYSTOCK WHERE CODPRODUCTO = " & TextBox9.Tag & " AND NUMPTY BETWEEN '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND '" & TextBox20.Text.Trim & "' AND CODSUCURSAL = " & TextBox35.Tag & " AND ESTADO  = 1 AND CODVENTA IS NOT NULL") > 0 Then
                MsgBox("Existen TPY Facturados en el rango Ingresado...", MsgBoxStyle.Information, "Atención")
            End If

            ' Update path. Linea_3 is a 1-based row number in detTarjeta, so the row changed is at
            ' index Linea_3 - 1.
            If Me.EstadoDetalle3 = 2 Then
                'Cargar datos
                desdeCodigo = ""
                ' Restores the leading zeros that Val dropped, so DesdeCodigo has the width of the
                ' typed text. For "00120", desde is 120: three digits against five, so two zeros
                ' are added and the result is "00120". When the number has as many digits or more,
                ' the loop runs zero times.
                If CStr(desde).Trim.Length <> Me.TextBox5.Text.Trim.Length Then
                    cantCaracteres = Me.TextBox5.Text.Trim.Length - CStr(desde).Trim.Length
                    For aux = 1 To cantCaracteres
                        desdeCodigo = desdeCodigo + "0"
                    Next aux
                End If
                desdeCodigo = desdeCodigo.Trim & CStr(desde).Trim
                detTarjeta.Rows(Linea_3 - 1).Item("CodProducto") = Me.TextBox5.Tag
                detTarjeta.Rows(Linea_3 - 1).Item("CodSucursal") = Me.TextBox35.Tag
                detTarjeta.Rows(Linea_3 - 1).Item("NumTpy") = Me.TextBox5.Text
                detTarjeta.Rows(Linea_3 - 1).Item("Cantidad") = contador
                detTarjeta.Rows(Linea_3 - 1).Item("CantidadTotal") = CantidadAux
                detTarjeta.Rows(Linea_3 - 1).Item("DesdeCodigo") = desdeCodigo.Trim
                ' The same buffer is reused for the end code, so it is emptied first; otherwise
                ' the zeros added for the start would carry over.
                desdeCodigo = ""
                ' Pads hasta the same way as desde, measured against the width of TextBox5 rather
                ' than TextBox20. In the example, 124 becomes "00124".
                If CStr(hasta).Trim.Length <> Me.TextBox5.Text.Trim.Length Then
                    cantCaracteres = Me.TextBox5.Text.Trim.Length - CStr(hasta).Trim.Length
                    For aux = 1 To cantCaracteres
                        desdeCodigo = desdeCodigo + "0"
                    Next aux
                End If
                desdeCodigo = desdeCodigo.Trim & CStr(hasta).Trim
                detTarjeta.Rows(Linea_3 - 1).Item("HastaCodigo") = desdeCodigo.Trim
                detTarjeta.Rows(Linea_3 - 1).Item("CuatroPrimero") = Me.TextBox5.Text.Trim
                detTarjeta.Rows(Linea_3 - 1).Item("CuatroUltimo") = Me.TextBox20.Text.Trim
                detTarjeta.Rows(Linea_3 - 1).Item("Anteriores") = 1
                detTarjeta.Rows(Linea_3 - 1).Item("Despues") = 1
                ' Clearing Linea_3 and EstadoDetalle3 ends the edit, so the next call appends a
                ' row instead of overwriting this one again.
                Me.Linea_3 = 0
                Me.EstadoDetalle3 = 0
            Else
                ' Lin numbers are 1-based and follow the row count. With three rows present, the
                ' new row gets Lin 4 and is written through index 3.
                fila1 = detTarjeta.Rows.Count + 1
                desdeCodigo = ""
                fila = Me.detTarjeta.NewRow
                fila("Lin") = fila1
                ' The row is added before its fields are set, and is then reached by index fila1 -
                ' 1. This relies on Add placing the row last.
                Me.detTarjeta.Rows.Add(fila)
                detTarjeta.Rows(fila1 - 1).Item("CodProducto") = Me.TextBox9.Tag
                detTarjeta.Rows(fila1 - 1).Item("CodSucursal") = Me.TextBox35.Tag
                If CStr(desde).Trim.Length <> Me.TextBox5.Text.Trim.Length Then
                    cantCaracteres = Me.TextBox5.Text.Trim.Length - CStr(desde).Trim.Length
                    For aux = 1 To cantCaracteres
                        desdeCodigo = desdeCodigo + "0"
                    Next aux
                End If
                desdeCodigo = desdeCodigo.Trim & CStr(desde).Trim
                detTarjeta.Rows(fila1 - 1).Item("NumTpy") = Me.TextBox5.Text.Trim
                detTarjeta.Rows(fila1 - 1).Item("Cantidad") = contador
                detTarjeta.Rows(fila1 - 1).Item("CantidadTotal") = CantidadAux
                detTarjeta.Rows(fila1 - 1).Item("DesdeCodigo") = desdeCodigo.Trim
                desdeCodigo = ""
                If CStr(hasta).Trim.Length <> Me.TextBox5.Text.Trim.Length Then
                    cantCaracteres = Me.TextBox5.Text.Trim.Length - CStr(hasta).Trim.Length
                    For aux = 1 To cantCaracteres
                        desdeCodigo = desdeCodigo + "0"
                    Next aux
                End If
                desdeCodigo = desdeCodigo.Trim & CStr(hasta).Trim
                detTarjeta.Rows(fila1 - 1).Item("HastaCodigo") = desdeCodigo.Trim
                detTarjeta.Rows(fila1 - 1).Item("CuatroPrimero") = Me.TextBox5.Text.Trim
                detTarjeta.Rows(fila1 - 1).Item("CuatroUltimo") = Me.TextBox20.Text.Trim
                detTarjeta.Rows(fila1 - 1).Item("Anteriores") = 1
                detTarjeta.Rows(fila1 - 1).Item("Despues") = 1
            End If
            ' The grid is rebound and its style re-applied after every change, so it shows the
            ' "Tarjeta" columns as MakeStyleTarjetas lays them out.
            Me.dgtarjetas.DataSource = detTarjeta
            MakeStyleTarjetas()
            ' Moves the grid cursor to the last row, which in the insert path is the row just
            ' added. A failure here is ignored, so it cannot turn an already recorded range into a
            ' False result.
            Try
                Dim fil As Integer
                fil = detTarjeta.Rows.Count - 1
                MyCell = New DataGridCell(fil, 0)
                dgtarjetas.CurrentCell = MyCell
            Catch ex As Exception
            End Try
            Return True
        Catch ex As Exception
            ' The full exception text, stack trace included, is shown, and the caller gets False.
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces detTarjeta with a new empty table named "Tarjeta", the name MakeStyleTarjetas maps
    ''' to. Only Lin is numeric; every other column, counts included, holds text. Any rows in the
    ''' previous table are lost with it, which is why GenerarTarjetas calls this only when the table
    ''' is empty.
    ''' </summary>
    Private Function MakeTableTarjetas()
        Dim Lin, Desde, Hasta As DataColumn
        Dim CodProductoT, CodSucursal, NumTpy, CantidadD, CantidadTotal As DataColumn
        Dim Cantidad1, Cantidad2, Despues, Anterior As DataColumn
        Me.detTarjeta = New DataTable("Tarjeta")
        Lin = New DataColumn("Lin", GetType(Long))
        CodProductoT = New DataColumn("CodProducto", GetType(String))
        CodSucursal = New DataColumn("CodSucursal", GetType(String))
        NumTpy = New DataColumn("NumTpy", GetType(String))
        CantidadD = New DataColumn("Cantidad", GetType(String))
        CantidadTotal = New DataColumn("CantidadTotal", GetType(String))
        Desde = New DataColumn("DesdeCodigo", GetType(String))
        Hasta = New DataColumn("HastaCodigo", GetType(String))
        Cantidad1 = New DataColumn("CuatroPrimero", GetType(String))
        Cantidad2 = New DataColumn("CuatroUltimo", GetType(String))
        Anterior = New DataColumn("Anteriores", GetType(String))
        Despues = New DataColumn("Despues", GetType(String))
        detTarjeta.Columns.Add(Lin)
        detTarjeta.Columns.Add(CodProductoT)
        detTarjeta.Columns.Add(CodSucursal)
        detTarjeta.Columns.Add(NumTpy)
        detTarjeta.Columns.Add(CantidadD)
        detTarjeta.Columns.Add(CantidadTotal)
        detTarjeta.Columns.Add(Desde)
        detTarjeta.Columns.Add(Hasta)
        detTarjeta.Columns.Add(Cantidad1)
        detTarjeta.Columns.Add(Cantidad2)
        detTarjeta.Columns.Add(Anterior)
        detTarjeta.Columns.Add(Despues)
    End Function

    ''' <summary>
    ''' Builds the only table style for dgtarjetas. A DataGrid style that lists column styles shows
    ''' only those columns, so NumTpy, CuatroPrimero, CuatroUltimo, Anteriores and Despues stay in
    ''' the table but are not displayed. A width of 0 hides CodProducto.
    ''' </summary>
    Private Function MakeStyleTarjetas()
        Dim Style As New DataGridTableStyle
        Dim textbox As DataGridTextBoxColumn
        Style.MappingName = "Tarjeta"
        Style.AlternatingBackColor = Color.LightGray
        Style.AllowSorting = False
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "Lin"
        textbox.HeaderText = "Línea"
        textbox.Width = 50
        Style.GridColumnStyles.Add(textbox)
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "CodProducto"
        textbox.HeaderText = "CodProducto"
        textbox.Width = 0
        Style.GridColumnStyles.Add(textbox)
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "Descripcion"
        textbox.HeaderText = "Descripcion"
        textbox.Width = 0
        Style.GridColumnStyles.Add(textbox)
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "DesdeCodigo"
        textbox.HeaderText = "Desde"
        textbox.Width = 95
        Style.GridColumnStyles.Add(textbox)
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "HastaCodigo"
        textbox.HeaderText = "Hasta"
        textbox.Width = 95
        Style.GridColumnStyles.Add(textbox)
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "CantidadTotal"
        textbox.HeaderText = "Cantidad Total"
        textbox.Width = 80
        Style.GridColumnStyles.Add(textbox)
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "Cantidad"
        textbox.HeaderText = "Cantidad"
        ' Cantidad takes the width the form has left over; a form 1000 pixels wide gives 245. The
        ' width is fixed when the style is built and does not follow later resizes.
        textbox.Width = Me.Width - 755
        Style.GridColumnStyles.Add(textbox)
        Style.SelectionBackColor = Color.PaleGreen
        dgtarjetas.ReadOnly = True
        ' The grid throws if a second style with the same MappingName is added, so the previous
        ' style is cleared first.
        dgtarjetas.TableStyles.Clear()
        dgtarjetas.TableStyles.Add(Style)
    End Function
#End Region

    ''' <summary>
    ''' Closes the range panel without generating a row. Resetting EstadoDetalle3 abandons any
    ''' pending row edit, so the next GenerarTarjetas call appends. Focus then depends on the save
    ''' button: if it is enabled, the entry panels are enabled again and focus goes to the product
    ''' box; otherwise only Panel2 is re-enabled.
    ''' </summary>
    Private Sub cmdCancelarTarjeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarTarjeta.Click
        Panel4.Visible = False
        CapturarRangos()
        Me.EstadoDetalle3 = 0
        If cmdGrabar.Enabled = True Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdModificar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shows the numbers in the range chosen in dgRangosGenerados. CodigProducto, Rango1 and Rango2
    ''' are set by dgRangosGenerados_MouseUp, so nothing happens until a row has been clicked.
    ''' Because a new empty table is created first, Label75 reads 0 when TextBox8 is empty and no
    ''' query runs.
    ''' </summary>
    Private Sub cmdMostrarDetalles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarDetalles.Click
        If Me.CodigProducto = 0 Then Exit Sub
        Me.detRangoTpy = New DataTable("RangosTpy")
        If Me.TextBox8.Text.Trim.Length > 0 Then
            Me.detRangoTpy = sentVentas.CargarRangos(Val(Me.TextBox1.Text), Me.CodigProducto, Me.Rango1, Me.Rango2)
            ' The grid is bound only when rows come back. An empty result unbinds the grid rather
            ' than showing an empty table.
            If detRangoTpy.Rows.Count > 0 Then
                Me.dgRangoTpy.DataSource = detRangoTpy
                MakeStyleRangos()
            Else
                dgRangoTpy.DataSource = Nothing
            End If
        End If
        Panel7.Visible = True
        Label75.Text = detRangoTpy.Rows.Count
        Panel7.BringToFront()
        cmdAceptarTpy.Focus()
    End Sub

    ''' <summary>
    ''' Navigating inside the grid closes both range panels and returns to line entry.
    ''' </summary>
    Private Sub dgRangosGenerados_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgRangosGenerados.Navigate
        HabilitarPaneles()
        Panel6.Visible = False
        Panel7.Visible = False
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Records the product and range bounds of the clicked row, read by column positions 2, 3 and
    ''' 4. A click outside any row gives a hit-test row of -1, so the indexer throws; the empty
    ''' Catch ignores it and the earlier selection stays in place.
    ''' </summary>
    Private Sub dgRangosGenerados_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgRangosGenerados.MouseUp
        Try
            Dim myDataGrid As DataGrid = CType(sender, DataGrid)
            'Se busca la linea seleccionada 
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = myDataGrid.HitTest(e.X, e.Y)
            'Fin de la busqueda de linea seleccionada
            Me.CodigProducto = dgRangosGenerados.Item(myHitTest.Row, 2)
            Me.Rango1 = dgRangosGenerados.Item(myHitTest.Row, 3)
            Me.Rango2 = dgRangosGenerados.Item(myHitTest.Row, 4)
            Me.dgRangosGenerados.Select(myHitTest.Row)
            ' The details button is enabled only after a row is chosen. cmdMostrarTPY and
            ' cmdAceptarTpy disable it again.
            cmdMostrarDetalles.Enabled = True
            cmdMostrarDetalles.Focus()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hides both range panels, then returns focus by the same save-button rule as
    ''' cmdCancelarTarjeta_Click.
    ''' </summary>
    Private Sub cmdSalirRango_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirRango.Click
        Panel6.Visible = False
        Panel7.Visible = False
        If cmdGrabar.Enabled = True Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdModificar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The style maps "RangosTpy", so it applies only if the table returned by CargarRangos has
    ''' that name. Only NumTpy is shown, using the width the form has left after 625 pixels.
    ''' </summary>
    Private Function MakeStyleRangos()
        Dim Style As New DataGridTableStyle
        Dim textbox As DataGridTextBoxColumn
        Style.MappingName = "RangosTpy"
        Style.AlternatingBackColor = Color.LightGray
        Style.AllowSorting = False
        textbox = New DataGridTextBoxColumn
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "NumTpy"
        textbox.HeaderText = "Número Tpy"
        textbox.Width = Me.Width - 625
        Style.GridColumnStyles.Add(textbox)
        Style.SelectionBackColor = Color.PaleGreen
        dgRangoTpy.ReadOnly = True
        dgRangoTpy.TableStyles.Clear()
        dgRangoTpy.TableStyles.Add(Style)
    End Function

    ''' <summary>
    ''' Closes the detail panel and disables the details button, so a row must be clicked again
    ''' before the next view.
    ''' </summary>
    Private Sub cmdAceptarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarTpy.Click
        Panel7.Visible = False
        cmdMostrarDetalles.Enabled = False
        cmdSalirRango.Focus()
    End Sub

    ''' <summary>
    ''' Opening the range list disables the details button until a row is picked. This keeps earlier
    ''' CodigProducto, Rango1 and Rango2 values from being shown against the new list.
    ''' </summary>
    Private Sub cmdMostrarTPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click
        Panel6.Visible = True
        Panel6.BringToFront()
        cmdSalirRango.Focus()
        cmdMostrarDetalles.Enabled = False
    End Sub


    ' TPY 
#Region "TPY"
    ''' <summary>
    ''' Replaces detTpy with an empty table named "Tpy", the name MakeStyleTpy maps to. Only Lin is
    ''' numeric.
    ''' </summary>
    Private Function MakeTableTpy() As Object
        Dim Lin, CodTpy, CodProducto As DataColumn
        Dim NumTpy, Cantidad As DataColumn
        Me.detTpy = New DataTable("Tpy")
        Lin = New DataColumn("Lin", GetType(Long))
        CodTpy = New DataColumn("CodTpy", GetType(String))
        CodProducto = New DataColumn("CodProducto", GetType(String))
        NumTpy = New DataColumn("NumTpy", GetType(String))
        Cantidad = New DataColumn("Cantidad", GetType(String))
        detTpy.Columns.Add(Lin)
        detTpy.Columns.Add(CodTpy)
        detTpy.Columns.Add(CodProducto)
        detTpy.Columns.Add(NumTpy)
        detTpy.Columns.Add(Cantidad)
    End Function

    ''' <summary>
    ''' Appends one detTpy row from the form-level CodTpy, CodProducto, NumTpy and cantidad values,
    ''' which must be set before the call. Lin is the new 1-based row count: with two rows present,
    ''' the new row gets Lin 3 at index 2. If an error occurs after Add, it is shown and the row
    ''' stays partly filled.
    ''' </summary>
    Private Sub MakeDatasetTpy()
        Try
            Dim fila As DataRow
            Dim X As Integer
            X = detTpy.Rows.Count + 1
            fila = detTpy.NewRow
            detTpy.Rows.Add(fila)
            detTpy.Rows(X - 1).Item("Lin") = X
            detTpy.Rows(X - 1).Item("CodTpy") = CodTpy
            detTpy.Rows(X - 1).Item("CodProducto") = CodProducto
            detTpy.Rows(X - 1).Item("NumTpy") = NumTpy
            detTpy.Rows(X - 1).Item("Cantidad") = cantidad
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same layout rules as MakeStyleTarjetas; NumTpy takes the width the form has left
    ''' after 390 pixels.
    ''' </summary>
    Private Function MakeStyleTpy()
        Dim Style As New DataGridTableStyle
        Dim textbox As DataGridTextBoxColumn
        Style.MappingName = "Tpy"
        Style.AlternatingBackColor = Color.LightGray
        Style.AllowSorting = False
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "Lin"
        textbox.HeaderText = "Línea"
        textbox.Width = 50
        Style.GridColumnStyles.Add(textbox)
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "CodTpy"
        textbox.HeaderText = "CodTpy"
        textbox.Width = 90
        Style.GridColumnStyles.Add(textbox)
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "CodProducto"
        textbox.HeaderText = "CodProducto"
        textbox.Width = 90
        Style.GridColumnStyles.Add(textbox)
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "NumTpy"
        textbox.HeaderText = "NumTpy"
        textbox.Width = Me.Width - 390
        Style.GridColumnStyles.Add(textbox)
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "Cantidad"
        textbox.HeaderText = "Cantidad"
        textbox.Width = 40
        Style.GridColumnStyles.Add(textbox)
        Style.SelectionBackColor = Color.PaleGreen
        dgTpy.ReadOnly = True
        dgTpy.TableStyles.Clear()
        dgTpy.TableStyles.Add(Style)
    End Function

#End Region

    ''' <summary>
    ''' Closes the serial-number panel without the ESN check that Button4 makes, then returns focus
    ''' by the usual save-button rule.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Panel8.Visible = False
        Me.MostrarPanel = False
        If cmdGrabar.Enabled = True Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdModificar.Focus()
        End If
    End Sub


#Region "Capturar Desde-Hasta"
    ''' <summary>
    ''' Closes the serial-number panel. Outside edit mode it closes at once; while editing, it stays
    ''' open until detDsn has at least one row.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If Me.cmdGrabar.Enabled = False Then
            Panel8.Visible = False
            Me.MostrarPanel = False
            HabilitarPaneles()
            TextBox9.Focus()
            Exit Sub
        End If

        If Me.detDsn.Rows.Count = 0 Then
            Mensaje("El EQUIPO no tiene número de serie, ingrese el ESN", WinPopup1)
            TextBox21.Focus()
        Else
            Panel8.Visible = False
            Me.MostrarPanel = False
            If cmdGrabar.Enabled = True Then
                HabilitarPaneles()
                TextBox9.Focus()
            Else
                Panel2.Enabled = True
                cmdModificar.Focus()
            End If
        End If
    End Sub
#End Region


    Private Sub pbEliminarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        EliminarESN()
    End Sub

    ''' <summary>
    ''' Deletes the detDsn row selected through Linea_6, after a yes/no confirmation. Linea_6 is a
    ''' 1-based row number, and 0 means no row is selected. With an empty table, the method only
    ''' puts focus back on the ESN box.
    ''' </summary>
    Private Sub EliminarESN()
        If Me.detDsn.Rows.Count = 0 Then
            Me.TextBox21.Focus()
            Exit Sub
        End If
        If Linea_6 <> 0 Then
            Dim mens As New frmMensaje
            mens.lblMensaje.Text = "Desea eliminar el Detalle " & detDsn.Rows(Linea_6 - 1).Item("ESN") & " "
            mens.ShowDialog()
            If mens.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                Dim tsds As New DataSet
                Dim ii As Integer
                ii = Linea_6 - 1
                detDsn.Rows(ii).Delete()
                ' Clearing EstadoDetalle6 and Linea_6 ends the selection, so another delete needs
                ' a new pick.
                Me.EstadoDetalle6 = 0
                Linea_6 = 0
                Dim ij As Integer
                For ij = 0 To detDsn.Rows.Count - 1
                    detDsn.Rows(ij).Item("Lin") = ij + 1
                Next
                ' With no rows left, both grids are unbound. The styles are rebuilt below in
                ' either case.
                If detDsn.Rows.Count = 0 Then
                    dgDsn.TableStyles.Clear()
                    dgDsn.DataSource = Nothing
                    dgEsn.DataSource = Nothing
                End If
                MakeStyleDSN()
                MakeStyleESN()
                Me.TextBox21.Text = ""
                Me.TextBox21.Focus()
            Else
                ' Answering No sets EstadoDetalle6 to 2, which keeps the row selected for editing.
                EstadoDetalle6 = 2
            End If
            ' The dialog is disposed on both paths, after its result has been read.
            mens.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The style maps "detDsn", so it applies only when the detDsn table has that name. ESN takes
    ''' the width the form has left after 395 pixels, and width 0 keeps CodProducto and Descripcion
    ''' hidden.
    ''' </summary>
    Private Function MakeStyleDSN()
        Dim Style As New DataGridTableStyle
        Dim textbox As DataGridTextBoxColumn
        Style.MappingName = "detDsn"
        Style.AlternatingBackColor = Color.LightGray
        Style.AllowSorting = False
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "Lin"
        textbox.HeaderText = "Línea"
        textbox.Width = 50
        Style.GridColumnStyles.Add(textbox)
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "CodProducto"
        textbox.HeaderText = "CodProducto"
        textbox.Width = 0
        Style.GridColumnStyles.Add(textbox)
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "Descripcion"
        textbox.HeaderText = "Descripcion"
        textbox.Width = 0
        Style.GridColumnStyles.Add(textbox)
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "ESN"
        textbox.HeaderText = "ESN"
        textbox.Width = Me.Width - 395
        Style.GridColumnStyles.Add(textbox)
        textbox = New DataGridTextBoxColumn
        textbox.MappingName = "Cantidad"
        textbox.HeaderText = "Cantidad"
        textbox.Width = 55
        Style.GridColumnStyles.Add(textbox)
        Style.SelectionBackColor = Color.PaleGreen
        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(Style)
    End Function

#Region "Capturar "
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If Me.TextBox21.Text.Trim.Length > 0 Then
            ' Validar_Tabla is called with this ESN, branch, product and ESTADO 0, and its result
            ' goes into Tag; a result of 0 is treated as not found. Single quotes are doubled so
            ' the typed text stays one SQL string literal.
            Me.TextBox21.Tag = funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & Me.TextBox21.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & Me.TextBox35.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & Me.TextBox9.Tag & " ----", "", EmpCodigo)
            If Me.TextBox21.Tag = 0 Then
                Mensajes("El  ESN " & Me.TextBox21.Text.Trim & " no existe...")
                Me.TextBox21.Focus()
                Exit Sub
            End If
            Dim codigoProducto As Long
            codigoProducto = Me.TextBox9.Tag
            ' CargarDsn then loads the serial rows. If detDsn is still empty afterwards, the
            ' message is shown and focus stays in the box.
            CargarDsn()
            If Me.detDsn.Rows.Count = 0 Then
                Mensajes("El EQUIPO no tiene número de serie, ingrese el ESN")
                Me.TextBox21.Focus()
                Exit Sub
            Else

            End If
            Exit Sub
        Else

        End If
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter moves focus on: to Button4, which closes the panel, when the box is empty, and to
        ' pbAgregarDsn otherwise.
        If KeyAscii = 13 Then
            If Me.TextBox21.Text.Trim.Length = 0 Then
                Button4.Focus()
            Else
                Me.pbAgregarDsn.Focus()
            End If
        End If
        ' An asterisk opens the ESN search, limited to the selected branch and product with ESTADO
        ' 0. A key of "0" means nothing was chosen; otherwise the code goes to Tag and the ESN
        ' number to Text. Setting Handled keeps the asterisk out of the box.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("EQUIPOSSTOCK E INNER JOIN PRODUCTOS P ON E.CODPRODUCTO = P.CODPRODUCTO  LEFT OUTER JOIN COMPRAS C ON E.CODCOMPRA = C.CODCOMPRA ", "P.DESPRODUCTO", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.CODSUCURSAL = " & Me.TextBox35.Tag & " AND E.ESTADO = 0 AND E.CODPRODUCTO  = " & Me.TextBox9.Tag & " ---- ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox21.Tag = Val(MdBuscador.Campo_clave_tablas)
                Me.TextBox21.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        ' A null character is swallowed rather than typed.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region


End Class
