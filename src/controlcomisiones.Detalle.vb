' Partial form that loads a period header for the number typed in TextBox3, filters and routes
' keyboard input between three text boxes, and shows the table dtDetalle in the grid dgdetalle,
' where rows can be marked and deleted. MakeTableServicioTelecel builds dtDetalle and
' MakeStyleDetalle decides which of its columns the grid shows and in what order; the mouse-up
' handler depends on that order. The mouse-up handlers only act when cmdGrabar's caption is
' "&Grabar Mod.". In that mode they set CONCILIAR on a row, copy its amounts into the TxtMoneda
' boxes and store the row's 1-based position in linea. EliminarLinea reads linea to delete a row
' and then renumbers the rest.
Partial Public Class controlcomisiones
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Looks up the description record for the number in TextBox3 and binds its ANHO, MES and date
    ''' range columns to the header controls, then calls LimpiarDatabinds and CargarDetalle.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()


        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        Dim num As Double
        ' Val reads leading digits and ignores what follows, so "15abc" gives 15 and empty or
        ' non-numeric text gives 0; CLng then rounds to a whole number before the lookup.
        num = Val(TextBox3.Text)

        ' The field is replaced by the returned table, so the rows cleared above belong to the
        ' previous table, not to this one.
        dtDescripcion = ImportarExtractoCuenta.DsRecorrerDescripcion(CLng(num))

        ' Adding a binding pushes the current row's value into the control at once, which is why
        ' the header fields fill before LimpiarDatabinds runs below.
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "ANHO"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "MES"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "fechacomprobantesdesde"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "fechacomprobanteshasta"))
        LimpiarDatabinds()
        CargarDetalle()

    End Sub
    
#Region "Propiedades de la grilla"

    ''' <summary>
    ''' Accepts only characters listed in Principal.StringCadena, moves to TextBox2 on Enter, and
    ''' opens a bank search when '*' is typed into an editable box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        ' Any character not found in the allowed string becomes Key 0 and is swallowed at the end.
        ' Enter therefore only moves focus if the carriage return is itself in StringCadena.
        If InStr(Principal.StringCadena, Chr(Key)) = 0 Then
            Key = 0
        End If

        If Key = Keys.Enter Then
            TextBox2.Focus()
        End If

        ' The search result arrives through the shared Campo_clave_tablas and Campo_numero_tablas.
        ' A key of 0 means nothing was picked, so the box keeps its old Tag and Text.
        If Key = Asc("*") And TextBox1.ReadOnly = False Then

            Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
            End If
            ' Zeroing the key keeps the '*' out of the text box, whether or not a bank was chosen.
            Key = 0
        End If

        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same character filter as TextBox1_KeyPress, but Enter moves to LinkLabel1 and there is no
    ''' lookup key.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Key)) = 0 Then
            Key = 0
        End If

        If Key = Keys.Enter Then
            LinkLabel1.Focus()
        End If

        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The three KeyDown handlers form a ring: Down goes TextBox1 to TextBox2 to TextBox3 and back
    ''' to TextBox1, and Up walks the ring the other way.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox2.Focus()

                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select

    End Sub
#End Region

    ''' <summary>
    ''' Each button is a pair of overlapping controls. Moving over the first swaps in the second,
    ''' and leaving the second swaps back, so exactly one of each pair is visible.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

#Region "propiedades presentacion grilla"

    ''' <summary>
    ''' In modify mode, clicking a detail row whose generated sequence is "0" toggles its CONCILIAR
    ''' flag when its net amount is valid, redraws the selection from all flags, and loads that
    ''' row's amounts into the edit boxes.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgdetalle.MouseUp
        LimpiarDetalle()
        ' The button caption doubles as the mode flag, so changing its text elsewhere silently
        ' disables this handler.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then

            Try
                Dim myDataGrid As DataGrid
                Dim myHitInfo As DataGrid.HitTestInfo
                myDataGrid = CType(sender, DataGrid)
                myHitInfo = myDataGrid.HitTest(e.X, e.Y)

                ' select the cell at the click location
                dgdetalle.Select(myHitInfo.Row)
                Dim fila As DataRow = CType(CType(dgdetalle.BindingContext(dgdetalle.DataSource, dgdetalle.DataMember), CurrencyManager).List(myHitInfo.Row), DataRowView).Row

                ' The four working amounts are reset so that values from a previous click never
                ' leak into this comparison.
                des = 0
                fac = 0
                ret = 0
                apa = 0
                ' Grid column 2 is codsecuencia under the table style built in MakeStyleDetalle.
                ' Only rows whose sequence is still "0" can be changed, so moving that column
                ' breaks this test.
                If dgdetalle(myHitInfo.Row, 2) = "0" Then
                    ' fila is the dtDetalle row shown on the clicked grid row, so a sorted grid
                    ' still reads and toggles the line the user sees.
                    fac = fila("facsistema")
                    des = fila("dessistema")
                    ret = fila("retsistema")
                    apa = fila("apagar")
                    ' The net is facsistema - descuento - retención, and it must be above zero and
                    ' no more than apagar. Example: 1000 - 100 - 50 = 850, so the row toggles only
                    ' if apagar is at least 850. These columns hold strings, so a non-numeric
                    ' value fails on conversion and the Catch below reports it.
                    If ((fac - des) - ret) <= apa Then
                        If (((fac - des) - ret) > 0) Then
                            If fila("CONCILIAR") = False Then
                                fila("CONCILIAR") = True

                            Else
                                fila("CONCILIAR") = False
                            End If
                        Else
                            Mensajes("NO PUEDE AUTORIZAR... NETO A PAGAR ES IGUAL A 0 (cero)!!!")
                        End If
                    Else
                        Mensajes("NO PUEDE AUTORIZAR... NETO A PAGAR DEBE SER MENOR O IGUAL!!!")
                    End If
                    ' The selection is rebuilt from the table, so every row with CONCILIAR True
                    ' stays highlighted after each click, including rows marked earlier. Grid row
                    ' i is paired with table row i.
                    For i = 0 To dtDetalle.Rows.Count - 1
                        If dtDetalle.Rows(i)("CONCILIAR") = True Then
                            dgdetalle.Select(i)


                        Else
                            dgdetalle.UnSelect(i)

                        End If
                    Next
                    ' linea is the 1-based line of fila in dtDetalle; EliminarLinea subtracts 1
                    ' before deleting.
                    linea = dtDetalle.Rows.IndexOf(fila) + 1
                    ' Rows are loaded into the edit boxes even when the toggle was refused by one
                    ' of the messages above. EliminarLinea sets estadoDetalle back to 0.
                    estadoDetalle = 2
                    TxtMoneda1.Text = fila("facant")
                    TxtMoneda2.Text = fila("descant")
                    TxtMoneda3.Text = fila("saldoant")
                    TxtMoneda4.Text = fila("comision")
                    TxtMoneda5.Text = fila("factura")
                    TxtMoneda6.Text = fila("descuento")
                    TxtMoneda7.Text = fila("pago")
                    TxtMoneda8.Text = fila("retencion")
                    ' The loop above may have unselected the clicked row if its flag is now False,
                    ' so it is selected again to show which row the boxes hold.
                    dgdetalle.Select(myHitInfo.Row)
                    TxtMoneda1.Focus()
                Else
                    Mensajes("NO PUEDE MODIFICAR... YA FUE GENERADO SEGUN SECUENCIA !!!")
                End If


            Catch ex As Exception
                ' Any exception in this block, for example a conversion failure on a non-numeric
                ' amount, is shown with its full text and leaves the row as it was.
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' In modify mode, clicking a row in DgDetalle2 takes that row's column 2 value and selects the
    ''' dtDetalle row whose Comprobante matches it after trimming.
    ''' </summary>
    Private Sub dgDetalle2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgDetalle2.MouseUp


        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Dim numero As String

            Try
                Dim myDataGrid As DataGrid
                Dim myHitInfo As DataGrid.HitTestInfo
                myDataGrid = CType(sender, DataGrid)
                myHitInfo = myDataGrid.HitTest(e.X, e.Y)
                ' select the cell at the click location
                numero = DgDetalle2(myHitInfo.Row, 2)
                DgDetalle2.Select(myHitInfo.Row)
                ' The loop counts from 1 so that i is already the 1-based line stored in linea.
                ' Exit Sub stops at the first match, so duplicate comprobantes always resolve to
                ' the earliest row. If nothing matches, linea keeps its previous value.
                For i = 1 To dtDetalle.Rows.Count
                    If LTrim((numero.Trim)) = LTrim(dtDetalle.Rows(i - 1)("Comprobante")).Trim Then
                        dgdetalle.Select(i - 1)
                        linea = i
                        Exit Sub

                    End If
                Next

            Catch ex As Exception
                ' As in the detail grid handler, failures here are shown to the user.
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

#End Region

#Region "Tratamiento del detalle"
    ''' <summary>
    ''' Creates a new, empty dtDetalle and replaces the field. A grid still bound to the old table
    ''' keeps showing it until its DataSource is set again.
    ''' </summary>
    Private Sub MakeTableServicioTelecel()
        dtDetalle = New DataTable("dtDetalle")
        ' Only Lin and CONCILIAR have real types; every amount column is text and is converted to
        ' a number where it is read.
        Dim colLinea As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim colFecha As DataColumn = New DataColumn("CONCILIAR", GetType(System.Boolean))
        Dim codsecuencia As DataColumn = New DataColumn("codsecuencia", GetType(System.String))
        Dim codoperacion As DataColumn = New DataColumn("Codoperacion", GetType(System.String))
        Dim supcod As DataColumn = New DataColumn("supcod", GetType(System.String))
        Dim supervisor As DataColumn = New DataColumn("supervisor", GetType(System.String))
        Dim agecod As DataColumn = New DataColumn("agecod", GetType(System.String))
        Dim cedula As DataColumn = New DataColumn("cedula", GetType(System.String))
        Dim interb As DataColumn = New DataColumn("interb", GetType(System.String))
        Dim telefono As DataColumn = New DataColumn("telefono", GetType(System.String))
        Dim agente As DataColumn = New DataColumn("agente", GetType(System.String))
        Dim nombre As DataColumn = New DataColumn("nombre", GetType(System.String))
        Dim nombres As DataColumn = New DataColumn("nombres", GetType(System.String))
        Dim nombreb As DataColumn = New DataColumn("nombreb", GetType(System.String))
        Dim facant As DataColumn = New DataColumn("facant", GetType(System.String))
        Dim descant As DataColumn = New DataColumn("descant", GetType(System.String))
        Dim saldoant As DataColumn = New DataColumn("saldoant", GetType(System.String))
        Dim comision As DataColumn = New DataColumn("comision", GetType(System.String))
        Dim factura As DataColumn = New DataColumn("factura", GetType(System.String))
        Dim facsistema As DataColumn = New DataColumn("facsistema", GetType(System.String))
        Dim descuento As DataColumn = New DataColumn("descuento", GetType(System.String))
        Dim dessistema As DataColumn = New DataColumn("dessistema", GetType(System.String))
        Dim pago As DataColumn = New DataColumn("pago", GetType(System.String))
        Dim pagoban As DataColumn = New DataColumn("pagoban", GetType(System.String))
        Dim pagoche As DataColumn = New DataColumn("pagoche", GetType(System.String))
        Dim pagoefe As DataColumn = New DataColumn("pagoefe", GetType(System.String))
        Dim tcash As DataColumn = New DataColumn("tcash", GetType(System.String))
        Dim deposito As DataColumn = New DataColumn("deposito", GetType(System.String))
        Dim retencion As DataColumn = New DataColumn("retencion", GetType(System.String))
        Dim retsistema As DataColumn = New DataColumn("retsistema", GetType(System.String))
        Dim apagar As DataColumn = New DataColumn("apagar", GetType(System.String))
        Dim arecuperar As DataColumn = New DataColumn("arecuperar", GetType(System.String))
        Dim nopag As DataColumn = New DataColumn("nopag", GetType(System.String))
        Dim anho As DataColumn = New DataColumn("anho", GetType(System.String))
        Dim mes As DataColumn = New DataColumn("mes", GetType(System.String))
        Dim activo As DataColumn = New DataColumn("activo", GetType(System.String))
        Dim nroremision As DataColumn = New DataColumn("nroremision", GetType(System.String))
        dtDetalle.Columns.Add(colLinea)
        dtDetalle.Columns.Add(colFecha)
        dtDetalle.Columns.Add(codsecuencia)
        dtDetalle.Columns.Add(codoperacion)
        dtDetalle.Columns.Add(supcod)
        dtDetalle.Columns.Add(supervisor)
        dtDetalle.Columns.Add(agecod)
        dtDetalle.Columns.Add(cedula)
        dtDetalle.Columns.Add(interb)
        dtDetalle.Columns.Add(telefono)
        dtDetalle.Columns.Add(agente)
        dtDetalle.Columns.Add(nombre)
        dtDetalle.Columns.Add(nombres)
        dtDetalle.Columns.Add(nombreb)
        dtDetalle.Columns.Add(facant)
        dtDetalle.Columns.Add(descant)
        dtDetalle.Columns.Add(saldoant)
        dtDetalle.Columns.Add(comision)
        dtDetalle.Columns.Add(factura)
        dtDetalle.Columns.Add(descuento)
        dtDetalle.Columns.Add(pago)
        dtDetalle.Columns.Add(pagoban)
        dtDetalle.Columns.Add(pagoche)
        dtDetalle.Columns.Add(pagoefe)
        dtDetalle.Columns.Add(tcash)
        dtDetalle.Columns.Add(deposito)
        dtDetalle.Columns.Add(retencion)
        dtDetalle.Columns.Add(apagar)
        dtDetalle.Columns.Add(arecuperar)
        dtDetalle.Columns.Add(nopag)
        dtDetalle.Columns.Add(anho)
        dtDetalle.Columns.Add(mes)
        dtDetalle.Columns.Add(activo)
        dtDetalle.Columns.Add(nroremision)
        ' facsistema, dessistema and retsistema are added last, after nroremision. Code that reads
        ' columns by name is unaffected, but positional access sees this order rather than the
        ' declaration order.
        dtDetalle.Columns.Add(facsistema)
        dtDetalle.Columns.Add(dessistema)
        dtDetalle.Columns.Add(retsistema)


    End Sub

    ''' <summary>
    ''' Builds the single table style for dgdetalle. It shows twelve dtDetalle columns in a fixed
    ''' order, and the other columns stay in the table but are not displayed.
    ''' </summary>
    Private Sub MakeStyleDetalle()
        Dim myGridTableStyle As DataGridTableStyle             ' Styles
        Dim ColumnEstado As DataGridBoolColumn
        Dim txtColTXT As DataGridTextBoxColumn
        myGridTableStyle = New DataGridTableStyle()
        ' The style applies only while this mapping name equals the table's name, which
        ' MakeTableServicioTelecel sets to "dtDetalle".
        myGridTableStyle.MappingName = "dtDetalle"
        myGridTableStyle.AlternatingBackColor = Color.Wheat
        myGridTableStyle.AllowSorting = True
        myGridTableStyle.ReadOnly = True

        'numlinea

        txtColTXT = New DataGridTextBoxColumn()
        txtColTXT.MappingName = "Lin"
        txtColTXT.HeaderText = "Linea"
        txtColTXT.Width = 40
        myGridTableStyle.GridColumnStyles.Add(txtColTXT)

        ColumnEstado = New DataGridBoolColumn()
        ColumnEstado.MappingName = "CONCILIAR"
        ColumnEstado.HeaderText = "Estado"
        ColumnEstado.Width = 30
        ColumnEstado.Alignment = HorizontalAlignment.Center
        ColumnEstado.ReadOnly = True
        myGridTableStyle.GridColumnStyles.Add(ColumnEstado)

        ' This is display column 2, the position dgDetalle_MouseUp reads to decide whether a row
        ' may still be modified.
        txtColTXT = New DataGridTextBoxColumn()
        txtColTXT.MappingName = "codsecuencia"
        txtColTXT.HeaderText = "Sec.generada"
        txtColTXT.Width = 60
        txtColTXT.ReadOnly = True
        myGridTableStyle.GridColumnStyles.Add(txtColTXT)

        txtColTXT = New DataGridTextBoxColumn()
        txtColTXT.MappingName = "agecod"
        txtColTXT.HeaderText = "agecod"
        txtColTXT.Width = 80
        txtColTXT.ReadOnly = True
        myGridTableStyle.GridColumnStyles.Add(txtColTXT)

        txtColTXT = New DataGridTextBoxColumn()
        txtColTXT.MappingName = "cedula"
        txtColTXT.HeaderText = "cedula"
        txtColTXT.Width = 80
        txtColTXT.ReadOnly = True
        myGridTableStyle.GridColumnStyles.Add(txtColTXT)

        txtColTXT = New DataGridTextBoxColumn()
        txtColTXT.MappingName = "interb"
        txtColTXT.HeaderText = "interb"
        txtColTXT.Width = 80
        txtColTXT.ReadOnly = True
        myGridTableStyle.GridColumnStyles.Add(txtColTXT)

        txtColTXT = New DataGridTextBoxColumn()
        txtColTXT.MappingName = "agente"
        txtColTXT.HeaderText = "agente"
        txtColTXT.Width = 140
        txtColTXT.ReadOnly = True
        myGridTableStyle.GridColumnStyles.Add(txtColTXT)

        txtColTXT = New DataGridTextBoxColumn()
        txtColTXT.MappingName = "factura"
        txtColTXT.HeaderText = "factura"
        txtColTXT.Width = 100
        txtColTXT.ReadOnly = True
        myGridTableStyle.GridColumnStyles.Add(txtColTXT)

        txtColTXT = New DataGridTextBoxColumn()
        txtColTXT.MappingName = "facSistema"
        txtColTXT.HeaderText = "facSistema"
        txtColTXT.Width = 100
        txtColTXT.ReadOnly = True
        myGridTableStyle.GridColumnStyles.Add(txtColTXT)

        txtColTXT = New DataGridTextBoxColumn()
        txtColTXT.MappingName = "descuento"
        txtColTXT.HeaderText = "descuento"
        txtColTXT.Width = 100
        txtColTXT.ReadOnly = True
        myGridTableStyle.GridColumnStyles.Add(txtColTXT)

        txtColTXT = New DataGridTextBoxColumn()
        txtColTXT.MappingName = "desSistema"
        txtColTXT.HeaderText = "desSistema"
        txtColTXT.Width = 100
        txtColTXT.ReadOnly = True
        myGridTableStyle.GridColumnStyles.Add(txtColTXT)

        txtColTXT = New DataGridTextBoxColumn()
        txtColTXT.MappingName = "retencion"
        txtColTXT.HeaderText = "retencion"
        txtColTXT.Width = 100
        txtColTXT.ReadOnly = True
        myGridTableStyle.GridColumnStyles.Add(txtColTXT)

        txtColTXT = New DataGridTextBoxColumn()
        txtColTXT.MappingName = "retsistema"
        txtColTXT.HeaderText = "retSistema"
        txtColTXT.Width = 100
        txtColTXT.ReadOnly = True
        myGridTableStyle.GridColumnStyles.Add(txtColTXT)

        ' NO QUITAR ESTAS LINEAS NECESARIAS PARA ESTETICA
        myGridTableStyle.SelectionBackColor = Color.LightCoral
        myGridTableStyle.PreferredRowHeight = 25
        myGridTableStyle.ReadOnly = True
        dgdetalle.ReadOnly = True
        ' Styles are cleared first because the collection holds one style per mapping name, and
        ' this method runs again on every EliminarLinea.
        dgdetalle.TableStyles.Clear()
        dgdetalle.TableStyles.Add(myGridTableStyle)
        dgdetalle.AllowSorting = True

    End Sub

    ''' <summary>
    ''' After a Yes answer, deletes the table row at the 1-based position in linea and renumbers
    ''' Lin; on No it unselects the current row. Either way it then restyles and rebinds the grid.
    ''' </summary>
    Private Sub EliminarLinea()
        Dim InLinea As Integer
        Dim myDataSet As DataSet
        Dim myEx As Exception

        If linea >= 0 Then
            If MsgBox("Desea eliminar esta fila del detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Extracto Cuenta") = MsgBoxResult.Yes Then
                myDataSet = New DataSet()

                ' linea is 1-based, so 3 deletes table row 2. With no selection linea is 0, which
                ' gives index -1; the delete throws and the user is asked to select a line.
                InLinea = linea - 1
                ' Resetting linea to 0 means a second delete without a new selection ends in the
                ' "Seleccione una Linea!" message.
                linea = 0

                Try
                    dtDetalle.Rows(InLinea).Delete()

                Catch myEx

                    Mensajes("Seleccione una Linea!")


                End Try

                estadoDetalle = 0

                For InLinea = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(InLinea)("Lin") = InLinea + 1
                Next

            Else
                dgdetalle.UnSelect(dgdetalle.CurrentRowIndex)
            End If

        End If

        MakeStyleDetalle()

        ' Nothing compared with an Integer is 0, so this test means the table has at least one
        ' row. When it has rows, the grid is bound to it and the cursor moves to the last row;
        ' when empty, the grid is unbound.
        If dtDetalle.Rows.Count <> Nothing Then

            dgdetalle.DataSource = dtDetalle
            Dim lastDataGridRow As Integer = dtDetalle.Rows.Count - 1
            Dim lastDataGridCell As New DataGridCell(lastDataGridRow, 0)
            dgdetalle.CurrentCell = lastDataGridCell

        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Brings the first control of each hover pair to the front and sends the second back. It then
    ''' moves focus to TextBox2 when cmdGrabar is enabled, otherwise to cmdNuevo.
    ''' </summary>
    Public Sub AgregarNuevoDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        If cmdGrabar.Enabled = True Then
            TextBox2.Focus() ' MODIFICACIONES 
        Else
            cmdNuevo.Focus() ' CARGA DE NUEVO ITEM
        End If
    End Sub

    ''' <summary>
    ''' Calls MakeDataSetServicioTelecel on a new PlanillaServicioTelecel, rebinds dgdetalle to
    ''' dtDetalle with the cursor on the last row (or unbinds it when the table is empty), then
    ''' resets the buttons and focus.
    ''' </summary>
    Public Sub AgregarDetalle()
        Dim MyPlanilla As PlanillaServicioTelecel

        MyPlanilla = New PlanillaServicioTelecel()

        MyPlanilla.MakeDataSetServicioTelecel()


        ' As in EliminarLinea, comparing with Nothing means comparing with 0, so an empty table
        ' leaves the grid unbound and without styles.
        If dtDetalle.Rows.Count <> Nothing Then

            dgdetalle.DataSource = dtDetalle
            Dim lastDataGridRow As Integer = dtDetalle.Rows.Count - 1

            Dim lastDataGridCell As New DataGridCell(lastDataGridRow, 0)
            dgdetalle.CurrentCell = lastDataGridCell

        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If
        AgregarNuevoDetalle()
    End Sub
#End Region

End Class
