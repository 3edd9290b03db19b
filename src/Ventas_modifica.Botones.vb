Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TextBox1 holds the sale key that CargarDetalle reads with Val. TextBox2 holds the client
    ''' name, which cmdGrabar_Click requires once the total is above VentasMinimo.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Rebuilds the detail grid for the sale keyed in TextBox1. Each reader row is pushed into the
    ''' line-entry controls and appended with MakeDataSet, the same path a typed line takes.
    ''' limpiarDetalle clears the controls before the first row and after every row, so values from
    ''' one row never carry into the next.
    ''' </summary>
    Sub CargarDetalle()
        limpiarDetalle()
        ' Val returns 0 for empty or non-numeric text, so in that case the detail query runs with
        ' key 0.
        dr = sentVentas.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            Dim ultCantidad As Decimal
            Dim preUnitario As Decimal
            Do While dr.Read
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox9.Tag = dr("CODPRODUCTO")
                TextBox10.Text = dr("DESPRODUCTO")
                TextBox10.Tag = dr("CODMONEDA") 'El Producto Stock Base Posee esta Moneda en la Base
                TextBox35.Tag = dr("CODSUCURSAL") 'Codigo de Sucursal
                TextBox35.Text = dr("NUMSUCURSAL") 'Numero de Sucursal
                TextBox38.Text = dr("NUMCELULAR")
                ClienteExento = dr("CLIENTEEXENTO")
                CodigoLinea.Text = dr("CODLINEA")
                TextBox36.Tag = dr("CODPRIORIDAD")
                TextBox36.Text = dr("NUMPRIORIDAD")
                ' These two calls run after the row's currency code has been put in TextBox10.Tag
                ' and before the amounts are loaded.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                ' TextoSQL loads the stored value into the amount box, and under Option Strict Off
                ' reading Text back into a Decimal converts it implicitly. Quantity and gross unit
                ' price multiply into the line amount below.
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                ultCantidad = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                preUnitario = TxtMoneda4.Text

                ' The line amount goes into one of two columns. A row with IVA above 0 puts
                ' quantity × price in TxtMoneda6 and 0 in TxtMoneda5. An IVA of 0 does the
                ' reverse. For example, 3 units at 1,000 with IVA 10 give TxtMoneda6 = 3,000 and
                ' TxtMoneda5 = 0.
                If dr("IVA") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(preUnitario * ultCantidad)
                Else
                    TxtMoneda5.TextoSQL(preUnitario * ultCantidad)
                    TxtMoneda6.Text = 0
                End If

                ' Both boxes are reformatted for display once their raw value has been set.
                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                TxtMoneda18.TextoSQL(dr("COSTOULTIMO"))
                TxtMoneda19.TextoSQL(dr("IVA"))
                TxtMoneda33.TextoSQL(dr("DESC"))
                precioventalista = dr("PRECIOVENTALISTA")
                TxtMoneda31.Text = dr("COSTOPROMEDIO")
                ' The row is appended from the values now in the controls, so every control must
                ' be filled before this call.
                MakeDataSet()
                limpiarDetalle()
            Loop

        Finally
            ' The reader is closed here even if a field conversion throws part way through the
            ' loop. The grid is then rebuilt from whatever rows were already added.
            dr.Close()
            MakeDataStyle()
            Try
                ' With rows, the grid is bound and the cursor is set to the last row at column 0;
                ' for example, 4 rows put it on row 3. With no rows, the styles and data source
                ' are cleared so that no earlier layout stays visible.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detVentas
                    Dim fila As Integer = detVentas.Rows.Count - 1
                    Dim CeldaActual As New DataGridCell(fila, 0)
                    dgDetalle.CurrentCell = CeldaActual
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Binding errors are shown in full and not rethrown, so focus still moves to
                ' cmdModificar.
                MsgBox(ex.ToString)
            End Try
        End Try
        cmdModificar.Focus()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click

    End Sub

    ''' <summary>
    ''' Checks the header fields in a fixed order and stops at the first failure, with a popup and
    ''' focus on that field. In new-entry mode it then checks the voucher validity date, the allowed
    ''' period, the ESN and SIM sub-details and the credit limit before saving. In any other mode it
    ''' calls Grabar right after the common checks.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Dim precioventa, total As Decimal

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Numero", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If
        If TextBox42.Text = "" Then
            Mensaje("Ingrese un Numero", WinPopup1)
            TextBox42.Focus()
            Exit Sub
        End If
        ' IsDate returns False, which equals 0 under Option Strict Off, so a date string that
        ' cannot be parsed stops the save here.
        If IsDate(Fecha1.FechaCadena) = 0 Then
            Mensaje("Ingrese una fecha", WinPopup1)
            Exit Sub
        End If
        If TextBox6.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' Val turns non-numeric text into 0, so a rate like "abc" is rejected as a zero rate.
        If Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If
        ' An empty total is replaced with VentasMinimo + 100, which is always above the minimum,
        ' so the client check below then applies. For example, with VentasMinimo 500 the total
        ' becomes 600 and a client is required.
        If TxtMoneda12.Text = "" Then TxtMoneda12.Text = VentasMinimo + 100
        If CDec(TxtMoneda12.Text) > VentasMinimo Then
            If TextBox2.Text = "" Then
                Mensaje("Ingrese un Cliente...", WinPopup1)
                TextBox2.Focus()
                Exit Sub
            End If
        Else
            ' At or below the minimum, a blank client gets CodClienteGeneral as its key instead of
            ' blocking the save.
            If TextBox2.Text.Trim.Length = 0 Then TextBox2.Tag = CodClienteGeneral
        End If
        If TextBox7.Text.Length = 0 Then
            Mensaje("Ingrese un Vendedor", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If
        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        ' The caption is compared literally, including the & mnemonic, so changing the button text
        ' changes which path runs.
        If cmdGrabar.Text = "&Grabar" Then
            ' Reads FECHAVALIDEZ from RANGOSACTIVOS for this voucher type and for the branch code
            ' found from the branch number in TextBox17. A result of "0" is treated as no date on
            ' file.
            validez = funcion.Descripcion_Tabla _
            ("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODSUCURSAL = " & funcion.Validar_Tabla _
            ("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo) & " AND ACTIVO ", 1, EmpCodigo)

            If validez <> "0" Then
                FechaValidez = CDate(validez)
                HOY = Fecha1.Text
                ' Only a validity date strictly earlier than the sale date blocks the save. The
                ' same day passes.
                If FechaValidez < HOY Then
                    Mensaje("El timbrado del comprobante ya vencio", WinPopup1)
                    Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensaje("El comprobante no tiene fecha de validez", WinPopup1)
                TextBox3.Focus()
                Exit Sub
            End If

            ' A "0" in either bound means no period is loaded. Otherwise the sale date must lie
            ' between the two bounds, inclusive.
            If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                FechaPeriodo1 = PERIODO1
                FechaPeriodo2 = PERIODO2
                FECHA_temp = Fecha1.Text
                If FECHA_temp < FechaPeriodo1 Or FECHA_temp > FechaPeriodo2 Then
                    Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                    Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
                TextBox17.Focus()
                Exit Sub
            End If

            ' Every ESN-line and SIM-line detail row must have at least one sub-detail row for its
            ' product. RowFilter is cleared on each path because it stays on the shared
            ' DefaultView and would hide rows from later code.
            Dim fila2 As Long
            For fila2 = 0 To detVentas.Rows.Count - 1
                If detVentas.Rows(fila2)("CodLinea") = CodLineaDsn Then
                    ' The product code is joined into the filter unquoted, so the filter
                    ' expression depends on it being numeric.
                    detDsn.DefaultView.RowFilter = "CodProducto = " & detVentas.Rows(fila2)("CodProducto")
                    If detDsn.DefaultView.Count = 0 Then
                        Mensaje("El Producto " & detVentas.Rows(fila2)("Descripcion") & " es de la Linea Aparatos y no Tiene Detalle de ESN generado..", WinPopup1)
                        detDsn.DefaultView.RowFilter = ""
                        dgDetalle.Select(fila2)
                        Exit Sub
                    Else
                        detDsn.DefaultView.RowFilter = ""
                    End If
                End If
            Next

            For fila2 = 0 To detVentas.Rows.Count - 1
                If detVentas.Rows(fila2)("CodLinea") = CodLineaSimCard Then
                    detSimcard.DefaultView.RowFilter = "CodProducto = " & detVentas.Rows(fila2)("CodProducto")
                    If detSimcard.DefaultView.Count = 0 Then
                        Mensaje("El Producto " & detVentas.Rows(fila2)("Descripcion") & " es de la Linea SIMCARD y no Tiene Detalle de Números", WinPopup1)
                        detSimcard.DefaultView.RowFilter = ""
                        dgDetalle.Select(fila2)
                        Exit Sub
                    Else
                        detSimcard.DefaultView.RowFilter = ""
                    End If
                End If
            Next

            ' These loops require exact counts: the number of ESN or SIM rows filtered by product
            ' must equal the line's Cantidad. For example, Cantidad 3 with 2 ESN rows stops the
            ' save and selects that grid row.
            Dim fila As Long
            For fila = 0 To detVentas.Rows.Count - 1
                precioventa = 0
                If detVentas.Rows(fila)("CodLinea") = CodLineaDsn Then
                    detDsn.DefaultView.RowFilter = " CodProducto = " & detVentas.Rows(fila)("CodProducto")
                    If detDsn.DefaultView.Count <> detVentas.Rows(fila)("Cantidad") Then
                        Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de la Venta...", WinPopup1)
                        detDsn.DefaultView.RowFilter = ""
                        dgDetalle.Select(fila)
                        Exit Sub
                    End If
                    detDsn.DefaultView.RowFilter = ""
                End If
            Next fila
            For fila = 0 To detVentas.Rows.Count - 1
                precioventa = 0
                If detVentas.Rows(fila)("CodLinea") = CodLineaSimCard Then
                    detSimcard.DefaultView.RowFilter = " CodProducto = " & detVentas.Rows(fila)("CodProducto")
                    If detSimcard.DefaultView.Count <> detVentas.Rows(fila)("Cantidad") Then
                        Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de la Venta...", WinPopup1)
                        detSimcard.DefaultView.RowFilter = ""
                        dgDetalle.Select(fila)
                        Exit Sub
                    End If
                    detSimcard.DefaultView.RowFilter = ""
                End If
            Next

            Dim ContLineas As Long

            ContLineas = 0
            ContLineas = ContLineas + detVentas.Rows.Count
            If detTarjeta.Rows.Count <= 5 And detTarjeta.Rows.Count > 0 Then
                ContLineas = ContLineas + 1
            Else
                ContLineas = ContLineas + Int(detTarjeta.Rows.Count / 5)
            End If
            If detSimcard.Rows.Count <= 10 And detSimcard.Rows.Count > 0 Then
                ContLineas = ContLineas + 1
            Else
                ContLineas = ContLineas + Int(detSimcard.Rows.Count / 10)
            End If
            If detDsn.Rows.Count <= 10 And detDsn.Rows.Count > 0 Then
                ContLineas = ContLineas + 1
            Else
                ContLineas = ContLineas + Int(detDsn.Rows.Count / 10)
            End If

            ' Per the existing comment, TextBox13 = 1 marks a credit sale. When CONTROLLIMITE is
            ' 1, the total is converted with the TxtMoneda1 rate and compared with LimiteCredito.
            ' For example, 100 × 7,000 = 700,000: a limit of 650,000 blocks the save, and a limit
            ' of 700,000 passes.
            If TextBox13.Text = 1 Then 'Ventas al Credito
                If CONTROLLIMITE = 1 Then
                    Dim cotizacion As Decimal = TxtMoneda1.Text
                    Dim total2 As Decimal = TxtMoneda12.Text * cotizacion
                    Select Case LimiteCredito
                        Case Is < total2
                            MessageBox.Show("Este cliente supera su límite de crédito definido!!" & vbCrLf & "Consulte con el Administrador.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            Exit Sub
                    End Select
                End If

                ' Grabar is not called on the credit path. PrimerVencimiento runs, Panel1 is shown
                ' and focus goes to btAceptar.
                PrimerVencimiento()
                Panel1.Visible = True
                btAceptar.Focus()
            Else
                Grabar()
            End If
        Else
            Grabar()
        End If
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' txtFocus acts as a command channel: its text names an action, and focusing it lets its focus
    ''' handler act on that text. Here the command is "linea".
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Opens the product search, then returns focus to the barcode box.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        buscar()
        TextBox9.Focus()
    End Sub

End Class
