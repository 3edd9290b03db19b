' Handles the pricing, branch lookup, instalment and payment-panel steps of the sales form, plus
' saving and restoring its window state and gradient colours. SugerirPrecio reads a product's
' price rows through sentVentas and walks them in up to nine priority passes. It writes each
' candidate into txtPrecio and returns the first match. The key and focus handlers move the cursor
' between fields. They also validate or look up codes through the shared funcion helper and
' Buscar_Tabla. Configuraciones and Ventas_Closing read and write the same "add" entries, keyed by
' the form's Name, in ElriVo.xml beside the executable.
Imports System.Xml
Imports System.Reflection
Imports System.io
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing



Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 0 when the product has no price rows for this company and branch. Each pass j checks
    ''' every row against a narrower or wider rule: 1 branch and list; 2 TextBox35.Tag branch and
    ''' list; 3 TextBox6.Tag currency and list; 4 list only; 5 TextBox6.Tag currency; 6
    ''' TextBox15.Tag currency; 7 TextBox16.Tag currency; 8 the list typed in TextBox11. The first
    ''' matching row ends the search.
    ''' </summary>
    Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CODIGO_LISTA As Long) As Decimal
        Dim i As Integer
        Dim j As Integer
        Dim CodMoneda As Long
        ' detPrecio is a form-level table, so other members see the rows from the last price
        ' suggestion.
        detPrecio = sentVentas.Producto_Precio(CodProducto, EmpCodigo, CodSucursal)
        SugerirPrecio = 0.0
        For j = 1 To 9
            RetornarPrioridad = 0
            For i = 0 To detPrecio.Rows.Count - 1
                CodMoneda = detPrecio.Rows(i).Item("CODMONEDA")
                ' These two calls run for each row's own currency before any conversion below
                ' reads TxtMoneda1, TxtMoneda24 and canDecimales.
                DecimalPrecio(CodMoneda)
                CotizacionMonedaPrecio(CodMoneda)
                ' Fecha1.Text is compared with the row's validity bounds. Inside the range the
                ' promotional price is used, otherwise the regular sale price.
                If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                    txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                Else
                    txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                End If
                ' The converting passes use this value rather than the text re-read inside the
                ' case. For example, price 10 with TxtMoneda24 = 2 and TxtMoneda1 = 4 gives 10 * 2
                ' / 4 = 5, rounded to canDecimales places. A zero in TxtMoneda1 makes the Decimal
                ' division throw.
                Dim PrecioPromocionDecimal As Decimal = CDec(txtPrecio.Text)
                RetornarPrioridad = 0
                Select Case j

                    Case 1
                        If detPrecio.Rows(i).Item("CODSUCURSAL") = CodSucursal And detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTA Then
                            If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                            Else
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                            End If
                            Dim CotizDec, CotizPrecio As Decimal
                            CotizDec = TxtMoneda1.Text
                            CotizPrecio = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(PrecioPromocionDecimal * CotizPrecio / CotizDec, canDecimales)
                            SugerirPrecio = txtPrecio.Text
                            ' Setting j to 9 and leaving the row loop makes the outer Next step j
                            ' to 10, which ends both loops.
                            j = 9
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i).Item("CODSUCURSAL") = TextBox35.Tag And detPrecio.Rows(i).Item("codlista") = CODIGO_LISTA Then
                            If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                            Else
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                            End If
                            Dim CotizDec, CotizPrecio As Decimal
                            CotizDec = TxtMoneda1.Text
                            CotizPrecio = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(PrecioPromocionDecimal * CotizPrecio / CotizDec, canDecimales)
                            SugerirPrecio = txtPrecio.Text
                            j = 9
                            Exit For
                        End If
                    ' Passes 3 and 5 return the row's price as stored, without the currency
                    ' conversion the other passes apply.
                    Case 3
                        If detPrecio.Rows(i).Item("CODMONEDA") = TextBox6.Tag And detPrecio.Rows(i).Item("codlista") = CODIGO_LISTA Then
                            If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                            Else
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                            End If
                            SugerirPrecio = txtPrecio.Text
                            j = 9
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("codlista") = CODIGO_LISTA Then
                            If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                            Else
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                            End If
                            Dim CotizDec, CotizPrecio As Decimal
                            CotizDec = TxtMoneda1.Text
                            CotizPrecio = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(PrecioPromocionDecimal * CotizPrecio / CotizDec, canDecimales)
                            SugerirPrecio = txtPrecio.Text
                            j = 9
                            Exit For
                        End If
                    Case 5
                        If detPrecio.Rows(i).Item("CODMONEDA") = TextBox6.Tag Then
                            If Fecha1.Text >= detPrecio.Rows(i).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(i).Item("VIGENCIAHASTA") Then
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOPROMOCION")
                            Else
                                txtPrecio.Text = detPrecio.Rows(i).Item("PRECIOVENTA")
                            End If
                            SugerirPrecio = txtPrecio.Text
                            j = 9
                            Exit For
                        End If
                    Case 6
                        If detPrecio.Rows(i).Item("CODMONEDA") = TextBox15.Tag Then
                            Dim CotizDec, CotizPrecio As Decimal
                            CotizDec = TxtMoneda1.Text
                            CotizPrecio = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(PrecioPromocionDecimal * CotizPrecio / CotizDec, canDecimales)
                            SugerirPrecio = txtPrecio.Text
                            j = 9
                            Exit For
                        End If
                    Case 7
                        If detPrecio.Rows(i).Item("CODMONEDA") = TextBox16.Tag Then
                            Dim CotizDec, CotizPrecio As Decimal
                            CotizDec = TxtMoneda1.Text
                            CotizPrecio = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(PrecioPromocionDecimal * CotizPrecio / CotizDec, canDecimales)
                            SugerirPrecio = txtPrecio.Text
                            j = 9
                            Exit For
                        End If
                    Case 8
                        If detPrecio.Rows(i).Item("CODLISTA") = Val(TextBox11.Text) Then
                            Dim CotizDec, CotizPrecio As Decimal
                            CotizDec = TxtMoneda1.Text
                            CotizPrecio = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(PrecioPromocionDecimal * CotizPrecio / CotizDec, canDecimales)
                            SugerirPrecio = txtPrecio.Text
                            j = 9
                            Exit For
                        End If

                    ' Only reached as pass 9, when no earlier rule matched. It runs for every row
                    ' without exiting, so the last row's converted price is returned.
                    Case Else

                        Dim CotizDec, CotizPrecio As Decimal
                        CotizDec = TxtMoneda1.Text
                        CotizPrecio = TxtMoneda24.Text
                        txtPrecio.Text = Math.Round(PrecioPromocionDecimal * CotizPrecio / CotizDec, canDecimales)
                        SugerirPrecio = txtPrecio.Text
                End Select

            Next
        Next
    End Function

    ''' <summary>
    ''' Characters outside the allowed set are zeroed and swallowed. Enter moves to TextBox3, and
    ''' '*' opens the branch search instead of being typed.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Caracteres As Object
        Caracteres = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"
        If InStr(Caracteres, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox3.Focus()
        'busca sucursal
        If KeyAscii = 42 Then
            ' Buscar_Tabla leaves its choice in the shared Campo_*_tablas fields, and a key of "0"
            ' means nothing was picked, so the box keeps its value.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox17.Tag = Val(Campo_clave_tablas)
                TextBox17.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            ' Marking the key handled keeps the '*' out of the text box after the lookup.
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Only checks while cmdGrabar is enabled, and an empty box is accepted. The branch number
    ''' typed is turned into its code in Tag. A code of 0 means no such branch, so the user is
    ''' warned and focus returns to the box.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then Exit Sub
            Label31.Text = ""
            TextBox17.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
            If TextBox17.Tag = 0 Then
                Mensajes("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
                Exit Sub
            End If
            Label31.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
        End If
    End Sub

    ''' <summary>
    ''' Reads window state and gradient colours from ElriVo.xml beside the executable. Load throws
    ''' if the file is missing, and a missing configuration/Usuario element fails on the loop.
    ''' </summary>
    Private Sub Configuraciones()
        ' Keys read are the form's Name for window state ("1" maximizes, any other value restores
        ' Normal) and Name plus "Color1" or "Color2" for the gradient colours, decoded by
        ' ColorGuardado.
        Dim Conf As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim InfoConf As System.IO.FileInfo
        Dim ArchConf As String = Conf.Location
        Dim RutaConf As String = ArchConf
        RutaConf = IO.Path.GetDirectoryName(ArchConf)
        InfoConf = New System.IO.FileInfo(RutaConf & "\ElriVo.xml")
        Dim xmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(InfoConf.FullName)
        For Each nodo As XmlNode In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only existing "add" entries with matching keys are updated. A key absent from the file is
    ''' not created, so that setting is not saved.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Conf As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim InfoConf As System.IO.FileInfo
        Dim ArchConf As String = Conf.Location
        Dim RutaConf As String = ArchConf
        RutaConf = IO.Path.GetDirectoryName(ArchConf)
        InfoConf = New System.IO.FileInfo(RutaConf & "\ElriVo.xml")
        Dim xmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(InfoConf.FullName)
        For Each nodo As XmlNode In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    ' Color1 and Color2 are written as they stand, and Configuraciones later
                    ' decodes them through ColorGuardado.
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving rewrites the whole configuration file at the same path it was loaded from.
        xmlDoc.Save(InfoConf.FullName)
    End Sub

    ''' <summary>
    ''' Scrolling the detail grid moves focus off it: to TextBox9 while a document is being edited,
    ''' otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Binds DgCuotas to the detCobranza table of myDataSet2 and puts the cursor on the last
    ''' instalment, row count minus one in column 0, so three rows select cell (2, 0). With no rows
    ''' the grid's styles and binding are cleared. Any exception is swallowed, leaving the grid as
    ''' far as it got.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            Me.DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = Me.myDataSet2.Tables("detCobranza")
                Dim i As Integer = detCobranza.Rows.Count - 1
                Dim Celda As New DataGridCell(i, 0)
                DgCuotas.CurrentCell = Celda
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The instalment grid is rebuilt only when Panel1 becomes visible, not when it hides.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible = True Then MostrarDataGrid()
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter moves to TextBox39. KeyAscii is 0 only for a NUL character, so the second check
        ' rarely swallows a key.
        If KeyAscii = 13 Then TextBox39.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox39.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' The frequency is read from the dialog after ShowDialog returns but before Dispose. Val turns
    ''' a non-numeric entry into 0, which puts the first due date on the document date.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim Vencimientos As New frmVencimiento
        Vencimientos.TextBox19.Focus()
        Vencimientos.ShowDialog()
        frecuencia = Val(Vencimientos.TextBox19.Text)
        Vencimientos.Dispose()
        cantidadcuotas = 0
        ' Value is reset before TextBox22 gets the new date. A ValueChanged raised here therefore
        ' validates the previous first due date.
        NumericUpDown1.Value = cantidadcuotas
        ' The first due date is the document date plus the frequency in days, for example 30 days
        ' after the document date for a frequency of 30.
        TextBox22.Text = CDate(Fecha1.FechaCadena).AddDays(frecuencia)

    End Sub
    ''' <summary>
    ''' Shows the stock form for the product passed in Tag as a modal dialog. It returns no value.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Long)
        Dim existe As New existencias
        existe.Tag = codigo_producto
        existe.ShowDialog()
        existe.Dispose()
    End Function


    ''' <summary>
    ''' A blank first due date only warns and does not stop the checks. Nothing is generated while
    ''' Fecha1.FechaCadena is empty. A due date earlier than the document date stops here. A
    ''' negative count warns but GeneraCuotas still runs.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If TextBox22.Text = "" Then
            Mensajes("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        If Fecha1.FechaCadena <> "" Then
            If IsDate(TextBox22.Text) Then
                If CDate(TextBox22.Text) < CDate(Fecha1.FechaCadena) Then
                    Mensajes("Esta fecha no puede ser menor que la fecha del comprobante")
                    TextBox22.Focus()
                    Exit Sub
                End If
                If NumericUpDown1.Value < 0 Then
                    Mensajes("No ha definido la cantidad de cuotas")
                    NumericUpDown1.Focus()
                End If
                Call GeneraCuotas()
            Else
                Mensajes("La fecha introducida no es válida")
                TextBox22.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda27 is display only: keys are swallowed and focus is sent to TextBox9. Its text is
    ''' mirrored into Label37.
    ''' </summary>
    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtMoneda27_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda27.GotFocus
        TextBox9.Focus()
    End Sub

    Private Sub TxtMoneda27_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda27.TextChanged
        Label37.Text = Me.TxtMoneda27.Text
    End Sub


    ''' <summary>
    ''' Payment entry needs at least one detail row, otherwise focus goes back to product entry. The
    ''' collection method with PRIORIDAD 1 is filled in as the default. Panel2 is locked while
    ''' Panel3 is open.
    ''' </summary>
    Private Sub cmdCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCobro.Click
        If detVentas.Rows.Count = 0 Then
            TextBox9.Focus()
            Exit Sub
        End If
        Panel2.Enabled = False
        TextBox23.Text = funcion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "PRIORIDAD", CStr(1), EmpCodigo)
        Panel3.Visible = True
        If Panel3.Visible = True Then
            Me.Borrar1.Visible = False
            Me.Borrar2.Visible = False
            Me.Nuevo1.Visible = False
            Me.Nuevo2.Visible = False
            Me.Volcar1.Visible = False
            Me.Volcar2.Visible = False
            Me.Zoom2.Visible = False
            Me.Zoom1.Visible = False
            Me.Copiar1.Visible = False
            Me.Copiar2.Visible = False
        ElseIf Panel3.Visible = False Then
            Me.Borrar1.Visible = True
            Me.Borrar2.Visible = True
            Me.Nuevo1.Visible = True
            Me.Nuevo2.Visible = True
            Me.Volcar1.Visible = True
            Me.Volcar2.Visible = True
            Me.Zoom2.Visible = True
            Me.Zoom1.Visible = True
            Me.Copiar1.Visible = True
            Me.Copiar2.Visible = True
        End If
        MostrarDataGridCaja()
    End Sub


    ''' <summary>
    ''' Closing the payment panel restores the buttons hidden by cmdCobro_Click and unlocks Panel2
    ''' before returning focus to cmdGrabar.
    ''' </summary>
    Private Sub cmdSalirFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirFormaCobro.Click
        Panel3.Visible = False
        If Panel3.Visible = False Then
            Me.Borrar1.Visible = True
            Me.Borrar2.Visible = True
            Me.Nuevo1.Visible = True
            Me.Nuevo2.Visible = True
            Me.Volcar1.Visible = True
            Me.Volcar2.Visible = True
            Me.Zoom2.Visible = True
            Me.Zoom1.Visible = True
            Me.Copiar1.Visible = True
            Me.Copiar2.Visible = True
        End If
        Panel2.Enabled = True
        Me.cmdGrabar.Focus()
    End Sub


End Class
