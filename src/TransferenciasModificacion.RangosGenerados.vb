Imports System.Drawing.Printing
Imports System.Drawing.Image
Imports System.Data.SqlClient


Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form


    Private Sub CargarTarjetasTpyModificacion(ByVal opcion As Integer)
        Dim reg As Decimal
        Dim detalle As New DataTable
        Dim dsnexist As Boolean
        Dim linea As Integer
        Dim row As DataRow
        Dim i As Integer
        Dim dts As DataTable
        reg = 0

        If opcion = 0 Then
            ' Only mode 0 clears its target table. The other mode never clears detTarjeta, so rows
            ' from earlier calls stay and new ones are appended after them.
            detTarjetaModificacion.Rows.Clear()
        End If

        ' With an empty transfer number nothing is loaded, but the grid-binding block after the
        ' loop still runs for the chosen mode.
        If TextBox8.Text.Trim.Length > 0 Then
            ' Both modes read the same range rows, called with flag 1. CodSucursalDestino is
            ' looked up once per call and is reused below as the branch argument.
            ' TextBox21_KeyPress also compares it against TextBox2.Tag to pick the branch for the
            ' ESN search.
            detalle = SentTransferencias.CargarRangosGenerados(Val(TextBox8.Text), 1)
            CodSucursalDestino = Funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox8.Text), EmpCodigo)
            For i = 0 To detalle.Rows.Count - 1
                If opcion = 0 Then
                    ' linea is both the 1-based Lin shown in the grid and, minus one, the index of
                    ' the row just added. For example, with 3 existing rows the new row gets Lin 4
                    ' and is written through Rows(3).
                    linea = detTarjetaModificacion.Rows.Count + 1
                    row = detTarjetaModificacion.NewRow
                    row.Item("Lin") = linea
                    detTarjetaModificacion.Rows.Add(row)



                    detTarjetaModificacion.Rows(linea - 1).Item("CodProducto") = detalle.Rows(i).Item("CODPRODUCTO")
                    detTarjetaModificacion.Rows(linea - 1).Item("NumTpy") = detalle.Rows(i).Item("RANGO1")
                    ' Math.Round with 0 digits uses the default to-even rounding for midpoints, so
                    ' a CANTIDAD of 2.5 shows as 2 and 3.5 shows as 4.
                    detTarjetaModificacion.Rows(linea - 1).Item("Cantidad") = Math.Round(CDec(detalle.Rows(i).Item("CANTIDAD")), 0)
                    detTarjetaModificacion.Rows(linea - 1).Item("CantidadTotal") = Math.Round(CDec(detalle.Rows(i).Item("CANTIDADTOTAL")), 0)
                    ' DesdeCodigo and CuatroPrimero both take RANGO1, and HastaCodigo and
                    ' CuatroUltimo both take RANGO2, so each pair always holds the same value
                    ' here. Anteriores and Despues are fixed at 1.
                    detTarjetaModificacion.Rows(linea - 1).Item("DesdeCodigo") = detalle.Rows(i).Item("RANGO1")
                    detTarjetaModificacion.Rows(linea - 1).Item("HastaCodigo") = detalle.Rows(i).Item("RANGO2")
                    detTarjetaModificacion.Rows(linea - 1).Item("CuatroPrimero") = detalle.Rows(i).Item("RANGO1")
                    detTarjetaModificacion.Rows(linea - 1).Item("CuatroUltimo") = detalle.Rows(i).Item("RANGO2")
                    detTarjetaModificacion.Rows(linea - 1).Item("Anteriores") = 1
                    detTarjetaModificacion.Rows(linea - 1).Item("Despues") = 1
                Else
                    ' The last range row differs from the others only in what happens when nothing
                    ' is available. Here the user gets a message, while earlier rows in that state
                    ' are skipped silently.
                    If i = detalle.Rows.Count - 1 Then
                        ' The first = assigns and the second compares. dsnexist is True only when
                        ' CargarTarjetasValidadas returns "0", and only then is a line added.
                        dsnexist = CargarTarjetasValidadas(Val(detalle.Rows(i).Item("CODPRODUCTO")), detalle.Rows(i).Item("RANGO1"), detalle.Rows(i).Item("RANGO2"), Math.Round(CDec(detalle.Rows(i).Item("CANTIDADTOTAL")), 0), Val(CodSucursalDestino)) = "0"
                        If dsnexist = False Then
                            Mensajes("No existen TPY disponibles, de la secuencia Actual")
                        Else
                            linea = detTarjeta.Rows.Count + 1
                            row = detTarjeta.NewRow
                            row.Item("Lin") = linea
                            detTarjeta.Rows.Add(row)

                            detTarjeta.Rows(linea - 1).Item("CodProducto") = detalle.Rows(i).Item("CODPRODUCTO")
                            detTarjeta.Rows(linea - 1).Item("NumTpy") = detalle.Rows(i).Item("RANGO1")
                            detTarjeta.Rows(linea - 1).Item("Cantidad") = Math.Round(CDec(detalle.Rows(i).Item("CANTIDAD")), 0)
                            detTarjeta.Rows(linea - 1).Item("CantidadTotal") = Math.Round(CDec(detalle.Rows(i).Item("CANTIDADTOTAL")), 0)
                            detTarjeta.Rows(linea - 1).Item("DesdeCodigo") = detalle.Rows(i).Item("RANGO1")
                            detTarjeta.Rows(linea - 1).Item("HastaCodigo") = detalle.Rows(i).Item("RANGO2")
                            detTarjeta.Rows(linea - 1).Item("CuatroPrimero") = detalle.Rows(i).Item("RANGO1")
                            detTarjeta.Rows(linea - 1).Item("CuatroUltimo") = detalle.Rows(i).Item("RANGO2")
                            detTarjeta.Rows(linea - 1).Item("Anteriores") = 1
                            detTarjeta.Rows(linea - 1).Item("Despues") = 1

                            ' CargarTarjetas runs after the row exists. The Cantidad first copied
                            ' from CANTIDAD is then replaced by the contador field as it stands
                            ' when CargarTarjetas returns.
                            CargarTarjetas(detalle.Rows(i).Item("CODPRODUCTO"), detalle.Rows(i).Item("RANGO1"), detalle.Rows(i).Item("RANGO2"), Math.Round(CDec(detalle.Rows(i).Item("CANTIDADTOTAL")), 0), Val(CodSucursalDestino))
                            detTarjeta.Rows(linea - 1).Item("Cantidad") = contador
                        End If
                    Else
                        ' Same availability test as for the last row, but a row that fails it is
                        ' dropped without any message.
                        dsnexist = CargarTarjetasValidadas(Val(detalle.Rows(i).Item("CODPRODUCTO")), detalle.Rows(i).Item("RANGO1"), detalle.Rows(i).Item("RANGO2"), Math.Round(CDec(detalle.Rows(i).Item("CANTIDADTOTAL")), 0), Val(CodSucursalDestino)) = "0"
                        If dsnexist = True Then
                            linea = detTarjeta.Rows.Count + 1
                            row = detTarjeta.NewRow
                            row.Item("Lin") = linea
                            detTarjeta.Rows.Add(row)

                            detTarjeta.Rows(linea - 1).Item("CodProducto") = detalle.Rows(i).Item("CODPRODUCTO")
                            detTarjeta.Rows(linea - 1).Item("NumTpy") = detalle.Rows(i).Item("RANGO1")
                            detTarjeta.Rows(linea - 1).Item("Cantidad") = Math.Round(CDec(detalle.Rows(i).Item("CANTIDAD")), 0)
                            detTarjeta.Rows(linea - 1).Item("CantidadTotal") = Math.Round(CDec(detalle.Rows(i).Item("CANTIDADTOTAL")), 0)
                            detTarjeta.Rows(linea - 1).Item("DesdeCodigo") = detalle.Rows(i).Item("RANGO1")
                            detTarjeta.Rows(linea - 1).Item("HastaCodigo") = detalle.Rows(i).Item("RANGO2")
                            detTarjeta.Rows(linea - 1).Item("CuatroPrimero") = detalle.Rows(i).Item("RANGO1")
                            detTarjeta.Rows(linea - 1).Item("CuatroUltimo") = detalle.Rows(i).Item("RANGO2")
                            detTarjeta.Rows(linea - 1).Item("Anteriores") = 1
                            detTarjeta.Rows(linea - 1).Item("Despues") = 1

                            CargarTarjetas(detalle.Rows(i).Item("CODPRODUCTO"), detalle.Rows(i).Item("RANGO1"), detalle.Rows(i).Item("RANGO2"), Math.Round(CDec(detalle.Rows(i).Item("CANTIDADTOTAL")), 0), Val(CodSucursalDestino))
                            detTarjeta.Rows(linea - 1).Item("Cantidad") = contador
                        End If
                    End If

                End If
            Next
        End If

        ' Mode 0 also walks the saved sub-detail of the transfer. It sets the form fields CodTpy,
        ' CodProducto, cantidad and NumTpy before calling MakeDatasetTpy, so those fields hold
        ' this row's values when it runs.
        If opcion = 0 Then


            dts = New DataTable
            dts = SentTransferencias.CargarSubdetalle(TextBox8.Text)
            For i = 0 To dts.Rows.Count - 1
                CodTpy = dts.Rows(i).Item("CODIGO")
                CodProducto = dts.Rows(i).Item("CODPRODUCTO")
                cantidad = dts.Rows(i).Item("CANTIDAD")
                NumTpy = dts.Rows(i).Item("NUMTPY")

                ' MakeDatasetTpy is called only when detTpy has no row with this CODTPY, so a code
                ' repeated in the sub-detail is added once.
                detTpy.DefaultView.RowFilter = "CODTPY = " & CodTpy
                If detTpy.DefaultView.Count = 0 Then
                    MakeDatasetTpy()
                End If

                ' The filter is cleared on every pass so that later readers of detTpy.DefaultView
                ' see all rows again.
                detTpy.DefaultView.RowFilter = ""
            Next
            dgActual.DataSource = detTarjetaModificacion
            MakeStyleTarjetaModificacion()

        Else
            dgTarjeta.DataSource = detTarjeta
            MakeStyleTarjeta()
        End If



    End Sub


    ''' <summary>
    ''' Loads the ranges for the transfer in TextBox8 using flag 0, as opposed to the flag 1 used by
    ''' CargarTarjetasTpyModificacion. An empty result unbinds the grid. An empty transfer number
    ''' leaves the grid as it was.
    ''' </summary>
    Private Sub CargarRangoGenerados()


        If TextBox8.Text.Trim.Length > 0 Then
            detRango = SentTransferencias.CargarRangosGenerados(Val(TextBox8.Text), 0)
            If detRango.Rows.Count > 0 Then
                dgRangosGenerados.DataSource = detRango
                MakeStyleRangosGenerados()
            Else
                dgRangosGenerados.DataSource = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' MappingName "Rangos" must equal the TableName of the bound table, or the DataGrid ignores
    ''' this style. Column order matters: dgRangosGenerados_MouseUp reads indexes 2, 3 and 4 as
    ''' product, from and to.
    ''' </summary>
    Private Function MakeStyleRangosGenerados()
        Dim TableStyle As New DataGridTableStyle()
        Dim TextCol As DataGridTextBoxColumn

        TableStyle.MappingName = "Rangos"
        TableStyle.AlternatingBackColor = Drawing.Color.LightGray
        TableStyle.AllowSorting = False
        Dim newcolor As Drawing.Color

        TextCol = New DataGridTextBoxColumn()


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NUMTRANSFERENCIA"
        TextCol.HeaderText = "Transferencia Nro."
        TextCol.Width = 85
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CodigoBarra"
        TextCol.HeaderText = "Cod. Producto"
        TextCol.Width = 90
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CodProducto"
        TextCol.HeaderText = "CodProducto"
        ' Width 0 hides the product code but keeps it at column index 2, where the MouseUp handler
        ' reads it.
        TextCol.Width = 0
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Rango1"
        TextCol.HeaderText = "Desde"
        TextCol.Width = 120
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Rango2"
        TextCol.HeaderText = "Hasta"
        TextCol.Width = 120
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Cantidad"
        ' The last column fills what the form width leaves over; a 900-pixel-wide form gives 900 -
        ' 615 = 285.
        TextCol.Width = Me.Width - 615
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))

        TableStyle.SelectionBackColor = Drawing.Color.PaleGreen
        dgRangosGenerados.ReadOnly = True

        ' Clearing first matters because Panel4_VisibleChanged rebuilds this style on every show
        ' and hide. Adding a second style with the same MappingName to the collection is refused.
        dgRangosGenerados.TableStyles.Clear()
        dgRangosGenerados.TableStyles.Add(TableStyle)

    End Function

    ''' <summary>
    ''' Disables the three buttons that open the TPY, SIM card and ESN panels. HabilitarShow is the
    ''' counterpart that re-enables them.
    ''' </summary>
    Private Sub DesHabilitarShow()
        cmdMostrarTPY.Enabled = False
        cmdMostrarSimcard.Enabled = False
        CmdMostrarESN.Enabled = False

    End Sub

    ''' <summary>
    ''' Hit-tests the click and copies the product, from and to columns of that row into
    ''' CodigProducto, Rango1 and Rango2 for cmdMostrarDetalles_Click. A click that lands on no row
    ''' makes the cell read fail. That exception is swallowed, so the fields keep their previous
    ''' values and the details button is not enabled.
    ''' </summary>
    Private Sub dgRangosGenerados_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgRangosGenerados.MouseUp
        Dim hti As DataGrid.HitTestInfo

        Try
            hti = CType(sender, DataGrid).HitTest(e.X, e.Y)

            CodigProducto = dgRangosGenerados.Item(hti.Row, 2)
            Rango1 = dgRangosGenerados.Item(hti.Row, 3)
            Rango2 = dgRangosGenerados.Item(hti.Row, 4)

            dgRangosGenerados.Select(hti.Row)
            cmdMostrarDetalles.Enabled = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' CodigProducto 0 means no range row has been picked yet. The new empty "RangosTpy" table
    ''' guarantees detRangoTpy exists, so Label21 shows 0 instead of failing when TextBox8 is empty.
    ''' </summary>
    Private Sub cmdMostrarDetalles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarDetalles.Click
        If CodigProducto = 0 Then Exit Sub
        detRangoTpy = New DataTable("RangosTpy")
        If TextBox8.Text.Trim.Length > 0 Then
            detRangoTpy = SentTransferencias.CargarRangos(Val(TextBox8.Text), CodigProducto, Rango1, Rango2)
            If detRangoTpy.Rows.Count > 0 Then
                dgRangoTpy.DataSource = detRangoTpy
                MakeStyleRangos()
            Else
                dgRangoTpy.DataSource = Nothing
            End If
        End If
        Panel5.Visible = True
        Label21.Text = detRangoTpy.Rows.Count
        Panel5.BringToFront()
        cmdAceptarTpy.Focus()


    End Sub

    ''' <summary>
    ''' A single-column style mapped to "RangosTpy", the name given to detRangoTpy in
    ''' cmdMostrarDetalles_Click; its width is Me.Width - 515.
    ''' </summary>
    Private Function MakeStyleRangos()
        Dim TableStyle As New DataGridTableStyle()
        Dim TextCol As DataGridTextBoxColumn

        TableStyle.MappingName = "RangosTpy"
        TableStyle.AlternatingBackColor = Drawing.Color.LightGray
        TableStyle.AllowSorting = False
        Dim newcolor As Drawing.Color


        TextCol = New DataGridTextBoxColumn()


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NumTpy"
        TextCol.HeaderText = "Número Tpy"
        TextCol.Width = Me.Width - 515
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))

        TableStyle.SelectionBackColor = Drawing.Color.PaleGreen
        dgRangoTpy.ReadOnly = True

        dgRangoTpy.TableStyles.Clear()
        dgRangoTpy.TableStyles.Add(TableStyle)

    End Function


    ''' <summary>
    ''' Closing the detail panel also disables cmdMostrarDetalles, so a new row must be clicked
    ''' before details can be shown again.
    ''' </summary>
    Private Sub cmdAceptarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarTpy.Click
        Panel5.Visible = False
        cmdMostrarDetalles.Enabled = False
        cmdSalirRango.Focus()
    End Sub

    ''' <summary>
    ''' Button5 and Button4 both close the ESN panel (Panel7), re-enable the other panels and return
    ''' focus to TextBox6.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        HabilitarPaneles()
        Panel7.Visible = False
        TextBox6.Focus()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        HabilitarPaneles()
        Panel7.Visible = False
        TextBox6.Focus()
    End Sub

    Private Sub pbEliminarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        EliminarESN()
    End Sub

    ''' <summary>
    ''' Deletes the ESN line picked by dgDsn_MouseUp, whose Lin is held in Linea_6 as a 1-based
    ''' index. The matching row is also removed from detEquipoModificacion, then both tables are
    ''' renumbered 1..n so that Lin again equals position + 1.
    ''' </summary>
    Private Sub EliminarESN()
        Dim row As Integer
        Dim regexist As Boolean
        Dim detTemp As DataTable
        Dim ds As DataSet
        Dim x As Integer
        If detDsn.Rows.Count = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If

        If Linea_6 <> 0 Then
            If MsgBox("¿Desea eliminar el Detalle ?  " & detDsn.Rows(Linea_6 - 1).Item("ESN"), MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Transferencia") = MsgBoxResult.Yes Then
                ds = New DataSet
                row = Linea_6 - 1
                detTemp = New DataTable
                ' DataTable is a reference type, so detTemp is the same table as
                ' detEquipoModificacion. The filter set on detTemp is therefore the one
                ' detEquipoModificacion.DefaultView(0) sees below.
                detTemp = detEquipoModificacion
                detTemp.DefaultView.RowFilter = "CODDSN = " & detDsn.Rows(row).Item("CODDSN") & " "

                regexist = detTemp.DefaultView.Count > 0


                If regexist = True Then
                    ' Only the first row that matches the CODDSN filter is deleted.
                    detEquipoModificacion.DefaultView(0).Delete()
                End If
                detTemp.DefaultView.RowFilter = ""

                For x = 0 To detEquipoModificacion.Rows.Count - 1
                    detEquipoModificacion.Rows(x).Item("Lin") = x + 1
                Next
                detDsn.Rows(row).Delete()
                EstadoDetalle6 = 0
                Linea_6 = 0
                For row = 0 To detDsn.Rows.Count - 1
                    detDsn.Rows(row).Item("Lin") = row + 1
                Next
                ' Once the last line is gone, the style and binding are dropped so the grid shows
                ' nothing.
                If detDsn.Rows.Count = 0 Then
                    dgDsn.TableStyles.Clear()
                    dgDsn.DataSource = Nothing
                End If

                MakeStyleDSN()
                TextBox21.Text = ""
                TextBox21.Focus()

            Else
                ' Answering No leaves the selected line in edit mode. The next CargarDsn then
                ' overwrites that line instead of appending a new one.
                EstadoDetalle6 = 2
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps to "detEsn", the TableName set by MakeTableDsn. Column 0 is Lin, which dgDsn_MouseUp
    ''' reads back as Linea_6. MakeStyleDSN1 targets the same grid and mapping name, so whichever
    ''' runs last decides the layout.
    ''' </summary>
    Private Function MakeStyleDSN()
        Dim TableStyle As New DataGridTableStyle()
        Dim TextCol As DataGridTextBoxColumn

        TableStyle.MappingName = "detEsn"
        TableStyle.AlternatingBackColor = Drawing.Color.LightGray
        TableStyle.AllowSorting = False
        Dim newcolor As Drawing.Color

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Línea"
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "ESN"
        TextCol.HeaderText = "ESN"
        TextCol.Width = 150
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 55
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))

        TableStyle.SelectionBackColor = BottomRightColor.Color

        dgDsn.ReadOnly = True

        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(TableStyle)

    End Function

    ''' <summary>
    ''' Same three columns as MakeStyleDSN, mapped to the "detEquipoModificacion" table built by
    ''' MakeTableEquipoModificacion and shown in dgEquipoActual.
    ''' </summary>
    Private Function MakeStyleEquipoModificacion()
        Dim TableStyle As New DataGridTableStyle()
        Dim TextCol As DataGridTextBoxColumn

        TableStyle.MappingName = "detEquipoModificacion"
        TableStyle.AlternatingBackColor = Drawing.Color.LightGray
        TableStyle.AllowSorting = False
        Dim newcolor As Drawing.Color

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Línea"
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "ESN"
        TextCol.HeaderText = "ESN"
        TextCol.Width = 150
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 55
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))

        TableStyle.SelectionBackColor = BottomRightColor.Color

        dgEquipoActual.ReadOnly = True

        dgEquipoActual.TableStyles.Clear()
        dgEquipoActual.TableStyles.Add(TableStyle)

    End Function

    ''' <summary>
    ''' A wider variant of the detEsn style. CodProducto and Descripcion are kept as hidden
    ''' zero-width columns, and ESN takes Me.Width - 478, for example 422 on a 900-pixel-wide form.
    ''' </summary>
    Private Function MakeStyleDSN1()
        Dim TableStyle As New DataGridTableStyle()
        Dim TextCol As DataGridTextBoxColumn

        TableStyle.MappingName = "detEsn"
        TableStyle.AlternatingBackColor = Drawing.Color.LightGray
        TableStyle.AllowSorting = False
        Dim newcolor As Drawing.Color

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Línea"
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CodProducto"
        TextCol.HeaderText = "CodProducto"
        TextCol.Width = 0
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Descripcion"
        TextCol.HeaderText = "Descripcion"
        TextCol.Width = 0
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "ESN"
        TextCol.HeaderText = "ESN"
        TextCol.Width = Me.Width - 478
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 55
        TableStyle.GridColumnStyles.Add(CType(TextCol, DataGridColumnStyle))

        TableStyle.SelectionBackColor = Drawing.Color.PaleGreen

        dgDsn.ReadOnly = True

        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(TableStyle)

    End Function

    ''' <summary>
    ''' Looks up the equipment id for the typed ESN among stock rows of branch TextBox1.Tag with
    ''' ESTADO 0 and product TextBox6.Tag. Single quotes are doubled so they stay inside the SQL
    ''' literal. A result of 0 is treated as not found and keeps focus on the box; any other id is
    ''' kept in Tag and passed on to CargarDsn.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If TextBox21.Text.Trim.Length > 0 Then
            TextBox21.Tag = Funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & Replace(TextBox21.Text.Trim, "'", "''") & "' AND CODSUCURSAL = " & TextBox1.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox6.Tag & "  ----", "", EmpCodigo)

            If TextBox21.Tag = 0 Then
                Mensajes("El  ESN " & TextBox21.Text.Trim & " no existe...")
                TextBox21.Focus()
                Exit Sub
            End If
            CargarDsn()
        End If


    End Sub

    ''' <summary>
    ''' On Enter, focus goes to Button4 when the box is empty and to the add button otherwise. Then
    ''' the length rule runs: exactly 15 characters is accepted, while 1 to 14, for example a
    ''' 14-character serial, gets a message and the box is cleared. Longer input keeps focus on the
    ''' add button without a message.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then

            If TextBox21.Text.Trim.Length = 0 Then
                Button4.Focus()
            Else
                pbAgregarDsn.Focus()
            End If
            If TextBox21.Text.Trim.Length = 15 Then
                pbAgregarDsn.Focus()
            Else
                If TextBox21.Text.Trim.Length > 0 And TextBox21.Text.Trim.Length < 15 Then
                    Mensajes("Verifique el número de serie")
                    TextBox21.Text = ""
                    TextBox21.Focus()
                End If
            End If
        End If

        ' Asterisk opens the ESN search instead of being typed. When the transfer's destination
        ' branch equals TextBox2.Tag, stock is searched in branch TextBox1.Tag; otherwise it is
        ' searched in CodSucursalDestino.
        If KeyAscii = 42 Then
            If CodSucursalDestino = Val(TextBox2.Tag) Then
                MdBuscador.Buscar_Tabla("EQUIPOSSTOCK E LEFT OUTER JOIN COMPRAS C ON E.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.CODSUCURSAL = " & Val(TextBox1.Tag) & " AND E.ESTADO = 0 AND CODPRODUCTO = " & TextBox6.Tag & " ---- ", "", "", "", "", "", "", "", "", "", "", "")
            Else
                MdBuscador.Buscar_Tabla("EQUIPOSSTOCK E LEFT OUTER JOIN COMPRAS C ON E.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.CODSUCURSAL = " & Val(CodSucursalDestino) & " AND E.ESTADO = 0 AND CODPRODUCTO = " & TextBox6.Tag & " ---- ", "", "", "", "", "", "", "", "", "", "", "")
            End If

            ' A Campo_clave_tablas of "0" means the search closed without a pick, so the box is
            ' left unchanged.
            If Campo_clave_tablas <> "0" Then
                TextBox21.Tag = Val(Campo_clave_tablas)
                TextBox21.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If

        ' A NUL character is swallowed rather than inserted.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
