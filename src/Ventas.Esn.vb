Imports System
Imports System.Drawing
Imports System.Data
Imports System.Windows.Forms
Imports System.Drawing.Image
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Stock.BD
Imports System.Drawing.Drawing2D


Partial Public Class Ventas : Inherits System.Windows.Forms.Form
#Region "Detalle con Descripcion"
    ''' <summary>
    ''' Handles the ESN, card and simcard detail panels of the sales form, and recalculates price
    ''' and line totals when the branch or price list changes. AgregarEsn copies the typed ESN,
    ''' resolves its product, hands off to CargarDsn, and rebinds dgEsn to detDsn. Accepting the ESN
    ''' panel counts the ESN rows for each code in VectorProductoCodigo, then replays the product,
    ''' list, branch, quantity and price Validated handlers so that one detail line is added per
    ''' product. Grid-row indexes (Linea_6, Linea_7), EstadoDetalle flags, CantidadAux and
    ''' precioventalista are form-level state shared with the rest of Ventas.
    ''' </summary>
    Private Sub AgregarEsn()
        If TextBox34.Text.Trim.Length = 0 Then
            Exit Sub
        End If

        TextBox21.Text = TextBox34.Text
        TextBox21.Tag = TextBox34.Tag
        ' Resolves the product owning this equipment from EQUIPOSSTOCK, then reads that product's
        ' barcode and description from PRODUCTOS by the same code.
        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "EQUIPOSSTOCK", "CODEQUIPO =  " & TextBox21.Tag & "----", "", EmpCodigo)
        TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)


        ' An empty quantity defaults to 1 before it is copied into CantidadAux, which
        ' TextBox5_Validated later uses as the ceiling for card quantities.
        If TxtMoneda34.Text = "" Then
            TxtMoneda34.Text = 1
        End If
        VerificarCodProducto()
        CantidadAux = TxtMoneda34.Text
        ' Resets the state to 0 before CargarDsn runs; CargarLineaEsn sets it to 2 when an
        ' existing grid row is picked.
        EstadoDetalle6 = 0
        CargarDsn()
        dgEsn.DataSource = detDsn
        TextBox34.Text = ""
        TextBox37.Text = ""
        MakeStyleESN()
        TextBox34.Focus()
    End Sub
    ''' <summary>
    ''' The style applies only when the bound table is named detEsn. Only Lin and ESN are visible;
    ''' the other columns get width 0 but stay bound. Table styles are cleared before adding, so
    ''' repeated calls from AgregarEsn and Panel10_VisibleChanged never stack styles.
    ''' </summary>
    Private Function MakeStyleESN()
        Dim ts As New DataGridTableStyle
        Dim cs As DataGridTextBoxColumn
        ts.MappingName = "detEsn"
        ts.AlternatingBackColor = Drawing.Color.LightGray
        ts.AllowSorting = False

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Lin"
        cs.HeaderText = "Línea"
        cs.Width = 35
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "CodProducto"
        cs.HeaderText = "CodProducto"
        cs.Width = 0
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Descripcion"
        cs.HeaderText = "Descripcion"
        cs.Width = 0
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "ESN"
        cs.HeaderText = "ESN"
        ' ESN fills the remaining width, e.g. a 900-pixel form gives 900 - 530 = 370 pixels.
        cs.Width = Me.Width - 530
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Cantidad"
        cs.HeaderText = "Cantidad"
        cs.Width = 0
        ts.GridColumnStyles.Add(cs)

        ts.SelectionBackColor = Color.PaleGreen
        dgEsn.ReadOnly = True
        dgEsn.TableStyles.Clear()
        dgEsn.TableStyles.Add(ts)


    End Function
    Private Sub cmdaceptaresn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdaceptaresn.Click
        Panel10.Visible = False
        MostrarPanel = False
        CargarCantidadesProducto()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Runs in two passes: first it counts ESN rows per product, then it drives the normal
    ''' detail-entry handlers once per product with that count as the quantity.
    ''' </summary>
    Private Sub CargarCantidadesProducto()
        Dim i As Long
        Dim Codigo As String
        Dim Cantidad As String

        ' Each count is appended, and the second loop reads it by the same index, so the two
        ' vectors line up only when VectorProductoCantidad starts empty. Example: codes {15, 22}
        ' with three ESN rows for 15 and one for 22 append 3 and then 1.
        For Each Codigo In VectorProductoCodigo
            ' Val turns a non-numeric code into 0. The filter is cleared after each count, so the
            ' view is left unfiltered.
            detDsn.DefaultView.RowFilter = "CodProducto = " & Val(Codigo) & ""
            Cantidad = detDsn.DefaultView.Count
            VectorProductoCantidad.Add(Cantidad)
            detDsn.DefaultView.RowFilter = ""
        Next

        ' The handlers are called in the order a user would fill the fields: product, price list,
        ' branch, quantity, then price. That order lets each handler see the values set by the
        ' previous ones.
        For i = 0 To VectorProductoCodigo.Count - 1
            TextBox9.Tag = VectorProductoCodigo(i)
            TextBox9.Text = VectorProductoBarra(i)
            TextBox9_Validated(Nothing, Nothing)
            TxtMoneda3.Text = VectorProductoCantidad(i)
            TextBox36_Validated(Nothing, Nothing)
            TextBox35_Validated(Nothing, Nothing)
            TxtMoneda3_Validated(Nothing, Nothing)
            txtmoneda4_Validated(Nothing, Nothing)
            YaMostroPrimerPanel = True
            ' txtFocus_GotFocus reads txtFocus.Text as a command, so setting the text and then
            ' raising the event runs "linea" first and then the add-detail step.
            txtFocus.Text = "linea"
            txtFocus_GotFocus(Nothing, Nothing)
            txtFocus.Text = "agregarNuevoDetalle()"
            txtFocus_GotFocus(Nothing, Nothing)
        Next

    End Sub
    ''' <summary>
    ''' Column 0 holds Lin, the 1-based line number, so Linea_6 is one more than the row index. A
    ''' click outside any row gives an invalid row, and the resulting exception is swallowed by the
    ''' empty Catch.
    ''' </summary>
    Private Sub dgEsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgEsn.MouseUp
        Try

            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
            Linea_6 = dgEsn.Item(hti.Row, 0)

            dgEsn.Select(hti.Row)
            CargarLineaEsn()
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Assumes Lin equals row position + 1, which EliminarSimCard keeps for its own table by
    ''' renumbering. The ESN and its code are loaded into both the edit box and TextBox21, and state
    ''' 2 marks the line as being edited.
    ''' </summary>
    Private Sub CargarLineaEsn()
        Panel8.Tag = detDsn.Rows(Linea_6 - 1)("CodProducto")
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1)("CodDsn")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1)("ESN")
        Panel8.Tag = detDsn.Rows(Linea_6 - 1)("CodProducto")
        TextBox34.Tag = detDsn.Rows(Linea_6 - 1)("CodDsn")
        TextBox34.Text = detDsn.Rows(Linea_6 - 1)("ESN")
        TextBox34.Focus()
        EstadoDetalle6 = 2
    End Sub
    Private Sub pbEliminarEsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarEsn.Click
        EliminarESN()
        TextBox34.Text = ""
        TxtMoneda34.Text = ""
        TextBox34.Focus()
    End Sub

    ''' <summary>
    ''' Each panel rebuilds its grid style whenever it is shown or hidden, because the styles are
    ''' cleared elsewhere when a table becomes empty.
    ''' </summary>
    Private Sub Panel4_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel4.VisibleChanged
        MakeStyleTarjetas()
        Me.Refresh()
    End Sub

    Private Sub Panel8_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel8.VisibleChanged
        MakeStyleDSN()
        Me.Refresh()
    End Sub

    Private Sub Panel9_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel9.VisibleChanged
        MakeStyleSimcard()
        Me.Refresh()
    End Sub

    Private Sub Panel10_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel10.VisibleChanged
        TxtMoneda34.Focus()
        MakeStyleESN()
        Me.Refresh()
    End Sub
#End Region
    ''' <summary>
    ''' Only a right click does anything here. It asks for administrator access, and level 1 sets
    ''' CondicionGrabar to True. Any other returned level, including a cancelled dialog, sets it to
    ''' False.
    ''' </summary>
    Private Sub cmdGrabar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdGrabar.MouseDown

        If e.Button = MouseButtons.Right Then
            Dim frm As New AccesoAdministrador
            frm.ShowDialog()
            ValorDevuelto = frm.NivelDevuelto
            frm.Dispose()

            If ValorDevuelto = 1 Then
                CondicionGrabar = True
            Else
                CondicionGrabar = False
            End If

        End If

    End Sub
#Region "Detalle simcard"
    ''' <summary>
    ''' Computes the end of a card number range from its start, using the cards not yet assigned to
    ''' the current product.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim Total As Decimal = 0
        Dim i, j As Long

        If TextBox5.Text.Trim.Length > 0 Then

            If IsNumeric(TextBox5.Text.Trim) = True Then
                ' Total sums Cantidad over the detTarjeta rows of the current product. The filter
                ' is removed right after the sum so other code sees every row.
                detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                For i = 0 To detTarjeta.DefaultView.Count - 1
                    Total = Total + detTarjeta.DefaultView(i).Item("Cantidad")
                Next

                detTarjeta.DefaultView.RowFilter = ""
                ' Rejects entry once the rows already recorded reach the sold quantity. Example:
                ' CantidadAux 10 with Total 10 is rejected.
                If CantidadAux <= Total Then
                    Mensajes("La cantidad no puede sobrepasar el Total de Ventas..")
                    TextBox5.Text = ""
                    TextBox20.Text = ""
                    TextBox5.Focus()
                    Exit Sub
                End If

                If EstadoDetalle3 = 0 Then
                    ' The end of the range is start + remaining - 1, padded with zeros to the
                    ' start's length. Example: CantidadAux 10, Total 4 and start "00500" give 500
                    ' + 5 = 505, which is padded to "00505". If the result is longer than the
                    ' start, the padding loop never runs. Any state other than 0 clears the end
                    ' field instead.
                    TextBox20.Text = Val(TextBox5.Text) + (CantidadAux - 1 - Total)

                    If (TextBox20.Text.Trim.Length <> TextBox5.Text.Trim.Length) Then
                        For j = 1 To (TextBox5.Text.Trim.Length - TextBox20.Text.Trim.Length)
                            TextBox20.Text = "0" & TextBox20.Text
                        Next

                    End If
                Else
                    TextBox20.Text = ""
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' An empty branch falls back to the branch held in TextBox17. A lookup result of 0 means the
    ''' branch number does not exist.
    ''' </summary>
    Private Sub TextBox35_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.Validated
        Dim CantidadStock, cantidad, preciosugerido As Decimal
        If TextBox35.Text.Trim.Length = 0 Then
            TextBox35.Tag = TextBox17.Tag
            TextBox35.Text = TextBox17.Text
        Else
            TextBox35.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox35.Text, EmpCodigo)
            If TextBox35.Tag = 0 Then
                Mensajes("Código no Existe..")
                TextBox35.Text = ""
                TextBox35.Focus()
                Exit Sub
            Else
                ' Stock checks and total recalculation happen only when the chosen branch differs
                ' from TextBox17's branch, and stock is checked only for products whose
                ' actualizarstock flag is non-zero.
                If TextBox35.Tag <> TextBox17.Tag Then
                    If funcion.Validar_Tabla("actualizarstock", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) <> 0 Then
                        dr = sentVentas.Producto_Sucursal(TextBox9.Tag, TextBox35.Tag)
                        ' With STOCKNEGATIVO = 0, three cases clear the detail: no stock row for
                        ' the branch, zero stock, or a requested quantity above stock. Any other
                        ' STOCKNEGATIVO value lets all three pass.
                        If Not dr.HasRows And STOCKNEGATIVO = 0 Then
                            Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                            limpiarDetalle()
                            TextBox9.Focus()
                        Else
                            While dr.Read()
                                CantidadStock = dr("CANTIDAD")
                                If CantidadStock = 0 And STOCKNEGATIVO = 0 Then
                                    Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                                    limpiarDetalle()
                                    TextBox9.Focus()
                                Else
                                    If TxtMoneda3.Text = "" Then
                                        TxtMoneda3.Text = 0
                                    End If
                                    If TxtMoneda3.Text > CantidadStock And STOCKNEGATIVO = 0 Then
                                        Mensajes("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                        limpiarDetalle()
                                        TextBox9.Focus()
                                    End If

                                End If
                            End While
                        End If
                        dr.Close()

                    End If

                    If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                        cantidad = TxtMoneda3.Text
                        preciosugerido = TxtMoneda4.Text
                        ' With MODIFICAPRECIO = 2, a price below precioventalista is reset to the
                        ' list price.
                        If MODIFICAPRECIO = 2 Then
                            If preciosugerido < precioventalista Then
                                Mensajes("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.TextoSQL(precioventalista)
                                TxtMoneda4.Focus()
                            End If
                        End If

                        ' TxtMoneda19 is the percentage TextBox36_Validated treats as VAT. When it
                        ' is zero, or the client is exempt, the amount goes to TxtMoneda5;
                        ' otherwise it goes to TxtMoneda6. Example: 3 units at 120 put 360 in
                        ' TxtMoneda6 when TxtMoneda19 is non-zero.
                        If ClienteExento <> 1 Then
                            If TxtMoneda19.Text = 0 Then
                                TxtMoneda5.TextoSQL(cantidad * preciosugerido)
                                TxtMoneda6.Text = 0
                            Else
                                TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL(cantidad * preciosugerido)
                            End If
                        Else
                            TxtMoneda5.TextoSQL(cantidad * preciosugerido)
                            TxtMoneda6.Text = 0
                        End If

                    End If

                End If

            End If

        End If


    End Sub
    ''' <summary>
    ''' A result of 0 from the lookup means the price-list number does not exist. For stock-tracked
    ''' products, a PRECIO row for this list, product and company must exist before a price is
    ''' suggested.
    ''' </summary>
    Private Sub TextBox36_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox36.Validated


        TextBox36.Tag = funcion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox36.Text, EmpCodigo)
        If TextBox36.Tag = 0 Then
            Mensajes("Código no Existe..")
            TextBox36.Text = ""
            TextBox36.Focus()
            Exit Sub
        End If
        Dim porcentajeiva As Decimal
        TxtMoneda33.Text = 0

        If funcion.Validar_Tabla("actualizarstock", "productos", " codproducto", TextBox9.Tag, EmpCodigo) = 1 Then
            If TextBox35.Text.Trim.Length > 0 Then
                If funcion.Validar_Tabla("CODLISTA", "PRECIO", "CODLISTA = " & TextBox36.Tag & " " & " AND CODPRODUCTO = " & TextBox9.Tag & " AND CODEMPRESA = " & EmpCodigo & " ---", "", EmpCodigo) = 0 Then
                    Mensajes("Este Producto no tiene cargado Precio para la Lista " & TextBox36.Text & " ")
                    TextBox36.Focus()
                    Exit Sub
                End If
            Else
                If funcion.Validar_Tabla("CODLISTA", "PRECIO", "CODLISTA = " & TextBox36.Tag & " " & " AND CODPRODUCTO = " & TextBox9.Tag & " AND CODEMPRESA = " & EmpCodigo & " ---", "", EmpCodigo) = 0 Then
                    Mensajes("Este Producto no tiene cargado Precio para la Lista " & TextBox36.Text & " ")
                    TextBox36.Focus()
                    Exit Sub
                End If
            End If

            ' The price is first suggested for the home branch. When MODIFICAPRECIO is 0 and that
            ' price is 0, it retries with branch 0 and warns if there is still no price.
            TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox36.Tag)
            If MODIFICAPRECIO = 0 And TxtMoneda4.Text = 0 Then
                TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, 0, TextBox36.Tag)
                If TxtMoneda4.Text = 0 Then Mensajes("Atención...El Producto no tiene un Precio Cargado...")
            End If
        Else
            TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox36.Tag)
            If MODIFICAPRECIO = 0 And TxtMoneda4.Text = 0 Then
                TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, 0, TextBox36.Tag)
                If TxtMoneda4.Text = 0 Then Mensajes("Atención...El Producto no tiene un Precio Cargado...")
            End If
        End If

        PrecioSinIva = TxtMoneda4.Text
        precioventalista = TxtMoneda4.Text

        ' When CALCIVA is 0, the rate comes from TxtMoneda19; otherwise it comes from TxtMoneda22.
        ' A rate of 0 becomes 1, and only rates above 1 are added. Example: 100 at 21 gives 100 +
        ' 21 = 121.
        If CDbl(CALCIVA) = 0 Then
            porcentajeiva = TxtMoneda19.Text
        Else
            porcentajeiva = TxtMoneda22.Text
        End If

        If porcentajeiva = 0 Then porcentajeiva = 1

        If ClienteExento <> 1 Then
            If porcentajeiva > 1 Then
                TxtMoneda4.Text = precioventalista + ((precioventalista * porcentajeiva) / 100)
            Else
                TxtMoneda4.Text = precioventalista
            End If

        Else
            ' Exempt clients get the base price divided by TxtMoneda20, where 0 is treated as 1.
            ' Example: 100 / 2 = 50.
            If CDec(TxtMoneda20.Text) = 0 Then TxtMoneda20.Text = 1
            TxtMoneda4.Text = precioventalista / CDec(TxtMoneda20.Text)
        End If
        ' The price is rounded to canDecimales, and precioventalista then holds the final price,
        ' which is the floor compared against when MODIFICAPRECIO = 2.
        TxtMoneda4.Text = Math.Round(CDec(TxtMoneda4.Text), canDecimales)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        precioventalista = TxtMoneda4.Text

        If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
            Dim cantidad As Decimal = TxtMoneda3.Text
            Dim preciosugerido1 As Decimal = TxtMoneda4.Text
            If MODIFICAPRECIO = 2 Then
                If preciosugerido1 < precioventalista Then
                    Mensajes("No puede ingresar precio menor al precio de lista sugerido")
                    TxtMoneda4.TextoSQL(precioventalista)
                    TxtMoneda4.Focus()
                End If
            End If

            If ClienteExento <> 1 Then
                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoSQL(cantidad * preciosugerido1)
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(cantidad * preciosugerido1)
                End If
            Else
                TxtMoneda5.TextoSQL(cantidad * preciosugerido1)
                TxtMoneda6.Text = 0
            End If
        End If

    End Sub
    ''' <summary>
    ''' Does nothing when the table is empty or no line is selected (Linea_7 = 0). Linea_7 is
    ''' 1-based, so the row removed is Linea_7 - 1.
    ''' </summary>
    Private Sub EliminarSimCard()
        Dim frm As frmMensaje
        Dim Linea, j As Integer

        If detSimcard.Rows.Count = 0 Then
            TextBox19.Focus()
            Exit Sub
        End If

        If Linea_7 = 0 Then
            Exit Sub
        End If

        frm = New frmMensaje
        frm.lblMensaje.Text = "Desea eliminar el Detalle " & detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") & " "
        frm.ShowDialog()

        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            Linea = Linea_7 - 1
            detSimcard.Rows(Linea).Delete()
            EstadoDetalle7 = 0
            Linea_7 = 0

            ' Renumbers Lin from 1 so the line numbers read from the grid still match row
            ' positions.
            For j = 0 To detSimcard.Rows.Count - 1
                detSimcard.Rows(j)("Lin") = j + 1
            Next

            ' The empty table is unbound and its styles dropped. MakeStyleSimcard then rebuilds
            ' the style for later rows.
            If detSimcard.Rows.Count = 0 Then
                dgSimcard.TableStyles.Clear()
                dgSimcard.DataSource = Nothing
            End If

            MakeStyleSimcard()
            TextBox19.Text = ""
            TextBox37.Text = ""
            TextBox19.Focus()

        Else
            EstadoDetalle7 = 2
        End If
        frm.Dispose()

    End Sub
    Private Sub pbEliminarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
        EliminarSimCard()
    End Sub
#End Region

End Class
