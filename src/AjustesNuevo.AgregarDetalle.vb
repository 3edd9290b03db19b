' Adds detail lines to an adjustment form and switches the form into new or edit mode.
' agregarDetalle checks the product, quantity, cost and, when required, the expiry date. It merges
' the entry with a matching existing row, rebuilds and rebinds the grid, then may open a panel for
' the product line. txtFocus works as a command channel: its Text is set before it gets focus, and
' its GotFocus handler runs agregarDetalle or agregarNuevoDetalle based on that text. MoverLinea
' frames a control with six line controls; Nuevo and Modificar prepare the form for a new or an
' edited voucher.
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

#End Region


#Region " Agregar detalle "
    Public Sub agregarDetalle()

        Dim Dgc As DataGridCell
        Dim maneja As Integer

        ' maneja is read for the product code in TextBox9.Tag; a value of 1 makes the expiry date
        ' mandatory and adds date and lot to the duplicate match below.
        maneja = Principal.funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)

        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        ' An empty quantity or cost leaves without a message, so the zero comparisons below never
        ' receive an empty string.
        If TxtMoneda3.Text = "" Then
            Exit Sub
        End If

        If TxtMoneda4.Text = "" Then
            Exit Sub
        End If

        If maneja = 1 Then
            If Fecha3.Text = "" Or Fecha2.Text = "  /  /    " Then
                Mensaje("Ingrese la Fecha de Vencimiento", WinPopup1)
                txtFocus.Text = "nolimpia"
                Fecha3.Focus()
                Exit Sub
            End If
        End If

        ' Text is converted implicitly for the comparison, so "0" and "0.00" both count as zero.
        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
        Else
            If TxtMoneda4.Text = 0 Then
                Mensaje("Ingrese el Costo del Producto ", WinPopup1)
                txtFocus.Text = "nolimpia"
                TxtMoneda4.Focus()
            Else
                Dim indice As Long
                Dim total As Integer

                ' Rows are visited 1-based and read at indice - 1. After the first match sets
                ' EstadoDetalle to 2, the EstadoDetalle = 0 guard skips the remaining rows, so
                ' only one row is merged. Example: an existing CANTIDAD of 5 plus an entered 3
                ' puts 8 in TxtMoneda3, and Linea takes column 0 of that grid row.
                For indice = 1 To detAjustes.Rows.Count
                    If EstadoDetalle = 0 Then
                        If maneja = 1 Then

                            If detAjustes.Rows(indice - 1)("CODIGO") = TextBox9.Text And detAjustes.Rows(indice - 1)("FECHAVCTO") = Fecha2.Text And detAjustes.Rows(indice - 1)("LOTE") = TextBox5.Text Then
                                EstadoDetalle = 2
                                _Cantidad = Val(detAjustes.Rows(indice - 1)("CANTIDAD")) + Val(TxtMoneda3.Text)
                                TxtMoneda3.Text = _Cantidad
                                Linea = dgDetalle(indice - 1, 0)
                            End If
                        Else
                            If detAjustes.Rows(indice - 1)("CODIGO") = TextBox9.Text Then
                                EstadoDetalle = 2
                                _Cantidad = Val(detAjustes.Rows(indice - 1)("CANTIDAD")) + Val(TxtMoneda3.Text)
                                TxtMoneda3.Text = _Cantidad
                                Linea = dgDetalle(indice - 1, 0)
                            End If
                        End If

                    End If
                Next
                ' The rebuild runs after the scan has set EstadoDetalle and the merged quantity;
                ' the grid is then rebound to detAjustes.
                MakeDataSet()
                MakeDataStyle()
                dgDetalle.DataSource = detAjustes

                ' RadioButton1 and RadioButton2 stay locked while detail rows exist; only an empty
                ' table re-enables them and clears the grid's styles and data source.
                If detAjustes.Rows.Count <= 0 Then
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                    RadioButton1.Enabled = True
                    RadioButton2.Enabled = True
                Else
                    RadioButton1.Enabled = False
                    RadioButton2.Enabled = False
                End If

                ' The quantity is captured before limpiarDetalle runs.
                CantidadAux = TxtMoneda3.Text

                limpiarDetalle()

                ' Selects the last row; with 4 rows the current cell becomes (3, 0).
                total = detAjustes.Rows.Count - 1
                Dgc = New DataGridCell(total, 0)
                dgDetalle.CurrentCell = Dgc


                'Buscamos si estas en linea tarjetas
                If Val(CodigoLinea.Text.Trim) = Val(TARJETAS) And TextBox9.Tag <> CARGAEXPRES Then

                    Mensaje("Estas Ingresando la Linea Tarjetas", WinPopup1)
                    DeshabilitarPaneles()
                    Panel1.Visible = True
                    TextBox5.Text = ""
                    TextBox20.Text = ""
                    TextBox5.Enabled = True
                    TextBox20.Enabled = True

                    TextBox5.Focus()
                End If

                'Buscamos si estas en Equipos
                If Val(CodigoLinea.Text.Trim) = Val(ESN) Then

                    Mensaje("Estas Ingresando la Linea Aparatos", WinPopup1)
                    DeshabilitarPaneles()
                    Panel8.Visible = True
                    TextBox21.Text = ""
                    TextBox21.Enabled = True
                    TextBox21.Focus()

                End If
                'Buscamos si estas en SIMCARD
                If Val(CodigoLinea.Text.Trim) = Val(SIMCARD) Then

                    Mensaje("Estas Ingresando la Linea SIMCARD", WinPopup1)
                    DeshabilitarPaneles()
                    Panel9.Visible = True
                    TextBox19.Text = ""
                    TextBox19.Enabled = True
                    TextBox19.Focus()

                End If
            End If
        End If
    End Sub

    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Setting the text before focusing makes txtFocus_GotFocus run agregarNuevoDetalle.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()

    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        ' The first block rewrites Text to "agregarNuevoDetalle()", so the second check is then
        ' true and both agregarDetalle and agregarNuevoDetalle run in the same call.
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If

        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()

        End If
    End Sub

    ''' <summary>
    ''' a is late-bound and must expose Location, Width and Height. Example: for a control at (100,
    ''' 50) with width 80, Linea1 goes to (98, 25) at 3×45, and Linea2 goes to (98, 69) at 84×3.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

#End Region

#Region " Metodos Ocultos "
    Private Sub Nuevo()
        Limpiar()
        DesHabilitarShow()
        ' TextBox2 shows the branch number while its Tag keeps SucCodigo.
        TextBox2.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox2.Tag = SucCodigo
        Label1.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ConceptoPredeterminado()
        MonedaPredeterminada()
        ' Preset so that the next time txtFocus gets focus, a new detail is started.
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox2.Focus()
    End Sub

    Private Sub Modificar()
        ' A PERIODO value of "0" means no period is set, and both bounds are required. Fecha1 must
        ' fall between them, inclusive; otherwise only Cancel is re-enabled.
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = CDate(PERIODO1)
            FechaPeriodo2 = CDate(PERIODO2)
            FECHA = Fecha1.Text
            If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                Mensaje("La Fecha no se encuentra dentro del periodo establecido")
                cmdCancelar.Enabled = True

                Exit Sub
            End If
        Else
            Mensaje("No se cuenta con el periodo de validez de comprobantes")
            cmdCancelar.Enabled = True
            Exit Sub
        End If
        ' Only a Yes answer switches the form to edit mode; the dialog is disposed either way.
        Dim a As New frmMensaje
        a.lblMensaje.Text = "Desea modificar el Comprobante"
        a.ShowDialog()
        If a.DialogResult = DialogResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
            TextBox3.Focus()
        End If
        a.Dispose()
    End Sub


#End Region



End Class
