Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the salesperson for the current document type. The RANGOVENDEDOR range must have
    ''' an end date on or after the document date and a start date on or before it, and the
    ''' salesperson must belong to the current branch. While saving is enabled, it then proposes the
    ''' next document number from ULTIMO, formats it, rejects duplicates and numbers beyond RANGO2,
    ''' and checks the configured printer. Whenever an end date exists, the salesperson's cost
    ''' center is loaded at the end, whichever branch was taken.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' The lookups that follow use TextBox7.Tag as the salesperson code.
        Mensajes(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))
        Dim X As String

        ' A result of "0" is treated as no RANGOVENDEDOR row for this document type and
        ' salesperson.
        X = funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & codcompro & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)
        If Not X = "0" Then
            FechaValidez = CDate(X)
            ' The document date must lie inside the validity window: the end date is checked
            ' first, then the start date.
            If FechaValidez >= CDate(Fecha1.Text) Then
                X = funcion.Descripcion_Tabla("ISNULL(FECHAINICIOVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & codcompro & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                If Not X = "0" Then
                    FechaInicioValidez = CDate(X)
                    If FechaInicioValidez <= CDate(Fecha1.Text) Then
                        Dim intSucursalPertenece As Long ' verifica si el vendedor es de esta sucursal
                        intSucursalPertenece = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                        ' The salesperson's own branch must match the current branch. TextBox35
                        ' then receives the branch that supplies stock for this salesperson, which
                        ' TextBox9_Validated and TxtMoneda3_Validated read.
                        If intSucursalPertenece = TextBox17.Tag Then
                            TextBox35.Tag = funcion.Validar_Tabla("CODSUCURSALPRODUCTO", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                            TextBox35.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox35.Tag, EmpCodigo)

                            ' The number is only worked out while saving is enabled, the field is
                            ' editable and a salesperson code is set. With code 0 the printer name
                            ' and number are cleared.
                            If Me.cmdGrabar.Enabled And Not TextBox7.ReadOnly Then
                                If Not TextBox7.Tag = 0 Then
                                    Dim huboError As Boolean = False
                                    Try
                                        Dim cBanderita As Boolean
                                        ' When ULTIMO exists the proposed number is ULTIMO + 1,
                                        ' e.g. 41 gives 42. Otherwise TextBox4 stays empty, which
                                        ' the Finally block reports as no range assigned.
                                        cBanderita = funcion.Validar_Tabla_cod_string("ULTIMO", "RANGOVENDEDOR", "CODCOMPROBANTE = " & codcompro & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                                        If cBanderita Then
                                            TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "RANGOVENDEDOR", " CODCOMPROBANTE = " & codcompro & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                                        Else
                                            TextBox4.Text = ""
                                        End If
                                        ' Sucursal and Ip stay empty for tickets; other documents
                                        ' fill them with the padded parts below.
                                        Sucursal = ""
                                        Ip = ""
                                        If Not TextBox4.Text = "" Then
                                            TextBox4.Text = Val(TextBox4.Text) + 1

                                            ' Documents other than tickets get a composite number:
                                            ' branch number and expedition point padded to 3
                                            ' digits and the sequence padded to 7. For example,
                                            ' branch 1, point 2 and number 42 give 0010020000042.
                                            ' Tickets use the bare sequence.
                                            If TextBox3.Tag <> RANGOTICKET Then
                                                'Traer numero de sucursal
                                                Dim Nsucursal As String
                                                Dim Nip As String

                                                Nsucursal = TextBox17.Text

                                                ' One zero is prepended per missing digit; values
                                                ' already 3 or more characters long are left
                                                ' unchanged.
                                                If Nsucursal.Trim.Length < 3 Then
                                                    For i As Long = 1 To 3 - Nsucursal.Trim.Length
                                                        Nsucursal = "0" & Nsucursal
                                                    Next
                                                End If

                                                Me.Sucursal = Nsucursal
                                                Nip = funcion.Descripcion_Tabla("PUNTOEXPEDISION", "RANGOVENDEDOR", "CODCOMPROBANTE = " & codcompro & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)

                                                If Nip.Trim.Length < 3 Then
                                                    For i As Long = 1 To 3 - Nip.Trim.Length
                                                        Nip = "0" & Nip
                                                    Next
                                                End If
                                                Ip = Nip

                                                Dim strnrocomprobante As String
                                                strnrocomprobante = TextBox4.Text.Trim
                                                If strnrocomprobante.Trim.Length < 7 Then
                                                    For i As Long = 1 To 7 - strnrocomprobante.Trim.Length
                                                        strnrocomprobante = "0" & strnrocomprobante
                                                    Next
                                                End If

                                                Label61.Text = Nsucursal & Nip & strnrocomprobante
                                                ' The stamp number and validity dates are stored in
                                                ' form fields for use with this document.
                                                NroTimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOVENDEDOR", "CODCOMPROBANTE = " & codcompro & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                                                FechaValidez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOVENDEDOR", "CODCOMPROBANTE = " & codcompro & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                                                FechaInicioValidez = funcion.Descripcion_Tabla("FECHAINICIOVALIDEZ", "RANGOVENDEDOR", "CODCOMPROBANTE = " & codcompro & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                                            Else
                                                Label61.Text = TextBox4.Text

                                            End If
                                            ' The composed number must not already exist for this
                                            ' document type in the company. Exit Sub still runs
                                            ' the Finally block, so the number is kept as
                                            ' NumeroSugerido and the printer is checked.
                                            If funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Label61.Text.Trim(), EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ") > 0 Then
                                                Mensajes("Número de Comprobante ya Existe.!!!")
                                                Exit Sub
                                            End If
                                            ' A number beyond the range end RANGO2 clears both
                                            ' fields, which the Finally block then treats as no
                                            ' range assigned.
                                            If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "RANGOVENDEDOR", "CODCOMPROBANTE = " & codcompro & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo) Then
                                                TextBox4.Text = ""
                                                Label61.Text = ""
                                            End If
                                        End If
                                    Catch
                                        ' Any error resets salesperson, printer and number.
                                        ' huboError stops the Finally block from showing a second
                                        ' message.
                                        huboError = True
                                        Mensajes("Ha ocurrido un error con el nombre de impresora y el último número de comprobante")
                                        nomImpresora = ""
                                        TextBox7.Tag = 0
                                        TextBox7.Text = ""
                                        Label29.Text = ""
                                        TextBox4.Text = ""
                                    Finally


                                        ' Runs on every exit from the Try. An empty number resets
                                        ' the salesperson and returns focus to it. Otherwise the
                                        ' number is stored as NumeroSugerido and the printer name
                                        ' is checked through PrinterSettings.IsValid. An invalid
                                        ' name is cleared, and the print document is disposed
                                        ' either way.
                                        If TextBox4.Text = "" Then
                                            If Not huboError Then Mensajes("Este comprobante no tiene un rango de número asignado")
                                            nomImpresora = ""
                                            TextBox7.Tag = 0
                                            TextBox7.Text = ""
                                            Label29.Text = ""
                                            TextBox4.Text = ""
                                            TextBox7.Focus()
                                        Else
                                            NumeroSugerido = TextBox4.Text
                                            If nomImpresora = "" Or nomImpresora = "0" Then
                                                Mensajes("Esta maquina no tiene definida una impresora válida")
                                            Else
                                                Dim DOC As New PrintDocument
                                                DOC.PrinterSettings.PrinterName = nomImpresora
                                                If DOC.PrinterSettings.IsValid = False Then
                                                    Mensajes("La impresora especificada no es válida")
                                                    nomImpresora = ""
                                                End If
                                                DOC.Dispose()
                                            End If
                                        End If

                                    End Try
                                Else
                                    nomImpresora = ""
                                    TextBox4.Text = ""

                                End If
                            End If
                        Else
                            ' If the document type is still empty, focus returns to it; otherwise
                            ' it returns to the salesperson.
                            Mensajes("EL vendedor no pertenece a esta sucursal")
                            If TextBox3.Text = "" Then
                                TextBox7.Text = ""
                                TextBox3.Focus()
                            Else
                                TextBox7.Text = ""
                                TextBox7.Focus()
                            End If
                        End If
                    Else
                        ' Before the start date, the document type and salesperson are both
                        ' cleared, so entry restarts from the type.
                        Mensajes("El timbrado aun no entra en vigencia...")
                        TextBox3.Text = ""
                        TextBox7.Text = ""
                        Label20.Text = ""
                        Label29.Text = ""
                        TextBox3.Focus()
                    End If
                Else
                    Mensajes("El comprobante de este vendedor no tiene fecha de INICIO DE VIGENCIA")
                    TextBox7.Focus()

                End If
            Else
                ' Past the end date the same reset applies as before the start date.
                Mensajes("El timbrado ya vencio")
                TextBox3.Text = ""
                TextBox7.Text = ""
                Label20.Text = ""
                Label29.Text = ""
                TextBox3.Focus()
            End If
            ' The cost center code, number and description all come from the salesperson's
            ' CODCENTRO.
            TextBox44.Tag = funcion.Validar_Tabla("CODCENTRO", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
            TextBox44.Text = funcion.Descripcion_Tabla("NUMCENTRO", "CENTROCOSTO", "CODCENTRO", TextBox44.Tag, EmpCodigo)
            Label90.Text = funcion.Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "CODCENTRO", TextBox44.Tag, EmpCodigo)
        Else
            ' Without an end date nothing else is loaded, including the cost center.
            Mensajes("El comprobante de este vendedor no tiene fecha FIN DE VIGENCIA")
            TextBox7.Focus()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Enter jumps to the save button; a NUL character is swallowed.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Me.cmdGrabar.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' CheckBox1 and TextBox8 mirror each other as 1 or 0, while Estado follows only the checkbox.
    ''' Setting one from the other does not loop, because CheckedChanged fires only when the checked
    ''' state actually changes.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            TextBox8.Text = 1
            Estado = 1
        Else
            TextBox8.Text = 0
            Estado = 0
        End If
    End Sub

    ''' <summary>
    ''' Any value other than 1, including empty text, unchecks the box.
    ''' </summary>
    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Enter jumps to TextBox44; a NUL character is swallowed.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Me.TextBox44.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move to TextBox6 and TextBox44.
    ''' </summary>
    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox44.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox13 holds 0 while RadioButton1 is selected and 1 while RadioButton2 is, and the
    ''' payment button is enabled only in the 0 state. Changes are ignored while saving is disabled.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
                cmdCobro.Enabled = False
            Else
                TextBox13.Text = 0
                cmdCobro.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving RadioButton2 also clears the installment inputs through LimpiaFormaPago.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                cmdCobro.Enabled = True
                LimpiaFormaPago()
            Else
                TextBox13.Text = "1"
                cmdCobro.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps the radio buttons in line when TextBox13 is set directly. Any value other than 1 also
    ''' empties detCobranza and unbinds the installment grid, so detCobranza must already exist when
    ''' this fires.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Enter jumps to TxtMoneda14; a NUL character is swallowed.
    ''' </summary>
    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TxtMoneda14.Focus()
            Case 0
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' The arrows move between the price above and TxtMoneda6 below.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                DateTimePicker1.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Both arrows toggle between NumericUpDown1 and TextBox22, and TextBox22 sends them back.
    ''' </summary>
    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox22.Focus()
            Case Keys.Down
                TextBox22.Focus()
        End Select
    End Sub


    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Checks the typed quantity against stock and recomputes the line amount; kit lines (TextBox39
    ''' not empty) skip both steps. An empty quantity becomes 0 first.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        Dim bandera As Boolean
        bandera = Not TextBox39.Text.Equals("")
        If Not bandera Then
            Dim Stock_Sucursal As Decimal = 0

            Try
                ' A non-zero ACTUALIZARSTOCK means the product tracks stock, and only then is
                ' stock checked.
                If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) Then
                    If manejavenc = 0 Then
                        ' Products without expiry read stock for the salesperson's stock branch.
                        ' Products with expiry pass Fecha3's date string and TextBox45's text as
                        ' well.
                        dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), TextBox35.Tag)
                        Dim cant As Decimal
                        cant = TxtMoneda3.Text
                        ' Each row is checked as it is read, and the checks are repeated after the
                        ' loop on the last value read. This also covers an empty result:
                        ' Stock_Sucursal stays 0 and the sale is refused. Stock 5 with quantity 6
                        ' is refused as well. A non-zero STOCKNEGATIVO skips every check.
                        Do While dr.Read()
                            Stock_Sucursal = dr.Item("cantidad")
                            If Stock_Sucursal = 0 And STOCKNEGATIVO = 0 Then
                                Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                                TextBox9.Focus()
                                Exit Sub
                            End If
                            If TxtMoneda3.Text > Stock_Sucursal And STOCKNEGATIVO = 0 Then
                                Mensajes("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        Loop
                        dr.Close()
                        If Stock_Sucursal = 0 And STOCKNEGATIVO = 0 Then
                            Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                        If TxtMoneda3.Text > Stock_Sucursal And STOCKNEGATIVO = 0 Then
                            Mensajes("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        dr = sentVentas.Producto_Sucursal_Vencimiento(Val(TextBox9.Tag), TextBox35.Tag, Fecha3.FechaCadena, TextBox45.Text)
                        Dim cant As Decimal
                        cant = TxtMoneda3.Text
                        Do While dr.Read()
                            Stock_Sucursal = dr.Item("cantidad")
                            If Stock_Sucursal = 0 And STOCKNEGATIVO = 0 Then
                                Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                                TextBox9.Focus()
                                Exit Sub
                            End If
                            If TxtMoneda3.Text > Stock_Sucursal And STOCKNEGATIVO = 0 Then
                                Mensajes("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        Loop
                        dr.Close()
                        If Stock_Sucursal = 0 And STOCKNEGATIVO = 0 Then
                            Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                        If TxtMoneda3.Text > Stock_Sucursal And STOCKNEGATIVO = 0 Then
                            Mensajes("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                End If
                ' The amount is set only when the price is above 0. It is rounded to canDecimales
                ' and placed by the same VAT and exemption rule as in the other handlers.
                Dim ex1 As Decimal
                Dim ex2 As Decimal
                ex1 = TxtMoneda3.Text
                ex2 = TxtMoneda4.Text
                If ex2 > 0 Then
                    If ClienteExento <> 1 Then
                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoSQL(Math.Round(ex1 * ex2, canDecimales))
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(Math.Round(ex1 * ex2, canDecimales))
                        End If
                    Else
                        TxtMoneda5.TextoSQL(Math.Round(ex1 * ex2, canDecimales))
                        TxtMoneda6.Text = 0
                    End If
                End If
            Catch ex As Exception
                ' Any error is shown as its message, and the line amount stays as it was.
                Mensajes(ex.Message)
            Finally
                ' The Finally block closes the reader even after one of the early Exit Sub returns
                ' inside the loop.
                If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            End Try
        End If
    End Sub
End Class
