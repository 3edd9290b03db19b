' Partial form class for editing a sale, covering price suggestion, keyboard navigation between
' fields, branch lookup, instalment setup and the payment panel. SugerirPrecio loads the product's
' price rows into detPrecio and searches them in up to nine passes, from the most specific match
' (branch plus priority) to a plain fallback, converting currency in some passes with TxtMoneda1,
' TxtMoneda24 and canDecimales. The branch chosen through TextBox17 (lookup or validation) is
' stored in its Tag, which SugerirPrecio's second pass compares against. Window state and gradient
' colours are read from ElriVo.xml beside the executable and written back to the same entries when
' the form closes. Opening the payment panel (Panel3) disables Panel2 and hides the edit buttons,
' and cmdSalirFormaCobro_Click restores both.
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    'precio
    Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long) As Decimal
        Dim precioGS As Decimal
        Dim fila As Integer
        Dim Precio As Decimal
        Dim CodMoneda As Long
        Dim CotMoneda As Decimal
        Dim FilaPrecio As Integer
        ' Price rows for the product in company EmpCodigo; every pass below scans this same table.
        detPrecio = sentVentas.Producto_Precio(CodProducto, EmpCodigo, 0)
        ' Stays 0 if detPrecio has no rows, because then no Case branch is ever reached.
        SugerirPrecio = 0

        ' Pass numbers go from most to least specific match. A match sets FilaPrecio to 9 and
        ' leaves the row loop, so Next raises it to 10 and the search ends; pass 9 (Case Else)
        ' runs only when passes 1 to 8 found nothing.
        For FilaPrecio = 1 To 9
            ' RetornarPrioridad is reset on each pass and each row, so after the search it holds
            ' the matched row's priority, or the last row's priority after the fallback pass.
            RetornarPrioridad = 0
            For fila = 0 To detPrecio.Rows.Count - 1
                CodMoneda = detPrecio.Rows(fila)("CODMONEDA")

                ' Called with each row's currency before that row's price is read, so the values
                ' used by the conversion branches are the ones in place for this row.
                Call DecimalPrecio(CodMoneda)
                Call CotizacionMonedaPrecio(CodMoneda)

                ' txtPrecio doubles as a work field, so after the call it shows the last price
                ' written by whichever branch ran, not what it showed before.
                txtPrecio.Text = detPrecio.Rows(fila)("PRECIOVENTA")
                Call txtPrecio.TextoSQL(txtPrecio.Text)
                ' Precio is this row's raw price; passes 4 and 6 to 9 convert it instead of
                ' returning it unchanged.
                Precio = CDec(txtPrecio.Text)
                RetornarPrioridad = 0

                Select Case FilaPrecio
                    Case 1
                        ' Pass 1 compares the row against the branch in TextBox35.Tag and the
                        ' requested priority, returning the stored price without conversion.
                        If detPrecio.Rows(fila)("CODSUCURSAL") = TextBox35.Tag And _
                           detPrecio.Rows(fila)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.Text = detPrecio.Rows(fila)("PRECIOVENTA")
                            Call txtPrecio.TextoSQL(txtPrecio.Text)
                            SugerirPrecio = CDec(txtPrecio.Text)
                            RetornarPrioridad = detPrecio.Rows(fila)("CODPRIORIDAD")
                            FilaPrecio = 9
                            'sugerir precio datos indicados
                            Exit For
                        End If
                    Case 2
                        ' Pass 2 does the same with the branch chosen in TextBox17, whose Tag is
                        ' set by the lookup or by validation.
                        If detPrecio.Rows(fila)("CODSUCURSAL") = TextBox17.Tag And _
                           detPrecio.Rows(fila)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.Text = detPrecio.Rows(fila)("PRECIOVENTA")
                            Call txtPrecio.TextoSQL(txtPrecio.Text)
                            SugerirPrecio = CDec(txtPrecio.Text)
                            RetornarPrioridad = detPrecio.Rows(fila)("CODPRIORIDAD")
                            FilaPrecio = 9
                            'sugerir precio datos indicados
                            Exit For
                        End If
                    Case 3
                        ' Pass 3 matches the currency in TextBox6.Tag together with the priority.
                        If detPrecio.Rows(fila)("CODMONEDA") = TextBox6.Tag And _
                            detPrecio.Rows(fila)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.Text = detPrecio.Rows(fila)("PRECIOVENTA")
                            Call txtPrecio.TextoSQL(txtPrecio.Text)
                            SugerirPrecio = CDec(txtPrecio.Text)
                            RetornarPrioridad = detPrecio.Rows(fila)("CODPRIORIDAD")
                            FilaPrecio = 9
                            'sugerir precio datos indicados
                            Exit For
                        End If
                    Case 4
                        ' Pass 4 needs only the priority and converts the price, for example
                        ' Precio 10, TxtMoneda24 of 5, TxtMoneda1 of 2 and canDecimales 2 give 10
                        ' * 5 / 2 = 25.00.
                        If detPrecio.Rows(fila)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.Text = detPrecio.Rows(fila)("PRECIOVENTA")
                            Call txtPrecio.TextoSQL(txtPrecio.Text)
                            precioGS = CDec(TxtMoneda1.Text)
                            CotMoneda = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = Math.Round(Precio * CotMoneda / precioGS, canDecimales)
                            SugerirPrecio = CDec(txtPrecio.Text)
                            RetornarPrioridad = detPrecio.Rows(fila)("CODPRIORIDAD")
                            FilaPrecio = 9
                            'sugerir precio datos indicados
                            Exit For
                        End If
                    Case 5
                        ' Pass 5 accepts any priority as long as the currency is the one in
                        ' TextBox6.Tag, and returns the price unconverted.
                        If detPrecio.Rows(fila)("CODMONEDA") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(fila)("PRECIOVENTA")
                            Call txtPrecio.TextoSQL(txtPrecio.Text)
                            SugerirPrecio = CDec(txtPrecio.Text)
                            RetornarPrioridad = detPrecio.Rows(fila)("CODPRIORIDAD")
                            FilaPrecio = 9
                            'sugerir precio datos indicados
                            Exit For
                        End If
                    Case 6
                        ' Passes 6 and 7 match the currencies in TextBox15.Tag and TextBox16.Tag
                        ' and return the converted price.
                        If detPrecio.Rows(fila)("CODMONEDA") = TextBox15.Tag Then
                            precioGS = CDec(TxtMoneda1.Text)
                            CotMoneda = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = Math.Round(Precio * CotMoneda / precioGS, canDecimales)
                            SugerirPrecio = CDec(txtPrecio.Text)
                            RetornarPrioridad = detPrecio.Rows(fila)("CODPRIORIDAD")
                            FilaPrecio = 9
                            'sugerir precio datos indicados
                            Exit For
                        End If
                    Case 7
                        If detPrecio.Rows(fila)("CODMONEDA") = TextBox16.Tag Then
                            precioGS = CDec(TxtMoneda1.Text)
                            CotMoneda = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = Math.Round(Precio * CotMoneda / precioGS, canDecimales)
                            SugerirPrecio = CDec(txtPrecio.Text)
                            RetornarPrioridad = detPrecio.Rows(fila)("CODPRIORIDAD")
                            FilaPrecio = 9
                            'sugerir precio datos indicados
                            Exit For
                        End If
                    Case 8
                        ' Pass 8 matches the client type typed in TextBox11, read through Val so
                        ' non-numeric text compares as 0.
                        If detPrecio.Rows(fila)("CODTIPOCLIENTE") = Val(TextBox11.Text) Then
                            precioGS = CDec(TxtMoneda1.Text)
                            CotMoneda = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = Math.Round(Precio * CotMoneda / precioGS, canDecimales)
                            SugerirPrecio = CDec(txtPrecio.Text)
                            RetornarPrioridad = detPrecio.Rows(fila)("CODPRIORIDAD")
                            FilaPrecio = 9
                            'sugerir precio datos indicados
                            Exit For
                        End If
                    ' Fallback with no condition and no Exit For: every row is converted in turn
                    ' and the last row's value is what is returned.
                    Case Else
                        precioGS = CDec(TxtMoneda1.Text)
                        CotMoneda = CDec(TxtMoneda24.Text)
                        txtPrecio.Text = Math.Round(Precio * CotMoneda / precioGS, canDecimales)
                        SugerirPrecio = CDec(txtPrecio.Text)
                        RetornarPrioridad = detPrecio.Rows(fila)("CODPRIORIDAD")
                        'sugerir precio por default
                End Select
            Next
        Next
    End Function

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Any key outside this list, which includes Backspace, Enter, space and the asterisk, is
        ' turned into code 0 and swallowed at the end.
        Dim lowerAcepted As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " " & "*"
        Dim charcode As Short = Asc(e.KeyChar)
        If InStr(lowerAcepted, Chr(charcode)) = 0 Then
            charcode = 0
        End If
        ' Enter moves on to TextBox3, the same target as the Down arrow in TextBox17_KeyDown.
        If charcode = 13 Then
            TextBox3.Focus()
        End If

        ' Asterisk opens the branch search; a key of "0" back from the search leaves the field
        ' unchanged, otherwise Tag gets the key, Text the branch number and Label31 its
        ' description.
        If charcode = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox17.Tag = Val(Campo_clave_tablas)
                Me.TextBox17.Text = Campo_numero_tablas
                Me.Label31.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If charcode = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        ' Checks only while cmdGrabar is enabled, and an empty field is left alone.
        If cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then Exit Sub
            Me.Label31.Text = ""
            ' Validar_Tabla gives 0 when the branch number is not found for EmpCodigo; that 0 in
            ' Tag triggers the message and keeps focus here.
            Me.TextBox17.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox17.Text, EmpCodigo)

            If Me.TextBox17.Tag = 0 Then
                Mensajes("Codigo no existe...Verifique!!!")
                Me.TextBox17.Focus()
            Else
                Me.Label31.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox17.Text, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub Configuraciones()
        Dim ass As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim fi As System.IO.FileInfo
        Dim elem As Xml.XmlNode
        Dim Pth As String
        Pth = ass.Location
        'Aqui cargamos en una variable la propiedad Page de la clase Path la 
        'cual nos permite obtener el PATH del fichero, el método GetDirectionName 
        'nos retorna en una cadena de caracteres la ruta contenida en PTH
        Pth = System.IO.Path.GetDirectoryName(Pth)
        ' Settings file sits in the folder of the running assembly; the Closing handler reads and
        ' saves the same path.
        fi = New System.IO.FileInfo(Pth & "\ElriVo.xml")
        Dim Doc As New Xml.XmlDocument
        ' Without a resolver the document loads without fetching any external resources it refers
        ' to.
        Doc.XmlResolver = Nothing
        Doc.Load(fi.FullName)

        ' Only "add" entries under configuration/Usuario count; the key equal to the form name
        ' holds "1" for maximized, anything else for normal, and the keys suffixed Color1 and
        ' Color2 hold the gradient colours converted through ColorGuardado.
        For Each elem In Doc("configuration")("Usuario")
            If elem.Name = "add" Then
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If elem.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(elem.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(elem.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub Ventas_modifica_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ass As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim fi As System.IO.FileInfo
        Dim elem As Xml.XmlNode
        Dim Pth As String
        Pth = ass.Location
        'Aqui cargamos en una variable la propiedad Page de la clase Path la 
        'cual nos permite obtener el PATH del fichero, el método GetDirectionName 
        'nos retorna en una cadena de caracteres la ruta contenida en PTH
        Pth = System.IO.Path.GetDirectoryName(Pth)
        fi = New System.IO.FileInfo(Pth & "\ElriVo.xml")
        Dim Doc As New Xml.XmlDocument
        Doc.XmlResolver = Nothing
        Doc.Load(fi.FullName)

        ' Only entries already in the file are updated; a missing key is not added, so that
        ' setting is not saved.
        For Each elem In Doc("configuration")("Usuario")
            If elem.Name = "add" Then
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        elem.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elem.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 are written as they stand, to be read back through
                    ' ColorGuardado by Configuraciones.
                    elem.Attributes.GetNamedItem("value").Value = Color1
                End If
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    elem.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The file is saved in place, so the next Configuraciones call sees these values.
        Doc.Save(fi.FullName)
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        ' Scrolling the detail grid moves focus out of it: to the entry field TextBox9 while
        ' editing, otherwise to cmdModificar.
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdModificar.Focus()
        End If
    End Sub

    Private Sub MostrarDataGrid() 'nivel 1
        Try
            DgCuotas.DataSource = Nothing
            ' With rows present, the grid binds to the detCobranza table of myDataSet2 and its
            ' current cell is set to the first column of the last row.
            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim CurrentCell As New DataGridCell(detCobranza.Rows.Count - 1, 0)
                DgCuotas.CurrentCell = CurrentCell
            Else
                ' With no rows, table styles are cleared as well as the data source, so the next
                ' binding starts without old column layouts.
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
        Catch ex As Exception

        Finally
        End Try
    End Sub

    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible Then
            ' The instalment grid is rebuilt each time Panel1 becomes visible, so it reflects
            ' detCobranza at that moment.
            Call MostrarDataGrid()
        End If
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim charcode As Short = Asc(e.KeyChar)
        If charcode = 13 Then
            TextBox39.Focus()
        End If
        ' Only the NUL character has code 0 here; unlike TextBox17, this field filters no other
        ' keys.
        If charcode = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox39.Focus()
        End Select
    End Sub

    Private Sub CargarVencimiento()
        Dim frmVenc As New frmVencimiento
        frmVenc.TextBox19.Focus()
        ' The frequency is read from the dialog's TextBox19 after ShowDialog returns and before
        ' Dispose.
        frmVenc.ShowDialog()
        ' Val turns non-numeric input into 0, which puts the first due date on the voucher date
        ' itself.
        frecuencia = Val(frmVenc.TextBox19.Text)
        frmVenc.Dispose()
        cantidadcuotas = 0
        ' Setting the count to 0 can raise NumericUpDown1_ValueChanged, which checks the dates and
        ' may call GeneraCuotas.
        Me.NumericUpDown1.Value = cantidadcuotas
        ' First due date is the voucher date plus the frequency in days, so a frequency of 30 puts
        ' it 30 days after the voucher date.
        TextBox22.Text = CDate(Me.Fecha1.FechaCadena).AddDays(CDbl(frecuencia))
    End Sub

    Public Function verexistencias(ByVal codigo_producto As Long)
        Dim frm As New existencias
        ' Product code is passed to the stock form through its Tag; the function returns no value.
        frm.Tag = codigo_producto
        frm.ShowDialog()
        frm.Dispose()
    End Function

#Region "nivel 1"

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' The blank-date message does not stop the handler; the checks below still run.
        If Me.TextBox22.Text = "" Then
            Mensajes("La fecha del 1er. vencimiento no puede quedar en blanco")
            Me.TextBox22.Focus()
        End If
        If Me.Fecha1.FechaCadena <> "" Then
            If IsDate(Me.TextBox22.Text) Then
                ' A due date earlier than the voucher date stops the handler before GeneraCuotas
                ' is reached.
                If CDate(Me.TextBox22.Text) < CDate(Me.Fecha1.FechaCadena) Then
                    Mensajes("Esta fecha no puede ser menor que la fecha del comprobante")
                    Me.TextBox22.Focus()
                    Exit Sub
                End If
                If Me.NumericUpDown1.Value < 0 Then
                    Mensajes("No ha definido la cantidad de cuotas")
                    Me.NumericUpDown1.Focus()
                End If
                ' Reached once Fecha1 has a value and TextBox22 holds a valid date no earlier than
                ' the voucher date.
                Call GeneraCuotas()
            Else
                Mensajes("La fecha introducida no es válida")
                Me.TextBox22.Focus()
            End If
        End If
    End Sub
#End Region


    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        ' Every key is swallowed, so TxtMoneda27 changes only from code, and its text is mirrored
        ' to Label37.
        e.Handled = True
    End Sub

    Private Sub TxtMoneda27_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda27.GotFocus
        ' Focus is sent straight on to TextBox9, so the user can never stay in this field.
        Me.TextBox9.Focus()
    End Sub

    Private Sub TxtMoneda27_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda27.TextChanged
        Label37.Text = TxtMoneda27.Text
    End Sub


    Private Sub cmdCobro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCobro.Click
        ' Payment cannot be opened without detail lines; focus goes back to the entry field
        ' instead.
        If detVentas.Rows.Count = 0 Then
            TextBox9.Focus()
            Exit Sub
        End If
        Panel2.Enabled = False
        ' Fills TextBox23 with the NUMFORCOBRO value of the payment type whose PRIORIDAD is 1.
        TextBox23.Text = funcion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "PRIORIDAD", 1, EmpCodigo)

        Panel3.Visible = True

        ' Visible reads back False while a parent control is hidden, so the second branch, which
        ' shows the buttons, runs only then.
        If Panel3.Visible Then
            Borrar1.Visible = False
            Borrar2.Visible = False
            Nuevo1.Visible = False
            Nuevo2.Visible = False
            Volcar1.Visible = False
            Volcar2.Visible = False
            Zoom2.Visible = False
            Zoom1.Visible = False
            Copiar1.Visible = False
            Copiar2.Visible = False
        ElseIf Not Panel3.Visible Then
            Borrar1.Visible = True
            Borrar2.Visible = True
            Nuevo1.Visible = True
            Nuevo2.Visible = True
            Volcar1.Visible = True
            Volcar2.Visible = True
            Zoom2.Visible = True
            Zoom1.Visible = True
            Copiar1.Visible = True
            Copiar2.Visible = True
        End If
        ' Loads the payment grid after the panel is set up.
        Call MostrarDataGridCaja()
    End Sub

    Private Sub cmdSalirFormaCobro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalirFormaCobro.Click
        Panel3.Visible = False
        ' Undoes cmdCobro_Click: the edit buttons come back, Panel2 is enabled again and focus
        ' moves to cmdGrabar.
        If Not Panel3.Visible Then
            Borrar1.Visible = True
            Borrar2.Visible = True
            Nuevo1.Visible = True
            Nuevo2.Visible = True
            Volcar1.Visible = True
            Volcar2.Visible = True
            Zoom2.Visible = True
            Zoom1.Visible = True
            Copiar1.Visible = True
            Copiar2.Visible = True
        End If
        Panel2.Enabled = True
        cmdGrabar.Focus()
    End Sub

End Class
