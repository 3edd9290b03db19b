' Turns the product typed into the sale form's detail editor into a row of the detVentas table,
' and loads a row back into the editor for changes. agregarDetalle validates the editor, calls
' MakeDataSet to compute the tax split and write or overwrite the row, then restyles and rebinds
' dgDetalle and may open the card, device or SIM panel. CargarLinea sets EstadoDetalle to 2 with
' Linea pointing at a row, so the next MakeDataSet overwrites that row; agregarNuevoDetalle resets
' both to 0 so the next one appends. txtFocus acts as a command channel: its text decides what
' happens when it gains focus.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.DateAndTime

Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Computes discount, exempt, taxed and tax amounts for the editor's quantity and unit price,
    ''' and copies them with the editor fields into detVentas. Ends with MakeTotales so totals
    ''' include the change.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim nuevarow As DataRow

        ' Implicit conversion from the editor text, so a non-numeric line code throws here before
        ' any row is touched.
        Dim CodLinea As Long = CodigoLinea.Text
        Dim CantidadDetalle, PrecioVenta, CostoPromedio, CostoGasto, UltimoCosto, IvaImpresiones, Descuento, Exenta, Gravada, DescuentoProducto As Decimal
        Dim FactorIva, FactorDescuento, PrecioVentaAux, DescuentoAuxProducto As Decimal
        Dim TasaIva, PorDesc As Decimal

        ' The local names do not match their stored columns: CostoPromedio is the unit price from
        ' TxtMoneda4 and is saved as precioventabruto. UltimoCosto and DescuentoAuxProducto are
        ' the two possible discount percentages.
        CantidadDetalle = CDec(TxtMoneda3.Text)
        CostoPromedio = CDec(TxtMoneda4.Text)
        IvaImpresiones = CDec(TxtMoneda6.Text)
        FactorDescuento = CDec(TxtMoneda18.Text)
        If TxtMoneda31.Text <> "" Then PrecioVenta = CDec(TxtMoneda31.Text)
        TasaIva = CDec(TxtMoneda19.Text)
        FactorIva = CDec(TxtMoneda22.Text)
        Exenta = CDec(TxtMoneda20.Text)
        UltimoCosto = CDec(TxtMoneda17.Text)
        DescuentoAuxProducto = CDec(TxtMoneda33.Text)
        Gravada = CDec(TxtMoneda23.Text)

        ' PorDesc ends up as the tax rate stored in PorIva, and FactorIva as the divisor that
        ' removes tax from the price. An exempt client gets 0 for both, so no tax is computed for
        ' them. When CALCIVA is 1 and the line is taxed, TxtMoneda22 and TxtMoneda23 supply rate
        ' and divisor instead of TxtMoneda19 and TxtMoneda20.
        If ClienteExento <> 1 Then
            If Principal.CALCIVA = 1 Then
                If TxtMoneda6.Text = 0 Then
                    FactorIva = Exenta
                    PorDesc = TasaIva
                Else
                    PorDesc = FactorIva
                    FactorIva = Gravada
                End If
            Else
                FactorIva = Exenta
                PorDesc = TasaIva
            End If
        Else
            FactorIva = 0
            PorDesc = 0
        End If


        ' The discount percentage comes from TxtMoneda17 when CALCDESC is 1, otherwise from
        ' TxtMoneda33, which CargarLinea fills from the row's PorDesc when a row is edited.
        If Principal.CALCDESC = 1 Then
            DescuentoProducto = UltimoCosto
        Else
            DescuentoProducto = DescuentoAuxProducto
        End If

        ' Descuento is per unit and CostoGasto is for the whole line. Example: quantity 3, price
        ' 1000, 10% gives 100 and 300, each rounded to canDecimales.
        Descuento = CostoPromedio * DescuentoProducto / 100
        Descuento = Math.Round(Descuento, canDecimales)
        CostoGasto = CantidadDetalle * CostoPromedio * DescuentoProducto / 100
        CostoGasto = Math.Round(CostoGasto, canDecimales)

        ' A zero in TxtMoneda6 marks the line as exempt: the full quantity × price goes to Exenta
        ' and no tax is computed.
        If TxtMoneda6.Text = 0 Then
            Exenta = CantidadDetalle * CostoPromedio
            Gravada = 0
            IvaImpresiones = 0
            ' PrecioVentaAux starts at zero on each call, so the net unit price is always price
            ' minus the per-unit discount here.
            If PrecioVentaAux = 0 Then PrecioVentaAux = CostoPromedio - Descuento
        Else
            Exenta = 0
            Gravada = CantidadDetalle * CostoPromedio
            If PrecioVentaAux = 0 Then PrecioVentaAux = CostoPromedio - Descuento
            If ClienteExento <> 1 Then
                ' Removes tax from the discounted price. Example: price 1100, no discount,
                ' FactorIva 1.1, PorDesc 10, quantity 2 gives a net of 1000 and tax 2 × 1000 × 10
                ' / 100 = 200. FactorIva must be nonzero on this path, since Decimal division by
                ' zero throws.
                PrecioVentaAux = PrecioVentaAux / FactorIva
            Else
                PrecioVentaAux = PrecioVentaAux
            End If
            IvaImpresiones = CantidadDetalle * PrecioVentaAux * PorDesc / 100
        End If

        ' An empty TxtMoneda31 becomes 0 so the conversions below do not fail on an empty string.
        If TxtMoneda31.Text = "" Then
            TxtMoneda31.Text = 0
        End If

        ' When the product's currency tag (stored as CodMonedaProducto) differs from TextBox6.Tag,
        ' both amounts are scaled by TxtMoneda15 / TxtMoneda1 at 5 decimals, then rounded to
        ' canDecimales on the next lines. TxtMoneda1 must be nonzero.
        If TextBox10.Tag <> TextBox6.Tag Then
            TxtMoneda18.Text = Math.Round(Convert.ToDouble(CDec(TxtMoneda18.Text)) * CDbl(TxtMoneda15.Text) / CDbl(TxtMoneda1.Text), 5)
            TxtMoneda31.Text = Math.Round(Convert.ToDouble(CDec(TxtMoneda31.Text)) * CDbl(TxtMoneda15.Text) / CDbl(TxtMoneda1.Text), 5)
        End If

        TxtMoneda18.Text = Math.Round(CDbl(TxtMoneda18.Text), canDecimales)
        TxtMoneda31.Text = Math.Round(CDbl(TxtMoneda31.Text), canDecimales)

        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
        TxtMoneda31.TextoSQL(TxtMoneda31.Text)

        ' The row's Exenta and Gravada columns are read back from TxtMoneda5 and TxtMoneda6 after
        ' these calls, not from the local variables.
        TxtMoneda5.TextoSQL(Math.Round(Exenta, canDecimales))
        TxtMoneda6.TextoSQL(Math.Round(Gravada, canDecimales))


        ' EstadoDetalle 2 means editing: Linea is the 1-based number of the row loaded by
        ' CargarLinea and must still be within detVentas. Both are reset afterwards, so the next
        ' call appends unless CargarLinea runs again.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detVentas.Rows(Linea - 1)("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Linea - 1)("CodLinea") = CodLinea
            detVentas.Rows(Linea - 1)("CodPrioridad") = TextBox36.Tag
            detVentas.Rows(Linea - 1)("NumPrioridad") = TextBox36.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1)("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1)("precioventaneto") = PrecioVentaAux
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            ' Costopromedio and UltimoCosto get the currency-converted TxtMoneda31 and TxtMoneda18
            ' values. PorIva gets the tax rate and PorDesc gets the discount percentage.
            detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1)("PorIva") = PorDesc
            detVentas.Rows(Linea - 1)("PorDesc") = DescuentoProducto

            ' Filled from Principal.funcion.Validar_Tabla, given the PORCENCOMI column, the
            ' PRODUCTOS table, the CODIGOBARRA key column, the barcode and the company code.
            detVentas.Rows(Linea - 1)("Porcencomi") = Principal.funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)

            detVentas.Rows(Linea - 1)("Descuento") = CostoGasto
            detVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1)("Iva") = IvaImpresiones
            detVentas.Rows(Linea - 1)("CodSucursal") = TextBox35.Tag
            detVentas.Rows(Linea - 1)("DesSucursal") = TextBox35.Text
            detVentas.Rows(Linea - 1)("Rangos") = ""
            detVentas.Rows(Linea - 1)("NumCelular") = TextBox38.Text
            Linea = 0
            EstadoDetalle = 0
        Else
            ' The new row is added first and then filled by index Lin - 1, which is its position
            ' as the last row. Example: with 4 rows, Lin is 5 and the row lands at index 4.
            Dim Lin As Integer = detVentas.Rows.Count + 1
            nuevarow = detVentas.NewRow()
            nuevarow("Lin") = Lin
            detVentas.Rows.Add(nuevarow)
            detVentas.Rows(Lin - 1)("CodProducto") = TextBox9.Tag
            detVentas.Rows(Lin - 1)("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Lin - 1)("CodLinea") = CodLinea
            detVentas.Rows(Lin - 1)("CodPrioridad") = TextBox36.Tag
            detVentas.Rows(Lin - 1)("NumPrioridad") = TextBox36.Text
            detVentas.Rows(Lin - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Lin - 1)("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Lin - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Lin - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Lin - 1)("precioventaneto") = PrecioVentaAux
            detVentas.Rows(Lin - 1)("precioventalista") = precioventalista
            detVentas.Rows(Lin - 1)("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Lin - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Lin - 1)("PorIva") = PorDesc
            detVentas.Rows(Lin - 1)("PorDesc") = DescuentoProducto

            detVentas.Rows(Lin - 1)("Porcencomi") = Principal.funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)

            detVentas.Rows(Lin - 1)("Descuento") = CostoGasto
            detVentas.Rows(Lin - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Lin - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Lin - 1)("Iva") = IvaImpresiones
            detVentas.Rows(Lin - 1)("CodSucursal") = TextBox35.Tag
            detVentas.Rows(Lin - 1)("DesSucursal") = TextBox35.Text
            detVentas.Rows(Lin - 1)("Rangos") = ""
            detVentas.Rows(Lin - 1)("NumCelular") = TextBox38.Text
        End If

        MakeTotales()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid's column layout on every call. MappingName "detVentas" must match the
    ''' bound table's name, or the DataGrid ignores the style.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim MyTableStyle = New System.Windows.Forms.DataGridTableStyle
        Dim MyColumnStyle As DataGridTextBoxColumn
        MyTableStyle.MappingName = "detVentas"
        MyTableStyle.AlternatingBackColor = Color.LightGray
        MyTableStyle.AllowSorting = False

        MyColumnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        With MyColumnStyle
            .MappingName = "Lin"
            .HeaderText = ""
            .Width = 30
        End With
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        With MyColumnStyle
            .MappingName = "CodigoBarra"
            .HeaderText = "Codigo"
            .Width = 90
        End With
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)


        MyColumnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        With MyColumnStyle
            .MappingName = "Descripcion"
            .HeaderText = "Descripción"
            ' The description column takes its width from the form, so it grows and shrinks with
            ' the window while the other columns keep fixed widths.
            .Width = Me.Width - 607
        End With
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        With MyColumnStyle
            .MappingName = "PorDesc"
            .HeaderText = "% Desc."
            .Width = 74
        End With
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        With MyColumnStyle
            .MappingName = "Cantidad"
            .HeaderText = "Cantidad"
            .Width = 78
        End With
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        With MyColumnStyle
            .MappingName = "Precioventabruto"
            .HeaderText = "Precio"
            .Width = 78
        End With
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        With MyColumnStyle
            .MappingName = "Exenta"
            .HeaderText = "Exenta"
            .Width = 78
        End With
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        With MyColumnStyle
            .MappingName = "Gravada"
            .HeaderText = "Gravada"
            .Width = 78
        End With
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        With MyColumnStyle
            .MappingName = "NumPrioridad"
            .HeaderText = "Lista Precio"
            .Width = 50
        End With
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        With MyColumnStyle
            .MappingName = "NumCelular"
            .HeaderText = "Celular Nº"
            .Width = 80
        End With
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        With MyColumnStyle
            .MappingName = "DesSucursal"
            .HeaderText = "Depósito"
            .Width = 60
        End With
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        With MyColumnStyle
            .MappingName = "Rangos"
            .HeaderText = "Rangos"
            .Width = 500
        End With
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyTableStyle.SelectionBackColor = Color.PaleGreen
        ' The grid is display-only; edits go through CargarLinea and the editor fields.
        dgDetalle.ReadOnly = True

        ' DataGrid does not accept two table styles with the same MappingName. Clearing first lets
        ' agregarDetalle call this method after every line.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(MyTableStyle)


    End Sub
    ''' <summary>
    ''' Puts the editor into append mode and clears it, so a following MakeDataSet adds a row
    ''' instead of overwriting the last edited one.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        Linea = 0
        EstadoDetalle = 0
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Copies row Linea (1-based) into the editor; Linea must be between 1 and the row count. The
    ''' warehouse box is locked while editing and agregarDetalle unlocks it again. EstadoDetalle is
    ''' set to 2 last, so the next MakeDataSet overwrites this same row.
    ''' </summary>
    Private Sub CargarLinea()
        Dim CantidadDetalle As Decimal
        Dim PrecioVenta As Decimal

        TextBox9.Text = detVentas.Rows.Item((Linea - 1))("CodigoBarra")
        TextBox9.Tag = detVentas.Rows.Item((Linea - 1))("CodProducto")
        TextBox10.Text = detVentas.Rows.Item((Linea - 1))("Descripcion")
        CodigoLinea.Text = detVentas.Rows.Item((Linea - 1))("CodLinea")
        TextBox35.Tag = detVentas.Rows.Item((Linea - 1))("CodSucursal")
        TextBox35.Text = detVentas.Rows.Item((Linea - 1))("DesSucursal")
        TextBox35.Enabled = False

        TextBox36.Text = detVentas.Rows.Item((Linea - 1))("NumPrioridad")
        TextBox36.Tag = detVentas.Rows.Item((Linea - 1))("CodPrioridad")
        TextBox38.Text = detVentas.Rows.Item((Linea - 1))("NumCelular")

        CantidadDetalle = detVentas.Rows.Item((Linea - 1))("Cantidad")
        TxtMoneda3.Text = CantidadDetalle
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        PrecioVenta = detVentas.Rows.Item((Linea - 1))("Precioventabruto")
        TxtMoneda4.Text = PrecioVenta
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

        TxtMoneda5.Text = detVentas.Rows.Item((Linea - 1))("Exenta")
        TxtMoneda6.Text = detVentas.Rows.Item((Linea - 1))("Gravada")
        ' The discount percentage goes back into TxtMoneda33, where MakeDataSet reads it when
        ' CALCDESC is not 1.
        TxtMoneda33.Text = detVentas.Rows.Item((Linea - 1))("PorDesc")
        TxtMoneda33.TextoSQL(TxtMoneda33.Text)

        MakeTotales()

        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Checks barcode, warehouse and quantity, writes the line through MakeDataSet, rebinds the
    ''' grid, selects the last row and may open a data-entry panel for the line type. Each failed
    ''' check returns early and leaves detVentas unchanged.
    ''' </summary>
    Public Sub agregarDetalle()
        Dim nuevacell As DataGridCell

        Dim CantRow As Long
        Dim Indice As Long

        If TextBox9.Text = "" Then
            Principal.Mensaje("El codigo ingresado no existe", Me.WinPopup1)

            TextBox9.Focus()
        ElseIf TextBox35.Text = "" Then
            Principal.Mensaje("Ingrese un Codigo de Salida", Me.WinPopup1)
            TextBox35.Focus()
        Else

            If TxtMoneda3.Text = "" Then
                TxtMoneda3.Text = 0
            End If
            If TxtMoneda4.Text = "" Then
                TxtMoneda4.Text = 0
            End If


            If TxtMoneda3.Text = 0 Then
                Mensajes("Ingrese la cantidad")
                txtFocus.Text = "nolimpia"
                TxtMoneda3.Focus()
                Exit Sub
            End If

            ' A zero price only warns; the line is still added.
            If TxtMoneda4.Text = 0 Then
                Principal.Mensaje("Atención...No ha ingresado el Precio de venta", Me.WinPopup1)
            End If

            ' Duplicates are rejected only in append mode (EstadoDetalle 0). An edited row may
            ' keep its own barcode. An empty table skips the loop.
            For Indice = 1 To detVentas.Rows.Count
                If detVentas.Rows(Indice - 1)("CodigoBarra") = TextBox9.Text And EstadoDetalle = 0 Then
                    Principal.Mensaje("Este producto ya fue ingresado...", Me.WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            Next

            CantRow = 0
            CantRow = CantRow + detVentas.Rows.Count

            If detTarjeta.Rows.Count <= 5 And detTarjeta.Rows.Count > 0 Then
                CantRow = CantRow + 1
            Else
                CantRow = CantRow + Int(detTarjeta.Rows.Count / 5)
            End If

            If detSimcard.Rows.Count <= 10 And detSimcard.Rows.Count > 0 Then
                CantRow = CantRow + 1
            Else
                CantRow = CantRow + Int(detSimcard.Rows.Count / 10)
            End If


            If detDsn.Rows.Count <= 10 And detDsn.Rows.Count > 0 Then
                CantRow = CantRow + 1
            Else
                CantRow = CantRow + Int(detDsn.Rows.Count / 10)
            End If

            Call MakeDataSet()
            Call MakeDataStyle()
            dgDetalle.DataSource = detVentas

            ' Once detVentas has rows, TextBox6 is locked. Its Tag is the currency that
            ' MakeDataSet compares against, so every row is converted against the same value.
            If detVentas.Rows.Count > 0 Then
                GroupBox2.Enabled = False
                GroupBox7.Enabled = False
                TextBox6.Enabled = False
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                TextBox6.Enabled = True
            End If
            ' The quantity is captured before limpiarDetalle runs.
            CantidadAux = CDec(TxtMoneda3.Text)

            limpiarDetalle()
            Dim ultimodetalle As Integer
            ' Selects the row just written or appended. Example: 3 rows gives index 2.
            ultimodetalle = detVentas.Rows.Count - 1
            nuevacell = New DataGridCell(ultimodetalle, 0)
            dgDetalle.CurrentCell = nuevacell

            CalcularVuelto()


            cmdAceptaFormaCobro.Enabled = True

            If MostrarPaneles = True Then
                ' Val turns the trimmed codes into numbers, so an empty or non-numeric code counts
                ' as 0. The card panel opens only for the card line and only when the product is
                ' not Principal.CARGAEXPRES.
                If ((Val(CodigoLinea.Text.Trim) = Val(CodLineaTarjeta)) And (TextBox9.Tag <> Principal.CARGAEXPRES)) Then
                    Principal.Mensaje("Estas Ingresando la Linea Tarjeta...", Me.WinPopup1)

                    Panel2.Enabled = True
                    Panel4.Visible = True
                    TextBox5.Text = ""
                    TextBox20.Text = ""
                    TextBox5.Enabled = True
                    TextBox20.Enabled = True
                    TextBox5.Focus()
                End If
            End If

            If MostrarPaneles = True Then
                ' Both branches set YaMostroPrimerPanel to False, so it is always False when this
                ' method ends.
                If (YaMostroPrimerPanel = False) Then
                    If ((Val(CodigoLinea.Text.Trim) = Val(CodLineaDsn))) Then
                        Principal.Mensaje("Estas Ingresando la Linea Aparatos", WinPopup1)
                        Panel2.Enabled = True
                        Panel8.Visible = True
                        TextBox21.Text = ""
                        TextBox21.Enabled = True
                        TextBox21.Focus()

                    End If
                    YaMostroPrimerPanel = False
                Else
                    YaMostroPrimerPanel = False
                End If

            End If

            If MostrarPaneles = True Then
                If ((Val(CodigoLinea.Text.Trim) = Val(CodLineaSimCard))) Then
                    Principal.Mensaje("Estas Ingresando la Linea SIMCARD", WinPopup1)
                    Panel2.Enabled = True
                    Panel9.Visible = True
                    TextBox19.Text = ""
                    TextBox37.Text = ""
                    TextBox19.Enabled = True
                    TextBox37.Enabled = True
                    TextBox19.Focus()

                End If
            End If

            CantidadAux1 = 0
            ' Re-enables the warehouse box that CargarLinea locks during an edit.
            TextBox35.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The hidden box's text picks the action each time it gains focus. The text is not cleared, so
    ''' the same action repeats on the next focus.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus

        If txtFocus.Text = "linea" Then
            ' The text is changed before agregarDetalle runs, so the next If also matches and the
            ' editor is reset for a new line. If agregarDetalle rejects a zero quantity, it
            ' rewrites the text to "nolimpia", the next If no longer matches, and the typed values
            ' stay in the editor.
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If

        ' Only moves focus back to the barcode box; the editor keeps its contents.
        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()

        End If

        If txtFocus.Text = "nomeborreslacantidad40porfavor" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If

        ' Sends focus to the quantity box without touching the editor or the table.
        If txtFocus.Text = "ponemefocoatxtmonedaporfavor" Then
            TxtMoneda3.Focus()
        End If

    End Sub

End Class
