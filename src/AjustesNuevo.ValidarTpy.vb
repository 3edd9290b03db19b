Imports Funcion.BaseDato
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

#Region "Eventos"
    ''' <summary>
    ''' When RadioButton1 is off, the typed Tpy number must already be in TPYSTOCK (ESTADO 0,
    ''' product in TextBox9.Tag) at the branch in TextBox2.Tag. When it is on, the number must not
    ''' be in stock yet. Either way, an empty TextBox20 with EstadoDetalle8 = 0 gets a proposed end
    ''' of range.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim SaldoStockTpy As Decimal = 0
        Dim fila As Long
        If Not RadioButton1.Checked Then
            If TextBox5.Text.Trim.Length > 0 Then
                ' This first lookup leaves out the branch and the next one adds CODSUCURSAL. So a
                ' Tag of 0 after the second means the Tpy exists but belongs to another branch,
                ' and a failed first lookup means it does not exist at all.
                If funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND ESTADO = 0 AND  CODPRODUCTO = " & TextBox9.Tag & " ----- ", "", "") > 0 Then
                    TextBox5.Tag = funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & TextBox2.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo)
                    If TextBox5.Tag = 0 Then
                        Mensaje("Tpy Nº " & TextBox5.Text.Trim & "  no pertenece a la Sucursal " & Me.Label1.Text, WinPopup1)
                        TextBox5.Focus()
                        Exit Sub
                    End If
                Else
                    Mensaje("Tpy Nº " & TextBox5.Text.Trim & " no existe o no se encuentra en la Sucursal " & Me.Label1.Text, WinPopup1)
                    TextBox5.Focus()
                    Exit Sub
                End If
                ' The end of range starts from the start number plus CantidadAux - 1, less the
                ' Cantidad already entered in detTarjetas for this product.
                SaldoStockTpy = 0
                If TextBox5.Text.Trim.Length > 0 And TextBox20.Text.Trim.Length = 0 And EstadoDetalle8 = 0 Then
                    If IsNumeric(TextBox5.Text.Trim) Then
                        Me.detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                        For fila = 0 To Me.detTarjetas.DefaultView.Count - 1
                            SaldoStockTpy = SaldoStockTpy + Me.detTarjetas.DefaultView.Item(CInt(fila))("Cantidad")
                        Next
                        ' Clearing the filter leaves the shared default view showing every row
                        ' again for grids and later sums.
                        Me.detTarjetas.DefaultView.RowFilter = ""
                        ' Example: start 100, CantidadAux 10, 3 already entered gives 100 + 9 - 3
                        ' = 106.
                        TextBox20.Text = Val(TextBox5.Text) + Convert.ToDouble((CantidadAux - 1) - SaldoStockTpy)
                        ' Val drops leading zeros, so the end is padded back to the width of the
                        ' start: "00100" with 106 becomes "00106". A longer end is left as it is,
                        ' because the loop then does not run.
                        If TextBox20.Text.Trim.Length <> TextBox5.Text.Trim.Length Then
                            For i As Long = 1 To TextBox5.Text.Trim.Length - TextBox20.Text.Trim.Length
                                TextBox20.Text = "0" & TextBox20.Text
                            Next
                        End If
                    End If
                End If
            End If
            Exit Sub
        Else
            If TextBox5.Text.Trim.Length > 0 Then
                ' In this branch the start number is rejected if it is already in stock with
                ' ESTADO 0 for the product.
                If funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY", TextBox5.Text.Trim.Replace("'", "''") & "' AND  CODPRODUCTO = " & TextBox9.Tag & " AND ESTADO = 0 ----", EmpCodigo) > 0 Then
                    Mensaje("Número de Tpy ya se encuentra cargado en el Stock de Tpy...", WinPopup1)
                    TextBox5.Focus()
                    Exit Sub
                End If
            End If
            Dim SaldoStock As Decimal = 0
            If TextBox5.Text.Trim.Length > 0 And TextBox20.Text.Trim.Length = 0 And EstadoDetalle8 = 0 Then
                If IsNumeric(TextBox5.Text.Trim) Then
                    Me.detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    For fila = 0 To Me.detTarjetas.DefaultView.Count - 1
                        SaldoStock = SaldoStock + Me.detTarjetas.DefaultView.Item(CInt(fila))("Cantidad")
                    Next
                    Me.detTarjetas.DefaultView.RowFilter = ""

                    TextBox20.Text = Val(TextBox5.Text) + Convert.ToDouble((CantidadAux - 1) - SaldoStock)
                    If TextBox20.Text.Length > 0 Then
                        Dim NumPtyTmp As String = ""
                        ' Each number in the range, padded to the start's width, is looked up; "0"
                        ' means it is not in stock. At the first one found, the end becomes the
                        ' number before it if that one is free, otherwise TextBox20 is cleared and
                        ' focus goes back. Example: range 100–106 with 104 in stock gives end 103.
                        For tpy As Int64 = Val(TextBox5.Text) To CDec(TextBox20.Text)
                            NumPtyTmp = funcion.Validar_Tabla("NUMPTY", "TPYSTOCK", "NUMPTY = '" & tpy.ToString.PadLeft(TextBox5.Text.Trim.Length, "0"c) & "'  AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo)
                            If NumPtyTmp <> "0" Then
                                Mensaje("El número de TPY " & NumPtyTmp & " ya existe en su stock")
                                Dim tpyAnterior As Int64 = tpy - 1
                                If funcion.Validar_Tabla("NUMPTY", "TPYSTOCK", "NUMPTY = '" & tpyAnterior.ToString.PadLeft(TextBox5.Text.Trim.Length, "0"c) & "' AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo) = "0" Then
                                    TextBox20.Text = tpyAnterior.ToString.PadLeft(TextBox5.Text.Trim.Length, "0"c)
                                Else
                                    TextBox20.Text = ""
                                    TextBox5.Focus()
                                End If
                                ' Leaving here skips the padding below, since the value set above
                                ' is already padded.
                                Exit Sub
                            End If

                        Next
                    End If
                    If TextBox20.Text.Trim.Length <> TextBox5.Text.Trim.Length Then
                        For i As Long = 1 To TextBox5.Text.Trim.Length - TextBox20.Text.Trim.Length
                            TextBox20.Text = "0" & TextBox20.Text
                        Next
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides the other panels and shows the SIM card panel on top, with TextBox19 locked and focus
    ''' on its button.
    ''' </summary>
    Private Sub cmdMostrarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click

        DeshabilitarPaneles()
        Me.Panel9.Visible = True
        Panel9.BringToFront()
        TextBox19.Enabled = False
        Me.Button6.Focus()
    End Sub
    ''' <summary>
    ''' The same for the ESN panel, Panel8, with TextBox21 locked.
    ''' </summary>
    Private Sub CmdMostrarESN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click
        DeshabilitarPaneles()
        Me.Panel8.Visible = True
        Panel8.BringToFront()
        TextBox21.Enabled = False
        Me.Button4.Focus()
    End Sub
#End Region
#Region "Metodos"
    ''' <summary>
    ''' Loads the data for the document number in TextBox1. The grid is bound and styled only when
    ''' rows come back, and unbound otherwise. With TextBox1 empty nothing changes, so earlier data
    ''' stays.
    ''' </summary>
    Private Sub CargarDsnBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detDsn = sentAjustes.CargarDsn(TextBox1.Text)
            If detDsn.Rows.Count > 0 Then
                dgDsn.DataSource = detDsn

                MakeStyleDSN()

            Else
                dgDsn.DataSource = Nothing
            End If
        End If

    End Sub
    Private Sub CargarSimCardBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detSimcard = sentAjustes.CargarSimCard(TextBox1.Text)
            If detSimcard.Rows.Count > 0 Then
                dgSimcard.DataSource = detSimcard

                MakeStyleSimcard()

            Else
                dgSimcard.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' detTarjetas loaded here is the table that TextBox5_Validated filters and sums to propose the
    ''' end of a Tpy range.
    ''' </summary>
    Private Sub CargarTpyBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detTarjetas = sentAjustes.CargarTpy(TextBox1.Text)
            If detTarjetas.Rows.Count > 0 Then
                dgTarjeta.DataSource = detTarjetas
                MakeStyleTarjeta()
            Else
                dgTarjeta.DataSource = Nothing
            End If
        End If

    End Sub
    ''' <summary>
    ''' DesHabilitarShow and HabilitarShow switch the three panel-opening buttons together.
    ''' </summary>
    Private Sub DesHabilitarShow()
        cmdMostrarTPY.Enabled = False
        cmdMostrarSimcard.Enabled = False
        CmdMostrarESN.Enabled = False
    End Sub
    Private Sub HabilitarShow()
        cmdMostrarTPY.Enabled = True
        cmdMostrarSimcard.Enabled = True
        CmdMostrarESN.Enabled = True
    End Sub

    ''' <summary>
    ''' Closes the Tpy panel and returns focus to the product box, TextBox9.
    ''' </summary>
    Private Sub cmdCancelarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarTpy.Click
        HabilitarPaneles()
        Panel1.Visible = False
        Panel1.BringToFront()
        TextBox9.Focus()
    End Sub
#End Region
End Class
