' Handles the life of a supplier payment receipt on this form: starting a new one, checking and
' inserting it, cancelling, deleting it, and stepping through saved receipts. The caption of
' cmdGrabar serves as the mode flag, "&Grabar" for new and "&Grabar Mod." for modify, and Grabar,
' Cancelar and the duplicate check all read it. Navigation moves the position on ds.
' AsignarDataBinds then reads the current CODPAGANZAS, fetches that receipt's descriptive row,
' binds the header controls to it and reloads its payment forms and invoices. The shared myDataSet
' field is used for the header data and for the payment-form grid, so each loader replaces it in
' turn.
Imports Funcion.Funcion
Imports SentPaganzas.Paganzas
Imports System.Data.SqlClient


Partial Public Class PagoAutomaticoProveedor
    Inherits System.Windows.Forms.Form

#Region "Procedimientos públicos"

    ''' <summary>
    ''' Resets the form for a new receipt. It rebuilds the payment-form, invoice and cheque tables
    ''' with their grid styles, binds the grids, and puts the form into new mode through the button
    ''' caption. Exceptions are shown as a message instead of propagating.
    ''' </summary>
    Public Sub Nuevo()
        Try

            Limpiar()

            crearTablaFormaPago()
            MakeStyleFormaPago()
            myDataSet = New DataSet("detFormaPago")
            dgformas.DataSource = myDataSet.tables("detFormaPago")

            MakeTableFacturas()
            MakeStyleFacturas()
            myDataSet2 = New DataSet("detFactura")

            dgFacturas.DataSource = myDataSet2.tables("detFactura")

            MakeTablaCheque()
            MakeStyleCheque()
            ' myDataSet is assigned again here, so after Nuevo the field no longer refers to the
            ' DataSet whose table was handed to the payment-form grid.
            myDataSet = New DataSet("detCheque")

            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar"
            ' The default currency is applied only when no currency code is present, so a code
            ' already in the box is kept.
            If TextBox6.Text.Length = 0 Then
                MonedaPredeterminada()
            End If
            TextBox2.Focus()
        Catch ex As Exception
            Mensaje(ex.Message)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Enters modify mode. The only thing that changes for later saving is the caption, which
    ''' Grabar compares against "&amp;Grabar".
    ''' </summary>
    Public Sub Modificar()
        Try
            TextBox2.Focus()
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Checks the header fields and the two detail tables, rejects a duplicate code in new mode,
    ''' and inserts the receipt. Any failed check shows a message, focuses a control and returns
    ''' without saving.
    ''' </summary>
    Public Sub Grabar()
        ' TIPPAGO is set to 1 for every receipt saved from this form. Eliminar refuses a receipt
        ' with TIPPAGO 0 that still has invoices.
        TextBox12.Text = "1"
        Dim importeRecibo As Decimal
        Dim totalComprobantes As Decimal
        Dim totalFormaPago As Decimal

        ' Checks run in this order and stop at the first empty field, which gets the focus.
        If TextBox2.Text.Length = 0 Then
            Mensaje("Ingrese código de Sucursal")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Length = 0 Then
            Mensaje("Ingrese código de PROVEEDOR")
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text.Length = 0 Then
            Mensaje("Ingrese Tipo de Comprobante")
            TextBox4.Focus()
            Exit Sub
        End If
        If TextBox5.Text = "" Then
            Mensaje("Ingrese Número de Comprobante")
            TextBox5.Focus()
            Exit Sub
        End If
        If TextBox6.Text.Length = 0 Then
            Mensaje("Ingrese Código de Moneda")
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text.Length = 0 Then
            Mensaje("Ingrese Importe")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Pago")
            TextBox9.Focus()
            Exit Sub
        End If
        ' An empty payment total is stored as 0 and skips the amount comparison entirely. The row
        ' checks on both detail tables below still apply.
        If TxtMoneda8.Text.Length = 0 Then
            TxtMoneda8.Text = 0
        Else
            totalFormaPago = CDec(TxtMoneda8.Text)
            If totalFormaPago < 0 Then
                Mensaje("Verifique Forma de Pago menor al del recibo")
                TxtMoneda1.Focus()
                Exit Sub
            End If
            importeRecibo = CDec(TxtMoneda1.Text)
            If TxtMoneda12.Text = "" Then
                TxtMoneda12.Text = "0"
            End If
            totalComprobantes = CDec(TxtMoneda12.Text)

            ' The receipt amount must equal the invoice total exactly. For example, a receipt of
            ' 1500.00 against invoices totalling 1499.99 is rejected, and PanelDebitos is shown in
            ' place of PanelFP.
            If importeRecibo <> totalComprobantes Then
                Mensaje("Total de Comprobantes a pagar es distinto al importe Total del recibo")
                PanelFP.Visible = False
                PanelDebitos.Visible = True
                TextBox17.Focus()
                Exit Sub
            End If
        End If

        ' Both detail tables must have rows. Whichever one is empty decides which panel is shown.
        If detFormaPago.Rows.Count = 0 Then
            Mensaje("Ingrese la Forma de Pago")
            PanelFP.Visible = True
            PanelDebitos.Visible = False
            TextBox17.Focus()
            Exit Sub
        End If
        If detFactura.Rows.Count = 0 Then
            Mensaje("Ingrese las Facturas a Cobrar")
            PanelFP.Visible = False
            PanelDebitos.Visible = True
            TextBox17.Focus()
            Exit Sub
        End If

        ' A nonzero length counts as True here, and the check runs only in new mode. Validar_Tabla
        ' returns the code when it finds it, so a match means the receipt code already exists.
        If TextBox1.Text.Length AndAlso Me.cmdGrabar.Text = "&Grabar" Then
            If sentFuncion.Validar_Tabla("CODPAGANZAS", "PAGANZAS", "CODPAGANZAS", TextBox1.Text, EmpCodigo) = TextBox1.Text Then
                Mensaje("Comprobante ya Existe")
                Exit Sub
            End If
        End If

        ' Only new mode reaches Insertar_Recibo. Under the modify caption the method passes the
        ' checks and then just re-enables the buttons. The Tags supply the internal codes, and
        ' TxtMonedaBase supplies the amounts.
        If Me.cmdGrabar.Text = "&Grabar" Then
            TextBox1.Text = SentPaganzas.Insertar_Recibo(UsuCodigo, TextBox2.Tag, EmpCodigo, TextBox4.Tag, TextBox5.Text, TextBox12.Text, TextBox9.Text, TxtMoneda2.TxtMonedaBase, TextBox6.Tag, TxtMoneda25.TxtMonedaBase, TxtMoneda26.TxtMonedaBase, TextBox3.Tag, detFormaPago, detFactura, detCheque, cantdecimalRecibo, TxtMoneda8.TxtMonedaBase, TxtMoneda1.TxtMonedaBase)

            ' Insertar_Recibo's result becomes the receipt code. VB converts the text for this
            ' numeric comparison, so a result of 0 or less means nothing was saved.
            If TextBox1.Text > 0 Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
            End If
        End If

        HabilitarBotones()
        CargarDatos = True
    End Sub
    ''' <summary>
    ''' Leaves either mode by restoring the new-mode caption, unlocking TextBox2 and clearing the
    ''' form. It then sets CargarDatos, as Grabar and Eliminar do after their work.
    ''' </summary>
    Public Sub Cancelar()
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
    ''' Deletes the displayed receipt after two business checks and a confirmation.
    ''' </summary>
    Public Sub Eliminar()
        Dim rta As Boolean

        Dim msg As frmMensaje

        ' A receipt with TIPPAGO 0 that still lists invoices is refused before any database query
        ' runs.
        If TextBox12.Text = "0" Then
            If detFactura.Rows.Count > 0 Then
                Mensaje("Comprobante no se puede Eliminar-Pago en Avance Aplicado")
                Exit Sub
            End If
        End If

        ' Maximo over PAGONOTACREDITO, filtered by this receipt's code. A result above 0 means a
        ' credit note refers to the payment. Val turns non-numeric text into 0 before CLng.
        If sentFuncion.Maximo("CODPAGANZAS", "PAGONOTACREDITO WHERE CODPAGANZAS = " & CLng(Val(TextBox1.Text)) & " ") > 0 Then
            Mensaje("Este Pago no se puede Eliminar, posee Nota de Credito")
            Exit Sub


        End If

        ' Deletion needs an explicit Yes in the confirmation dialog. Any other result leaves the
        ' record as it is.
        msg = New frmMensaje
        msg.lblMensaje.Text = "Esta seguro de eliminar?"
        msg.ShowDialog()

        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then


            ' The delete call receives the invoice table and the header codes along with the
            ' receipt code. On success the form is cleared and CargarDatos is set.
            rta = SentPaganzas.Eliminar(TextBox1.Text, detFactura, TextBox2.Tag, EmpCodigo, TextBox3.Tag, TextBox4.Tag, TextBox5.Text, TextBox6.Tag, TxtMoneda25.TxtMonedaBase, TxtMoneda26.TxtMonedaBase, UsuCodigo, TextBox9.Text, _
            TxtMoneda1.TxtMonedaBase)

            If rta = True Then
                Mensaje("Registro Eliminado")
                Limpiar()
                CargarDatos = True
            Else
                Mensaje("Registro No fue Eliminado")
            End If
        End If
        ' Reached on both the Yes path and the other path. The early exits above return before the
        ' dialog is created.
        msg.Dispose()
    End Sub
    ''' <summary>
    ''' Each navigation method calls VerificarDatos, moves the ds position and then rebinds. The
    ''' currency manager keeps the position inside the list, so Anterior on the first row and
    ''' Siguiente on the last leave it unchanged.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Buscar()

        Limpiar()
        TextBox2.Focus()

    End Sub
#End Region
#Region "Procedimientos Privados"

    ''' <summary>
    ''' Shows the receipt at the current ds position. The header comes from a per-receipt query, and
    ''' the details come from CargarFormadePago and CargarFacturaAfectada.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)


        ' Bindings are cleared first because adding a second binding to the same control property
        ' raises an error.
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

        ' Only TextBox1 is bound to the navigated ds row. Its code is the key for everything
        ' loaded below.
        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.CODPAGANZAS"))

        ' An empty code means ds has no current row. In that case the header keeps no bindings and
        ' the details are not reloaded.
        If TextBox1.Text.Length = 0 Then
            Exit Sub
        End If

        myDataSet.Dispose()
        myDataSet.Clear()

        ' The header binds to this fetched DataSet. CargarFormadePago later replaces the myDataSet
        ' field, but these bindings keep their reference to this object.
        myDataSet = SentPaganzas.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo)
        ' Text shows the visible number, while Tag holds the internal code that Grabar and
        ' Eliminar send back.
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

        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
        TextBox3.Text = TextBox3.Text.Trim
        TextBox4.Text = TextBox4.Text.Trim
        TextBox5.Text = TextBox5.Text.Trim
        TextBox6.Text = TextBox6.Text.Trim
        TextBox9.Text = TextBox9.Text.Trim
        TextBox12.Text = TextBox12.Text.Trim

        Label9.Text = Label9.Text.Trim
        Label10.Text = Label10.Text.Trim
        Label11.Text = Label11.Text.Trim
        Label12.Text = Label12.Text.Trim

        ' Removing the amount bindings leaves the fetched values in the boxes but detaches them
        ' from the row. As a result, the TextoSQL formatting that follows is not refreshed from or
        ' written back to the dataset.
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

        ' The receipt currency's decimal count comes from the code in TextBox6.Tag, so the binding
        ' above has to be in place first.
        cantdecimalRecibo = DecimalMoneda(TextBox6.Tag)


        ' The details load after the header because both are keyed on TextBox1's code. The totals
        ' are computed only after both loads.
        CargarFormadePago()

        CargarFacturaAfectada()


        TotalFP()
        TotalFacturas()

    End Sub
    ''' <summary>
    ''' Performs the same load as AsignarDataBinds but fetches the header by the CODPAGANZAS
    ''' argument. The empty check still reads TextBox1 as bound to ds, so it exits when ds has no
    ''' row even if a code was passed.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal CODPAGANZAS As Long)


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

            myDataSet = SentPaganzas.DsRecorrerDescripcion(CODPAGANZAS, EmpCodigo)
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

            TextBox1.Text = TextBox1.Text.Trim
            TextBox2.Text = TextBox2.Text.Trim
            TextBox3.Text = TextBox3.Text.Trim
            TextBox4.Text = TextBox4.Text.Trim
            TextBox5.Text = TextBox5.Text.Trim
            TextBox6.Text = TextBox6.Text.Trim
            TextBox9.Text = TextBox9.Text.Trim
            TextBox12.Text = TextBox12.Text.Trim


            Label9.Text = Label9.Text.Trim
            Label10.Text = Label10.Text.Trim
            Label11.Text = Label11.Text.Trim
            Label12.Text = Label12.Text.Trim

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


            cantdecimalRecibo = DecimalMoneda(TextBox6.Tag)


            CargarFormadePago()

            CargarFacturaAfectada()


            TotalFP()
            TotalFacturas()

    End Sub

    ''' <summary>
    ''' Rebuilds the payment-form grid for the receipt in TextBox1 by passing each stored row
    ''' through the entry boxes.
    ''' </summary>
    Private Sub CargarFormadePago()
        myDataSet = New DataSet()

        Dim dr As SqlDataReader = SentPaganzas.Paganzas_FormaPago(TextBox1.Text, EmpCodigo)
        crearTablaFormaPago()
        limpiarFP()

        Try

            ' Each row is written into the entry boxes and formatted with TextoText.
            ' MakeDatasetFormaPago is called while the boxes hold the row, and then the boxes are
            ' cleared for the next one. With no rows the table stays empty.
            While dr.Read()
                TextBox51.Text = dr("NUMTIPOPAGO")

                TextBox51.Tag = dr("CODTIPOPAGO")
                TextBox24.Text = dr("DESTIPOPAGO")
                TextBox50.Text = dr("NUMMONEDA")
                TextBox50.Tag = dr("CODMONEDA")
                TextBox25.Text = dr("DESMONEDA")
                TxtMoneda5.Text = dr("COTIZACION1")
                TxtMoneda6.Text = dr("COTIZACION2")
                TxtMoneda4.Text = dr("IMPORTE")

                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)
                TxtMoneda4.TextoText(TxtMoneda4.Text)

                MakeDatasetFormaPago()

                limpiarFP()


            End While

        Finally

            ' The Finally closes the reader and rebinds the grid even if a row fails, so the grid
            ' shows whatever rows were added before the failure.
            dr.Close()

            MakeStyleFormaPago()
            dgformas.DataSource = myDataSet.tables("detFormaPago")

        End Try
    End Sub

#End Region

End Class
