' Handles the ESN (serial) capture panel of the sale-editing form and the validation of the card
' range and branch fields of the sale line. Each ESN entered is added to detDsn, which is shown in
' dgEsn and can be reloaded for editing or deleted. When the panel is accepted, the ESN rows are
' counted per product code. Each product and its count are then pushed back into the main detail
' fields by calling their Validated and GotFocus handlers in the same order a user would tab
' through them. The shared state lives in form-level fields such as CantidadAux, Linea_6 and the
' EstadoDetalle flags.
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Data.SqlClient
Imports SentVentas.Ventas
Imports System.Data
Imports BD.Datos


Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    'variables generadas

#Region "ESN"
    Private Sub AgregarEsn()
        ' A blank ESN is ignored, so detDsn and the grid only change when something was typed.
        If TextBox34.Text.Trim.Length = 0 Then Exit Sub
        TextBox21.Text = TextBox34.Text
        TextBox21.Tag = TextBox34.Tag

        ' The product is resolved from the equipment stock record of the entered ESN. Its barcode
        ' and description then come from PRODUCTOS through that product code.
        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "EQUIPOSSTOCK", "CODEQUIPO =  " & CLng(Val(TextBox21.Tag)) & "----", "", EmpCodigo)
        TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)

        ' An empty quantity defaults to 1 so CantidadAux always gets a value before CargarDsn
        ' runs.
        If TxtMoneda34.Text = "" Then TxtMoneda34.Text = 1

        VerificarCodProducto()
        CantidadAux = TxtMoneda34.Text
        ' EstadoDetalle6 = 0 marks an insert. CargarLineaEsn sets it to 2 when an existing row is
        ' being edited.
        EstadoDetalle6 = 0
        CargarDsn()
        dgEsn.DataSource = detDsn
        TextBox34.Text = ""
        TextBox37.Text = ""
        ' The table style is rebuilt after rebinding so the grid keeps its column layout.
        MakeStyleESN()
        TextBox34.Focus()
    End Sub
    Private Function MakeStyleESN()
        Dim boton As Color

        'tabla
        Dim TableStyle As New DataGridTableStyle
        ' A DataGrid applies a table style only when MappingName matches the bound table's name,
        ' so this must stay equal to detDsn's TableName.
        TableStyle.MappingName = "detDsn"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False

        'TextBox  de la columna 1
        Dim ColTextBox1 As New DataGridTextBoxColumn
        ColTextBox1.MappingName = "Lin"
        ColTextBox1.HeaderText = "Línea"
        ColTextBox1.Width = 35
        TableStyle.GridColumnStyles.Add(ColTextBox1)

        Dim ColTextBox2 As New DataGridTextBoxColumn
        ColTextBox2.MappingName = "CodProducto"
        ColTextBox2.HeaderText = "CodProducto"
        ' Zero width keeps the column in the style but hidden. CargarCantidadesProducto still
        ' filters on CodProducto.
        ColTextBox2.Width = 0
        TableStyle.GridColumnStyles.Add(ColTextBox2)

        Dim ColTextBox3 As New DataGridTextBoxColumn
        ColTextBox3.MappingName = "Descripcion"
        ColTextBox3.HeaderText = "Descripcion"
        ColTextBox3.Width = 0
        TableStyle.GridColumnStyles.Add(ColTextBox3)

        Dim ColTextBox0 As New DataGridTextBoxColumn
        ColTextBox0.MappingName = "ESN"
        ColTextBox0.HeaderText = "ESN"
        ' The ESN column takes the width left over on the form. For example, a 1000-pixel form
        ' gives 470 pixels.
        ColTextBox0.Width = Me.Width - 530
        TableStyle.GridColumnStyles.Add(ColTextBox0)

        Dim ColTextBox22 As New DataGridTextBoxColumn
        ColTextBox22.MappingName = "Cantidad"
        ColTextBox22.HeaderText = "Cantidad"
        ColTextBox22.Width = 0
        TableStyle.GridColumnStyles.Add(ColTextBox22)

        TableStyle.SelectionBackColor = System.Drawing.Color.PaleGreen

        dgEsn.ReadOnly = True
        dgEsn.TableStyles.Clear()
        dgEsn.TableStyles.Add(TableStyle)

    End Function
    Private Sub cmdaceptaresn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdaceptaresn.Click
        Panel10.Visible = False
        MostrarPanel = False
        ' The counts are pushed into the sale detail before focus returns to the product field.
        CargarCantidadesProducto()
        TextBox9.Focus()
    End Sub
    Private Sub CargarCantidadesProducto()
        Dim sender As Object
        Dim e As System.EventArgs
        ' The quantity per product is the number of ESN rows for that code, not a sum of the
        ' Cantidad column. For example, codes {5, 8} with three and one rows give "3" and "1".
        For Each i As String In VectorProductoCodigo
            detDsn.DefaultView.RowFilter = "CodProducto = " & Val(i) & ""
            Dim Cantidad As String = detDsn.DefaultView.Count
            VectorProductoCantidad.Add(Cantidad)
            ' The filter is cleared on each pass so the next count, and the grid, see every row.
            detDsn.DefaultView.RowFilter = ""
        Next

        ' VectorProductoCodigo, VectorProductoBarra and VectorProductoCantidad are read by the
        ' same index, so they must stay aligned.
        For i As Long = 0 To VectorProductoCodigo.Count - 1
            TextBox9.Tag = VectorProductoCodigo(i)
            TextBox9.Text = VectorProductoBarra(i)
            ' The handlers run in field order with sender and e left as Nothing. This replays the
            ' product, quantity, branch and price validation before the line is added through
            ' txtFocus_GotFocus.
            TextBox9_Validated(sender, e)
            TxtMoneda3.Text = VectorProductoCantidad(i)
            TextBox36_Validated(sender, e)
            TextBox35_Validated(sender, e)
            TxtMoneda3_Validated(sender, e)
            txtmoneda4_Validated(sender, e)
            YaMostroPrimerPanel = True
            txtFocus.Text = "linea"
            txtFocus_GotFocus(sender, e)
            txtFocus.Text = "agregarNuevoDetalle()"
            txtFocus_GotFocus(sender, e)
        Next
    End Sub
    Private Sub dgEsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgEsn.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim dghti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' Column 0 is the Lin value, which CargarLineaEsn treats as a 1-based row number. Any
            ' exception in this block is discarded.
            Linea_6 = dgEsn.Item(dghti.Row, 0)
            dgEsn.Select(dghti.Row)
            CargarLineaEsn()
        Catch
        Finally
        End Try
    End Sub
    Private Sub CargarLineaEsn()

        ' The row index is Linea_6 - 1, so Lin 3 reads Rows(2). This assumes the Lin values run
        ' 1..n in row order.
        Panel8.Tag = detDsn.Rows(Linea_6 - 1).Item("CodProducto")
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1).Item("CodDsn")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1).Item("ESN")

        Panel8.Tag = detDsn.Rows(Linea_6 - 1).Item("CodProducto")
        ' The ESN is loaded into the input box with its CodDsn in the Tag, so the next action
        ' works on this existing row.
        TextBox34.Tag = detDsn.Rows(Linea_6 - 1).Item("CodDsn")
        TextBox34.Text = detDsn.Rows(Linea_6 - 1).Item("ESN")
        TextBox34.Focus()

        EstadoDetalle6 = 2
    End Sub
    Private Sub pbEliminarEsn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbEliminarEsn.Click
        EliminarESN()
        TextBox34.Text = ""
        TxtMoneda34.Text = ""
        TextBox34.Focus()
    End Sub
    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.VisibleChanged
        ' Each panel rebuilds its grid style every time its visibility changes, whether it opens
        ' or closes.
        MakeStyleTarjetas()
        Refresh()
    End Sub
    Private Sub Panel8_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel8.VisibleChanged
        MakeStyleDSN()
        Refresh()
    End Sub
    Private Sub Panel9_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel9.VisibleChanged
        MakeStyleSimcard()
        Refresh()
    End Sub
    Private Sub Panel10_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel10.VisibleChanged
        ' Focus goes to the quantity field when the ESN panel is shown or hidden.
        TxtMoneda34.Focus()
        MakeStyleESN()
        Refresh()
    End Sub
    Private Sub cmdGrabar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdGrabar.MouseDown
        ' Only a right click opens the administrator dialog. Level 1 enables CondicionGrabar, any
        ' other level disables it, and a left click leaves it unchanged.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim objeto As New AccesoAdministrador()
            objeto.ShowDialog()
            ValorDevuelto = objeto.NivelDevuelto
            objeto.Dispose()
            If ValorDevuelto = 1 Then
                CondicionGrabar = True
            Else
                CondicionGrabar = False
            End If
        End If

    End Sub
#End Region

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim contA As Long
        Dim ContB As Long
        Dim SumaA As Decimal = 0

        If TextBox5.Text.Trim.Length > 0 Then
            If IsNumeric(TextBox5.Text.Trim) Then
                ' The card quantities already entered for the current product are summed to find
                ' how many of CantidadAux remain.
                detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                For contA = 0 To detTarjeta.DefaultView.Count - 1
                    SumaA = SumaA + detTarjeta.DefaultView.Item(contA)("Cantidad")
                Next
                detTarjeta.DefaultView.RowFilter = ""
                ' If the sum has already reached CantidadAux, no range is left to assign.
                If CantidadAux <= SumaA Then
                    Mensajes("La cantidad no puede sobrepasar el Total de Ventas..")
                    TextBox5.Text = ""
                    TextBox20.Text = ""
                    TextBox5.Focus()
                    Exit Sub
                End If
                If EstadoDetalle3 = 0 Then
                    ' For a new line, the end of the consecutive range is the start plus the
                    ' remaining count minus one. For example, start "0050", CantidadAux 10 and sum
                    ' 4 give 50 + 5 = 55.
                    TextBox20.Text = Val(TextBox5.Text) + Convert.ToDouble(CantidadAux - 1 - SumaA)
                    If TextBox20.Text.Trim.Length <> TextBox5.Text.Trim.Length Then
                        ' The end is left-padded with zeros to the start's length, so 55 becomes
                        ' "0055". When the end is not shorter than the start, the loop runs zero
                        ' times.
                        For ContB = 1 To TextBox5.Text.Trim.Length - TextBox20.Text.Trim.Length
                            TextBox20.Text = "0" & TextBox20.Text
                        Next
                    End If
                Else
                    TextBox20.Text = ""
                End If
            End If
        End If
    End Sub

    Private Sub TextBox35_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.Validated
        Dim IvaLinea As Decimal
        Dim Cantidad As Decimal
        If TextBox35.Text.Trim.Length = 0 Then
            ' An empty branch takes the branch held in TextBox17 and nothing more is recalculated.
            TextBox35.Tag = TextBox17.Tag
            TextBox35.Text = TextBox17.Text
        Else
            TextBox35.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox35.Text, EmpCodigo)
            If TextBox35.Tag = 0 Then
                Mensajes("Código no Existe..")
                TextBox35.Text = ""
                TextBox35.Focus()
                Exit Sub
            End If
            ' Pricing, stock and totals are only recalculated when the chosen branch differs from
            ' the TextBox17 branch.
            If TextBox35.Tag <> TextBox17.Tag Then
                TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, TextBox35.Tag, TextBox36.Tag)


                ' With no branch price, MODIFICAPRECIO 0 and RetornarPrioridad 0, the suggestion
                ' is retried with branch 0.
                If MODIFICAPRECIO = 0 And TxtMoneda4.Text = 0 And RetornarPrioridad = 0 Then
                    TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, 0, TextBox36.Tag)
                    If TxtMoneda4.Text = 0 Then
                        Mensajes("Atención...El Producto no tiene un Precio Cargado...")
                    End If
                End If
                PrecioSinIva = TxtMoneda4.Text
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                precioventalista = TxtMoneda4.Text
                If CALCIVA = 0 Then
                    IvaLinea = TxtMoneda19.Text
                Else
                    IvaLinea = TxtMoneda22.Text
                End If
                If IvaLinea = 0 Then IvaLinea = 1


                If ClienteExento <> 1 Then
                    TxtMoneda4.Text = precioventalista
                Else
                    ' For an exempt client the list price is divided by TxtMoneda20. A zero
                    ' divisor is replaced by 1, and 200 with a divisor of 2 gives 100.
                    If CDec(TxtMoneda20.Text) = 0 Then TxtMoneda20.Text = 1
                    TxtMoneda4.Text = precioventalista / CDec(TxtMoneda20.Text)
                End If
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                precioventalista = TxtMoneda4.Text

                ' Stock is checked only for products flagged CONTROLASTOCK. STOCKNEGATIVO = 0
                ' turns a missing row, a zero quantity or a requested quantity above stock into a
                ' rejection that clears the detail.
                If funcion.Validar_Tabla("CONTROLASTOCK", "PRODUCTOS", "CODPRODUCTO", CStr(Val(TextBox9.Tag)), EmpCodigo) Then
                    dr = sentVentas.Producto_Sucursal(CLng(TextBox9.Tag), CLng(TextBox35.Tag))

                    If Not dr.HasRows And STOCKNEGATIVO = 0 Then
                        Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                        Me.limpiarDetalle()
                        Me.TextBox9.Focus()
                    Else

                        While dr.Read()

                            Cantidad = dr.Item("CANTIDAD")


                            If Cantidad = 0 And STOCKNEGATIVO = 0 Then
                                Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                                Me.limpiarDetalle()
                                Me.TextBox9.Focus()
                            Else

                                If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
                                If TxtMoneda3.Text > Convert.ToDouble(Cantidad) And STOCKNEGATIVO = 0 Then
                                    Mensajes("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                    Me.limpiarDetalle()
                                    Me.TextBox9.Focus()

                                End If
                            End If

                        End While
                    End If
                    ' The reader is closed whether or not any rows were read.
                    dr.Close()
                End If
                If cmdGrabar.Enabled And TxtMoneda3.Text <> "" Then
                    Dim CantidadVentaProducto As Decimal
                    Dim PrecioVentaProducto As Decimal
                    CantidadVentaProducto = TxtMoneda3.Text
                    PrecioVentaProducto = TxtMoneda4.Text

                    ' MODIFICAPRECIO = 2 forbids a price below the suggested list price and puts
                    ' the list price back in the field.
                    If MODIFICAPRECIO = 2 Then
                        If PrecioVentaProducto < precioventalista Then
                            Mensajes("No puede ingresar precio menor al precio de lista sugerido")
                            TxtMoneda4.TextoSQL(precioventalista)
                            TxtMoneda4.Focus()
                        End If
                    End If


                    If ClienteExento <> 1 Then
                        ' A non-exempt line totals quantity times price into TxtMoneda5 when
                        ' TxtMoneda19 is zero, otherwise into TxtMoneda6. For example, 3 × 100
                        ' gives 300.
                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoSQL(CantidadVentaProducto * PrecioVentaProducto)
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(CantidadVentaProducto * PrecioVentaProducto)
                        End If
                    Else
                        ' Exempt clients always total into TxtMoneda5.
                        TxtMoneda5.TextoSQL(CantidadVentaProducto * PrecioVentaProducto)
                        TxtMoneda6.Text = 0
                    End If

                End If
            End If
        End If
    End Sub

End Class
