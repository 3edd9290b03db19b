Imports System.Data.SqlClient
Imports CtrEsquemas

Imports Stock.BD
Imports Stock.TxtMoneda
Imports Stock.Fecha
Imports Stock.funcion
Imports Stock.SentTransferencias
Imports Stock.SentProducto
Imports Stock.SentDepartamento
Imports Stock.SentCiudad
Imports Stock.SentLinea
Imports Stock.SentRubro
Imports Stock.SentFamilia
Imports Stock.SentProiveedor
Imports Stock.cmdNuevo
Imports Stock.cmdGrabar
Imports Stock.cmdCargar
Imports Stock.SentSucursal
Imports Stock.SentEstadoProducto
Imports Stock.SentClientes
Imports Stock.SentCobrador
Imports Stock.SentIventario
Imports Stock.SentDescuentoProducto
Imports Stock.cmdBorrar
Imports Stock.SentConcepto
Imports Stock.SentIva
Imports Stock.SentColores
Imports Stock.SentTipoTarjeta
Imports Stock.SentBanco
Imports System.ComponentModel
Imports Stock.SentUsuarios
Imports Stock.SentDevolucion
Imports Stock.SentAuditoria
Imports Stock.SentLimiteCredito
Imports Stock.SentCierreCaja
Imports Stock.SentConfiguracion
Imports Stock.SentConsultaTPY
Imports Stock.Reportes

Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form



#Region " DSN "

    ''' <summary>
    ''' Adds the ESN in TextBox21 to detDsn, or overwrites the line being edited when EstadoDetalle6
    ''' is 2. It refuses the ESN when the product already has CantidadAux ESNs outside edit mode, or
    ''' when the same equipment id is already in the table. On success it rebuilds the style,
    ''' rebinds the grid and moves the current cell to the last row.
    ''' </summary>
    Private Sub CargarDsn()

        If TextBox21.Text.Trim.Length = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If

        Dim Rcd As DataRow

        ' The count is per product, so a transfer with several products limits each product
        ' separately. The filter must be reset on every path out of this method.
        detDsn.DefaultView.RowFilter = " CodProducto = " & TextBox6.Tag & ""

        ' The test is equality, so with CantidadAux 3 the fourth ESN for that product is refused.
        ' In edit mode the check is skipped because no row is added.
        If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 0 Then
            Mensajes("La cantidad de ESN cargada no puede superar a la Cantidad de la Transferencia...")
            detDsn.DefaultView.RowFilter = ""
            TextBox21.Text = ""
            TextBox21.Focus()
            Exit Sub
        End If

        detDsn.DefaultView.RowFilter = ""

        Dim Columna As DataGridCell
        Dim IndiceFila As Integer
        Dim IndiceColumna As Integer
        Dim I As Integer
        Dim J As Integer
        Dim R As Integer

        ' The duplicate check spans all products and includes the line being edited. Re-entering
        ' the same ESN on an edited line is therefore refused.
        For I = 0 To detDsn.Rows.Count - 1
            If TextBox21.Tag = detDsn.Rows(I).Item("CodDsn") Then
                Mensajes("ESN ya fue cargado en el detalle...")
                TextBox21.Focus()
                Exit Sub
            End If
        Next I

        MakeDataseDsn()
        MakeStyleDSN()

        Me.dgDsn.DataSource = detDsn

        ' The cursor always goes to the last row, even when an edit overwrote an earlier line.
        IndiceFila = detDsn.Rows.Count - 1
        IndiceColumna = 0

        Columna = New DataGridCell(IndiceFila, IndiceColumna)
        Me.dgDsn.CurrentCell = Columna

        TextBox21.Text = ""
        TextBox21.Focus()

    End Sub

    ''' <summary>
    ''' Writes TextBox21's ESN into detDsn. The table is created on first use. In edit mode the
    ''' product comes from Panel7.Tag, set by CargarLineaDsn, and the existing Estado is left
    ''' untouched. A new line instead takes its product from TextBox6.Tag and starts with Estado 0.
    ''' </summary>
    Private Sub MakeDataseDsn()
        Dim Linea As Integer
        Dim Rcd As DataRow

        If detDsn.Rows.Count = 0 Then
            MakeTableDsn()

        End If
        If EstadoDetalle6 = 2 Then
            detDsn.Rows(Linea_6 - 1)("CodProducto") = Panel7.Tag
            detDsn.Rows(Linea_6 - 1)("CodDsn") = TextBox21.Tag
            detDsn.Rows(Linea_6 - 1)("Descripcion") = TextBox7.Text
            detDsn.Rows(Linea_6 - 1)("ESN") = TextBox21.Text.Trim
            detDsn.Rows(Linea_6 - 1)("Cantidad") = 1
            ' Resetting Linea_6 and EstadoDetalle6 ends edit mode, so the next entry appends and
            ' the quantity limit applies again.
            Linea_6 = 0
            EstadoDetalle6 = 0

        Else
            Linea = detDsn.Rows.Count + 1
            Rcd = detDsn.NewRow
            Rcd("Lin") = Linea
            detDsn.Rows.Add(Rcd)

            detDsn.Rows(Linea - 1)("CodProducto") = TextBox6.Tag
            detDsn.Rows(Linea - 1)("CodDsn") = TextBox21.Tag
            detDsn.Rows(Linea - 1)("Descripcion") = TextBox7.Text
            detDsn.Rows(Linea - 1)("ESN") = TextBox21.Text.Trim
            detDsn.Rows(Linea - 1)("Cantidad") = 1
            detDsn.Rows(Linea - 1)("Estado") = 0

        End If
    End Sub

    ''' <summary>
    ''' The table name "detEsn" is what MakeStyleDSN maps to. Columns are added as Lin, CodProducto,
    ''' CodDsn and so on, not in the order they are declared. Every column except Lin is a string,
    ''' so Estado holds "0" and dgDsn_MouseUp compares against the string "0".
    ''' </summary>
    Private Function MakeTableDsn()
        detDsn = New DataTable("detEsn")
        Dim col1 As New DataColumn("Lin", Type.GetType("System.Int64"))
        Dim col2 As New DataColumn("CodDsn", Type.GetType("System.String"))
        Dim col3 As New DataColumn("CodProducto", Type.GetType("System.String"))
        Dim col4 As New DataColumn("Descripcion", Type.GetType("System.String"))
        Dim col5 As New DataColumn("ESN", Type.GetType("System.String"))
        Dim col6 As New DataColumn("Cantidad", Type.GetType("System.String"))
        Dim col7 As New DataColumn("Estado", Type.GetType("System.String"))

        detDsn.Columns.Add(col1)
        detDsn.Columns.Add(col3)
        detDsn.Columns.Add(col2)
        detDsn.Columns.Add(col4)
        detDsn.Columns.Add(col5)
        detDsn.Columns.Add(col6)
        detDsn.Columns.Add(col7)

    End Function
    ''' <summary>
    ''' Same schema as detDsn under the name "detEquipoModificacion". CargarDsnBinds(0) clears and
    ''' refills this table, so it has to exist before that call.
    ''' </summary>
    Private Function MakeTableEquipoModificacion()
        detEquipoModificacion = New DataTable("detEquipoModificacion")
        Dim col1 As New DataColumn("Lin", Type.GetType("System.Int64"))
        Dim col2 As New DataColumn("CodDsn", Type.GetType("System.String"))
        Dim col3 As New DataColumn("CodProducto", Type.GetType("System.String"))
        Dim col4 As New DataColumn("Descripcion", Type.GetType("System.String"))
        Dim col5 As New DataColumn("ESN", Type.GetType("System.String"))
        Dim col6 As New DataColumn("Cantidad", Type.GetType("System.String"))
        Dim col7 As New DataColumn("Estado", Type.GetType("System.String"))

        detEquipoModificacion.Columns.Add(col1)
        detEquipoModificacion.Columns.Add(col3)
        detEquipoModificacion.Columns.Add(col2)
        detEquipoModificacion.Columns.Add(col4)
        detEquipoModificacion.Columns.Add(col5)
        detEquipoModificacion.Columns.Add(col6)
        detEquipoModificacion.Columns.Add(col7)

    End Function

    ''' <summary>
    ''' Reads Lin from column 0 into Linea_6, which relies on Lin equalling row position + 1.
    ''' Linea_6 is set even when the line is not editable, so EliminarESN can still delete it. Only
    ''' an Estado of "0" puts the line into edit mode. Unlike the other grid handlers, errors here
    ''' are shown to the user.
    ''' </summary>
    Private Sub dgDsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim mousePosition As System.Drawing.Point = New System.Drawing.Point(e.X, e.Y)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(mousePosition)
            Linea_6 = CType(Me.dgDsn(hti.Row, 0), Integer)
            Me.dgDsn.Select(hti.Row)

            If detDsn.Rows(Linea_6 - 1)("ESTADO") = "0" Then
                CargarLineaDsn()
            Else
                Me.dgDsn.UnSelect(hti.Row)
                Mensajes("Equipo ya no se encuentra disponible")
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Copies the chosen line into the entry box and sets EstadoDetalle6 to 2. Panel7.Tag keeps
    ''' that line's product, which MakeDataseDsn writes back on overwrite.
    ''' </summary>
    Private Sub CargarLineaDsn()
        Panel7.Tag = detDsn.Rows(Linea_6 - 1)("CodProducto")
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1)("CodDsn")

        TextBox21.Text = detDsn.Rows(Linea_6 - 1)("ESN")
        TextBox21.Focus()
        EstadoDetalle6 = 2
    End Sub

    ''' <summary>
    ''' Opens the ESN panel read-only, with TextBox21 disabled and focus on its close button; F3
    ''' does the same from Transferencias_KeyDown.
    ''' </summary>
    Private Sub CmdMostrarESN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click
        DeshabilitarPaneles()
        Panel7.Visible = True
        Panel7.BringToFront()
        TextBox21.Enabled = False
        Button4.Focus()
    End Sub

    ''' <summary>
    ''' Replaces detDsn outright with the saved ESNs of the transfer in TextBox8, or unbinds the
    ''' grid when there are none.
    ''' </summary>
    Private Sub CargarDsnBindsDatabing()
        If TextBox8.Text.Trim.Length > 0 Then

            detDsn = SentTransferencias.CargarDsn(TextBox8.Text)
            If detDsn.Rows.Count > 0 Then
                Me.dgDsn.DataSource = detDsn
                MakeStyleDSN()
            Else
                Me.dgDsn.DataSource = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mode 0 clears detEquipoModificacion and refills it with every saved ESN of the transfer. Any
    ''' other mode appends only rows with Estado 0 to detDsn without clearing it first. Whichever
    ''' table is targeted is cleared and unbound when the transfer has no ESNs. An empty TextBox8
    ''' changes nothing.
    ''' </summary>
    Private Sub CargarDsnBinds(ByVal opcion As Integer)
        Dim rcd As DataRow
        Dim tabla As New DataTable
        Dim Columna As DataGridCell
        tabla.Rows.Clear()
        ' detDsn is rebuilt only when empty, which also discards any rows not yet accepted.
        If detDsn.Rows.Count = 0 Then
            MakeTableDsn()
        End If

        If TextBox8.Text.Trim.Length > 0 Then
            tabla = SentTransferencias.CargarDsn(TextBox8.Text)
            If tabla.Rows.Count > 0 Then
                If opcion = 0 Then
                    'dato de las equipos de origenes a modificar sus datos
                    detEquipoModificacion.Rows.Clear()

                    Dim I As Integer
                    For I = 0 To tabla.Rows.Count - 1

                        Dim Linea As Integer = detEquipoModificacion.Rows.Count + 1
                        Dim Rcd2 As DataRow = detEquipoModificacion.NewRow
                        Rcd2("Lin") = Linea
                        detEquipoModificacion.Rows.Add(Rcd2)

                        detEquipoModificacion.Rows(Linea - 1)("CodProducto") = tabla.Rows(I).Item("CODPRODUCTO")
                        detEquipoModificacion.Rows(Linea - 1)("CodDsn") = tabla.Rows(I).Item("CODEQUIPO")
                        detEquipoModificacion.Rows(Linea - 1)("Descripcion") = TextBox7.Text
                        detEquipoModificacion.Rows(Linea - 1)("ESN") = tabla.Rows(I).Item("ESN")
                        detEquipoModificacion.Rows(Linea - 1)("Cantidad") = 1
                        detEquipoModificacion.Rows(Linea - 1)("Estado") = tabla.Rows(I).Item("ESTADO")

                    Next

                    Me.dgEquipoActual.DataSource = detEquipoModificacion
                    MakeStyleEquipoModificacion()

                Else

                    ' The filter limits the copy to rows whose Estado is 0; it is cleared again
                    ' after the loop.
                    tabla.DefaultView.RowFilter = "Estado = 0"

                    Dim I As Integer
                    For I = 0 To tabla.DefaultView.Count - 1

                        ' Linea is recomputed on every pass from the current row count, so
                        ' appended rows continue the existing Lin numbering.
                        Dim Linea As Integer = detDsn.Rows.Count + 1
                        Dim Rcd2 As DataRow = detDsn.NewRow
                        Rcd2("Lin") = Linea
                        detDsn.Rows.Add(Rcd2)

                        detDsn.Rows(Linea - 1)("CodProducto") = tabla.DefaultView(I).Item("CODPRODUCTO")
                        detDsn.Rows(Linea - 1)("CodDsn") = tabla.DefaultView(I).Item("CODEQUIPO")
                        detDsn.Rows(Linea - 1)("Descripcion") = TextBox7.Text
                        detDsn.Rows(Linea - 1)("ESN") = tabla.DefaultView(I).Item("ESN")
                        detDsn.Rows(Linea - 1)("Cantidad") = 1
                        detDsn.Rows(Linea - 1)("Estado") = tabla.DefaultView(I).Item("ESTADO")
                    Next
                    tabla.DefaultView.RowFilter = ""
                    Me.dgDsn.DataSource = detDsn
                    MakeStyleDSN()
                End If
            Else
                If opcion = 0 Then
                    detEquipoModificacion.Rows.Clear()
                    Me.dgEquipoActual.DataSource = Nothing
                Else
                    detDsn.Rows.Clear()
                    Me.dgDsn.DataSource = Nothing
                End If
            End If
        End If
    End Sub

#End Region ' DSN

    ''' <summary>
    ''' Button3 and Button6 both close the SIM card panel (Panel8) and re-enable the other panels;
    ''' only Button6 moves focus to TextBox6.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        HabilitarPaneles()
        Panel8.Visible = False
        Panel8.BringToFront()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        HabilitarPaneles()
        Panel8.Visible = False
        TextBox6.Focus()
    End Sub

#Region " Simcard "

    ''' <summary>
    ''' Same lookup as for ESN but against SIM card stock: the number has its quotes doubled, and it
    ''' must be in branch TextBox1.Tag with ESTADO 0 and product TextBox6.Tag. A result of 0 keeps
    ''' focus on the box.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text.Trim.Length > 0 Then
            TextBox22.Tag = Principal.funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox22.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & TextBox1.Tag & " AND ESTADO =  0 AND CODPRODUCTO = " & TextBox6.Tag & " ----", "", EmpCodigo)
            If TextBox22.Tag = 0 Then
                Mensajes("El SIMCARD " & TextBox22.Text.Trim & " no existe...")
                TextBox22.Focus()
                Exit Sub
            End If
            CargarSimCard()
        End If
    End Sub

    ''' <summary>
    ''' Enter only moves focus, to Button6 when empty and to the add button otherwise. There is no
    ''' length rule here; CargarSimCard rejects numbers shorter than 5 characters.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TextBox22.Text.Trim.Length = 0 Then
                Button6.Focus()
            Else
                pbAgregarSimcard.Focus()
            End If

        End If
        ' Unlike the ESN search, the SIM card search always uses branch TextBox1.Tag, whatever the
        ' destination branch is.
        If KeyAscii = 42 Then
            Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN COMPRAS C ON S.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", "Buscar SIMCARD", "S.CODSUCURSAL = " & TextBox1.Tag & " AND S.ESTADO = 0 AND CODPRODUCTO = " & TextBox6.Tag & " ----AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox22.Tag = Val(Campo_clave_tablas)
                TextBox22.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Adds or overwrites a SIM card line under the same rules as CargarDsn. The extra rule is a
    ''' minimum of 5 characters, so "1234" is rejected.
    ''' </summary>
    Private Sub CargarSimCard()
        If TextBox22.Text.Trim.Length = 0 Then
            TextBox22.Focus()
            Exit Sub
        End If
        If TextBox22.Text.Trim.Length < 5 Then
            Mensajes("El Número de Simcard no es válido...")
            TextBox22.Focus()
            Exit Sub
        End If


        detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & ""

        ' With CantidadAux 2 and two SIM cards already loaded for this product, a third is refused
        ' unless a line is being edited (EstadoDetalle7 = 2).
        If detSimcard.DefaultView.Count = CantidadAux And EstadoDetalle7 = 0 Then
            Mensajes("La cantidad de SimCard cargada no puede superar a la Cantidad de la Transferencia...")
            TextBox22.Text = ""
            TextBox22.Focus()
            detSimcard.DefaultView.RowFilter = ""
            dgSimcard.DataSource = detSimcard
            Exit Sub
        End If

        Dim Columna As DataGridCell
        Dim IndiceFila As Integer
        Dim IndiceColumna As Integer
        Dim I As Integer
        Dim J As Integer
        Dim R As Integer
        ' The filter is still active while looping, but Rows ignores DefaultView, so the duplicate
        ' check covers all products.
        For I = 0 To detSimcard.Rows.Count - 1
            If TextBox22.Tag = detSimcard.Rows(I).Item("CodSimcard") Then
                Mensajes("SIMCARD ya fue cargado en el detalle...")
                detSimcard.DefaultView.RowFilter = ""
                TextBox22.Focus()
                Exit Sub
            End If
        Next I
        detSimcard.DefaultView.RowFilter = ""
        MakeDataseSimCard()
        MakeStyleSimcard()
        Me.dgSimcard.DataSource = detSimcard

        IndiceFila = detSimcard.Rows.Count - 1
        IndiceColumna = 0

        Columna = New DataGridCell(IndiceFila, IndiceColumna)
        Me.dgSimcard.CurrentCell = Columna

        TextBox22.Text = ""
        TextBox22.Focus()
    End Sub

    ''' <summary>
    ''' Named "SimCard" to match MakeStyleSimcard. There is no Estado column, so SIM card lines have
    ''' no availability check when clicked.
    ''' </summary>
    Private Function MakeTableSimcard()
        detSimcard = New DataTable("SimCard")
        Dim col1 As New DataColumn("Lin", Type.GetType("System.Int64"))
        Dim col2 As New DataColumn("CodProducto", Type.GetType("System.String"))
        Dim col3 As New DataColumn("CodSimcard", Type.GetType("System.String"))
        Dim col4 As New DataColumn("Descripcion", Type.GetType("System.String"))
        Dim col5 As New DataColumn("NUMSIMCARD", Type.GetType("System.String"))
        Dim col6 As New DataColumn("Cantidad", Type.GetType("System.String"))

        detSimcard.Columns.Add(col1)

        detSimcard.Columns.Add(col3)
        detSimcard.Columns.Add(col2)
        detSimcard.Columns.Add(col4)
        detSimcard.Columns.Add(col5)
        detSimcard.Columns.Add(col6)
    End Function

    ''' <summary>
    ''' Counterpart of MakeDataseDsn for SIM cards, driven by EstadoDetalle7, Linea_7 and
    ''' Panel8.Tag. The number is stored as typed, without the Trim applied on the ESN path.
    ''' </summary>
    Private Sub MakeDataseSimCard()
        Dim Linea As Integer
        Dim Rcd As DataRow

        If detSimcard.Rows.Count = 0 Then
            MakeTableSimcard()
        End If
        If EstadoDetalle7 = 2 Then

            detSimcard.Rows(Linea_7 - 1)("CodProducto") = Panel8.Tag
            detSimcard.Rows(Linea_7 - 1)("CodSimcard") = TextBox22.Tag
            detSimcard.Rows(Linea_7 - 1)("Descripcion") = TextBox7.Text
            detSimcard.Rows(Linea_7 - 1)("NUMSIMCARD") = TextBox22.Text
            detSimcard.Rows(Linea_7 - 1)("Cantidad") = 1
            Linea_7 = 0
            EstadoDetalle7 = 0
        Else
            Linea = detSimcard.Rows.Count + 1
            Rcd = detSimcard.NewRow
            Rcd("Lin") = Linea
            detSimcard.Rows.Add(Rcd)
            detSimcard.Rows(Linea - 1)("CodProducto") = TextBox6.Tag
            detSimcard.Rows(Linea - 1)("CodSimcard") = TextBox22.Tag
            detSimcard.Rows(Linea - 1)("Descripcion") = TextBox7.Text
            detSimcard.Rows(Linea - 1)("NUMSIMCARD") = TextBox22.Text
            detSimcard.Rows(Linea - 1)("Cantidad") = 1

        End If
    End Sub

    ''' <summary>
    ''' Column 0 is Lin, which dgSimcard_MouseUp reads back as Linea_7. The number column takes
    ''' Me.Width - 478, for example 422 on a 900-pixel-wide form.
    ''' </summary>
    Private Function MakeStyleSimcard()
        Dim dgStyle As DataGridTableStyle = New DataGridTableStyle
        Dim cellDetStyle As DataGridTextBoxColumn
        dgStyle.MappingName = "SimCard"
        dgStyle.AlternatingBackColor = Color.LightGray
        dgStyle.AllowSorting = False

        cellDetStyle = New DataGridTextBoxColumn
        cellDetStyle.MappingName = "Lin"
        cellDetStyle.HeaderText = "Línea"
        cellDetStyle.Width = 50
        dgStyle.GridColumnStyles.Add(cellDetStyle)

        cellDetStyle = New DataGridTextBoxColumn
        cellDetStyle.MappingName = "CodProducto"
        cellDetStyle.HeaderText = "CodProducto"
        cellDetStyle.Width = 0
        dgStyle.GridColumnStyles.Add(cellDetStyle)

        cellDetStyle = New DataGridTextBoxColumn
        cellDetStyle.MappingName = "Descripcion"
        cellDetStyle.HeaderText = "Descripcion"
        cellDetStyle.Width = 0
        dgStyle.GridColumnStyles.Add(cellDetStyle)

        cellDetStyle = New DataGridTextBoxColumn
        cellDetStyle.MappingName = "NUMSIMCARD"
        cellDetStyle.HeaderText = "Número"
        cellDetStyle.Width = Me.Width - 478
        dgStyle.GridColumnStyles.Add(cellDetStyle)

        cellDetStyle = New DataGridTextBoxColumn
        cellDetStyle.MappingName = "Cantidad"
        cellDetStyle.HeaderText = "Cantidad"
        cellDetStyle.Width = 55
        dgStyle.GridColumnStyles.Add(cellDetStyle)

        dgStyle.SelectionBackColor = Color.PaleGreen
        dgSimcard.ReadOnly = True

        ' Clearing first lets Panel8_VisibleChanged rebuild this style on every show and hide
        ' without adding a second style with the same mapping name.
        dgSimcard.TableStyles.Clear()
        dgSimcard.TableStyles.Add(dgStyle)

    End Function

    Private Sub pbEliminarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
        EliminarSimCard()
    End Sub
    ''' <summary>
    ''' Deletes the line held in Linea_7 and renumbers Lin 1..n. Unlike EliminarESN, there is no
    ''' second table to keep in step. Answering No leaves the line in edit mode.
    ''' </summary>
    Private Sub EliminarSimCard()
        Dim Linea As Integer
        Dim TDsCase As DataSet
        Dim I As Integer
        If detSimcard.Rows.Count = 0 Then
            TextBox22.Focus()
            Exit Sub
        End If
        If Linea_7 <> 0 Then
            If MsgBox("¿Desea eliminar el Detalle? " & detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD"), MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Transferencia") = MsgBoxResult.Yes Then
                TDsCase = New DataSet
                Linea = Linea_7 - 1

                detSimcard.Rows(Linea).Delete()
                EstadoDetalle7 = 0
                Linea_7 = 0
                For I = 0 To detSimcard.Rows.Count - 1
                    detSimcard.Rows(I).Item("Lin") = (I + 1)
                Next
                If detSimcard.Rows.Count = 0 Then
                    dgSimcard.TableStyles.Clear()
                    Me.dgSimcard.DataSource = Nothing
                End If
                MakeStyleSimcard()

                TextBox22.Text = ""
                TextBox22.Focus()
            Else
                EstadoDetalle7 = 2

            End If
        End If
    End Sub

    Private Sub pbAgregarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
        ' Concatenating "" turns a Tag of Nothing into an empty string, so Val gives 0. Text whose
        ' lookup failed or never ran is not added.
        If TextBox22.Text.Trim.Length > 0 AndAlso Val(TextBox22.Tag & "") = 0 Then
            TextBox22.Focus()
            Exit Sub
        End If
        CargarSimCard()
    End Sub

    ''' <summary>
    ''' Makes the clicked line editable with no availability test. A click that lands on no row
    ''' fails quietly.
    ''' </summary>
    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim mousePosition As System.Drawing.Point = New System.Drawing.Point(e.X, e.Y)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(mousePosition)
            Linea_7 = CType(Me.dgSimcard(hti.Row, 0), Integer)
            Me.dgSimcard.Select(hti.Row)
            CargarLineaSimcard()
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Loads the chosen SIM card into the entry box and sets EstadoDetalle7 to 2. Panel8.Tag keeps
    ''' that line's product for MakeDataseSimCard.
    ''' </summary>
    Private Sub CargarLineaSimcard()
        Panel8.Tag = detSimcard.Rows(Linea_7 - 1)("CodProducto")
        TextBox22.Tag = detSimcard.Rows(Linea_7 - 1)("CodSimcard")
        TextBox22.Text = detSimcard.Rows(Linea_7 - 1)("NUMSIMCARD")
        TextBox22.Focus()
        EstadoDetalle7 = 2
    End Sub

    Private Sub cmdMostrarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click
        DeshabilitarPaneles()
        Panel8.Visible = True
        Panel8.BringToFront()
        TextBox22.Enabled = False
        Button6.Focus()
    End Sub

    ''' <summary>
    ''' Replaces detSimcard with the saved SIM cards of the transfer in TextBox8, or unbinds the
    ''' grid when there are none.
    ''' </summary>
    Private Sub CargarSimCardBinds()
        If TextBox8.Text.Trim.Length > 0 Then

            detSimcard = SentTransferencias.CargarSimCard(TextBox8.Text)
            If detSimcard.Rows.Count > 0 Then
                Me.dgSimcard.DataSource = detSimcard
                MakeStyleSimcard()
            Else
                Me.dgSimcard.DataSource = Nothing
            End If
        End If
    End Sub

#End Region ' Simcard

    ''' <summary>
    ''' F2, F3 and F4 open the ranges, ESN and SIM card panels over the disabled rest of the form.
    ''' Escape closes only the first visible panel, checked in the order 1, 3, 4, 5, 7, 8, and
    ''' closing Panel1 also runs CapturarRangos. With no panel open, Escape closes the form, asking
    ''' first while cmdGrabar is enabled.
    ''' </summary>
    Private Sub Transferencias_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Then
            DeshabilitarPaneles()
            Panel4.Visible = True
            Panel4.BringToFront()
            cmdSalirRango.Focus()
        End If
        If e.KeyCode = Keys.F3 Then
            DeshabilitarPaneles()
            Panel7.Visible = True
            Panel7.BringToFront()
            TextBox21.Enabled = False

            Button4.Focus()
        End If
        If e.KeyCode = Keys.F4 Then
            DeshabilitarPaneles()
            Panel8.Visible = True
            Panel8.BringToFront()
            TextBox22.Enabled = False
            Button6.Focus()
        End If
        If e.KeyCode = Keys.Escape Then
            If Panel1.Visible Then
                Panel1.Visible = False
                HabilitarPaneles()
                CapturarRangos()
            ElseIf Panel3.Visible Then
                Panel3.Visible = False
                HabilitarPaneles()
            ElseIf Panel4.Visible Then
                Panel4.Visible = False
                HabilitarPaneles()
            ElseIf Panel5.Visible Then
                Panel5.Visible = False
                HabilitarPaneles()
            ElseIf Panel7.Visible Then
                Panel7.Visible = False
                HabilitarPaneles()
            ElseIf Panel8.Visible Then
                Panel8.Visible = False
                HabilitarPaneles()
            Else
                If cmdGrabar.Enabled Then
                    Dim Mensaje As DialogResult = MsgBox("¿Desea Cancelar la carga de este Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Transferencias")
                    If Mensaje = MsgBoxResult.Yes Then
                        Me.Close()
                    End If
                Else
                    Me.Close()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' These handlers rebuild their grid's style on both show and hide, then repaint the form.
    ''' </summary>
    Private Sub Panel8_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel8.VisibleChanged
        MakeStyleSimcard()
        Me.Refresh()
    End Sub

    Private Sub Panel7_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel7.VisibleChanged
        MakeStyleDSN()
        Me.Refresh()
    End Sub

    Private Sub Panel5_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel5.VisibleChanged
        MakeStyleRangos()
        Me.Refresh()
    End Sub

    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.VisibleChanged
        MakeStyleRangosGenerados()
        Me.Refresh()
    End Sub

    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        MakeStyleTarjeta()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Toggles Panel3; Escape also closes it when it is the first visible panel.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Panel3.Visible Then
            Panel3.Visible = False
        Else
            Panel3.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike pbAgregarSimcard_Click, there is no check on TextBox21.Tag here, and CargarDsn runs
    ''' directly.
    ''' </summary>
    Private Sub pbAgregarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click
        CargarDsn()
    End Sub

    ''' <summary>
    ''' Re-enables the three panel buttons that DesHabilitarShow disables.
    ''' </summary>
    Private Sub HabilitarShow()
        cmdMostrarTPY.Enabled = True
        cmdMostrarSimcard.Enabled = True
        CmdMostrarESN.Enabled = True
    End Sub

End Class
