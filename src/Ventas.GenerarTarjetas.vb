Imports Stock.BaseDeDatos
Imports System.Math
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

#Region " nuevo "
    '------------------------------------------------------------------
    ' Cargar Datos a las facturas en las cuales se generaron rangos de
    ' códigos de tarjetas prepagos
    '-------------------------------------------------------------------
    Private Function GenerarTarjetas() As Boolean
        Dim codigo As String = ""
        Dim l As Integer
        Dim ContadorAux As Long
        Dim Hasta As Long
        Dim fila As DataRow
        Dim Desde As Long
        Dim n As Integer
        Dim celda As DataGridCell
        Dim fila2 As Integer
        Dim ex As Exception
        Try

            ' An empty detail table is rebuilt through MakeTableTarjetas, which replaces
            ' detTarjeta with a new "Tarjeta" table. A table that already holds rows is kept, so
            ' each generated range is added to the earlier ones.
            If detTarjeta.Rows.Count = 0 Then
                MakeTableTarjetas()
            End If
            codigo = ""
            ' Val drops leading zeros, so a typed start of "0050" gives Desde = 50. The typed text
            ' is still needed later to restore the zeros and the width.
            Desde = Val(TextBox5.Text.Trim)
            ' The end number is the start plus contador minus one, left-padded with zeros to the
            ' typed start's length. For example, "0050" with contador 10 gives 50 + 9 = 59, which
            ' becomes "0059".
            TextBox20.Text = CStr(Val(TextBox5.Text) + (contador - 1)).PadLeft(TextBox5.Text.Trim.Length, "0"c)
            Hasta = Val(TextBox20.Text.Trim)
            ' The count passed is end minus start plus one, so 59 - 50 + 1 = 10, the same as
            ' contador. Any result other than "0" is treated as an error text. It is shown by
            ' calling the same check a second time with the same arguments, and generation stops.
            If CargarTarjetasValidadas(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1, TextBox35.Tag) <> "0" Then
                MsgBox(CargarTarjetasValidadas(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1, TextBox35.Tag), MsgBoxStyle.Critical, "Tarjetas")
                Return False
            End If
            ' The two bounds are compared as text with BETWEEN, which is why the end number is
            ' padded to the start's width. Finding already invoiced cards in the range only shows
            ' a notice and does not stop generation.
            If Principal.funcion.Maximo("CODTPY", "TPYSTOCK WHERE CODPRODUCTO = " & TextBox9.Tag & " AND NUMPTY BETWEEN '" & _
               TextBox5.Text.Trim.Replace("'", "''") & "' AND '" & TextBox20.Text.Trim & "' AND CODSUCURSAL = " & TextBox35.Tag & " AND ESTADO  = 1 AND CODVENTA IS NOT NULL") > 0 Then
                MsgBox("Existen TPY Facturados en el rango Ingresado...", MsgBoxStyle.Information, "Atención")
            End If
            ' EstadoDetalle3 = 2 rewrites the existing row at the 1-based position Linea_3. Any
            ' other value appends a new row.
            If EstadoDetalle3 = 2 Then
                ' Modificando


                codigo = ""
                ' Zeros are prefixed until the numeric start regains the typed width. For example,
                ' "0050" gives "50", so n = 2 and codigo becomes "0050". If the number is not
                ' shorter than the text, n is zero or negative and the loop adds nothing.
                If CStr(Desde).Trim.Length <> TextBox5.Text.Trim.Length Then
                    n = TextBox5.Text.Trim.Length - CStr(Desde).Trim.Length
                    For ContadorAux = 1 To n
                        codigo &= "0"
                    Next
                End If
                codigo = codigo.Trim & CStr(Desde).Trim
                detTarjeta.Rows(Linea_3 - 1)("CodProducto") = TextBox5.Tag
                detTarjeta.Rows(Linea_3 - 1)("CodSucursal") = TextBox35.Tag
                detTarjeta.Rows(Linea_3 - 1)("NumTpy") = TextBox5.Text
                ' Cantidad takes contador and CantidadTotal takes CantidadAux. Both are stored as
                ' strings because every column except Lin is a String column.
                detTarjeta.Rows(Linea_3 - 1)("Cantidad") = contador
                detTarjeta.Rows(Linea_3 - 1)("CantidadTotal") = CantidadAux

                detTarjeta.Rows(Linea_3 - 1)("DesdeCodigo") = codigo.Trim

                codigo = ""
                ' The end code is padded the same way as the start. Because the end text was
                ' already padded to the start's width, 59 also becomes "0059" here.
                If CStr(Hasta).Trim.Length <> TextBox5.Text.Trim.Length Then
                    n = TextBox5.Text.Trim.Length - CStr(Hasta).Trim.Length
                    For ContadorAux = 1 To n
                        codigo &= "0"
                    Next
                End If
                codigo = codigo.Trim & CStr(Hasta).Trim
                detTarjeta.Rows(Linea_3 - 1)("HastaCodigo") = codigo.Trim
                ' These columns keep the typed start text and the computed end text exactly as
                ' they appear in the two text boxes.
                detTarjeta.Rows(Linea_3 - 1)("CuatroPrimero") = TextBox5.Text.Trim
                detTarjeta.Rows(Linea_3 - 1)("CuatroUltimo") = TextBox20.Text.Trim
                ' Anteriores and Despues are set to 1 in both the edit and append branches.
                detTarjeta.Rows(Linea_3 - 1)("Anteriores") = 1
                detTarjeta.Rows(Linea_3 - 1)("Despues") = 1
                ' Clearing the edit line and state returns the form to append mode, so the next
                ' call adds a new row instead of overwriting this one.
                Linea_3 = Nothing
                EstadoDetalle3 = Nothing
            Else
                ' The new Lin is the row count plus one. Rows.Add appends at the end, so index l -
                ' 1 then addresses the row just added.
                l = detTarjeta.Rows.Count + 1
                codigo = ""
                fila = detTarjeta.NewRow
                fila("Lin") = l
                detTarjeta.Rows.Add(fila)
                detTarjeta.Rows(l - 1)("CodProducto") = TextBox9.Tag
                detTarjeta.Rows(l - 1)("CodSucursal") = TextBox35.Tag
                If CStr(Desde).Trim.Length <> TextBox5.Text.Trim.Length Then
                    n = TextBox5.Text.Trim.Length - CStr(Desde).Trim.Length
                    For ContadorAux = 1 To n
                        codigo &= "0"
                    Next
                End If
                codigo = codigo.Trim & CStr(Desde).Trim

                detTarjeta.Rows(l - 1)("NumTpy") = TextBox5.Text.Trim
                detTarjeta.Rows(l - 1)("Cantidad") = contador
                detTarjeta.Rows(l - 1)("CantidadTotal") = CantidadAux

                detTarjeta.Rows(l - 1)("DesdeCodigo") = codigo.Trim
                codigo = ""
                If CStr(Hasta).Trim.Length <> TextBox5.Text.Trim.Length Then
                    n = TextBox5.Text.Trim.Length - CStr(Hasta).Trim.Length
                    For ContadorAux = 1 To n
                        codigo &= "0"
                    Next
                End If
                codigo = codigo.Trim & CStr(Hasta).Trim

                detTarjeta.Rows(l - 1)("HastaCodigo") = codigo.Trim
                detTarjeta.Rows(l - 1)("CuatroPrimero") = TextBox5.Text.Trim
                detTarjeta.Rows(l - 1)("CuatroUltimo") = TextBox20.Text.Trim
                detTarjeta.Rows(l - 1)("Anteriores") = 1
                detTarjeta.Rows(l - 1)("Despues") = 1
            End If
            ' The grid is rebound and restyled after every change. MakeStyleTarjetas maps the
            ' style to "Tarjeta", the name MakeTableTarjetas gives the table.
            dgtarjetas.DataSource = detTarjeta
            MakeStyleTarjetas()
            ' Moving the current cell to the last row is best effort. Any exception is swallowed
            ' here, so a selection problem does not turn a successful generation into a False
            ' result.
            Try
                fila2 = detTarjeta.Rows.Count - 1
                celda = New DataGridCell(fila2, 0)
                dgtarjetas.CurrentCell = celda
            Catch ex
            End Try
            Return True
        Catch ex
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the "Tarjeta" table from scratch, replacing detTarjeta and any rows it held. Only Lin
    ''' is numeric (Long); every other value, including the quantities, is kept as a string.
    ''' </summary>
    Private Function MakeTableTarjetas()
        Dim L, tipo, desp, Des, Has, Prim, Ult As DataColumn
        Dim cod, desc, cant, canttotal, num As DataColumn

        detTarjeta = New DataTable("Tarjeta")

        L = New DataColumn("Lin", GetType(Long))
        cod = New DataColumn("CodProducto", GetType(String))
        desc = New DataColumn("CodSucursal", GetType(String))
        num = New DataColumn("NumTpy", GetType(String))
        cant = New DataColumn("Cantidad", GetType(String))
        canttotal = New DataColumn("CantidadTotal", GetType(String))
        Des = New DataColumn("DesdeCodigo", GetType(String))
        Has = New DataColumn("HastaCodigo", GetType(String))
        Prim = New DataColumn("CuatroPrimero", GetType(String))
        Ult = New DataColumn("CuatroUltimo", GetType(String))
        tipo = New DataColumn("Anteriores", GetType(String))
        desp = New DataColumn("Despues", GetType(String))

        detTarjeta.Columns.Add(L)
        detTarjeta.Columns.Add(cod)
        detTarjeta.Columns.Add(desc)
        detTarjeta.Columns.Add(num)
        detTarjeta.Columns.Add(cant)
        detTarjeta.Columns.Add(canttotal)
        detTarjeta.Columns.Add(Des)
        detTarjeta.Columns.Add(Has)
        detTarjeta.Columns.Add(Prim)
        detTarjeta.Columns.Add(Ult)
        detTarjeta.Columns.Add(tipo)
        detTarjeta.Columns.Add(desp)

    End Function
    ''' <summary>
    ''' Only the seven columns listed here get column styles, and the DataGrid shows only styled
    ''' columns. CodProducto and Descripcion have width 0, so of the table's columns only Lin, the
    ''' two range codes and the two quantities are visible.
    ''' </summary>
    Private Function MakeStyleTarjetas()
        Dim Estilo As DataGridTableStyle
        Dim Columna As DataGridTextBoxColumn

        Estilo = New DataGridTableStyle
        Estilo.MappingName = "Tarjeta"
        Estilo.AlternatingBackColor = Color.LightGray
        Estilo.AllowSorting = False

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Lin"
        Columna.HeaderText = "Línea"
        Columna.Width = 50
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "CodProducto"
        Columna.HeaderText = "CodProducto"
        Columna.Width = 0
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Descripcion"
        Columna.HeaderText = "Descripcion"
        Columna.Width = 0
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "DesdeCodigo"
        Columna.HeaderText = "Desde"
        Columna.Width = 95
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "HastaCodigo"
        Columna.HeaderText = "Hasta"
        Columna.Width = 95
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "CantidadTotal"
        Columna.HeaderText = "Cantidad Total"
        Columna.Width = 80
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Cantidad"
        Columna.HeaderText = "Cantidad"
        ' The last column takes the form width minus the 755 pixels used by the fixed-width
        ' columns, so it stretches with the form.
        Columna.Width = Me.Width - 755
        Estilo.GridColumnStyles.Add(Columna)

        Estilo.SelectionBackColor = Color.PaleGreen

        dgtarjetas.ReadOnly = True
        ' Existing styles are cleared first because the grid's style collection rejects a second
        ' style with the same MappingName.
        dgtarjetas.TableStyles.Clear()
        dgtarjetas.TableStyles.Add(Estilo)

    End Function

    ''' <summary>
    ''' Builds the five-column "Tpy" table that MakeStyleTpy maps by name. It must run before
    ''' MakeDatasetTpy adds rows to detTpy.
    ''' </summary>
    Private Function MakeTableTpy()
        Dim L, lista, prod, tpy, cant As DataColumn
        detTpy = New DataTable("Tpy")
        L = New DataColumn("Lin", GetType(Long))
        lista = New DataColumn("CodTpy", GetType(String))
        prod = New DataColumn("CodProducto", GetType(String))
        tpy = New DataColumn("NumTpy", GetType(String))
        cant = New DataColumn("Cantidad", GetType(String))

        detTpy.Columns.Add(L)
        detTpy.Columns.Add(lista)
        detTpy.Columns.Add(prod)
        detTpy.Columns.Add(tpy)
        detTpy.Columns.Add(cant)

    End Function
    ''' <summary>
    ''' Appends one row to detTpy from the form-level values CodTpy, CodProducto, NumTpy and
    ''' cantidad. Any exception is shown in a message box and not raised to the caller.
    ''' </summary>
    Private Sub MakeDatasetTpy()

        ' se crea una fila en el dataTable utilizado como fuente de datos
        ' para mostrar los datos correspondientes al detalle a ingresar
        ' Y se agrega al dataTable

        Try
            Dim LineActual As Integer

            ' Lin is 1-based and equals the row's position after the append, so LineActual - 1
            ' indexes the new row.
            LineActual = detTpy.Rows.Count + 1
            Dim fila As DataRow
            fila = detTpy.NewRow

            detTpy.Rows.Add(fila)
            detTpy.Rows(LineActual - 1)("Lin") = LineActual
            detTpy.Rows(LineActual - 1)("CodTpy") = CodTpy
            detTpy.Rows(LineActual - 1)("CodProducto") = CodProducto
            detTpy.Rows(LineActual - 1)("NumTpy") = NumTpy
            detTpy.Rows(LineActual - 1)("Cantidad") = cantidad
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try

    End Sub
    Private Function MakeStyleTpy()

        Dim Estilo As DataGridTableStyle
        Dim Columna As DataGridTextBoxColumn

        Estilo = New DataGridTableStyle
        Estilo.MappingName = "Tpy"
        Estilo.AlternatingBackColor = Color.LightGray
        Estilo.AllowSorting = False

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Lin"
        Columna.HeaderText = "Línea"
        Columna.Width = 50
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "CodTpy"
        Columna.HeaderText = "CodTpy"
        Columna.Width = 90
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "CodProducto"
        Columna.HeaderText = "CodProducto"
        Columna.Width = 90
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "NumTpy"
        Columna.HeaderText = "NumTpy"
        ' NumTpy takes the width left after the 390 pixels of the fixed columns.
        Columna.Width = Me.Width - 390
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Cantidad"
        Columna.HeaderText = "Cantidad"
        Columna.Width = 40
        Estilo.GridColumnStyles.Add(Columna)

        Estilo.SelectionBackColor = Color.PaleGreen

        dgTpy.ReadOnly = True
        dgTpy.TableStyles.Clear()
        dgTpy.TableStyles.Add(Estilo)

    End Function
    ''' <summary>
    ''' Closes the card panel. CapturarRangos runs before the state is reset to 0, so the next
    ''' generation appends a row.
    ''' </summary>
    Private Sub cmdCancelarTarjeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarTarjeta.Click
        Panel4.Visible = False
        CapturarRangos()
        EstadoDetalle3 = 0
        ' An enabled Grabar button means a sale is being edited, so focus returns to the detail
        ' panels. Otherwise the form goes back to Panel2 and the New button.
        If cmdGrabar.Enabled = True Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdNuevo.Focus()
        End If
    End Sub
    Private Sub cmdMostrarDetalles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarDetalles.Click
        ' CodigProducto, Rango1 and Rango2 come from a row clicked in dgRangosGenerados. A product
        ' code of 0 means no row has been chosen.
        If CodigProducto = 0 Then Exit Sub
        detRangoTpy = New DataTable("RangosTpy")
        ' The ranges are loaded only when TextBox8 has text. Otherwise the new empty table stays,
        ' and the counter below shows 0.
        If TextBox8.Text.Trim.Length > 0 Then
            detRangoTpy = sentVentas.CargarRangos(Val(TextBox1.Text), CodigProducto, Rango1, Rango2)
            If detRangoTpy.Rows.Count > 0 Then
                dgRangoTpy.DataSource = detRangoTpy
                MakeStyleRangos()
            Else
                dgRangoTpy.DataSource = Nothing
            End If
        End If
        Panel7.Visible = True
        ' The label shows how many numbers the loaded range returned.
        Label75.Text = detRangoTpy.Rows.Count
        Panel7.BringToFront()
        cmdAceptarTpy.Focus()
    End Sub
    Private Sub dgRangosGenerados_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgRangosGenerados.Navigate
        HabilitarPaneles()
        Panel6.Visible = False
        Panel7.Visible = False
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' The clicked row's columns 2, 3 and 4 supply the product code and the range bounds that
    ''' cmdMostrarDetalles_Click later uses. The details button is enabled only here.
    ''' </summary>
    Private Sub dgRangosGenerados_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgRangosGenerados.MouseUp
        Try
            Dim hti As DataGrid.HitTestInfo
            With CType(sender, DataGrid)
                hti = .HitTest(e.X, e.Y)
                CodigProducto = dgRangosGenerados.Item(hti.Row, 2)
                Rango1 = dgRangosGenerados.Item(hti.Row, 3)
                Rango2 = dgRangosGenerados.Item(hti.Row, 4)
                dgRangosGenerados.Select(hti.Row)
                cmdMostrarDetalles.Enabled = True
                cmdMostrarDetalles.Focus()
            End With
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    Private Sub cmdSalirRango_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirRango.Click
        Panel6.Visible = False
        Panel7.Visible = False
        If cmdGrabar.Enabled = True Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Only NumTpy is displayed. Its width is the form width minus 625 pixels.
    ''' </summary>
    Private Function MakeStyleRangos()

        Dim Estilo As DataGridTableStyle
        Dim Columna As DataGridTextBoxColumn

        Estilo = New DataGridTableStyle
        Estilo.MappingName = "RangosTpy"
        Estilo.AlternatingBackColor = Color.LightGray
        Estilo.AllowSorting = False

        Columna = New DataGridTextBoxColumn

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "NumTpy"
        Columna.HeaderText = "Número Tpy"
        Columna.Width = Me.Width - 625
        Estilo.GridColumnStyles.Add(Columna)

        Estilo.SelectionBackColor = Color.PaleGreen

        dgRangoTpy.ReadOnly = True
        dgRangoTpy.TableStyles.Clear()
        dgRangoTpy.TableStyles.Add(Estilo)

    End Function
    ''' <summary>
    ''' Disabling the details button forces a new row click in dgRangosGenerados before details can
    ''' be shown again.
    ''' </summary>
    Private Sub cmdAceptarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarTpy.Click
        Panel7.Visible = False
        cmdMostrarDetalles.Enabled = False
        cmdSalirRango.Focus()
    End Sub
    ''' <summary>
    ''' Opens the range panel with the other panels disabled. The details button stays off until a
    ''' row is clicked.
    ''' </summary>
    Private Sub cmdMostrarTPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click
        DeshabilitarPaneles()
        Panel6.Visible = True
        Panel6.BringToFront()
        cmdSalirRango.Focus()
        cmdMostrarDetalles.Enabled = False

    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Panel8.Visible = False
        MostrarPanel = False
        If cmdGrabar.Enabled = True Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdNuevo.Focus()
        End If

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The equipment panel closes only when at least one serial row is loaded into detDsn.
        If detDsn.Rows.Count = 0 Then
            Mensajes("El EQUIPO no tiene número de serie, ingrese el ESN")
            TextBox21.Focus()
        Else
            Panel8.Visible = False
            MostrarPanel = False
            If cmdGrabar.Enabled = True Then
                HabilitarPaneles()
                TextBox9.Focus()
            Else
                Panel2.Enabled = True
                cmdNuevo.Focus()
            End If

        End If

    End Sub
    Private Sub pbEliminarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        EliminarESN()
    End Sub
    ''' <summary>
    ''' Linea_6 is the 1-based selected serial row, and 0 means none is selected. An empty table
    ''' sends focus back to the ESN box.
    ''' </summary>
    Private Sub EliminarESN()
        If detDsn.Rows.Count = 0 Then TextBox21.Focus() : Exit Sub
        If Linea_6 = 0 Then Exit Sub
        Dim mensaje As New frmMensaje
        With mensaje
            .lblMensaje.Text = "Desea eliminar el Detalle " & detDsn.Rows(Linea_6 - 1)("ESN") & " "
            .ShowDialog()
            If .DialogResult = DialogResult.Yes Then
                Dim fila As Integer
                Dim LineDetalle, LineDetalleHasta As Integer
                fila = Linea_6 - 1
                ' The row is deleted at index Linea_6 - 1, and the selection and edit state are
                ' reset to 0.
                detDsn.Rows(fila).Delete()
                EstadoDetalle6 = 0
                Linea_6 = 0

                LineDetalle = 0
                LineDetalleHasta = detDsn.Rows.Count - 1
                For fila = LineDetalle To LineDetalleHasta
                    detDsn.Rows(fila)("Lin") = fila + 1
                Next fila
                ' When the last row is removed, both serial grids are unbound. The styles are
                ' rebuilt in every case.
                If detDsn.Rows.Count = 0 Then
                    dgDsn.TableStyles.Clear()
                    dgDsn.DataSource = Nothing
                    dgEsn.DataSource = Nothing
                End If
                MakeStyleDSN()
                MakeStyleESN()
                TextBox21.Text = ""
                TextBox21.Focus()
            Else
                ' Declining keeps EstadoDetalle6 at 2, so the selected row stays in edit mode.
                EstadoDetalle6 = 2
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so the dialog is
            ' disposed here after its result is read.
            .Dispose()
        End With
    End Sub
    ''' <summary>
    ''' The style maps to "detEsn", so it applies only to a bound table with that name. The ESN
    ''' column takes the width left after 395 pixels.
    ''' </summary>
    Private Function MakeStyleDSN()

        Dim Estilo As DataGridTableStyle
        Dim Columna As DataGridTextBoxColumn

        Estilo = New DataGridTableStyle
        Estilo.MappingName = "detEsn"
        Estilo.AlternatingBackColor = Color.LightGray
        Estilo.AllowSorting = False

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Lin"
        Columna.HeaderText = "Línea"
        Columna.Width = 50
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "CodProducto"
        Columna.HeaderText = "CodProducto"
        Columna.Width = 0
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Descripcion"
        Columna.HeaderText = "Descripcion"
        Columna.Width = 0
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "ESN"
        Columna.HeaderText = "ESN"
        Columna.Width = Me.Width - 395
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Cantidad"
        Columna.HeaderText = "Cantidad"
        Columna.Width = 55
        Estilo.GridColumnStyles.Add(Columna)

        Estilo.SelectionBackColor = Color.PaleGreen

        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(Estilo)

    End Function
    Private Sub TextBox21_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If TextBox21.Text.Trim.Length > 0 Then
            ' Looks up the equipment code for this ESN among items in the current branch, for the
            ' current product, with state 0. Single quotes are doubled before the text goes into
            ' the SQL condition.
            TextBox21.Tag = Principal.funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & TextBox35.Tag & _
                                                            " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", Principal.EmpCodigo)
            ' A result of 0 means no matching equipment was found, and focus stays on the ESN box.
            ' Otherwise CargarDsn loads the serial rows, and an empty result is reported.
            If TextBox21.Tag = 0 Then
                Mensajes("El  ESN " & TextBox21.Text.Trim & " no existe...")
                TextBox21.Focus()
                Exit Sub
            Else
                Dim identificador As Long
                identificador = CLng(TextBox9.Tag)
                CargarDsn()
                If detDsn.Rows.Count = 0 Then
                    Mensajes("El EQUIPO no tiene número de serie, ingrese el ESN")
                    TextBox21.Focus()
                Else

                End If
            End If
        Else

        End If
    End Sub
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter on an empty box moves to Button4, which closes the panel. Enter with text moves to
        ' the add button.
        If KeyAscii = 13 Then
            If TextBox21.Text.Trim.Length = 0 Then
                Button4.Focus()

            Else
                pbAgregarDsn.Focus()
            End If
        End If
        ' The "*" key opens a search over stock equipment with the same branch, state and product
        ' filter as the validation. A key of "0" means nothing was picked.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("EQUIPOSSTOCK E INNER JOIN PRODUCTOS P ON E.CODPRODUCTO = P.CODPRODUCTO " & _
                                    " LEFT OUTER JOIN COMPRAS C ON E.CODCOMPRA = C.CODCOMPRA ", "P.DESPRODUCTO", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.CODSUCURSAL = " & TextBox35.Tag & _
                                                             " AND E.ESTADO = 0 AND E.CODPRODUCTO  = " & TextBox9.Tag & " ---- ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox21.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox21.Text = MdBuscador.Campo_numero_tablas
            End If
            ' Marking the key as handled keeps the "*" out of the text box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
#End Region


End Class
