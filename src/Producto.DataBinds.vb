' Loads one product's record into the Producto form by binding its controls to a row fetched for
' the product code, then detaching them. AsignarDataBinds reads the code from dtCodigo's current
' row through TextBox1.Tag and fetches dtDescripcion for that code. It then binds each field
' control, formats the numeric and price values, fills the summary panel and looks up the latest
' supplier. LimpiarDatabinds removes all those bindings and deletes the file at direccionTemporal.
' It runs before binding, so each property is bound only once, and again at the end, so the
' controls keep plain copies of the row's values; both methods share the form fields
' dtDescripcion, datos and MemoryFile.
Imports System.IO

Partial Public Class Producto
    Inherits System.Windows.Forms.Form
#Region "Metodos"
#Region "Limpiar DataBinds"
    ''' <summary>
    ''' Clears the form's own bindings and those of every control that AsignarDataBinds binds.
    ''' Removing a Binding does not reset the bound property, so the controls keep their current
    ''' text, checks and tags; this detaches the fields rather than blanking them.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox5.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.TextBox9.DataBindings.Clear()
        Me.TextBox11.DataBindings.Clear()
        Me.TextBox13.DataBindings.Clear()
        Me.TextBox14.DataBindings.Clear()
        Me.TextBox10.DataBindings.Clear()
        Me.TextBox12.DataBindings.Clear()
        Me.TextBox17.DataBindings.Clear()
        Me.TextBox19.DataBindings.Clear()
        Me.TextBox25.DataBindings.Clear()
        Me.TextBox15.DataBindings.Clear()
        Me.TextBox16.DataBindings.Clear()
        Me.TextBox18.DataBindings.Clear()
        Me.TextBox20.DataBindings.Clear()
        Me.TextBox21.DataBindings.Clear()
        Me.TextBox22.DataBindings.Clear()
        Me.TextBox23.DataBindings.Clear()
        Me.Fecha1.DataBindings.Clear()
        Me.Fecha1.Refresh()
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda4.DataBindings.Clear()
        Me.TxtMoneda5.DataBindings.Clear()
        Me.TxtMoneda6.DataBindings.Clear()
        Me.TxtMoneda7.DataBindings.Clear()
        Me.TxtMoneda8.DataBindings.Clear()
        Me.TxtMoneda9.DataBindings.Clear()
        Me.TxtMoneda10.DataBindings.Clear()
        Me.TxtMoneda11.DataBindings.Clear()
        Me.TxtMoneda12.DataBindings.Clear()
        Me.TxtMoneda13.DataBindings.Clear()
        Me.TxtMoneda14.DataBindings.Clear()
        Me.TxtConta1.DataBindings.Clear()
        Me.TxtConta2.DataBindings.Clear()
        Me.TxtConta3.DataBindings.Clear()
        Me.TxtConta4.DataBindings.Clear()
        Me.Label8.DataBindings.Clear()
        Me.Label10.DataBindings.Clear()
        Me.Label12.DataBindings.Clear()
        Me.Label14.DataBindings.Clear()
        Me.Label19.DataBindings.Clear()
        Me.Label21.DataBindings.Clear()
        Me.Label24.DataBindings.Clear()
        Me.Label25.DataBindings.Clear()
        Me.Label34.DataBindings.Clear()
        Me.Label40.DataBindings.Clear()
        Me.Label74.DataBindings.Clear()
        Me.Label75.DataBindings.Clear()
        Me.Label31.DataBindings.Clear()
        Me.Label36.DataBindings.Clear()
        Me.Label47.DataBindings.Clear()
        Me.Label48.DataBindings.Clear()
        Me.Label76.DataBindings.Clear()
        Me.Label84.DataBindings.Clear()
        Me.Label88.DataBindings.Clear()
        Me.Label90.DataBindings.Clear()
        Me.Label92.DataBindings.Clear()
        Me.Label94.DataBindings.Clear()
        Me.Label97.DataBindings.Clear()
        Me.Label99.DataBindings.Clear()
        Me.Label102.DataBindings.Clear()
        Me.CheckBox1.DataBindings.Clear()
        Me.FlatCheckBox1.DataBindings.Clear()
        Me.FlatCheckBox2.DataBindings.Clear()
        Me.FlatCheckBox3.DataBindings.Clear()
        Me.PictureBox1.DataBindings.Clear()
        ' Deleting the temporary file is best effort: any exception from File.Delete is discarded,
        ' so unbinding still completes when the path is unset or the file is locked.
        Try
            File.Delete(direccionTemporal)
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region "AsignarDataBinds"
    ''' <summary>
    ''' Shows the product selected in dtCodigo. Each reference field is bound as a Tag/Text/Label
    ''' triple, and numeric fields are bound and then reformatted. CargarPrecio is called while the
    ''' bindings are still attached, and the final unbind leaves only the values.
    ''' </summary>
    Private Sub AsignarDataBinds()
        ' Adding a second Binding to a property that is already bound throws, so every earlier
        ' binding must go before any Add below; this also deletes the temporary file left by a
        ' previous call.
        Me.LimpiarDatabinds()
        'METODO PARA ASIGNAR LOS DATABIND
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtCodigo, "CODPRODUCTO"))

        ' Empties the table object currently held before the field is pointed at the freshly
        ' fetched one.
        Me.dtDescripcion.Rows.Clear()
        ' Val turns the Object tag into a number for the lookup, so a non-numeric tag becomes 0.
        Me.dtDescripcion = sentProducto.DsRecorrerDescripcion(Val(Me.TextBox1.Tag))
        ' A product code of 0 skips all binding, summary and supplier work below; the controls
        ' then keep whatever they showed before, and only CargarPrecio and the unbind still run.
        If (Not Me.TextBox1.Tag = 0) Then
            Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CODIGOBARRA"))
            Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPRODUCTO"))
            Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CODIGOORIGINAL"))

            ' The same triple repeats for each reference below: Tag holds the internal key used
            ' for lookups, Text shows the user-facing number, and a label shows the description
            ' from the same row.
            Me.TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
            Me.TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
            Me.Label74.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPROVEEDOR"))

            'Imagen
            Try
                ' The image bytes are routed through PictureBox1.Tag via a binding and then
                ' decoded by hand, because the column holds raw bytes rather than an Image.
                Me.PictureBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "IMAGEN"))
                ' The previous image is disposed before it is replaced, so its GDI+ resources do
                ' not pile up across repeated loads.
                If (Not Me.PictureBox1.Image Is Nothing) Then
                    Me.PictureBox1.Image.Dispose()
                End If
                datos = Me.PictureBox1.Tag
                ' MemoryFile is kept in a form field rather than a local variable, because an
                ' Image built with Image.FromStream needs its stream to stay open for as long as
                ' the image is used.
                MemoryFile = New MemoryStream(datos)
                PictureBox1.Image = Image.FromStream(MemoryFile)
            Catch ex As Exception
                ' Any failure here, such as a null column, a tag that is not a byte array or bytes
                ' that are not a valid image, leaves the picture box empty instead of aborting the
                ' load.
                PictureBox1.Image = Nothing
            End Try
            Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODFAMILIA"))
            Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMFAMILIA"))
            Me.Label25.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESFAMILIA"))

            Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODLINEA"))
            Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMLINEA"))
            Me.Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESLINEA"))

            Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODRUBRO"))
            Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMRUBRO"))
            Me.Label24.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESRUBRO"))

            Me.TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCATEGORIA"))
            Me.TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCATEGORIA"))
            Me.Label47.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCATEGORIA"))

            Me.TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUBCATEGORIA"))
            Me.TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUBCATEGORIA"))
            Me.Label48.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUBCATEGORIA"))

            Me.TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMARCA"))
            Me.TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMARCA"))
            Me.Label76.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESMARCA"))

            Me.TextBox25.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CO_CODEMPRESA"))
            Me.TextBox25.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCOLOR"))
            Me.Label75.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOLOR"))

            Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "TA_CODEMPRESA"))
            Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTALLE"))
            Me.Label8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESTALLE"))

            Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMEDIDA"))
            Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMEDIDA"))
            Me.Label10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESMEDIDA"))

            Me.TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "OBSERVACION"))

            Me.TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODESTADOPRODUCTO"))
            Me.TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMESTADOPRODUCTO"))
            Me.Label12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESESTADOPRODUCTO"))

            Me.TextBox22.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODLINEANEGOCIO"))
            Me.TextBox22.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMLINEANEGOCIO"))
            Me.Label97.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESLINEANEGOCIO"))

            Me.TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODIVA"))
            Me.TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMIVA"))
            Me.Label14.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESIVA"))

            Me.TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODDESCUENTO"))
            Me.TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMDESCUENTO"))
            ' Unlike the other triples, this label shows the discount percentage column rather
            ' than a description.
            Me.Label34.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))

            Me.Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAINGRESO"))
            Me.CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "PRODUCTOACTIVO"))
            Me.FlatCheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "ACTUALIZARSTOCK"))
            Me.FlatCheckBox2.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "GARANTIA"))
            Me.FlatCheckBox3.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "MANEJAVENC"))

            Me.TxtConta1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CUENTAMERCADERIA"))
            Me.TxtConta1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPLANCUENTAMERCADERIA"))
            Me.Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPLANCUENTAMERCADERIA"))

            Me.TxtConta2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CUENTAVENTA"))
            Me.TxtConta2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPLANCUENTAVENTA"))
            Me.Label36.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPLANCUENTAVENTA"))

            Me.TxtConta4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CUENTAVENTAPUBLICO"))
            Me.TxtConta4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPLANCUENTAVENTAPUBLICO"))
            Me.Label99.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPLANCUENTAVENTAPUBLICO"))

            Me.TxtConta3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CUENTACOSTO"))
            Me.TxtConta3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPLANCUENTACOSTO"))
            Me.Label40.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPLANCUENTACOSTO"))

            Me.TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODEMBALAJE"))
            Me.TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMEMBALAJE"))
            Me.Label88.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESEMBALAJE"))

            Me.TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODATRIBUTO1PRO"))
            Me.TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMATRIBUTO1PRO"))
            Me.Label90.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESATRIBUTO1PRO"))

            Me.TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODATRIBUTO2PRO"))
            Me.TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMATRIBUTO2PRO"))
            Me.Label92.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESATRIBUTO2PRO"))

            Me.TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSEGMENTO"))
            Me.TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSEGMENTO"))
            Me.Label94.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSEGMENTO"))

            Me.TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCENTRO"))
            Me.TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCENTRO"))
            Me.Label102.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCENTRO"))

            ' A bound account Tag of 0 means the product has no account of that kind, and the
            ' control gets Reset. Otherwise SetText is applied to the number just bound, so the
            ' control processes it through its own setter and not only through the raw binding.
            If (Me.TxtConta1.Tag = 0) Then
                Me.TxtConta1.Reset = True
            Else
                Me.TxtConta1.SetText(Me.TxtConta1.Text)
            End If
            If (Me.TxtConta2.Tag = 0) Then
                Me.TxtConta2.Reset = True
            Else
                Me.TxtConta2.SetText(Me.TxtConta2.Text)
            End If
            If (Me.TxtConta3.Tag = 0) Then
                Me.TxtConta3.Reset = True
            Else
                Me.TxtConta3.SetText(Me.TxtConta3.Text)
            End If
            If (Me.TxtConta4.Tag = 0) Then
                Me.TxtConta4.Reset = True
            Else
                Me.TxtConta4.SetText(Me.TxtConta4.Text)
            End If

            Me.TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
            Me.TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
            Me.Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESMONEDA"))
            ' Runs only after TextBox12 has received NUMMONEDA, so it sees this product's currency
            ' rather than the previous one.
            Me.DecimalMoneda()

            ' A separate, unplaced TxtMoneda is used only as a formatter for the price label.
            ' Currency text equal to MONEDA1 gives 0 decimals; any other value, including a blank
            ' one, gives 2.
            Dim objTxtMonedaPrecio As New TxtMoneda.TxtMoneda
            If (Me.TextBox12.Text = MONEDA1) Then
                objTxtMonedaPrecio.TxtMonedaDecimales = 0
            Else
                objTxtMonedaPrecio.TxtMonedaDecimales = 2
            End If

            ' The label first receives the raw PRECIOIVA value through its binding. That text is
            ' fed to the formatter, and the formatter's Text is written back, so the label shows
            ' the price with the decimals chosen above.
            Me.Label84.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PRECIOIVA"))
            objTxtMonedaPrecio.TextoSQL(Me.Label84.Text)
            Me.Label84.Text = objTxtMonedaPrecio.Text

            ' Costs and quantities are bound first, then reformatted below, because the binding
            ' fills Text with the column's plain string form.
            Me.TxtMoneda3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PORCENCOMI"))
            Me.TxtMoneda5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COSTOANTERIOR"))
            Me.TxtMoneda4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "ULTIMOCOSTO"))
            Me.TxtMoneda6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COSTOPROMEDIO"))

            Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "STOCKMINIMO"))
            Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "STOCKMAXIMO"))
            Me.TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PESOMINIMO"))
            Me.TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PESOMAXIMO"))
            Me.TxtMoneda9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CANTIDADMAYORISTA"))
            Me.TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "STOCKPAQUETE"))
            Me.TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CANTIDADUNIDAD"))
            Me.TxtMoneda12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PORCENCANTIDAD"))
            Me.TxtMoneda13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "EMBALAJEESTADISTICO"))
            Me.TxtMoneda14.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "UNIDADESTADISTICA"))

            ' Each TxtMoneda gets its own freshly bound text passed through TextoSQL, which is the
            ' same step used for the price label, where the result is read back from Text.
            Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
            Me.TxtMoneda5.TextoSQL(Me.TxtMoneda5.Text)
            Me.TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)
            Me.TxtMoneda6.TextoSQL(Me.TxtMoneda6.Text)
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
            Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
            Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
            Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
            Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
            Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
            Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
            Me.TxtMoneda13.TextoSQL(Me.TxtMoneda13.Text)
            Me.TxtMoneda14.TextoSQL(Me.TxtMoneda14.Text)

            ' The summary panel copies values from the controls just filled, not from
            ' dtDescripcion, so it must run after all bindings and the TextoSQL calls above.
            Me.Panel6.Visible = True
            Me.Label51.Text = Me.Label25.Text
            Me.Label53.Text = Me.Label19.Text
            Me.Label55.Text = Me.Label24.Text
            Me.Label57.Text = Me.Label10.Text
            Me.Label59.Text = Me.Label12.Text
            ' The summary reports the active flag as Si or No, based on the state CheckBox1
            ' received from PRODUCTOACTIVO.
            If (Me.CheckBox1.Checked = True) Then
                Me.Label61.Text = "Si"
            Else
                Me.Label61.Text = "No"
            End If
            Me.Label63.Text = Me.Label14.Text
            Me.Label65.Text = Me.Label21.Text
            ' These two copy the cost texts after TextoSQL has processed them, so the summary
            ' matches what the cost controls show.
            Me.Label67.Text = Me.TxtMoneda4.Text
            Me.Label69.Text = Me.TxtMoneda6.Text
            ' Takes the date as Fecha1 displays it, not as stored in the row.
            Me.Label71.Text = Me.Fecha1.Text

            Dim _FechaUltima As String = ""
            ' Asks for the latest purchase date of this product for company EmpCodigo, across
            ' purchase headers joined to their detail lines. The method returns text, and a result
            ' of "0" is treated below as no purchase found.
            _FechaUltima = funcion.Descripcion_TablaOtro("max(c.FECHACOMPRA)", "COMPRAS c INNER JOIN COMPRASDETALLE cd on c.CODCOMPRA = cd.CODCOMPRA ", "cd.CODPRODUCTO", Me.TextBox1.Tag, EmpCodigo)
            ' The caption is set even when no purchase exists, so the label always reads as a
            ' heading.
            Me.Label86.Text = "Último proveedor:  "
            If Not _FechaUltima = "0" Then
                ' The date test is passed where the first call passed the key column, so it is
                ' prefixed to cd.CODPRODUCTO and both filters apply. Single quotes in the date
                ' text are doubled to keep the SQL literal intact, so a'b becomes a''b. Each part
                ' of the result is trimmed, giving a supplier number such as 12 followed by two
                ' spaces, a dash, two spaces, then the surname and name joined by a space.
                Me.Label85.Text = funcion.Descripcion_TablaOtro("rtrim(ltrim(p.NUMPROVEEDOR)) + '  -  ' + rtrim(ltrim(p.APELLIDO)) + ' ' + rtrim(ltrim(p.NOMBRE))", "COMPRAS c INNER JOIN COMPRASDETALLE cd on c.CODCOMPRA = cd.CODCOMPRA inner join PROVEEDOR p on p.CODPROVEEDOR = c.CODPROVEEDOR ", "c.FECHACOMPRA = '" & Replace(_FechaUltima, "'", "''") & "' and cd.CODPRODUCTO", Me.TextBox1.Tag, EmpCodigo)
            Else
                ' Without a purchase, the supplier label is blanked so no name from a previously
                ' shown product remains.
                Me.Label85.Text = ""
            End If
            ' A new Font is built only when the labels do not already carry it, using the same style
            ' for both the caption and the supplier.
            If Not (Me.Label86.Font.Bold AndAlso Me.Label86.Font.Size = 10) Then Me.Label86.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            ' The color is set on every call, whether or not the font above had to be rebuilt.
            Me.Label86.ForeColor = Color.Blue
            If Not (Me.Label85.Font.Bold AndAlso Me.Label85.Font.Size = 10) Then Me.Label85.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            Me.Label85.ForeColor = Color.Blue
        End If
        ' Called while the bindings are still attached, so the controls hold this product's
        ' values, or the previous ones when the code was 0.
        Me.CargarPrecio()
        ' This final unbind turns the form into a detached snapshot: the controls keep what they
        ' show, but later edits are no longer pushed into dtDescripcion, and the next call starts
        ' with no bindings to collide with.
        Me.LimpiarDatabinds()
    End Sub
#End Region
#End Region

End Class
