Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.IO.StringWriter
Imports System.Math
Imports System.Text.StringBuilder
Imports System.IO.TextWriter
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Drawing.Graphics
Imports System.Drawing.Font
Imports System.Drawing.Rectangle
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Validates the price-list code. An empty box falls back to RetornarPrioridad and shows that
    ''' list's number. A typed number is resolved to its key, and a key of 0 means the number was
    ''' not found. Every later step runs only when the chosen list differs from RetornarPrioridad
    ''' and RetornarPrioridad is non-zero.
    ''' </summary>
    Private Sub TextBox36_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox36.Validated
        Dim IVA01 As Decimal
        Dim CantidadStock As Decimal
        If TextBox36.Text.Trim.Length = 0 Then
            TextBox36.Tag = RetornarPrioridad
            TextBox36.Text = funcion.Descripcion_Tabla("NUMPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", TextBox36.Tag, EmpCodigo)
        Else
            TextBox36.Tag = funcion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox36.Text, EmpCodigo)
            If TextBox36.Tag = 0 Then
                Mensajes("Código no Existe..")
                TextBox36.Text = ""
                TextBox36.Focus()
                Exit Sub
            End If
        End If
        If TextBox36.Tag <> RetornarPrioridad And RetornarPrioridad <> 0 Then
            ' Whether or not TextBox35 holds text, the product in TextBox9.Tag must have a PRECIO
            ' row for the chosen list. If it has none, focus stays on the list code.
            If TextBox35.Text.Trim.Length > 0 Then
                If funcion.Validar_Tabla("CODPRIORIDAD", "PRECIO", "CODPRIORIDAD = " & TextBox36.Tag & " " & " AND CODPRODUCTO = " & TextBox9.Tag & " AND CODEMPRESA = " & EmpCodigo & " ---", "", EmpCodigo) = 0 Then
                    Mensajes("Este Producto no tiene cargado Precio para la Lista " & TextBox36.Text & " ")
                    TextBox36.Focus()
                    Exit Sub
                End If
            Else
                If funcion.Validar_Tabla("CODPRIORIDAD", "PRECIO", "CODPRIORIDAD = " & TextBox36.Tag & " " & " AND CODPRODUCTO = " & TextBox9.Tag & " AND CODEMPRESA = " & EmpCodigo & " ---", "", EmpCodigo) = 0 Then
                    Mensajes("Este Producto no tiene cargado Precio para la Lista " & TextBox36.Text & " ")
                    TextBox36.Focus()
                    Exit Sub
                End If
            End If
            ' The price is suggested from the product key, TextBox17.Tag and the new list key, and
            ' TxtMoneda33 is reset to 0.
            TxtMoneda33.Text = 0
            TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox36.Tag)


            If MODIFICAPRECIO = 0 And TxtMoneda4.Text = 0 And RetornarPrioridad = 0 Then
                TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, 0, TextBox36.Tag)
                If TxtMoneda4.Text = 0 Then
                    Mensajes("Atención...El Producto no tiene un Precio Cargado...")
                End If
            End If
            ' PrecioSinIva keeps the suggested price before the exempt-client division below
            ' changes TxtMoneda4.
            PrecioSinIva = TxtMoneda4.Text
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            precioventalista = TxtMoneda4.Text

            If CALCIVA = 0 Then
                IVA01 = TxtMoneda19.Text
            Else
                IVA01 = TxtMoneda22.Text
            End If
            If IVA01 = 0 Then
                IVA01 = 1
            End If
            ' For an exempt client the list price is divided by TxtMoneda20, and a 0 there is
            ' first replaced by 1 so the division cannot fail. For example, 121 / 1.21 = 100.
            If ClienteExento <> 1 Then
                TxtMoneda4.Text = precioventalista
            Else
                If CDec(TxtMoneda20.Text) = 0 Then
                    TxtMoneda20.Text = 1
                End If
                TxtMoneda4.Text = precioventalista / CDec(TxtMoneda20.Text)
            End If

            ' precioventalista is read back after TextoSQL has formatted the box, so the
            ' comparison below uses the value as shown.
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            precioventalista = TxtMoneda4.Text
            ' Line totals are recalculated only while cmdGrabar is enabled and a quantity has been
            ' entered in TxtMoneda3.
            If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                Dim cantidad As Decimal
                Dim preciosugerido1 As Decimal
                cantidad = TxtMoneda3.Text
                preciosugerido1 = TxtMoneda4.Text
                ' With MODIFICAPRECIO = 2, a price below the list price is put back to the list
                ' price and focus returns to the price box.
                If MODIFICAPRECIO = 2 Then
                    If preciosugerido1 < precioventalista Then
                        Mensajes("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        TxtMoneda4.Focus()
                    End If
                End If
                ' The amount goes to TxtMoneda5 when the client is exempt or TxtMoneda19 is 0, and
                ' to TxtMoneda6 otherwise; the other box is set to 0. For example, quantity 3 ×
                ' price 10 puts 30 in one box and 0 in the other.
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
        End If
    End Sub

    ''' <summary>
    ''' Linea_7 is the 1-based "Lin" value of the selected sim card row, and 0 means no row is
    ''' selected, so nothing is deleted. Its row index is Linea_7 - 1.
    ''' </summary>
    Private Sub EliminarSimCard()
        Dim res As Int32
        Dim dss As DataSet
        If detSimcard.Rows.Count = 0 Then
            TextBox19.Focus()
            Exit Sub
        End If
        If Linea_7 <> 0 Then
            With New frmMensaje
                .lblMensaje.Text = "Desea eliminar el Detalle " & detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") & " "
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.Yes Then
                    dss = New DataSet

                    res = Linea_7 - 1
                    detSimcard.Rows(res).Delete()
                    EstadoDetalle7 = 0
                    Linea_7 = 0

                    For r As Int32 = 0 To detSimcard.Rows.Count - 1
                        detSimcard.Rows(r).Item("Lin") = r + 1
                    Next

                    ' When the last row goes, the grid's styles and source are dropped before
                    ' MakeStyleSimcard rebuilds them.
                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.TableStyles.Clear()
                        dgSimcard.DataSource = Nothing
                    End If
                    MakeStyleSimcard()
                    TextBox19.Text = ""
                    TextBox37.Text = ""
                    TextBox19.Focus()
                Else
                    ' Answering No keeps EstadoDetalle7 at 2, the value CargarLineaSimcard sets
                    ' when a row is picked for editing.
                    EstadoDetalle7 = 2
                End If
                .Dispose()
            End With
        End If
    End Sub
    Private Sub pbEliminarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
        EliminarSimCard()
    End Sub

    Private Sub pbAgregarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
        CargarSimCard()
    End Sub
    ''' <summary>
    ''' Builds, for each detVentas row, a text listing every detTarjeta "DesdeCodigo / HastaCodigo"
    ''' pair with the same product, and writes it into that row's "Rangos" column. For example,
    ''' ranges 100–199 and 300–399 give "100 / 199   --   300 / 399   --   ".
    ''' </summary>
    Function CapturarRangos() As String
        Dim dato As String = ""

        If detTarjeta.Rows.Count = 0 Then
            dato = "0"
        End If
        dato = ""
        For r As Int64 = 0 To detVentas.Rows.Count - 1
            ' The filter only tests whether the product has any ranges. It is cleared before the
            ' inner loop, which scans Rows directly, so no filter is left behind on the view.
            detTarjeta.DefaultView.RowFilter = "CodProducto = " & detVentas.Rows(r).Item("CodProducto") & " "
            If detTarjeta.DefaultView.Count > 0 Then
                detTarjeta.DefaultView.RowFilter = ""

                For s As Int64 = 0 To detTarjeta.Rows.Count - 1
                    If detVentas.Rows(r).Item("CodProducto") = detTarjeta.Rows(s).Item("CodProducto") Then
                        dato = dato & detTarjeta.Rows(s).Item("DesdeCodigo") & " / " & detTarjeta.Rows(s).Item("HastaCodigo") & Space(2) & " -- " & Space(2)
                    End If
                Next
            Else
                detTarjeta.DefaultView.RowFilter = ""
            End If
            detVentas.Rows(r).Item("Rangos") = dato
            ' dato is emptied after each sale line, so ranges never carry over from one product to
            ' the next.
            dato = ""
        Next
        Return dato
    End Function
    ''' <summary>
    ''' The phone field has only the sim card field as its neighbour, so Up and Down both move
    ''' there.
    ''' </summary>
    Private Sub TextBox37_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox37.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up and Down both go back to the phone field, so the two boxes toggle.
    ''' </summary>
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox37.Focus()
            Case Keys.Down
                TextBox37.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Column 0 of the clicked grid row holds its "Lin" value, which becomes Linea_7 before the row
    ''' is loaded for editing. A click off the rows makes the lookup throw, and the empty Catch
    ''' leaves the earlier selection in place.
    ''' </summary>
    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgSimcard.MouseUp
        'Métodos para poder hacer SELECT en un ROW de la Grilla o Celda
        Try
            Dim grilla = CType(sender, DataGrid)

            Dim Hti = grilla.HitTest(e.X, e.Y)

            'seleciona la fila
            Linea_7 = dgSimcard.Item(Hti.Row, 0)
            dgSimcard.Select(Hti.Row)

            CargarLineaSimcard()
        Catch ex As Exception

        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Loads the row at Linea_7 - 1 into the edit boxes. The product key goes into Panel9.Tag and
    ''' the sim card key into TextBox19.Tag.
    ''' </summary>
    Private Sub CargarLineaSimcard()
        Panel9.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodProducto")
        TextBox19.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodSimcard")
        TextBox19.Text = detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD")
        TextBox37.Text = detSimcard.Rows(Linea_7 - 1).Item("NumTelefono")
        TextBox19.Focus()
        EstadoDetalle7 = 2
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    End Sub

    ''' <summary>
    ''' An empty cell number keeps focus in the box. Otherwise focus moves to the accept button,
    ''' where the length is checked.
    ''' </summary>
    Private Sub TextBox38_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox38.Validated
        If TextBox38.Text.Trim.Length = 0 Then
            Mensajes("Ingrese el Número de Celular..")
            TextBox38.Focus()
            Exit Sub
        End If

        cmdAceptarNumero.Focus()

    End Sub

    Private Sub cmdAceptarNumero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarNumero.Click
        ' Accepted trimmed lengths are 0, 3, 4 and 10. Lengths 1–2, 5–9 and over 10 are rejected;
        ' for example, 7 digits are rejected and 10 digits are kept.
        If (TextBox38.Text.Trim.Length > 0 And TextBox38.Text.Trim.Length < 3) Or (TextBox38.Text.Trim.Length > 4 And TextBox38.Text.Trim.Length <> 10) Then
            Mensajes("El número debe tener 10 digitos...")
            TextBox38.Focus()
        Else
            ' A length of 3 or 4 is treated like no number and the box is emptied before
            ' continuing.
            If TextBox38.Text.Trim.Length = 3 Or TextBox38.Text.Trim.Length = 0 Or TextBox38.Text.Trim.Length = 4 Then
                TextBox38.Text = ""
            End If
            ' After the panel closes, entry resumes at the price list while saving is enabled, or
            ' at the modify button otherwise.
            Panel11.Visible = False
            If Me.cmdGrabar.Enabled = True Then
                HabilitarPaneles()
                TextBox36.Focus()
            Else
                Panel2.Enabled = True
                cmdModificar.Focus()
            End If
        End If

    End Sub


    Private Sub TextBox38_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox38.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim Valores
        ' Only digits, backspace and Enter can be typed into the cell number.
        Valores = "0123456789" & Chr(8) & Chr(13)
        If InStr(Valores, e.KeyChar) = 0 Then
            key = 0
        End If
        If key = 13 Then
            cmdAceptarNumero.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on either option moves on to TextBox3.
    ''' </summary>
    Private Sub RadioButton1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox3.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub RadioButton2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox3.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda34.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox34.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' An empty quantity defaults to 1 before it is copied into CantidadAux1.
    ''' </summary>
    Private Sub TxtMoneda34_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda34.Validated
        If TxtMoneda34.Text = "" Then
            TxtMoneda34.Text = 1
        End If
        CantidadAux1 = TxtMoneda34.Text
    End Sub


    Private Sub TextBox39_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox39.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 42 Then
            ' '*' searches the work orders of the client in TextBox2.Tag, excluding any already
            ' linked in VENTASOT. The key and number come back through Campo_clave_tablas and
            ' Campo_numero_tablas, and "0" means nothing was picked.
            Buscar_Tabla("OTCABECERA", "CONVERT(VARCHAR(10),FECHAPROCESO,103)", "CODOT", "NUMOT", "Buscar Orden Trabajo", "CODCLIENTE = " & TextBox2.Tag & " AND CODOT NOT IN(SELECT CODOT FROM VENTASOT) AND CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECHAMOVIMIENTO,103)", "Fecha Mov.", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox39.Tag = Val(Campo_clave_tablas)
                TextBox39.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If key = 13 Then
            cmdGrabar.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox40_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox40.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 42 Then
            ' The same search for transfers flagged ASR = 1, excluding those already linked in
            ' VENTASASR.
            Buscar_Tabla("TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "CODTRANSFERENCIA", "NUMTRANSFERENCIA", "Buscar ASR", "CODTRANSFERENCIA NOT IN(SELECT CODTRANSFERENCIA FROM VENTASASR) AND ASR = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox40.Tag = Val(Campo_clave_tablas)
                TextBox40.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If key = 13 Then
            cmdGrabar.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox39_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox39.Validated
        ' A work order and an ASR are exclusive: with an ASR number present, the work order is not
        ' checked.
        If TextBox40.Text.Trim.Length > 0 Then
            cmdGrabar.Focus()
            Exit Sub
        End If
        If TextBox39.Text.Trim.Length > 0 Then
            ' The client condition is joined onto the company argument, so the number must belong
            ' to both the company and the client in TextBox2.Tag.
            TextBox39.Tag = funcion.Validar_Tabla("CODOT", "OTCABECERA", "NUMOT", TextBox39.Text, EmpCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " ")
            If TextBox39.Tag = 0 Then
                Mensajes("Número de O.T. no existe o no pertenece al Cliente...")
                TextBox39.Text = ""
                TextBox39.Focus()
                DesBloquearControles()
                Exit Sub
            End If
            ' A match with FECHACIERRE IS NULL means the work order is still open, and only closed
            ' orders are accepted.
            If funcion.Validar_Tabla("CODOT", "OTCABECERA", "NUMOT", TextBox39.Text, EmpCodigo & " AND FECHACIERRE IS NULL ") > 0 Then
                Mensajes("La O.T. Nº " & TextBox39.Text & " no fue cerrado aún.")
                TextBox39.Text = ""
                TextBox39.Focus()
                DesBloquearControles()
                Exit Sub
            End If
            ' A non-zero highest CODVENTA in VENTASOT means the order is already invoiced. That
            ' sale's number is looked up in VENTAS for the message.
            If funcion.Maximo("CODVENTA", "VENTASOT WHERE CODOT = " & TextBox39.Tag & "") > 0 Then
                Mensajes("Número de O.T. ya se encuentra en la Factura Nº " & funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", funcion.Maximo("CODVENTA", "VENTASOT WHERE CODOT = " & TextBox39.Tag & ""), EmpCodigo))
                TextBox39.Text = ""
                TextBox39.Focus()
                DesBloquearControles()
                Exit Sub
            End If

            DesBloquearControles()
            ObtenerDatosOT()
        Else
            ' An empty box resets the Tag to 0, which ObtenerDatosOT treats as no work order.
            TextBox39.Tag = 0
            TextBox9.Focus()
        End If

    End Sub


    Private Sub TextBox40_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox40.Validated
        ' An ASR can be chosen only while the sale has no detail lines yet.
        If detVentas.Rows.Count > 0 And TextBox40.Text.Trim.Length > 0 Then
            Mensaje("El detalle de Ventas ya contiene Lineas...Verifique!!!")
            TextBox40.Text = ""
            TextBox40.Tag = 0
            TextBox9.Focus()
            Exit Sub
        End If


        If TextBox39.Text.Trim.Length > 0 Then
            cmdGrabar.Focus()
            Exit Sub
        End If
        If TextBox40.Text.Trim.Length > 0 Then
            ' The ASR number must exist for the company with ASR = 1. Each failed check clears the
            ' box, refocuses it and unlocks the controls.
            TextBox40.Tag = funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox40.Text, EmpCodigo & " AND ASR = 1 ")
            If TextBox40.Tag = 0 Then
                Mensajes("Número de ACR no existe  " & Label31.Text & "")
                TextBox40.Text = ""
                TextBox40.Focus()
                DesBloquearControles()
                Exit Sub
            End If
            If funcion.Maximo("CODVENTA", "VENTASASR WHERE CODTRANSFERENCIA = " & TextBox40.Tag & "") > 0 Then
                Mensajes("Número de ACR ya se encuentra en la Factura Nº " & funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", funcion.Maximo("CODVENTA", "VENTASASR WHERE CODTRANSFERENCIA = " & TextBox40.Tag & ""), EmpCodigo))
                TextBox40.Text = ""
                TextBox40.Focus()
                DesBloquearControles()
                Exit Sub
            End If

            DesBloquearControles()
            ObtenerDatosASR()
        Else
            TextBox40.Tag = 0
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Loads the work order into the shared dt field. An empty result unlocks the controls and
    ''' sends the user back. Otherwise the controls are locked and the client and labour/material
    ''' data are bound.
    ''' </summary>
    Private Sub ObtenerDatosOT()
        If TextBox39.Tag = 0 Then Exit Sub
        dt = New DataTable
        dt.Rows.Clear()
        dt = sentVentas.CargarOT(TextBox39.Tag, EmpCodigo)
        If dt.Rows.Count = 0 Then
            Mensajes("La O.T. Nº " & TextBox39.Text & " no tiene datos Cargados")
            DesBloquearControles()
            TextBox39.Focus()
            Exit Sub
        Else
            BloquearControles()
            EnlazarDatosOT()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the work-order path, only TextBox35 is made read-only here before the ASR data is
    ''' loaded.
    ''' </summary>
    Private Sub ObtenerDatosASR()
        If TextBox40.Tag = 0 Then Exit Sub
        dt = New DataTable
        dt.Rows.Clear()
        dt = sentVentas.CargarASR(TextBox40.Tag, EmpCodigo)
        If dt.Rows.Count = 0 Then
            Mensajes("ACR Nº " & TextBox40.Text & " no tiene datos Cargados")
            DesBloquearControles()
            TextBox40.Focus()
            Exit Sub
        Else
            TextBox35.ReadOnly = True
            EnlazarDatosASR()
        End If
    End Sub

    Private Sub EnlazarDatosOT()
        TextBox2.DataBindings.Clear()
        Label19.DataBindings.Clear()
        TextBox2.DataBindings.Add(New Binding("Tag", dt, "CODCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Text", dt, "NUMCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dt, "CLIENTE"))
        ' Clearing right after binding leaves the first row's client key, number and name as plain
        ' values, so the boxes no longer follow dt.
        TextBox2.DataBindings.Clear()
        Label19.DataBindings.Clear()

        BuscarManoObra()
        BuscarPedidosMateriales()
    End Sub

    Private Sub EnlazarDatosASR()

        CargarASR()

    End Sub


End Class
