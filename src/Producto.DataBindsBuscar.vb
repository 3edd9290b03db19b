' Loads one product into the product form and handles keystrokes in the form's first code boxes.
' AsignarDataBindsBuscar fetches the product's row into dtDescripcion. It binds each control to a
' column of that row, then reformats the numeric and price displays, fills summary labels and
' looks up the last purchase. The KeyPress handlers drop characters not found in StringCadena and
' move focus along a fixed chain on Enter. On '*', they open the shared Buscar_Tabla lookup and
' read its answer back from the Campo_*_tablas fields.
Imports System.IO

Partial Public Class Producto
    Inherits System.Windows.Forms.Form

#Region "FUNCIONES"

    ''' <summary>
    ''' Fills the form for the product selected by parametro. LimpiarDatabinds runs both before and
    ''' after the binding work. CargarPrecio runs whether or not anything was bound.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        ' The current table's rows are emptied before the field is pointed at the table returned
        ' for parametro. Every Binding added below refers to that new table, not to the old one.
        Me.dtDescripcion.Rows.Clear()
        Me.dtDescripcion = sentProducto.DsRecorrerDescripcion(parametro)
        ' A TextBox1.Tag of 0 skips all binding and display work. Only CargarPrecio and the
        ' closing LimpiarDatabinds then run. Tag is read here before this call binds anything to
        ' TextBox1, so it holds whatever value the box already carried.
        If Not Me.TextBox1.Tag = 0 Then
            Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
            Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
            Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOORIGINAL"))
            Me.TextBox19.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
            Me.TextBox19.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
            Me.Label74.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPROVEEDOR"))
            Try
                ' The image column is bound to Tag, not to Image, and then decoded by hand. If the
                ' column holds no bytes, or bytes that are not a valid picture, the conversion or
                ' Image.FromStream throws. The catch then leaves the picture box empty instead of
                ' aborting the rest of the loading. The previous image is disposed before being
                ' replaced so its GDI+ resources are released.
                PictureBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "IMAGEN"))
                If PictureBox1.Image IsNot Nothing Then
                    PictureBox1.Image.Dispose()
                End If
                datos = PictureBox1.Tag
                ' The stream is kept in a form-level field and not closed here. An Image built
                ' with Image.FromStream needs its stream to stay open for as long as the image is
                ' used.
                MemoryFile = New MemoryStream(datos)
                PictureBox1.Image = System.Drawing.Image.FromStream(MemoryFile)
            Catch ex As Exception
                PictureBox1.Image = Nothing
            End Try
            ' Most lookup fields follow the same three-way pattern. Tag receives the internal key,
            ' Text the visible number the user types, and a neighbouring label the description.
            ' Code that saves the form presumably reads the key from Tag.
            Me.TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODFAMILIA"))
            Me.TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFAMILIA"))
            Me.Label25.DataBindings.Add(New Binding("Text", dtDescripcion, "DESFAMILIA"))
            Me.TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLINEA"))
            Me.TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLINEA"))
            Me.Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLINEA"))
            Me.TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUBRO"))
            Me.TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUBRO"))
            Me.Label24.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUBRO"))
            Me.TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCATEGORIA"))
            Me.TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCATEGORIA"))
            Me.Label47.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCATEGORIA"))
            Me.TextBox13.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUBCATEGORIA"))
            Me.TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUBCATEGORIA"))
            Me.Label48.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUBCATEGORIA"))
            Me.TextBox14.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMARCA"))
            Me.TextBox14.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMARCA"))
            Me.Label76.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMARCA"))
            Me.TextBox25.DataBindings.Add(New Binding("Tag", dtDescripcion, "CO_CODEMPRESA"))
            Me.TextBox25.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOLOR"))
            Me.Label75.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOLOR"))
            Me.TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "TA_CODEMPRESA"))
            Me.TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTALLE"))
            Me.Label8.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTALLE"))
            Me.TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMEDIDA"))
            Me.TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMEDIDA"))
            Me.Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMEDIDA"))
            Me.TextBox15.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))
            Me.TextBox9.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODESTADOPRODUCTO"))
            Me.TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMESTADOPRODUCTO"))
            Me.Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "DESESTADOPRODUCTO"))
            Me.TextBox10.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODIVA"))
            Me.TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMIVA"))
            Me.Label14.DataBindings.Add(New Binding("Text", dtDescripcion, "DESIVA"))
            Me.TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODDESCUENTO"))
            Me.TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDESCUENTO"))
            ' Unlike the other lookups, the label next to the discount box shows the percentage
            ' column rather than a description.
            Me.Label34.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
            Me.TextBox22.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLINEANEGOCIO"))
            Me.TextBox22.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLINEANEGOCIO"))
            Me.Label97.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLINEANEGOCIO"))
            Me.Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAINGRESO"))
            ' Check boxes bind their Checked property, so these columns must convert to Boolean
            ' for the binding to fill them.
            Me.CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "PRODUCTOACTIVO"))
            Me.FlatCheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ACTUALIZARSTOCK"))
            Me.FlatCheckBox2.DataBindings.Add(New Binding("Checked", dtDescripcion, "GARANTIA"))
            Me.FlatCheckBox3.DataBindings.Add(New Binding("Checked", dtDescripcion, "MANEJAVENC"))
            Me.TxtConta1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTAMERCADERIA"))
            Me.TxtConta1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPLANCUENTAMERCADERIA"))
            Me.Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTAMERCADERIA"))
            Me.TxtConta2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTAVENTA"))
            Me.TxtConta2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPLANCUENTAVENTA"))
            Me.Label36.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTAVENTA"))
            Me.TxtConta4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTAVENTAPUBLICO"))
            Me.TxtConta4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPLANCUENTAVENTAPUBLICO"))
            Me.Label99.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTAVENTAPUBLICO"))
            Me.TxtConta3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTACOSTO"))
            Me.TxtConta3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPLANCUENTACOSTO"))
            Me.Label40.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTACOSTO"))
            Me.TextBox16.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODEMBALAJE"))
            Me.TextBox16.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMEMBALAJE"))
            Me.Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESEMBALAJE"))
            Me.TextBox18.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODATRIBUTO1PRO"))
            Me.TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMATRIBUTO1PRO"))
            Me.Label90.DataBindings.Add(New Binding("Text", dtDescripcion, "DESATRIBUTO1PRO"))
            Me.TextBox20.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODATRIBUTO2PRO"))
            Me.TextBox20.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMATRIBUTO2PRO"))
            Me.Label92.DataBindings.Add(New Binding("Text", dtDescripcion, "DESATRIBUTO2PRO"))
            Me.TextBox21.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSEGMENTO"))
            Me.TextBox21.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSEGMENTO"))
            Me.Label94.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSEGMENTO"))
            Me.TextBox23.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCENTRO"))
            Me.TextBox23.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCENTRO"))
            Me.Label102.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCENTRO"))
            ' Each accounting box whose bound key is 0 is put into its reset state. Otherwise the
            ' bound account number is passed back through SetText, so the control handles the
            ' value itself rather than keeping only the raw text the binding wrote.
            If TxtConta1.Tag = 0 Then
                Me.TxtConta1.Reset = True
            Else
                Me.TxtConta1.SetText(Me.TxtConta1.Text)
            End If
            If TxtConta2.Tag = 0 Then
                Me.TxtConta2.Reset = True
            Else
                Me.TxtConta2.SetText(Me.TxtConta2.Text)
            End If

            If TxtConta3.Tag = 0 Then
                Me.TxtConta3.Reset = True
            Else
                Me.TxtConta3.SetText(Me.TxtConta3.Text)
            End If

            If TxtConta4.Tag = 0 Then
                Me.TxtConta4.Reset = True
            Else
                Me.TxtConta4.SetText(Me.TxtConta4.Text)
            End If

            Me.TextBox12.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            Me.TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            Me.Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

            ' A TxtMoneda instance is created only as a formatter and is never added to the form.
            ' Its decimal count follows the bound currency: 0 decimals when the currency number in
            ' TextBox12 equals MONEDA1, 2 for any other currency. For example, any currency number
            ' other than MONEDA1 gives 2 decimals.
            Dim txt As New TxtMoneda.TxtMoneda
            If Me.TextBox12.Text = MONEDA1 Then
                txt.TxtMonedaDecimales = 0
            Else
                txt.TxtMonedaDecimales = 2
            End If
            Me.Label84.DataBindings.Add(New Binding("Text", dtDescripcion, "PRECIOIVA"))
            ' The raw PRECIOIVA text from the binding goes through TextoSQL, and the label is then
            ' overwritten with the formatted text. This is why the currency must be bound before
            ' this point.
            txt.TextoSQL(Me.Label84.Text)
            Me.Label84.Text = txt.Text


            ' DecimalMoneda runs after the currency box has been bound and before the numeric
            ' TxtMoneda boxes receive their values.
            DecimalMoneda()

            Me.TxtMoneda3.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENCOMI"))
            Me.TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "COSTOANTERIOR"))
            Me.TxtMoneda4.DataBindings.Add(New Binding("Text", dtDescripcion, "ULTIMOCOSTO"))
            Me.TxtMoneda6.DataBindings.Add(New Binding("Text", dtDescripcion, "COSTOPROMEDIO"))
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "STOCKMINIMO"))
            Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "STOCKMAXIMO"))
            Me.TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "PESOMINIMO"))
            Me.TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "PESOMAXIMO"))
            Me.TxtMoneda9.DataBindings.Add(New Binding("Text", dtDescripcion, "CANTIDADMAYORISTA"))
            Me.TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "STOCKPAQUETE"))
            Me.TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "CANTIDADUNIDAD"))
            Me.TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENCANTIDAD"))
            Me.TxtMoneda13.DataBindings.Add(New Binding("Text", dtDescripcion, "EMBALAJEESTADISTICO"))
            Me.TxtMoneda14.DataBindings.Add(New Binding("Text", dtDescripcion, "UNIDADESTADISTICA"))

            ' Each numeric box first receives its raw column text through the binding. That text
            ' is then fed back through its own TextoSQL, the same path used for the price label
            ' above.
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
            ' The summary panel is filled by plain assignments copied from controls that were just
            ' bound. These copies show the values of this moment and do not follow later edits of
            ' the source controls.
            Me.Panel6.Visible = True
            Dim UltComp As String
            Label51.Text = Me.Label25.Text
            Label53.Text = Me.Label19.Text
            Label55.Text = Me.Label24.Text
            Label57.Text = Me.Label10.Text
            Label59.Text = Me.Label12.Text
            ' The active flag is shown as the words "Si" or "No" rather than as a check box.
            If CheckBox1.Checked = True Then
                Label61.Text = "Si"
            Else
                Label61.Text = "No"
            End If
            Label63.Text = Me.Label14.Text
            Label65.Text = Me.Label21.Text
            Label67.Text = Me.TxtMoneda4.Text
            Label69.Text = Me.TxtMoneda6.Text
            Label71.Text = Me.Fecha1.Text

            UltComp = ""
            ' The last purchase date is the latest FECHACOMPRA over all purchase lines for this
            ' product's code, scoped by EmpCodigo. The code treats the result "0" as meaning the
            ' product has never been bought.
            UltComp = funcion.Descripcion_TablaOtro("max(c.FECHACOMPRA)", "COMPRAS c INNER JOIN COMPRASDETALLE cd on c.CODCOMPRA = cd.CODCOMPRA ", "cd.CODPRODUCTO", Me.TextBox1.Tag, EmpCodigo)

            Label86.Text = "Último proveedor:  "
            If UltComp <> "0" Then
                ' The purchase date is spliced between single quotes (Chr(39)) into the condition
                ' text before the product column. The provider is then looked up among purchases
                ' on that date. The label reads as the provider number, a dash, then surname and
                ' name, each with spaces trimmed.
                Label85.Text = funcion.Descripcion_TablaOtro("rtrim(ltrim(p.NUMPROVEEDOR)) + '  -  ' + rtrim(ltrim(p.APELLIDO)) + ' ' + rtrim(ltrim(p.NOMBRE))", "COMPRAS c INNER JOIN COMPRASDETALLE cd on c.CODCOMPRA = cd.CODCOMPRA inner join PROVEEDOR p on p.CODPROVEEDOR = c.CODPROVEEDOR ", "c.FECHACOMPRA = " + Chr(39) & UltComp & Chr(39) & " and cd.CODPRODUCTO", Me.TextBox1.Tag, EmpCodigo)
            Else
                ' With no purchase on record the provider label is blanked, so a value from a
                ' previously loaded product does not remain.
                Label85.Text = ""
            End If

            ' New fonts are built only when the labels do not already carry this font.
            If Not (Label86.Font.Bold AndAlso Label86.Font.Size = 10!) Then
                Label86.Font = New Font("Microsoft Sans Serif", 10!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            End If
            Label86.ForeColor = System.Drawing.Color.Blue
            If Not (Label85.Font.Bold AndAlso Label85.Font.Size = 10!) Then
                Label85.Font = New Font("Microsoft Sans Serif", 10!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            End If
            Label85.ForeColor = System.Drawing.Color.Blue
        End If

        ' CargarPrecio is outside the TextBox1.Tag guard, so it also runs when no product data was
        ' bound.
        CargarPrecio()

        LimpiarDatabinds()
    End Sub

#End Region

#Region "textBox"
    ''' <summary>
    ''' Any character not present in StringCadena is swallowed by setting e.Handled. Enter (13) is
    ''' therefore acted on only if StringCadena contains it. Here Enter moves focus to the
    ''' description box but is not marked handled, so the key still reaches TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the code box. Enter moves focus on to TextBox3 without being consumed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter. Enter jumps to the observation box (TextBox15), skipping the lookup boxes in
    ''' between.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox15.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Unlike the first three boxes, Enter here is set to 0 after moving focus to TextBox19. It is
    ''' therefore marked handled and not passed on to this box.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox19.Focus()
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The provider box ends the first group of fields. Enter shows Panel1, hides Panel0 and Panel2
    ''' through Panel4, and puts focus on TextBox4 in the newly shown panel.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.Panel0.Visible = False
                Me.Panel1.Visible = True
                Me.Panel2.Visible = False
                Me.Panel3.Visible = False
                Me.Panel4.Visible = False
                Me.TextBox4.Focus()
                KeyAscii = 0
            End If
            ' '*' (42) opens the provider lookup, which reports its choice through the shared
            ' Campo_clave_tablas and Campo_numero_tablas fields. A key of 0 is taken as no
            ' selection, and the box keeps its previous values. The star itself is swallowed so it
            ' never appears in the box.
            If KeyAscii = 42 Then
                Call Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "RTRIM(NUMPROVEEDOR)", _
                                    "Buscar Proveedor", "", "", "", "RTRIM(NOMBRE)", "Nombre", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox19.Tag = Campo_clave_tablas
                    Me.TextBox19.Text = Campo_numero_tablas
                    ' The provider label is built from a separate query joining trimmed surname
                    ' and name, rather than from Campo_descripcion_tablas as the other lookups do.
                    Me.Label74.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
#End Region

#Region " Buscar"
    ''' <summary>
    ''' The family box follows the filter-then-act pattern of the boxes above. Enter moves to
    ''' TextBox5, and '*' opens the family lookup titled with PRODUCTO1.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox5.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
                ' On a non-zero key, the lookup result fills the same Tag, Text and label triple
                ' that AsignarDataBindsBuscar binds for this field.
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox4.Tag = Campo_clave_tablas
                    Me.TextBox4.Text = Campo_numero_tablas
                    Me.Label25.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Line box: Enter moves to TextBox6, and '*' opens the LINEA lookup titled with PRODUCTO2. The
    ''' selected key, number and description go into TextBox5's Tag and Text and into Label19.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox6.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox5.Tag = Campo_clave_tablas
                    Me.TextBox5.Text = Campo_numero_tablas
                    Me.Label19.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rubro box: Enter moves on to TextBox11, and '*' opens the RUBRO lookup titled with
    ''' PRODUCTO3. Cancelling the lookup, reported as a key of 0, leaves the current key, number and
    ''' description unchanged.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox11.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox6.Tag = Campo_clave_tablas
                    Me.TextBox6.Text = Campo_numero_tablas
                    Me.Label24.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region
End Class
