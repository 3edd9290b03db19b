' Records, edits and deletes supplier payment receipts. A receipt is saved together with its
' payment-method, invoice and cheque rows, and it is also loaded for display, either by moving
' through the stored list or by picking one in a search. The field ds holds the receipt list that
' the arrows move through, and the flag CargarDatos marks that list as stale. Saving, cancelling
' and deleting set the flag, so the next move goes through VerificarDatos, which reloads ds at the
' same position. Showing a receipt runs a second query keyed by the code in TextBox1, then reloads
' its payment rows and totals. The caption of cmdGrabar also serves as the mode: "&Grabar" means
' new and "&Grabar Mod." means modify.
Imports System.Data.SqlClient

Partial Public Class Paganzas
    Inherits System.Windows.Forms.Form


#Region " Metodos Generados "

    ''' <summary>
    ''' Each detail grid gets its table and style before the grid is bound to the DataSet. Any
    ''' exception thrown here is caught and dropped, so the form stays in whatever state the last
    ''' finished step left it.
    ''' </summary>
    Sub Nuevo()
        Try
            Limpiar()

            ' Crear Grid Formas de Pago
            crearTablaFormaPago()
            MakeStyleFormaPago()
            myDataSet = New DataSet("detFormaPago")
            Me.dgformas.DataSource = myDataSet.tables("detFormaPago")
            ' Fin Crear Grid Formas de Pago

            'Grid Facturas
            MakeTableFacturas()
            MakeStyleFacturas()
            myDataSet2 = New DataSet("detFactura")
            Me.dgFacturas.DataSource = myDataSet2.tables("detFactura")
            'Fin Grid Facturas

            'Grid Cheques
            MakeTablaCheque()
            MakeStyleCheque()
            ' From here on myDataSet refers to the cheque DataSet, while dgformas keeps the
            ' binding it got earlier.
            myDataSet = New DataSet("detCheque")
            Me.DgCheque.DataSource = myDataSet.tables("detCheque")
            'Fin Grid Cheques

            DeshabilitarBotones()
            ' Grabar checks for this caption to decide whether to insert.
            Me.cmdGrabar.Text = "&Grabar"
            ' The default currency is filled in only when the user has not picked one.
            If TextBox6.Text.Length = 0 Then MonedaPredeterminada()

            TextBox2.Focus()
        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Only the caption and the buttons change here. Grabar calls Insertar_Recibo only when the
    ''' caption reads "&amp;Grabar", so in this mode it still validates and re-enables the buttons.
    ''' </summary>
    Sub Modificar()
        Try


            TextBox2.Focus()
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
        Catch ex As Exception
        Finally


        End Try
    End Sub

    Sub Grabar()
        Dim TotalRecibo As Decimal
        Dim TotalFacturas As Decimal

        ' Index 0 stores TIPPAGO "1", which makes invoices required and their total must match.
        ' Any other index, including -1 when nothing is selected, stores "0".
        If CheckedListBox1.SelectedIndex = 0 Then
            TextBox12.Text = "1"
        Else
            TextBox12.Text = "0"
        End If

        ' The header checks run in order. The first empty field is reported and focused, and
        ' nothing is saved.
        If TextBox2.Text.Length = 0 Then
            Mensaje("Ingrese código de Sucursal")
            TextBox2.Focus()

        ElseIf TextBox3.Text.Length = 0 Then
            Mensaje("Ingrese código de Proveedor")
            TextBox3.Focus()

        ElseIf TextBox4.Text.Length = 0 Then
            Mensaje("Ingrese Tipo de Comprobante")
            TextBox4.Focus()

        ElseIf TextBox5.Text = "" Then
            Mensaje("Ingrese Número de Comprobante")
            TextBox5.Focus()

        ElseIf TextBox6.Text.Length = 0 Then
            Mensaje("Ingrese Código de Moneda")
            TextBox6.Focus()

        ElseIf TxtMoneda1.Text.Length = 0 Then
            Mensaje("Ingrese Importe")
            TxtMoneda1.Focus()

        ElseIf TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Pago")
            TextBox9.Focus()

        Else
            ' An empty TxtMoneda8 is set to "0" and skips the sign check. A value such as -50
            ' shows the message and stops the save.
            If (TxtMoneda8.Text.Length = 0) Then
                TxtMoneda8.Text = 0
            Else
                TotalRecibo = CDec(TxtMoneda8.Text)
                If TotalRecibo < 0 Then
                    Mensaje("Verifique Forma de Pago menor al del recibo")
                    TxtMoneda1.Focus()
                    Exit Sub
                End If
            End If

            ' At least one payment-method row is required. The forms panel opens so that a row can
            ' be entered.
            If detFormaPago.Rows.Count = 0 Then
                Mensaje("Ingrese la Forma de Pago")
                PanelFP.Visible = True
                Panelcheque.Visible = False
                PanelDebitos.Visible = False
                TextBox17.Focus()
                Exit Sub
            Else

                ' For TIPPAGO "1" the receipt amount must equal the invoice total exactly. For
                ' example, 1000.00 against 999.99 stops the save and opens the invoice panel. CDec
                ' reads both texts using the current culture.
                If TextBox12.Text = "1" Then
                    If detFactura.Rows.Count = 0 Then
                        Mensaje("Ingrese las Facturas a Pagar")
                        PanelFP.Visible = False
                        Panelcheque.Visible = False
                        PanelDebitos.Visible = True
                        TextBox17.Focus()
                        Exit Sub
                    Else
                        'Comparar Ambos Totales
                        TotalRecibo = CDec(TxtMoneda1.Text)
                        TotalFacturas = CDec(TxtMoneda12.Text)
                        If (TotalRecibo <> TotalFacturas) Then
                            Mensaje("Total de Comprobantes a pagar es distinto al importe Total del recibo")
                            PanelFP.Visible = False
                            Panelcheque.Visible = False
                            PanelDebitos.Visible = True
                            TextBox17.Focus()
                            Exit Sub
                        End If

                    End If
                End If

                ' In new mode Validar_Tabla is compared with the current code. When the lookup returns
                ' that same code, the receipt counts as existing and nothing is saved.
                If TextBox1.Text.Length <> 0 AndAlso Me.cmdGrabar.Text = "&Grabar" Then
                    If sentFuncion.Validar_Tabla("CODPAGANZAS", "PAGANZAS", "CODPAGANZAS", TextBox1.Text, Principal.EmpCodigo) = CDbl(TextBox1.Text) Then
                        Mensaje("Comprobante ya Existe")
                        Exit Sub
                    End If
                End If


                ' Insertar_Recibo gets the header values and all three detail tables, and its
                ' return value becomes the new receipt code in TextBox1.
                If Me.cmdGrabar.Text = "&Grabar" Then


                    TextBox1.Text = SentPaganzas.Insertar_Recibo(Principal.UsuCodigo, _
                    CLng(TextBox2.Tag), _
                    Principal.EmpCodigo, _
                    CLng(TextBox4.Tag), _
                    TextBox5.Text, _
                    TextBox12.Text, TextBox9.Text, TxtMoneda2.TxtMonedaBase, CLng(TextBox6.Tag),
                    TxtMoneda25.TxtMonedaBase, TxtMoneda26.TxtMonedaBase, CLng(TextBox3.Tag), _
                    detFormaPago, _
                    detFactura, _
                    detCheque, _
                    cantdecimalRecibo, _
                    TxtMoneda8.TxtMonedaBase, _
                    TxtMoneda1.TxtMonedaBase)


                    ' A returned code of zero or less counts as not saved.
                    If CDbl(TextBox1.Text) > 0 Then
                        Mensaje("Registro guardado correctamente")
                    Else
                        Mensaje("El registro no se ha guardado")
                    End If
                End If

                ' This runs after any save that passed validation, whatever the mode. It flags ds
                ' for reload so that the next move picks up the change.
                HabilitarBotones()
                CargarDatos = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancelar puts the form back in new mode, unlocks the branch field, clears the inputs and
    ''' flags a reload.
    ''' </summary>
    Sub Cancelar()
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        End If
        TextBox2.ReadOnly = False
        Limpiar()
        Me.cmdNuevo.Focus()
        HabilitarBotones()
        CargarDatos = True
    End Sub

    ''' <summary>
    ''' Three checks must pass before the confirmation dialog appears: no journal proposal, no
    ''' applied invoices on an advance payment, and no credit note.
    ''' </summary>
    Sub Eliminar()
        Dim a As Boolean
        Dim md As frmMensaje
        Dim aa As Boolean

        ' The WHERE clause travels inside the table argument of Maximo. Val returns 0 when
        ' TextBox1 is empty or has no leading number.
        aa = sentFuncion.Maximo("CODPAGANZAS", "MOVIASIENTOMOVI WHERE CODPAGANZAS = " & Val(TextBox1.Text) & " ") > 0

        If (aa = True) Then
            Mensaje("Este comprobante no se puede eliminar porque ya fue generado como Propuesta de Asiento")
            Exit Sub
        End If

        ' TIPPAGO "0" with invoice rows means an advance payment that has already been applied,
        ' and it cannot be deleted.
        If TextBox12.Text = "0" Then
            If detFactura.Rows.Count > 0 Then
                Mensaje("Comprobante no se puede Eliminar-Pago en Avance Aplicado")
                Exit Sub
            End If
        End If

        a = sentFuncion.Maximo("CODPAGANZAS", "PAGONOTACREDITO WHERE CODPAGANZAS = " & Val(TextBox1.Text) & " ") > 0
        If a Then
            Mensaje("Este Pago no se puede Eliminar, posee Nota de Credito")
        Else
            ' Only a Yes answer deletes. The dialog is disposed whatever the answer was.
            md = New frmMensaje

            md.lblMensaje.Text = "Esta seguro de eliminar?"
            md.ShowDialog()
            If md.DialogResult = DialogResult.Yes Then
                a = SentPaganzas.Eliminar(TextBox1.Text, _
                detFactura, _
                CLng(TextBox2.Tag), _
                Principal.EmpCodigo, _
                CLng(TextBox3.Tag), CLng(TextBox4.Tag), TextBox5.Text, CLng(TextBox6.Tag),
                TxtMoneda25.TxtMonedaBase, TxtMoneda26.TxtMonedaBase, Principal.UsuCodigo,
                TextBox9.Text,
                TxtMoneda1.TxtMonedaBase)

                ' After a successful delete the form is cleared and the list is flagged so that
                ' the next move no longer shows the deleted receipt.
                If a = True Then
                    Mensaje("Registro Eliminado")
                    Limpiar()
                    CargarDatos = True
                Else
                    Mensaje("Registro No fue Eliminado")
                End If
            End If
            md.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' VerificarDatos runs first so that the position is set on the fresh list when a reload is
    ''' pending. Rebinding then shows the row at that position.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)


    End Sub

    Sub Anterior()
        VerificarDatos()
        ' The CurrencyManager keeps Position between 0 and Count - 1, so at the first record this
        ' stays on it.
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)

    End Sub

    Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)

    End Sub

    Sub Ultimo()
        VerificarDatos()
        ' On an empty table this sets -1, and the manager handles that value.
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)

    End Sub

    ''' <summary>
    ''' The form is cleared and the list reloaded if flagged before the search opens. The search
    ''' lists receipts joined with their voucher type and supplier, and each entry shows the payment
    ''' date as dd/mm/yyyy (style 103) followed by the voucher description. The filter text ends at
    ''' "P.CODEMPRESA = ", and MdBuscador completes it.
    ''' </summary>
    Sub Buscar()
        Limpiar()
        TextBox2.Focus()
        VerificarDatos()
        MdBuscador.Buscar_Tabla(" TIPOCOMPROBANTE TC, PAGANZAS P , " & _
                                " PROVEEDOR PR ", _
                                "CONVERT(VARCHAR(10),FECHAPAGO,103) +' / '+RTRIM(TC.DESCOMPROBANTE)", _
                                "DISTINCT P.CODPAGANZAS", _
                                "P.NUMCOMPROBANTE", _
                                "Buscar Paganzas", " PR.CODPROVEEDOR = P.CODPROVEEDOR  AND TC.CODCOMPROBANTE = P.CODCOMPROBANTE AND P.CODEMPRESA = ", "", "", _
                                "RTRIM(PR.APELLIDO) + ', ' + RTRIM(PR.NOMBRE)", "Proveedor", "", "", "", "", "", "", "")

        ' A key of zero means nothing was chosen. Otherwise the chosen receipt is bound by code,
        ' and the position in ds does not change.
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(CLng(MdBuscador.Campo_clave_tablas))
        End If
    End Sub
#End Region

#Region "Metodos Propios"

    Sub VerificarDatos()
        ' Cargar datos = true indica que se recarga el dataset
        ' cuando navegamos en el Control con las flechas de avanzar/retroceder.
        ' Luego de recargar se establece la variable cargar datos en false
        ' para detener el recargado del dataset

        If CargarDatos = True Then
            ' The position is read before the list is replaced and put back afterwards, so the
            ' user stays on the same row after a reload. Before the first load there is no
            ' "Table", and the list starts at 0.
            Dim posicion As Integer = If(ds.Tables.Contains("Table"), Me.BindingContext(ds, "Table").Position, 0)
            ds.Clear()


            ds = SentPaganzas.DsRecorrerCodigo(Principal.EmpCodigo, 0, 1)
            Me.BindingContext(ds, "Table").Position = posicion
            AsignarDataBinds(ds)

            CargarDatos = False


        Else
            ' cargardatos es falso entonces no cargamos los datos
        End If

    End Sub


    ''' <summary>
    ''' Every binding is cleared first because adding a second binding to the same property throws.
    ''' TextBox1 takes the code from the current row of ds. When that text is empty, for instance
    ''' when the list has no rows, the other controls stay unbound.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label12.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()

        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.CODPAGANZAS"))

        If TextBox1.Text.Length = 0 Then
            Exit Sub
        End If

        myDataSet.Dispose()
        myDataSet.Clear()
        ' The header fields come from a separate query keyed by the code just bound, not from ds.
        myDataSet = SentPaganzas.DsRecorrerDescripcion(CLng(Val(TextBox1.Text)), Principal.EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("tag", myDataSet, "Table.CODSUCURSAL"))
        Label9.DataBindings.Add(New Binding("Text", myDataSet, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMPROVEEDOR"))
        TextBox3.DataBindings.Add(New Binding("Tag", myDataSet, "Table.CODPROVEEDOR"))
        Label10.DataBindings.Add(New Binding("Text", myDataSet, "Table.NOMBREPROVEEDOR"))
        TextBox4.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMTIPOCOMPRO"))
        TextBox4.DataBindings.Add(New Binding("Tag", myDataSet, "Table.CODCOMPROBANTE"))
        Label11.DataBindings.Add(New Binding("Text", myDataSet, "Table.DESCOMPROBANTE"))
        TextBox5.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMCOMPROBANTE"))
        TextBox6.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMMONEDARECIBO"))
        TextBox6.DataBindings.Add(New Binding("Tag", myDataSet, "Table.MONEDARECIBO"))
        TxtMoneda25.DataBindings.Add(New Binding("Text", myDataSet, "Table.COTIZACION1MR"))
        TxtMoneda26.DataBindings.Add(New Binding("Text", myDataSet, "Table.COTIZACION2MR"))
        Label12.DataBindings.Add(New Binding("Text", myDataSet, "Table.DESMONEDARECIBO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", myDataSet, "Table.IMPORTERECIBONETO"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", myDataSet, "Table.TOTALDESCUENTO"))
        TextBox9.DataBindings.Add(New Binding("Text", myDataSet, "Table.FECHAPAGO"))
        TextBox12.DataBindings.Add(New Binding("Text", myDataSet, "Table.TIPPAGO"))
        TxtMoneda3.DataBindings.Add(New Binding("Text", myDataSet, "Table.SALDOMONEDARECIBO"))


        ' The amount and rate fields are bound only long enough to read the stored value. Once the
        ' bindings are removed, each value goes through TextoSQL, and later edits to these fields
        ' are not tied to the row.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        ' The decimals of the receipt currency are found from its code in TextBox6.Tag, and Grabar
        ' passes them on to Insertar_Recibo.
        cantdecimalRecibo = DecimalMoneda(CLng(TextBox6.Tag))

        ' The detail rows are loaded before the totals are computed.
        CargarFormadePago()
        CargarFacturaAfectada()
        TotalFP()
        TotalFacturas()

    End Sub

    ''' <summary>
    ''' This works like AsignarDataBinds, except that the code comes from the search and TextBox1
    ''' has already been filled by Buscar, so it is not bound to ds.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal CodPaganzas As Long)

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label12.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()

        If TextBox1.Text.Length = 0 Then
            Exit Sub
        End If

        myDataSet.Dispose()
        myDataSet.Clear()
        myDataSet = SentPaganzas.DsRecorrerDescripcion(CodPaganzas, Principal.EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("tag", myDataSet, "Table.CODSUCURSAL"))
        Label9.DataBindings.Add(New Binding("Text", myDataSet, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMPROVEEDOR"))
        TextBox3.DataBindings.Add(New Binding("Tag", myDataSet, "Table.CODPROVEEDOR"))
        Label10.DataBindings.Add(New Binding("Text", myDataSet, "Table.NOMBREPROVEEDOR"))
        TextBox4.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMTIPOCOMPRO"))
        TextBox4.DataBindings.Add(New Binding("Tag", myDataSet, "Table.CODCOMPROBANTE"))
        Label11.DataBindings.Add(New Binding("Text", myDataSet, "Table.DESCOMPROBANTE"))
        TextBox5.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMCOMPROBANTE"))
        TextBox6.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMMONEDARECIBO"))
        TextBox6.DataBindings.Add(New Binding("Tag", myDataSet, "Table.MONEDARECIBO"))
        TxtMoneda25.DataBindings.Add(New Binding("Text", myDataSet, "Table.COTIZACION1MR"))
        TxtMoneda26.DataBindings.Add(New Binding("Text", myDataSet, "Table.COTIZACION2MR"))
        Label12.DataBindings.Add(New Binding("Text", myDataSet, "Table.DESMONEDARECIBO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", myDataSet, "Table.IMPORTERECIBONETO"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", myDataSet, "Table.TOTALDESCUENTO"))
        TextBox9.DataBindings.Add(New Binding("Text", myDataSet, "Table.FECHAPAGO"))
        TextBox12.DataBindings.Add(New Binding("Text", myDataSet, "Table.TIPPAGO"))
        TxtMoneda3.DataBindings.Add(New Binding("Text", myDataSet, "Table.SALDOMONEDARECIBO"))


        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        cantdecimalRecibo = DecimalMoneda(CLng(TextBox6.Tag))

        CargarFormadePago()
        CargarFacturaAfectada()
        TotalFP()
        TotalFacturas()
        ' This maps TIPPAGO back to the list index, the reverse of the mapping in Grabar.
        If TextBox12.Text = "1" Then
            CheckedListBox1.SelectedIndex = 0
        Else
            CheckedListBox1.SelectedIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' Each payment row is read into the entry controls and added to the grid table through
    ''' MakeDatasetFormaPago. The controls are cleared between rows, so they end up empty.
    ''' </summary>
    Sub CargarFormadePago()

        ' A new DataSet replaces the one holding the header query, which the header controls stay
        ' bound to.
        myDataSet = New DataSet

        Dim Dr As SqlDataReader
        ' The reader is opened before the Try, so an error here is not handled inside this method.
        Dr = SentPaganzas.Paganzas_FormaPago(CLng(TextBox1.Text), Principal.EmpCodigo)
        crearTablaFormaPago()

        limpiarFP()

        Try
            While Dr.Read
                ' A DBNull column cannot be assigned to Text and raises an exception. The Catch
                ' shows its message, and the rows added up to that point stay.
                TextBox51.Text = Dr("NUMTIPOPAGO")
                TextBox51.Tag = Dr("CODTIPOPAGO")
                TextBox24.Text = Dr("DESTIPOPAGO")
                TextBox50.Text = Dr("NUMMONEDA")
                TextBox50.Tag = Dr("CODMONEDA")
                TextBox25.Text = Dr("DESMONEDA")
                TxtMoneda5.Text = Dr("COTIZACION1")
                TxtMoneda6.Text = Dr("COTIZACION2")
                TxtMoneda4.Text = Dr("IMPORTE")

                ' The raw values are turned into the controls' display format before the row is
                ' built from them.
                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)
                TxtMoneda4.TextoText(TxtMoneda4.Text)

                MakeDatasetFormaPago()
                limpiarFP()
            End While
        Catch ex As Exception
            Mensaje(ex.Message)
        Finally
            ' The reader is always closed, and the grid is restyled and rebound even when reading
            ' failed part way.
            Dr.Close()
            MakeStyleFormaPago()
            Me.dgformas.DataSource = myDataSet.tables("detFormaPago")
        End Try

    End Sub

#End Region

End Class
