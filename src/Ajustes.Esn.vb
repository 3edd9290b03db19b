Imports System.Data.SqlClient

Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation in a frmMensaje dialog and prints only when the user answers Yes and a
    ''' printer name is set in nomImpresora. The dialog is disposed on both the early exit and the
    ''' normal end.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim msj As New frmMensaje
        msj.lblMensaje.Text = "Desea imprimir este Comprobante"
        msj.ShowDialog()
        If msj.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' An empty printer name cancels printing with a notice. The dialog is disposed here
            ' because Exit Sub skips the Dispose at the end.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora", WinPopup1)
                msj.Dispose()
                Exit Sub
            Else

                PrintReport(nomImpresora)
            End If
        End If
        msj.Dispose()
    End Sub

    ''' <summary>
    ''' A new impAjuste report is built on each call and filled from impcomprobante. It prints one
    ''' copy, with 0 and 0 as start and end page so every page is printed, and is disposed straight
    ''' after.
    ''' </summary>
    Private Sub PrintReport(ByVal printerName As String)
        reporte = New Reportes.impAjuste
        ' The data set is fetched when printing, keyed by the CODAJUSTE in TextBox1, so it
        ' reflects what Grabar stored.
        reporte.SetDataSource(impcomprobante)
        reporte.PrintOptions.PrinterName = printerName
        reporte.PrintToPrinter(1, False, 0, 0)
        reporte.Dispose()

    End Sub

    Function impcomprobante() As DataSet
        ' Val turns empty or non-numeric text into 0. The four line codes are passed along with
        ' the voucher code.
        impcomprobante = informe.ImpAjuste(Val(TextBox1.Text), TARJETAS, ESN, SIMCARD, CARGAEXPRES)
    End Function

    ''' <summary>
    ''' Runs only while cmdGrabar is enabled. It needs both quantity (TxtMoneda3) and unit value
    ''' (TxtMoneda4), checks branch stock for RadioButton2 adjustments, and then stores their
    ''' product in TxtMoneda6.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If cmdGrabar.Enabled Then

            ' With either field empty, neither the stock check nor the total runs.
            If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub

            ' Only RadioButton2 adjustments, stored as type 0 by Grabar, are checked against the
            ' stock of the product in TextBox9.Tag at the branch in TextBox2.Tag.
            If RadioButton2.Checked = True Then
                Try
                    Dim cant As Decimal

                    dr = sentAjustes.Producto_Sucursal(Val(TextBox9.Tag), CLng(TextBox2.Tag))

                    ' CDec throws on text that is not a number. That is caught below, and Finally
                    ' still closes the reader, as it also does on each Exit Sub inside the Try.
                    cant = CDec(TxtMoneda3.Text)
                    If Not dr.HasRows Then
                        Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                        TxtMoneda3.Text = ""
                        TxtMoneda3.Focus()
                        Exit Sub
                    Else

                        ' Each returned row is tested, and the first one with zero stock or less
                        ' than the quantity rejects it. For example, stock 5 with quantity 8 is
                        ' refused, while quantity 5 passes because only a larger quantity fails.
                        Do While dr.Read

                            Dim dispo As Decimal

                            dispo = CDec(dr("cantidad"))
                            If dispo = 0 Then
                                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                                TxtMoneda3.Text = ""
                                TxtMoneda3.Focus()
                                Exit Sub

                            ElseIf cant > dispo Then
                                Mensaje("Este producto no tiene suficiente existencia en esta Sucursal", WinPopup1)
                                TxtMoneda3.Text = ""
                                TxtMoneda3.Focus()
                                Exit Sub

                            End If
                        Loop

                    End If

                Catch ex As Exception
                    MsgBox(ex.ToString)
                Finally
                    dr.Close()
                End Try

            End If
            ' The line total is quantity times unit value. For example, 4 × 12.50 sets 50.00.
            TxtMoneda6.TextoSQL(CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text))
        End If
    End Sub

    ''' <summary>
    ''' All four grid styles are rebuilt because the serial and number columns are sized as Me.Width
    ''' - 520. For example, a 900-pixel form gives a 380-pixel column. Any exception during the
    ''' rebuild is ignored.
    ''' </summary>
    Private Sub Ajustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
            MakeStyleDSN()
            MakeStyleSimcard()
            MakeStyleTarjeta()
        Catch ex As Exception

        End Try
        Me.Refresh()

    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        ' Asc gives the character code. 13 is Enter, 42 is the asterisk and 0 is the null
        ' character.
        Dim tecla As Short = Asc(e.KeyChar)

        ' Enter on an empty box moves to Button4, which closes the serial panel. Otherwise focus
        ' goes to pbAgregarDsn. The length test below then applies: exactly 15 characters keeps
        ' that focus, while 1 to 14 characters clears the box and returns to it. For example, 12
        ' characters gets the message.
        If tecla = 13 Then
            If TextBox21.Text.Trim.Length = 0 Then
                Button4.Focus()
            Else
                pbAgregarDsn.Focus()
            End If

            If TextBox21.Text.Trim.Length = 15 Then
                pbAgregarDsn.Focus()
            ElseIf TextBox21.Text.Trim.Length > 0 And TextBox21.Text.Trim.Length < 15 Then
                Mensaje("Verifique el número de serie", WinPopup1)
                TextBox21.Text = ""
                TextBox21.Focus()
            End If

        End If

        ' The lookup lists only stock with ESTADO 0 for this branch and product. Buscar_Tabla
        ' leaves the chosen code in Campo_clave_tablas and the ESN in Campo_numero_tablas, with
        ' "0" meaning nothing was chosen. Handled keeps the asterisk out of the box.
        If tecla = 42 And RadioButton2.Checked Then
            Buscar_Tabla("EQUIPOSSTOCK E LEFT OUTER JOIN COMPRAS C ON E.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.CODSUCURSAL = " & TextBox2.Tag & " AND E.ESTADO = 0 AND E.CODPRODUCTO = " & TextBox9.Tag & " ---- ", "", "", "", "", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = "0" Then

                TextBox21.Tag = Val(Campo_clave_tablas)
                TextBox21.Text = Campo_numero_tablas

            End If

            e.Handled = True
        End If

        If tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Two modes. Without RadioButton1, the ESN must already be in stock with ESTADO 0 for the
    ''' product and must belong to this branch. With RadioButton1, it must be 15 characters and not
    ''' yet in stock for the product. Either way a passing ESN is added through CargarDsn.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated

        If Not RadioButton1.Checked Then

            If TextBox21.Text.Trim.Length > 0 Then

                ' The first query finds the ESN without a branch filter. The second adds the
                ' branch and stores the resulting CODEQUIPO in the Tag, so a 0 there means the ESN
                ' exists but in another branch.
                If funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND ESTADO = 0 AND  CODPRODUCTO = " & TextBox9.Tag & " ----- ", "", "") > 0 Then

                    TextBox21.Tag = funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND ESTADO = 0 AND CODSUCURSAL = " & TextBox2.Tag & " AND  CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo)

                    If TextBox21.Tag = 0 Then

                        Mensaje("El  ESN " & TextBox21.Text.Trim & "  no pertenece a la Sucursal " & Label1.Text, WinPopup1)

                        TextBox21.Focus()
                        Exit Sub
                    End If

                    CargarDsn()

                Else

                    Mensaje("El  ESN " & TextBox21.Text.Trim & " no existe o no se encuentra en la Sucursal " & Label1.Text, WinPopup1)
                    TextBox21.Focus()
                End If
            End If

        Else
            ' Only a length of exactly 15 characters is accepted in this mode. Any other length
            ' shows the message and returns focus.
            If TextBox21.Text.Trim.Length = 15 Then

                ' A positive result means the serial is already in stock with ESTADO 0 for this
                ' product, so it is not added again.
                If funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN", TextBox21.Text.Trim.Replace("'", "''") & "'AND  CODPRODUCTO = " & TextBox9.Tag & "  AND ESTADO = 0 ----", EmpCodigo) > 0 Then
                    Mensaje("Número de ESN ya se encuentra cargado en el Stock de Equipos...", WinPopup1)
                    TextBox21.Focus()
                    Exit Sub

                End If

                CargarDsn()

            Else
                Mensaje("La serie debe tener más de 10 digitos")
                TextBox21.Focus()

            End If

        End If

    End Sub
    ''' <summary>
    ''' Shared add path for Validated and pbAgregarDsn. It guards against empty input, enforces the
    ''' per-product count, rejects duplicates, then writes through MakeDataseDsn, restyles and
    ''' rebinds the grid, selects the last row and clears the box for the next serial.
    ''' </summary>
    Private Sub CargarDsn()

        If TextBox21.Text.Trim.Length = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If

        ' The filter counts only rows for the current product, compared with CantidadAux. For
        ' example, CantidadAux 3 with 3 rows refuses a fourth. The cap is skipped while editing
        ' (EstadoDetalle6 = 2) because a replace does not add a row.
        detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""

        If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 0 Then
            Mensaje("La cantidad de ESN cargada no puede superar a la Cantidad de Ajuste...", WinPopup1)
            detDsn.DefaultView.RowFilter = ""
            TextBox21.Text = ""
            TextBox21.Focus()
            Exit Sub

        End If

        ' Clearing the filter lets the grid, which shows the table's default view, display every
        ' product's rows again.
        detDsn.DefaultView.RowFilter = ""

        ' The duplicate search covers all products. RadioButton2 compares the stock code in the
        ' Tag with CodDsn, and the other mode compares the typed ESN text with the ESN column.
        If RadioButton2.Checked Then
            For i As Integer = 0 To detDsn.Rows.Count - 1

                If TextBox21.Tag = detDsn.Rows(i).Item("CodDsn") Then
                    Mensaje("ESN ya fue cargado en el detalle...", WinPopup1)
                    TextBox21.Focus()

                    Exit Sub

                End If
            Next

        Else
            For i As Integer = 0 To detDsn.Rows.Count - 1


                If TextBox21.Text = detDsn.Rows(i).Item("ESN") Then
                    Mensaje("ESN ya fue cargado en el detalle...", WinPopup1)
                    TextBox21.Focus()

                    Exit Sub

                End If
            Next

        End If

        MakeDataseDsn()

        MakeStyleDSN()

        dgDsn.DataSource = detDsn

        ' DataGridCell takes row then column, so this selects the first cell of the last row.
        Dim ubica As New DataGridCell(detDsn.Rows.Count - 1, 0)

        dgDsn.CurrentCell = ubica

        TextBox21.Text = ""
        TextBox21.Focus()

    End Sub
    ''' <summary>
    ''' The table is created on first use. In edit mode (EstadoDetalle6 = 2), row Linea_6 - 1 is
    ''' overwritten and the edit state is reset. Otherwise a row is appended with Lin = count + 1;
    ''' for example, 2 rows give a new Lin 3 at index 2. Each ESN row carries Cantidad 1, and Grabar
    ''' counts rows against the line quantity.
    ''' </summary>
    Private Sub MakeDataseDsn()
        Dim linea As Integer


        If detDsn.Rows.Count = 0 Then
            ' MakeTableDsn replaces detDsn with a new object, which is why CargarDsn rebinds dgDsn
            ' after this call.
            MakeTableDsn()

        End If

        If EstadoDetalle6 = 2 Then
            ' Edited rows keep the product saved in Panel8.Tag by CargarLineaDsn rather than the
            ' product now in TextBox9.
            detDsn.Rows(Linea_6 - 1).Item("CodProducto") = Panel8.Tag
            detDsn.Rows(Linea_6 - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(Linea_6 - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(Linea_6 - 1).Item("ESN") = TextBox21.Text
            detDsn.Rows(Linea_6 - 1).Item("Cantidad") = 1
            Linea_6 = 0
            EstadoDetalle6 = 0

        Else

            linea = detDsn.Rows.Count + 1

            Dim row As DataRow
            row = detDsn.NewRow()
            row("Lin") = linea

            detDsn.Rows.Add(row)

            detDsn.Rows(linea - 1).Item("CodProducto") = TextBox9.Tag
            detDsn.Rows(linea - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(linea - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(linea - 1).Item("ESN") = TextBox21.Text
            detDsn.Rows(linea - 1).Item("Cantidad") = 1

        End If
    End Sub

    Private Function MakeTableDsn()
        ' The table name "detEsn" must match the MappingName in MakeStyleDSN for the style to
        ' apply. Lin is numeric and all other columns are strings.
        detDsn = New DataTable("detEsn")

        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim CodDsn As New DataColumn("CodDsn", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(String))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim ESN As New DataColumn("ESN", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))

        detDsn.Columns.Add(Lin)
        detDsn.Columns.Add(CodProducto)
        detDsn.Columns.Add(CodDsn)
        detDsn.Columns.Add(Descripcion)
        detDsn.Columns.Add(ESN)
        detDsn.Columns.Add(Cantidad)

    End Function
    ''' <summary>
    ''' CodProducto and Descripcion are styled with width 0 so they stay hidden. CodDsn has no
    ''' column style, so it is not shown.
    ''' </summary>
    Private Function MakeStyleDSN()

        Dim tsd As New DataGridTableStyle
        tsd.MappingName = "detEsn"
        tsd.AlternatingBackColor = Color.LightGray
        tsd.AllowSorting = False
        Dim tc As DataGridTextBoxColumn

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Lin"
        tc.HeaderText = "Línea"
        tc.Width = 50
        tsd.GridColumnStyles.Add(tc)


        tc = New DataGridTextBoxColumn
        tc.MappingName = "CodProducto"
        tc.HeaderText = "CodProducto"
        tc.Width = 0
        tsd.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Descripcion"
        tc.HeaderText = "Descripcion"
        tc.Width = 0
        tsd.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "ESN"
        tc.HeaderText = "ESN"
        tc.Width = Me.Width - 520
        tsd.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Cantidad"
        tc.HeaderText = "Cantidad"
        tc.Width = 55
        tsd.GridColumnStyles.Add(tc)

        tsd.SelectionBackColor = Color.PaleGreen

        dgDsn.ReadOnly = True
        ' Clearing before adding lets this run on every resize without adding a second style for
        ' the same table.
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(tsd)
    End Function


    Private Sub pbAgregarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click

        CargarDsn()


    End Sub
    Private Sub pbEliminarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        EliminarESN()
    End Sub
    Private Sub EliminarESN()
        If detDsn.Rows.Count = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If
        Dim msg As frmMensaje
        Dim Linea As Integer
        If Not Linea_6 = 0 Then
            msg = New frmMensaje

            msg.lblMensaje.Text = "Desea eliminar el Detalle " & detDsn.Rows(Linea_6 - 1).Item("ESN") & " "
            msg.ShowDialog()

            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                Linea = Linea_6 - 1

                detDsn.Rows(Linea).Delete()
                EstadoDetalle6 = 0
                Linea_6 = 0

                For i As Integer = 0 To detDsn.Rows.Count - 1

                    detDsn.Rows(i).Item("Lin") = i + 1

                Next

                ' With no rows left, the grid is unbound and its styles cleared, and MakeStyleDSN
                ' then adds the style back.
                If detDsn.Rows.Count = 0 Then
                    dgDsn.TableStyles.Clear()
                    dgDsn.DataSource = Nothing
                End If

                MakeStyleDSN()

                TextBox21.Text = ""
                TextBox21.Focus()

            Else
                EstadoDetalle6 = 2
            End If
            msg.Dispose()
        End If

    End Sub

    Private Sub DeshabilitarPaneles()
        TextBox2.Enabled = False
        TextBox3.Enabled = False
        Textbox4.Enabled = False
        Fecha1.Enabled = False
        TextBox7.Enabled = False

        TextBox9.Enabled = False
        TextBox10.Enabled = False
        TxtMoneda3.Enabled = False
        TxtMoneda4.Enabled = False
        TxtMoneda6.Enabled = False

        dgDetalle.Enabled = False

        Panel2.Enabled = False
    End Sub

    ''' <summary>
    ''' Besides undoing DeshabilitarPaneles, this also enables TextBox6 and the three cmdMostrar
    ''' buttons, which DeshabilitarPaneles leaves untouched.
    ''' </summary>
    Private Sub HabilitarPaneles()
        TextBox3.Enabled = True
        Textbox4.Enabled = True
        TextBox6.Enabled = True
        Fecha1.Enabled = True

        TextBox2.Enabled = True

        TextBox7.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda6.Enabled = True

        dgDetalle.Enabled = True
        Panel2.Enabled = True
        cmdMostrarTPY.Enabled = True
        CmdMostrarESN.Enabled = True
        cmdMostrarSimcard.Enabled = True

    End Sub

    ''' <summary>
    ''' Button5 and Button4 do the same thing: re-enable the voucher controls, hide the serial panel
    ''' Panel8 and return to the product field.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        HabilitarPaneles()

        Panel8.Visible = False

        TextBox9.Focus()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        HabilitarPaneles()
        Panel8.Visible = False

        TextBox9.Focus()

    End Sub
    Private Sub dgDsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        Try
            Dim grilla As DataGrid = DirectCast(sender, DataGrid)
            Dim punto As DataGrid.HitTestInfo = grilla.HitTest(e.X, e.Y)

            ' Column 0 is Lin, so Linea_6 gets the 1-based line number that CargarLineaDsn,
            ' MakeDataseDsn and EliminarESN turn into row index Linea_6 - 1. Any exception from
            ' the hit test or lookup is swallowed.
            Linea_6 = dgDsn.Item(punto.Row, 0)
            dgDsn.Select(punto.Row)
            CargarLineaDsn()

        Catch

        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Loads the clicked row into TextBox21 and keeps its product in Panel8.Tag. EstadoDetalle6 = 2
    ''' makes the next CargarDsn replace this row instead of appending one.
    ''' </summary>
    Private Sub CargarLineaDsn()

        Panel8.Tag = detDsn.Rows(Linea_6 - 1).Item("CodProducto")

        TextBox21.Tag = detDsn.Rows(Linea_6 - 1).Item("CodDsn")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1).Item("ESN")

        TextBox21.Focus()

        EstadoDetalle6 = 2

    End Sub

    ''' <summary>
    ''' Button6 and Button3 close the SIM card panel Panel9 and re-enable the voucher controls.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        HabilitarPaneles()
        Panel9.Visible = False
        TextBox9.Focus()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        HabilitarPaneles()
        Panel9.Visible = False
        Panel9.BringToFront()
        TextBox9.Focus()

    End Sub

    Private Sub pbEliminarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
        EliminarSimCard()

    End Sub

    ''' <summary>
    ''' Same flow as EliminarESN, applied to detSimcard with Linea_7, EstadoDetalle7 and TextBox19.
    ''' </summary>
    Private Sub EliminarSimCard()
        If detSimcard.Rows.Count = 0 Then
            TextBox19.Focus()
            Exit Sub
        End If
        Dim msg As frmMensaje
        Dim Linea As Integer
        If Not Linea_7 = 0 Then
            msg = New frmMensaje

            msg.lblMensaje.Text = "Desea eliminar el Detalle " & detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") & " "
            msg.ShowDialog()

            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                Linea = Linea_7 - 1

                detSimcard.Rows(Linea).Delete()
                EstadoDetalle7 = 0
                Linea_7 = 0

                For i As Integer = 0 To detSimcard.Rows.Count - 1

                    detSimcard.Rows(i).Item("Lin") = i + 1

                Next
                If detSimcard.Rows.Count = 0 Then
                    dgSimcard.TableStyles.Clear()
                    dgSimcard.DataSource = Nothing
                End If

                MakeStyleSimcard()

                TextBox19.Text = ""
                TextBox19.Focus()
            Else
                EstadoDetalle7 = 2
            End If
            msg.Dispose()
        End If

    End Sub
    Private Function MakeTableSimcard()
        ' The name "SimCard" must match MakeStyleSimcard's MappingName. CodSimcard and NumTelefono
        ' are stored but have no column style.
        detSimcard = New DataTable("SimCard")

        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim CodSimcard As New DataColumn("CodSimcard", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(String))

        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim NUMSIMCARD As New DataColumn("NUMSIMCARD", GetType(String))

        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim NumTelefono As New DataColumn("NumTelefono", GetType(String))

        detSimcard.Columns.Add(Lin)
        detSimcard.Columns.Add(CodSimcard)
        detSimcard.Columns.Add(CodProducto)

        detSimcard.Columns.Add(Descripcion)
        detSimcard.Columns.Add(NUMSIMCARD)

        detSimcard.Columns.Add(Cantidad)

        detSimcard.Columns.Add(NumTelefono)

    End Function
    Private Function MakeTableTarjeta()
        ' The card table is named "Tarjetas". Cantidad is a String column, yet Grabar adds it into
        ' a Decimal per product, so each value must convert to a number.
        detTarjetas = New DataTable("Tarjetas")

        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim CodProducto As New DataColumn("CodProducto", GetType(String))
        Dim NumTpy As New DataColumn("NumTpy", GetType(String))

        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim CantidadTotal As New DataColumn("CantidadTotal", GetType(String))
        Dim DesdeCodigo As New DataColumn("DesdeCodigo", GetType(String))
        Dim HastaCodigo As New DataColumn("HastaCodigo", GetType(String))

        Dim CuatroPrimero As New DataColumn("CuatroPrimero", GetType(String))
        Dim CuatroUltimo As New DataColumn("CuatroUltimo", GetType(String))
        Dim Anteriores As New DataColumn("Anteriores", GetType(String))
        Dim Despues As New DataColumn("Despues", GetType(String))

        detTarjetas.Columns.Add(Lin)
        detTarjetas.Columns.Add(CodProducto)
        detTarjetas.Columns.Add(NumTpy)

        detTarjetas.Columns.Add(Cantidad)
        detTarjetas.Columns.Add(CantidadTotal)
        detTarjetas.Columns.Add(DesdeCodigo)
        detTarjetas.Columns.Add(HastaCodigo)

        detTarjetas.Columns.Add(CuatroPrimero)
        detTarjetas.Columns.Add(CuatroUltimo)
        detTarjetas.Columns.Add(Anteriores)
        detTarjetas.Columns.Add(Despues)


    End Function

    ''' <summary>
    ''' Same layout as MakeStyleDSN. The NUMSIMCARD column, titled "Número", takes the form width
    ''' minus 520, and the hidden columns have width 0.
    ''' </summary>
    Private Function MakeStyleSimcard()

        Dim tsd As New DataGridTableStyle
        tsd.MappingName = "SimCard"
        tsd.AlternatingBackColor = Color.LightGray
        tsd.AllowSorting = False
        Dim tc As DataGridTextBoxColumn

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Lin"
        tc.HeaderText = "Línea"
        tc.Width = 50
        tsd.GridColumnStyles.Add(tc)


        tc = New DataGridTextBoxColumn
        tc.MappingName = "CodProducto"
        tc.HeaderText = "CodProducto"
        tc.Width = 0
        tsd.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Descripcion"
        tc.HeaderText = "Descripcion"
        tc.Width = 0
        tsd.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "NUMSIMCARD"
        tc.HeaderText = "Número"
        tc.Width = Me.Width - 520
        tsd.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Cantidad"
        tc.HeaderText = "Cantidad"
        tc.Width = 55
        tsd.GridColumnStyles.Add(tc)

        tsd.SelectionBackColor = Color.PaleGreen

        dgSimcard.ReadOnly = True
        dgSimcard.TableStyles.Clear()
        dgSimcard.TableStyles.Add(tsd)
    End Function

End Class
