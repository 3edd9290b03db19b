' Runs navigation, search, cancel and delete for the purchase-return form, and fills its header
' controls and detail grid from data tables. Each navigation method first calls VerificarDatos,
' which refetches the code list dtCodigo when the CargarDatos flag is set. It then moves the
' binding position and calls AsignarDataBinds, which loads dtDescripcion for the current code,
' copies its values into the header controls and calls CargarDetalle. CargarDetalle rebuilds
' detDevolucion row by row: it fills the line-entry controls and calls MakeDataSet for each row.
' The rows come either from the stored return detail or from dtCompra, limited to products that
' still have quantity left to return.
Imports System.Data.SqlClient

Partial Public Class DevolucionCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only on a Yes answer, and sets CargarDatos so the next VerificarDatos refetches the
    ''' list. The caption "&amp;Grabar Mod." marks edit mode: there only the caption, linea and
    ''' estadoDetalle are reset and the loaded record stays. Otherwise header and detail are cleared
    ''' and the list is reloaded at once.
    ''' </summary>
    Private Sub Cancelar()
        Dim Resp As MsgBoxResult
        Resp = MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Devolución")

        If Resp = MsgBoxResult.Yes Then

            Mensaje("Operación Cancelada")

            HabilitarBotones()

            Me.cmdNuevo.Focus()
            CargarDatos = True

            If cmdGrabar.Text = "&Grabar Mod." Then

                cmdGrabar.Text = "&Grabar"
                linea = 0
                estadoDetalle = 0

                Try
                    ' Any exception from unselecting the grid row is swallowed, so cancelling
                    ' still finishes.
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception
                End Try
            Else
                Limpiar()
                LimpiarDetalle()
                Call VerificarDatos()
            End If

            ' Reached from both branches, so the form always returns to read-only after a
            ' confirmed cancel.
            SoloLectura()

        End If

    End Sub

    Private Sub Eliminar()

        ' An empty TextBox1 means no return is loaded, so there is nothing to delete.
        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        End If

        ' A result above zero means a PAGANZAS row exists for this voucher type and number, and
        ' that blocks deletion. Single quotes in the number are doubled for the SQL literal, so
        ' O'12 is sent as O''12.
        If funcion.Maximo("CODPAGANZAS", "PAGANZAS WHERE CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMCOMPROBANTE = '" & TextBox4.Text.Replace("'", "''") & "' ") > 0 Then
            Mensaje("Esta Devolución no se puede eliminar " & vbCrLf & "porque tiene Nota de Crédito en cuenta corriente.")
        Else

            Dim Resp As MsgBoxResult
            Resp = MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Devolución")

            If Resp = MsgBoxResult.Yes Then

                ' Hands the header values, the detail table and the user and company codes to
                ' sentDevolucion.eliminar. Only a True result clears the form and sets CargarDatos
                ' before reloading.
                If sentDevolucion.eliminar(Val(TextBox1.Text), TextBox11.Tag, detDevolucion, UsuCodigo, EmpCodigo, TextBox6.Tag, TextBox3.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Fecha1.FechaCadena, TxtMoneda12.TxtMonedaBase, TextBox4.Text) = True Then

                    Mensaje("Registro eliminado correctamente")
                    Limpiar()
                    CargarDatos = True
                    Call VerificarDatos()
                    LimpiarDetalle()
                Else
                    Mensaje("El registro no se ha eliminado")
                End If
            End If

            Me.cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Each navigation method calls VerificarDatos before moving, so any pending reload is applied
    ''' to the new table before the position changes.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        ' The binding manager clamps Position to the rows that exist, so Siguiente on the last row
        ' stays on it and Anterior on the first stays at zero.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Public Sub Buscar()

        ' The search list shows voucher type, return number and provider name, filtered by the
        ' current company, with the date in dd/mm/yyyy (style 103) and the stamp number as extra
        ' columns. The chosen key comes back in Campo_clave_tablas.
        MdBuscador.Buscar_Tabla("DEVOLUCIONCOMPRA D INNER JOIN TIPOCOMPROBANTE T ON D.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN PROVEEDOR P ON D.CODPROVEEDOR = P.CODPROVEEDOR", "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(D.NUMDEVOLUCION) + ' - ' + LTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE))", "D.CODDEVOLUCION", "RTRIM(D.NUMDEVOLUCION)", "Buscar Devolución", "D.CODEMPRESA =", "", "", "CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103)", "Fecha", "ISNULL(D.NROTIMBRADO, 0)", "Timbrado", "", "", "", "", "")

        ' Zero means the search closed without a selection, and then the form is left unchanged.
        If Campo_clave_tablas <> 0 Then
            ' AsignarDataBindsBuscar reads the code from TextBox1, so TextBox1 must be set before
            ' the call.
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))

            ' The list position is not moved by a search, so the flag makes the next navigation
            ' refetch the list first.
            CargarDatos = True

        End If

    End Sub

    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ' The index is saved before the table is replaced, so the user stays at the same
            ' ordinal row after a refresh.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()

            ' The reassigned table is a new object with its own entry in BindingContext, which is
            ' why the saved position is applied again on the next line.
            dtCodigo = sentDevolucion.DsRecorrerCodigo(EmpCodigo)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()

            ' The flag is cleared so later navigation does not refetch until another operation
            ' sets it again.
            CargarDatos = False
        End If
    End Sub

    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Binding TextBox1 to dtCodigo puts the code of the current row into its Text, and the
        ' next fetch reads that code.
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODDEVOLUCION"))

        dtDescripcion.Rows.Clear()

        dtDescripcion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBREPROVEEDOR"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDEVOLUCION"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHADEVOLUCION"))
        TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTIMBRADO"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        ' DecimalMoneda is called after the currency code is bound and before the exchange rates
        ' are bound.
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDEVOLUCION"))


        TextBox8.DataBindings.Add(New Binding("TEXT", dtDescripcion, "NUMCOMPROBANTECOMPRA"))
        TextBox8.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODCOMPROBANTECOMPRA"))
        Label23.DataBindings.Add(New Binding("TEXT", dtDescripcion, "DESCOMPROBANTECOMPRA"))

        TextBox7.DataBindings.Add(New Binding("TEXT", dtDescripcion, "NUMCOMPRA"))
        TextBox7.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODCOMPRA"))

        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))

        ' The clearing calls from the start run again once every control has received its value
        ' from dtDescripcion.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each money box is passed back through TextoSQL with its own current text. This includes
        ' TxtMoneda9 and TxtMoneda17, which are not bound in this method.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)


        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        CargarSimCardBinds()
        CargarDSNBinds()
        CargarTarjetasBinds()
        CargarRangoGenerados()
        ' A tipo of 0 loads the detail stored for the return whose code is now in TextBox1.
        CargarDetalle(0)
      
    End Sub

    ''' <summary>
    ''' Matches AsignarDataBinds except that TextBox1 is not bound to dtCodigo. The code is taken
    ''' from TextBox1 as Buscar set it, so the search result is shown without moving the list
    ''' position.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dtDescripcion.Rows.Clear()

        dtDescripcion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBREPROVEEDOR"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDEVOLUCION"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHADEVOLUCION"))
        TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTIMBRADO"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        TxtMoneda7.DataBindings.Add(New Binding("TEXT", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("TEXT", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("TEXT", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("TEXT", dtDescripcion, "TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New Binding("TEXT", dtDescripcion, "TOTALDEVOLUCION"))

        TextBox8.DataBindings.Add(New Binding("TEXT", dtDescripcion, "NUMCOMPROBANTECOMPRA"))
        TextBox8.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODCOMPROBANTECOMPRA"))
        Label23.DataBindings.Add(New Binding("TEXT", dtDescripcion, "DESCOMPROBANTECOMPRA"))

        TextBox7.DataBindings.Add(New Binding("TEXT", dtDescripcion, "NUMCOMPRA"))
        TextBox7.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODCOMPRA"))

        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))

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

        CargarSimCardBinds()
        CargarDSNBinds()
        CargarRangoGenerados()
        CargarTarjetasBinds()
        CargarDetalle(0)
    End Sub

    ''' <summary>
    ''' A tipo of 0 shows the saved lines of return TextBox1. Any other value proposes lines from
    ''' the purchase in dtCompra.
    ''' </summary>
    Public Sub CargarDetalle(ByVal tipo As Byte)

        LimpiarDetalle()

        Dim DsDetalle As DataTable

        If tipo = 0 Then
            DsDetalle = sentDevolucion.DsRecorrerDetalle(Val(TextBox1.Text))

        Else
            ' A copy is taken so that clearing DsDetalle in the Finally block leaves dtCompra
            ' intact.
            DsDetalle = dtCompra.Copy
        End If

        detDevolucion.Rows.Clear()
        Dim Registro As Integer
        Dim cantidadIngreso As Decimal
        Dim costobru As Decimal

        Try
            If tipo = 0 Then
                ' Each stored row is written into the line-entry controls, MakeDataSet is called
                ' while they hold it, and LimpiarDetalle empties them for the next row.
                For Registro = 0 To DsDetalle.Rows.Count - 1
                
                    TextBox9.Tag = (DsDetalle.Rows(Registro).Item("CODPRODUCTO"))
                    TextBox9.Text = (DsDetalle.Rows(Registro).Item("CODIGOBARRA"))
                    TextBox10.Text = (DsDetalle.Rows(Registro).Item("DESPRODUCTO"))
                    TextBox10.Tag = (DsDetalle.Rows(Registro).Item("CODMONEDA"))
                    CodigoLinea.Text = (DsDetalle.Rows(Registro).Item("CODLINEA"))
                    Fecha3.Text = (DsDetalle.Rows(Registro).Item("FECHAVCTO"))
                    TextBox45.Text = (DsDetalle.Rows(Registro).Item("LOTE"))
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    TxtMoneda19.TextoSQL(CDec(DsDetalle.Rows(Registro).Item("IVA")))
                    TxtMoneda20.TextoSQL(CDec(DsDetalle.Rows(Registro).Item("COHEFICIENTE")))
                    cantidadIngreso = CDec(DsDetalle.Rows(Registro).Item("CANTIDADDEVUELTA"))
                    TxtMoneda3.TextoSQL(cantidadIngreso)
                    costobru = CDec(DsDetalle.Rows(Registro).Item("COSTOBRUTO"))
                    TxtMoneda4.TextoSQL(costobru)
                    TxtMoneda18.TextoSQL(CDec(DsDetalle.Rows(Registro).Item("COSTOULTIMO")))
                    TxtMoneda21.TextoSQL(CDec(DsDetalle.Rows(Registro).Item("DESC")))
                    TxtMoneda14.TextoSQL(CDec(DsDetalle.Rows(Registro).Item("COSTOPROMEDIO")))
                    ' Lines with zero IVA put their amount in TxtMoneda5 and the others in
                    ' TxtMoneda6. The amount is cost times quantity, rounded by Math.Round's
                    ' default to-even rule: 12.25 × 2 = 24.5 becomes 24 when canDecimales is 0.
                    If DsDetalle.Rows(Registro).Item("IVA") = 0 Then
                        TxtMoneda5.TextoSQL(Math.Round(costobru * cantidadIngreso, canDecimales))
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round(costobru * cantidadIngreso, canDecimales))
                    End If

                    MakeDataSet()
                    LimpiarDetalle()

                Next
            Else

                For Registro = 0 To DsDetalle.Rows.Count - 1


                    ' The quantity still returnable is the purchased quantity minus what
                    ' sentDevolucion.cantidad_devuelta reports for this purchase and product. For
                    ' example, 10 bought and 4 returned proposes 6, while 5 bought and 5 returned
                    ' skips the row.
                    If CDec(DsDetalle.Rows(Registro).Item("CANTIDADCOMPRA")) - sentDevolucion.cantidad_devuelta(TextBox7.Tag, DsDetalle.Rows(Registro).Item("CODPRODUCTO")) > 0 Then
                        TextBox9.Tag = (DsDetalle.Rows(Registro).Item("CODPRODUCTO"))
                        TextBox9.Text = (DsDetalle.Rows(Registro).Item("CODIGOBARRA"))
                        TextBox10.Text = (DsDetalle.Rows(Registro).Item("DESPRODUCTO"))
                        TextBox10.Tag = (DsDetalle.Rows(Registro).Item("CODMONEDA"))
                        CodigoLinea.Text = (DsDetalle.Rows(Registro).Item("CODLINEA"))
                        Fecha3.Text = (DsDetalle.Rows(Registro).Item("FECHAVCTO"))
                        TextBox45.Text = (DsDetalle.Rows(Registro).Item("LOTE"))
                        DecimalCotizacionProducto()
                        CotizacionMonedaProducto()
                        TxtMoneda19.TextoSQL(CDec(DsDetalle.Rows(Registro).Item("IVA")))
                        TxtMoneda20.TextoSQL(CDec(DsDetalle.Rows(Registro).Item("COHEFICIENTE")))
                        ' The returnable quantity is queried again here, so each kept row costs
                        ' two calls to cantidad_devuelta.
                        cantidadIngreso = CDec(DsDetalle.Rows(Registro).Item("CANTIDADCOMPRA")) - sentDevolucion.cantidad_devuelta(TextBox7.Tag, DsDetalle.Rows(Registro).Item("CODPRODUCTO"))
                        TxtMoneda3.TextoSQL(cantidadIngreso)
                        costobru = CDec(DsDetalle.Rows(Registro).Item("COSTOBRUTO"))
                        TxtMoneda4.TextoSQL(costobru)
                        ' Purchase lines take COSTOUNITARIO as last cost and start with a zero
                        ' discount, where saved lines use COSTOULTIMO and DESC.
                        TxtMoneda18.TextoSQL(CDec(DsDetalle.Rows(Registro).Item("COSTOUNITARIO")))
                        TxtMoneda21.TextoSQL(0)
                        TxtMoneda14.TextoSQL(CDec(DsDetalle.Rows(Registro).Item("COSTOPROMEDIO")))
                        If DsDetalle.Rows(Registro).Item("IVA") = 0 Then
                            TxtMoneda5.TextoSQL(Math.Round(costobru * cantidadIngreso, canDecimales))
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(Math.Round(costobru * cantidadIngreso, canDecimales))
                        End If
                        MakeDataSet()


                    End If
                    ' This sits outside the If, so the entry controls are cleared whether or not
                    ' the row was kept.
                    LimpiarDetalle()
                Next

                ' An empty result means every product of the purchase has been returned. The
                ' purchase reference is cleared so another can be entered, and Exit Sub still runs
                ' the Finally block but skips the focus step at the end.
                If detDevolucion.Rows.Count() = 0 Then
                    Mensaje("La Factura ya fue completamente devuelta")
                    TextBox7.Tag = 0
                    TextBox7.Text = ""
                    TextBox7.Focus()
                    Exit Sub
                End If

            End If


        Finally

            ' The outer Try has no Catch, so an error while reading a row reaches the caller only
            ' after this block has rebuilt the grid.
            DsDetalle.Rows.Clear()

            MakeDataStyle()

            Try
                If detDevolucion.Rows.Count <> 0 Then

                    ' With rows present, the grid is bound and the current cell moves to the last
                    ' row, the one most recently added.
                    dgDetalle.DataSource = detDevolucion
                    Dim Fila As Integer = detDevolucion.Rows.Count - 1
                    Dim Celda As New DataGridCell(Fila, 0)
                    dgDetalle.CurrentCell = Celda

                Else
                    ' With no rows, the styles and data source are removed so the grid shows
                    ' nothing.
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If


            Catch ex As Exception
                ' Grid errors are only shown in a message and are not rethrown.
                MsgBox(ex.ToString)
            End Try
        End Try

        ' After loading a saved return, focus goes to the New button. After proposing purchase
        ' lines, it goes to the product field so the lines can be edited.
        If tipo = 0 Then
            Me.cmdNuevo.Focus()
        Else
            Me.TextBox9.Focus()
        End If


    End Sub

End Class
