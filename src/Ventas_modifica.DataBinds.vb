' Loads, browses and deletes sale records on this form. Navigation calls VerificarDatos, which
' reloads the list of sale codes when CargarDatos is set, then moves the BindingContext position
' of dtCodigo and calls AsignarDataBinds. AsignarDataBinds binds the header of the current sale to
' the controls, reads codes out of them, calls LimpiarDatabinds and LimpiarDatabindsMoneda, and
' then fills detail, installments, payment forms, ranges, DSN and SIM card grids. Eliminar refuses
' to delete a sale once another table refers to it, and otherwise passes the loaded values to
' sentVentas.eliminar. CargaFacturaCobrar counts installments in the shared cuentacuota field, and
' the binding methods use that count to choose a radio button.
Imports Funcion.BaseDato
Imports System.Data.SqlClient

Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    Private Sub Eliminar()
        ' An empty code means no sale is loaded, so there is nothing to delete.
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        ' The checks run in order, and the first one that matches shows its message and stops.
        ' Only one reason is ever reported. An ESTADO value of 1 is the first case and is treated
        ' as annulled.
        If funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo) = 1 Then
            Mensaje("Esta factura está anulada y no se puede eliminar", WinPopup1)
            Exit Sub
        End If
        ' Maximo over CODVENTA returns a value above zero only if at least one row in that table
        ' refers to this sale. The sale code is joined into the SQL text through Val, which reads
        ' leading digits, so "12abc" becomes 12.
        If funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados", WinPopup1)
            Exit Sub
        End If
        If funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente", WinPopup1)
            Exit Sub
        End If
        If funcion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja", WinPopup1)
            Exit Sub
        End If

        ' A sale whose CODCONVENTAS is filled in counts as already posted to the sales book.
        If funcion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas", WinPopup1)
            Exit Sub
        End If

        ' The Tag values passed here are the branch, currency, receipt type and client codes that
        ' AsignarDataBinds bound. Deletion therefore depends on a record having been loaded first.
        ' CLng(Val(...)) turns the code into the Long the call expects.
        sentVentas.eliminar(CLng(Val(TextBox1.Text)), TextBox17.Tag, detVentas, detCobranza, EmpCodigo, _
        TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox4.Text, TextBox3.Tag, UsuCodigo, _
         Fecha1.FechaCadena, DateTimePicker1.Text, TxtMoneda12.TxtMonedaBase, TextBox2.Tag)
        cmdModificar.Focus()
    End Sub

    ''' <summary>
    ''' Every navigation method calls VerificarDatos before moving, so a pending reload happens
    ''' before the position changes. AsignarDataBinds then rebinds the controls to the new row.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        ' The CurrencyManager keeps Position inside the list, so stepping past the last row leaves
        ' it on the last row.
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        ' Likewise, stepping back from row 0 stays on row 0.
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the index of the last row, for example 9 when there are 10 codes.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Reloads the code list only when CargarDatos is set, keeps the current index, rebinds, and
    ''' clears the flag so the next navigation skips the reload.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            ' Replacing dtCodigo gives BindingContext a new manager that starts at row 0. The
            ' saved index is written back afterwards, so position 4 stays at 4 as long as the new
            ' list is long enough.
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentVentas.DsRecorrerCodigo(EmpCodigo, "")
            BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Binds the header of the sale at the current dtCodigo position, copies the codes it needs,
    ''' calls the unbinding routines, and then loads every dependent grid and table.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' TextBox1 takes CODVENTA from the current row of dtCodigo. Its text is the sale code that
        ' every later lookup in this method uses.
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODVENTA"))
        ' With no current row the code is empty. The method stops here, so Panel2 is not enabled
        ' and no dependent data is loaded.
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        ' dtDescripcion holds the header row of this single sale, and all of the bindings below
        ' read from it.
        dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTATIMBRADO"))
        Label61.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        ' These run after TextBox6 holds this sale's currency and before the amount boxes are
        ' bound.
        DecimalMoneda()
        DecimalCotizacion()
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "MODALIDADPAGO"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
        TxtMoneda25.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTECOBRO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dtDescripcion, "VUELTO"))
        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))
        TextBox41.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        ' TextBox42 gets a copy of NUMVENTA. The copy is hidden further down, where TextBox4 is
        ' shown instead.
        TextBox42.Text = Label61.Text
        ' The stamp number and validity date are looked up by the receipt type code and the vendor
        ' code that the bindings above just put into the Tags. Both values are joined into the
        ' condition text.
        NroTimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo)
        FechaValidez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo)
        ' This runs only after every value needed from the bound controls has been read.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' TextoSQL is applied to each amount box with its own text. TxtMoneda9 and TxtMoneda12 are
        ' not bound in this method, so they are passed whatever they already hold.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)

        ' The detail lines are reloaded only when actualizaDetalle is set.
        If actualizaDetalle Then
            CargarDetalle()
        End If

        ' cuentacuota must be reset here because CargaFacturaCobrar only adds to it. For example,
        ' 3 installments give 3 and select RadioButton2, while none leaves 0 and selects
        ' RadioButton1.
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        If CALCIVA = 1 Then IvaPredeterminado()
        CargarFormaCobro()
        CargarCheque()
        CargarTarjeta()
        CargarNotaCredito()
        ' CalcularVuelto runs after every payment source is loaded, so it sees the complete set of
        ' forms, checks, cards and credit notes.
        CalcularVuelto()

        TextBox4.Visible = True
        TextBox42.Visible = False


        ' The tables are created here, before the Cargar methods below fill them.
        MakeTableTpy()
        MakeTableTarjetas()
        MakeTableDsn()
        MakeTableSimcard()
        CargarRangoGenerados()
        CargarDsnBinds()
        CargarSimCardBinds()
        Panel2.Enabled = True
    End Sub

    ''' <summary>
    ''' Repeats the binding sequence of AsignarDataBinds for whatever sale code TextBox1 already
    ''' holds, without rebinding TextBox1 to dtCodigo. It has no check for an empty code, and
    ''' dtDescripcion must already hold a table because its rows are cleared first.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTATIMBRADO"))
        Label61.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        DecimalMoneda()
        DecimalCotizacion()
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "MODALIDADPAGO"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
        TxtMoneda25.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTECOBRO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dtDescripcion, "VUELTO"))
        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))
        TextBox41.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        TextBox42.Text = Label61.Text
        NroTimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo)
        FechaValidez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo)

        ' Here the visibility is set before the unbinding calls, whereas AsignarDataBinds sets it
        ' afterwards.
        TextBox4.Visible = True
        TextBox42.Visible = False
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)

        ' The steps from here on match AsignarDataBinds, including the reset of cuentacuota before
        ' the installments are counted.
        If actualizaDetalle Then
            CargarDetalle()
        End If

        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        If CALCIVA = 1 Then IvaPredeterminado()
        CargarFormaCobro()
        CargarCheque()
        CargarTarjeta()
        CargarNotaCredito()
        CalcularVuelto()


        MakeTableTpy()
        MakeTableTarjetas()
        MakeTableDsn()
        MakeTableSimcard()
        CargarRangoGenerados()
        CargarDsnBinds()
        CargarSimCardBinds()
        Panel2.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills dgRangosGenerados with the ranges stored for the sale in TextBox1. With an empty code
    ''' the grid keeps whatever it showed before.
    ''' </summary>
    Private Sub CargarRangoGenerados()
        If TextBox1.Text.Trim.Length > 0 Then
            ' The grid source and style are set only when ranges exist; with none the grid is
            ' emptied rather than left showing another sale's rows.
            detRango = sentVentas.CargarRangosGenerados(Val(TextBox1.Text))
            If detRango.Rows.Count > 0 Then
                dgRangosGenerados.DataSource = detRango
                MakeStyleRangosGenerados()
            Else
                dgRangosGenerados.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the DSN rows of the sale. Each row is placed in TextBox9, TextBox21 and TextBox35, and
    ''' MakeDataseDsn is called once per row, so afterwards these controls hold the values of the
    ''' last row. CLng is used rather than Val, so text that is not a number raises an exception
    ''' instead of becoming 0.
    ''' </summary>
    Private Sub CargarDsnBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            dt = sentVentas.CargarDsn_MODIFICADO(CLng(TextBox1.Text))
            If dt.Rows.Count > 0 Then
                Dim i As Long
                For i = 0 To dt.Rows.Count - 1
                    TextBox9.Text = dt.Rows(i)("CODPRODUCTO")
                    TextBox21.Tag = dt.Rows(i)("CODEQUIPO")
                    TextBox21.Text = dt.Rows(i)("ESN")
                    TextBox35.Tag = dt.Rows(i)("CODSUCURSAL")
                    MakeDataseDsn()
                Next
                ' The grid shows detDsn, the table MakeTableDsn prepared, not the query result dt.
                dgDsn.DataSource = detDsn
                MakeStyleDSN()
            Else
                dgDsn.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Binds the SIM cards of the sale directly from the query result. An empty result clears the
    ''' grid rather than leaving another sale's rows in it.
    ''' </summary>
    Private Sub CargarSimCardBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detSimcard = sentVentas.CargarSimCard(CLng(TextBox1.Text))
            If detSimcard.Rows.Count > 0 Then
                dgSimcard.DataSource = detSimcard
                MakeStyleSimcard()
            Else
                dgSimcard.DataSource = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the only table style for dgRangosGenerados. MappingName "Rangos" must match the name
    ''' of the table bound to the grid, or the DataGrid will not apply the style.
    ''' </summary>
    Private Function MakeStyleRangosGenerados()
        Dim MyGridTableStyle4 As New DataGridTableStyle
        MyGridTableStyle4.MappingName = "Rangos"
        Dim Color = System.Drawing.Color.LightGray
        MyGridTableStyle4.AlternatingBackColor = Color
        MyGridTableStyle4.AllowSorting = False

        Dim ColumText1 As New DataGridTextBoxColumn
        ColumText1 = New DataGridTextBoxColumn
        ColumText1.MappingName = "NUMVENTA"
        ColumText1.HeaderText = "Ventas Nro."
        ColumText1.Width = 85
        MyGridTableStyle4.GridColumnStyles.Add(ColumText1)

        ColumText1 = New DataGridTextBoxColumn
        ColumText1.MappingName = "CodigoBarra"
        ColumText1.HeaderText = "Cod. Producto"
        ColumText1.Width = 90
        MyGridTableStyle4.GridColumnStyles.Add(ColumText1)

        ColumText1 = New DataGridTextBoxColumn
        ColumText1.MappingName = "CodProducto"
        ColumText1.HeaderText = "CodProducto"
        ' A width of 0 keeps CodProducto in the style but hides it from view.
        ColumText1.Width = 0
        MyGridTableStyle4.GridColumnStyles.Add(ColumText1)

        ColumText1 = New DataGridTextBoxColumn
        ColumText1.MappingName = "Rango1"
        ColumText1.HeaderText = "Desde"
        ColumText1.Width = 120
        MyGridTableStyle4.GridColumnStyles.Add(ColumText1)
        ColumText1 = New DataGridTextBoxColumn
        ColumText1.MappingName = "Rango2"
        ColumText1.HeaderText = "Hasta"
        ColumText1.Width = 120
        MyGridTableStyle4.GridColumnStyles.Add(ColumText1)

        ColumText1 = New DataGridTextBoxColumn
        ColumText1.MappingName = "Cantidad"
        ColumText1.HeaderText = "Cantidad"
        ' Cantidad takes the space left after the other columns. The fixed widths add up to 415,
        ' so a form 1000 wide gives 275.
        ColumText1.Width = Me.Width - 725
        MyGridTableStyle4.GridColumnStyles.Add(ColumText1)

        MyGridTableStyle4.SelectionBackColor = Color.PaleGreen

        ' Clearing TableStyles first ensures that only this style applies, even after repeated
        ' loads.
        dgRangosGenerados.ReadOnly = True
        dgRangosGenerados.TableStyles.Clear()
        dgRangosGenerados.TableStyles.Add(MyGridTableStyle4)
    End Function
    ''' <summary>
    ''' Same layout as the ranges style but for a table named "detDsn". Hidden columns have width 0,
    ''' and ESN fills the rest: the fixed widths add up to 105, so a form 1000 wide gives 670.
    ''' </summary>
    Private Function MakeStyleDSN1()
        Dim MyGridTableStyle4 As New DataGridTableStyle
        MyGridTableStyle4.MappingName = "detDsn"
        Dim Color = System.Drawing.Color.LightGray
        MyGridTableStyle4.AlternatingBackColor = Color
        MyGridTableStyle4.AllowSorting = False

        Dim ColumText1 As DataGridTextBoxColumn
        ColumText1 = New DataGridTextBoxColumn
        ColumText1.MappingName = "Lin"
        ColumText1.HeaderText = "Línea"
        ColumText1.Width = 50
        MyGridTableStyle4.GridColumnStyles.Add(ColumText1)

        ColumText1 = New DataGridTextBoxColumn
        ColumText1.MappingName = "CodProducto"
        ColumText1.HeaderText = "CodProducto"
        ColumText1.Width = 0
        MyGridTableStyle4.GridColumnStyles.Add(ColumText1)

        ColumText1 = New DataGridTextBoxColumn
        ColumText1.MappingName = "Descripcion"
        ColumText1.HeaderText = "Descripcion"
        ColumText1.Width = 0
        MyGridTableStyle4.GridColumnStyles.Add(ColumText1)

        ColumText1 = New DataGridTextBoxColumn
        ColumText1.MappingName = "ESN"
        ColumText1.HeaderText = "ESN"
        ColumText1.Width = Me.Width - 330
        MyGridTableStyle4.GridColumnStyles.Add(ColumText1)

        ColumText1 = New DataGridTextBoxColumn
        ColumText1.MappingName = "Cantidad"
        ColumText1.HeaderText = "Cantidad"
        ColumText1.Width = 55
        MyGridTableStyle4.GridColumnStyles.Add(ColumText1)

        MyGridTableStyle4.SelectionBackColor = Color.PaleGreen

        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(MyGridTableStyle4)
    End Function

    ''' <summary>
    ''' Reads the installments of the sale through a data reader. Each row is placed in the
    ''' installment fields, passed to MakeDataSetCobranza, and the fields are then cleared.
    ''' </summary>
    Public Sub CargaFacturaCobrar()
        myDataSet2 = New DataSet()
        dr = sentVentas.drfaccob(Val(TextBox1.Text))
        ' The fields are cleared and the payment table is built before the first row is read, so
        ' no values from a previously loaded sale leak in.
        LimpiaFormaPago()
        MakeTableFpago()
        Try
            While dr.Read
                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                ' cuentacuota is only increased here, never reset, so callers must set it to 0
                ' before the call.
                cuentacuota = cuentacuota + 1
                ' Only the due date of the first installment is kept in fechaPV.
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()
                LimpiaFormaPago()
            End While
        Finally
            ' Finally closes the reader and applies the grid style even when reading a row throws.
            dr.Close()
            MakeDataStyleCobranza()
        End Try
    End Sub

End Class
