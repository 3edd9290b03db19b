' Handles the attribute, price-list and accounting parts of the product form: switching which
' panel is visible, picking a filter table from a combo box, filling a read-only price grid, and
' moving between code boxes with the keyboard. A single VisibleChanged handler makes the button of
' whichever panel is showing bold, so the Enter handlers that swap panels also restyle the
' buttons. Lookup boxes share one pattern: '*' calls Buscar_Tabla, then the code reads
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas as that lookup's result and
' copies them into the box's Tag, Text and description label. CargarPrecio must run
' MakeTableListaPrecio before adding rows, and MakeTableStyle only takes effect because both use
' the table name "dtListaPrecio".
Imports WinPopup.WinPopup
Imports SentProducto.sentProducto
Imports BD

Partial Public Class Producto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves all six panels, so any change of visibility re-evaluates every button,
    ''' not only the one whose panel changed. For example, if Panel3 becomes visible and the others
    ''' are hidden, cmdStock turns bold and the other five buttons go back to regular. Each pass
    ''' assigns a new Font object to every button.
    ''' </summary>
    Private Sub Panel_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            Panel0.VisibleChanged, Panel2.VisibleChanged, Panel3.VisibleChanged, _
            Panel4.VisibleChanged, Panel1.VisibleChanged, Panel5.VisibleChanged
        '''''''''''''Segun la solapa visible se pone en negrita el boton''''''''''''''''''''''''''''''
        Dim b As Boolean
        ' Panel and button pairs: Panel0 goes with cmdVistaPrevia, Panel1 with cmdGenerales,
        ' Panel2 with cmdCostos, Panel3 with cmdStock, Panel4 with cmdContables and Panel5 with
        ' cmdListaPrecio.
        b = Panel0.Visible
        If b Then
            Me.cmdVistaPrevia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Else : Me.cmdVistaPrevia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        End If
        b = Panel1.Visible
        If b Then
            Me.cmdGenerales.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Else : Me.cmdGenerales.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        End If
        b = Panel2.Visible
        If b Then
            Me.cmdCostos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Else : Me.cmdCostos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        End If
        b = Panel3.Visible
        If b Then
            Me.cmdStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Else : Me.cmdStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        End If
        b = Panel4.Visible
        If b Then
            Me.cmdContables.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Else : Me.cmdContables.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        End If
        b = Panel5.Visible
        If b Then
            Me.cmdListaPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Else : Me.cmdListaPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' Index 0 clears the key and indexes 1 to 6 open a lookup on one classification table each.
    ''' Any other index, such as -1, matches no case and leaves Campo_clave_tablas as the previous
    ''' lookup left it, and the check below then uses that old value.
    ''' </summary>
    Private Sub FlatComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatComboBox1.SelectedIndexChanged
        Select Case FlatComboBox1.SelectedIndex
            Case 0
                Campo_clave_tablas = 0
            Case 1
                Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1)
            Case 2
                Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2)
            Case 3
                Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3)
            Case 4
                Buscar_Tabla("CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoría Producto ")
            Case 5
                Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub Categoría Producto ")
            Case 6
                Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca")
        End Select

        ' A nonzero key means a row was picked. It becomes the filter, and VerificarDatos runs
        ' with CargarDatos set to True. A zero key, from index 0 or from a cancelled lookup, only
        ' resets filtro to 0.
        If Campo_clave_tablas <> 0 Then
            filtro = Campo_clave_tablas
            CargarDatos = True
            VerificarDatos()
        Else
            filtro = 0
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the price-list grid for the product in TextBox1. Prices come from
    ''' sentProducto.CargarPrecio and are keyed by TextBox1.Tag, not by the visible text. Each price
    ''' is rounded and copied as text into dtListaPrecio.
    ''' </summary>
    Private Sub CargarPrecio()
        Dim dt As New DataTable, canItem As Integer
        ' Old rows are dropped first. When the product check fails, the table therefore stays
        ' empty, and a grid bound to it shows no prices.
        If dtListaPrecio.Rows.Count > 0 Then dtListaPrecio.Rows.Clear()
        ' The code continues only when the lookup of TextBox1's text against CODIGOBARRA in
        ' PRODUCTOS returns a positive value for the current company.
        If funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox1.Text, EmpCodigo) > 0 Then
            ' A fresh table replaces the old one, so the grid below is bound to a new object with
            ' the expected five columns.
            MakeTableListaPrecio()
            dt = sentProducto.CargarPrecio(TextBox1.Tag, CANDECIMALESIMPORTE, EmpCodigo, 0)
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Runs with each row's currency code before the rounding that uses
                ' canDecimalesLista, so lists in different currencies can show different numbers
                ' of decimals.
                DecimalMonedaLista(dt.Rows(i).Item("CODMONEDA"))
                ' Math.Round on a Decimal uses banker's rounding. With 2 decimals, 12.3456 becomes
                ' 12.35, but 2.345 becomes 2.34 because the midpoint goes to the even digit.
                PrecioNeto.Text = Math.Round(CDec(dt.Rows(i).Item("PRECIONETO")), canDecimalesLista)
                PrecioNeto.TextoSQL(PrecioNeto.Text)
                PrecioBruto.Text = Math.Round(CDec(dt.Rows(i).Item("PRECIOBRUTO")), canDecimalesLista)
                PrecioBruto.TextoSQL(PrecioBruto.Text)
                ' canItem is the new row count, so canItem - 1 is the index of the row that
                ' Rows.Add appends just below.
                canItem = dtListaPrecio.Rows.Count + 1
                Dim dr As DataRow
                dr = dtListaPrecio.NewRow()
                dtListaPrecio.Rows.Add(dr)
                dtListaPrecio.Rows(canItem - 1).Item("LISTAPRECIO") = dt.Rows(i).Item("LISTAPRECIO")
                dtListaPrecio.Rows(canItem - 1).Item("MONEDA") = dt.Rows(i).Item("MONEDA")
                dtListaPrecio.Rows(canItem - 1).Item("PRIORIDAD") = dt.Rows(i).Item("PRIORIDAD")
                ' The rounded text from the form's price boxes is stored, not the raw database
                ' value. The columns are String, so the grid shows exactly these texts.
                dtListaPrecio.Rows(canItem - 1).Item("PRECIONETO") = PrecioNeto.Text
                dtListaPrecio.Rows(canItem - 1).Item("PRECIOBRUTO") = PrecioBruto.Text
            Next
            ' Binding happens after all rows are filled, and the style is applied afterwards
            ' because it maps by table name.
            dglistaprecio.DataSource = dtListaPrecio
            MakeTableStyle()
        Else : MakeTableStyle()
        End If
    End Sub

    ''' <summary>
    ''' Defines the in-memory price table. Its name must equal the MappingName in MakeTableStyle, or
    ''' the grid falls back to default columns. All five columns are strings so the formatted,
    ''' rounded prices stay as they were written.
    ''' </summary>
    Private Sub MakeTableListaPrecio()
        dtListaPrecio = New DataTable("dtListaPrecio")
        dtListaPrecio.Clear()
        Dim column1 As New DataColumn("LISTAPRECIO", GetType(System.String))
        Dim column2 As New DataColumn("MONEDA", GetType(System.String))
        Dim column3 As New DataColumn("PRIORIDAD", GetType(System.String))
        Dim column4 As New DataColumn("PRECIONETO", GetType(System.String))
        Dim column5 As New DataColumn("PRECIOBRUTO", GetType(System.String))
        dtListaPrecio.Columns.Add(column1)
        dtListaPrecio.Columns.Add(column2)
        dtListaPrecio.Columns.Add(column3)
        dtListaPrecio.Columns.Add(column4)
        dtListaPrecio.Columns.Add(column5)
    End Sub

    ''' <summary>
    ''' Builds a read-only, unsortable style for dtListaPrecio. It has five columns in the order
    ''' list, currency, priority, net price and bruto price, and the two price columns are
    ''' right-aligned. Every column gets an explicit width.
    ''' </summary>
    Private Sub MakeTableStyle()
        Dim StyleGridPrecio As New DataGridTableStyle, StyleGrid As DataGridTextBoxColumn
        ' This name ties the style to the DataTable created in MakeTableListaPrecio.
        StyleGridPrecio.MappingName = "dtListaPrecio"
        StyleGridPrecio.AlternatingBackColor = Color.LightGray
        StyleGridPrecio.AllowSorting = False
        StyleGridPrecio.ReadOnly = True
        StyleGrid = New DataGridTextBoxColumn
        StyleGrid.MappingName = "LISTAPRECIO"
        StyleGrid.HeaderText = "Lista"
        StyleGrid.Width = 150
        StyleGridPrecio.GridColumnStyles.Add(StyleGrid)
        StyleGrid = New DataGridTextBoxColumn
        StyleGrid.MappingName = "MONEDA"
        StyleGrid.HeaderText = "Moneda"
        StyleGrid.Width = 150
        StyleGridPrecio.GridColumnStyles.Add(StyleGrid)
        StyleGrid = New DataGridTextBoxColumn
        StyleGrid.MappingName = "PRIORIDAD"
        StyleGrid.HeaderText = "Prioridad"
        StyleGrid.Width = 100
        StyleGridPrecio.GridColumnStyles.Add(StyleGrid)
        StyleGridPrecio.SelectionBackColor = Color.PaleGreen
        StyleGrid = New DataGridTextBoxColumn
        StyleGrid.MappingName = "PRECIONETO"
        StyleGrid.HeaderText = "Precio Neto"
        StyleGrid.Width = 120
        StyleGrid.Alignment = HorizontalAlignment.Right
        StyleGridPrecio.GridColumnStyles.Add(StyleGrid)
        StyleGridPrecio.SelectionBackColor = Color.PaleGreen
        StyleGridPrecio.PreferredColumnWidth = 20
        StyleGrid = New DataGridTextBoxColumn
        StyleGrid.MappingName = "PRECIOBRUTO"
        StyleGrid.HeaderText = "Precio Bruto"
        StyleGrid.Width = 120
        StyleGrid.Alignment = HorizontalAlignment.Right
        StyleGridPrecio.GridColumnStyles.Add(StyleGrid)
        StyleGridPrecio.SelectionBackColor = Color.PaleGreen
        StyleGridPrecio.PreferredColumnWidth = 20
        dglistaprecio.ReadOnly = True
        ' Clearing first keeps repeated calls from adding a second style for the same table name,
        ' which the grid's style collection does not accept.
        dglistaprecio.TableStyles.Clear()
        dglistaprecio.TableStyles.Add(StyleGridPrecio)
    End Sub

    ''' <summary>
    ''' Only F9 does anything here. It opens a product search on PRODUCTOS that also shows the
    ''' original code (empty when null) and the entry date, which SQL Server CONVERT style 103
    ''' formats as day/month/year.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.F9 : Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", , , , "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", , , , , , 1)
        End Select
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
    End Sub

    ''' <summary>
    ''' Arrow keys walk a fixed chain: TextBox16, TextBox18, TextBox20, TextBox21, TxtMoneda13,
    ''' TxtMoneda14. Up on TextBox16 stays put. Setting Handled stops the box's own arrow
    ''' processing.
    ''' </summary>
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox16.Focus() : e.Handled = True
            Case Keys.Down : TextBox18.Focus() : e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Any character not found in StringCadena is turned into 0 and swallowed. Enter and '*'
    ''' therefore only act if StringCadena contains them.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim kAsc As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(kAsc)) = 0 Then kAsc = 0
        If kAsc = Keys.Enter Then
            TextBox18.Focus()
        End If
        ' Character 42 is '*'. It opens the unit-of-measure lookup and is then zeroed, so the
        ' asterisk is never typed into the box.
        If kAsc = 42 Then
            Buscar_Tabla("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Embalaje")
            ' The lookup's key goes into Tag, its visible number into Text and its description
            ' into Label88. On cancel (key 0) the box keeps its previous contents.
            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label88.Text = Campo_descripcion_tablas
            End If
            kAsc = 0
        End If
        If kAsc = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The typed code is checked against UNIDADMEDIDA by its number column, with the box, its label
    ''' and cmdGrabar passed along. Whatever text the check returns is handed to Mensaje.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox16, Label88, "CODMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", "NUMMEDIDA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Same check as TextBox16, against ATRIBUTO1PRO with Label90 as the description.
    ''' </summary>
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox18, Label90, "CODATRIBUTO1PRO", "ATRIBUTO1PRO", "DESATRIBUTO1PRO", "NUMATRIBUTO1PRO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Same check against ATRIBUTO2PRO, filling Label92.
    ''' </summary>
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox20, Label92, "CODATRIBUTO2PRO", "ATRIBUTO2PRO", "DESATRIBUTO2PRO", "NUMATRIBUTO2PRO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Same check against SEGMENTO, filling Label94.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox21, Label94, "CODSEGMENTO", "SEGMENTO", "DESSEGMENTO", "NUMSEGMENTO", EmpCodigo))
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox16.Focus() : e.Handled = True
            Case Keys.Down : TextBox20.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox18.Focus() : e.Handled = True
            Case Keys.Down : TextBox21.Focus() : e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down leaves the code boxes for TxtMoneda13, the first numeric box in the chain.
    ''' </summary>
    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox20.Focus() : e.Handled = True
            Case Keys.Down : TxtMoneda13.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Same filtering as TextBox16. Enter moves on to TextBox20, and '*' opens the ATRIBUTO1PRO
    ''' lookup, whose result goes to Tag, Text and Label90.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim kAsc As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(kAsc)) = 0 Then kAsc = 0
        If kAsc = Keys.Enter Then
            TextBox20.Focus()
        End If
        If kAsc = 42 Then
            Buscar_Tabla("ATRIBUTO1PRO", "DESATRIBUTO1PRO", "CODATRIBUTO1PRO", "NUMATRIBUTO1PRO", "Buscar Atributo 1")
            If Campo_clave_tablas <> 0 Then
                TextBox18.Tag = Campo_clave_tablas
                TextBox18.Text = Campo_numero_tablas
                Label90.Text = Campo_descripcion_tablas
            End If
            kAsc = 0
        End If
        If kAsc = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves to TextBox21, and '*' looks up ATRIBUTO2PRO into Tag, Text and Label92.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim kAsc As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(kAsc)) = 0 Then kAsc = 0
        If kAsc = Keys.Enter Then
            TextBox21.Focus()
        End If
        If kAsc = 42 Then
            Buscar_Tabla("ATRIBUTO2PRO", "DESATRIBUTO2PRO", "CODATRIBUTO2PRO", "NUMATRIBUTO2PRO", "Buscar Atributo 2")
            If Campo_clave_tablas <> 0 Then
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas
                Label92.Text = Campo_descripcion_tablas
            End If
            kAsc = 0
        End If
        If kAsc = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves to TxtMoneda13, and '*' looks up SEGMENTO into Tag, Text and Label94.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim kAsc As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(kAsc)) = 0 Then kAsc = 0
        If kAsc = Keys.Enter Then
            TxtMoneda13.Focus()
        End If
        If kAsc = 42 Then
            Buscar_Tabla("SEGMENTO", "DESSEGMENTO", "CODSEGMENTO", "NUMSEGMENTO", "Buscar SEGMENTO")
            If Campo_clave_tablas <> 0 Then
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = Campo_numero_tablas
                Label94.Text = Campo_descripcion_tablas
            End If
            kAsc = 0
        End If
        If kAsc = 0 Then e.Handled = True
    End Sub


    Private Sub TxtMoneda13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox21.Focus() : e.Handled = True
            Case Keys.Down : TxtMoneda14.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Only filters characters and moves on with Enter. This box has no '*' lookup.
    ''' </summary>
    Private Sub TxtMoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim kAsc As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(kAsc)) = 0 Then kAsc = 0
        If kAsc = Keys.Enter Then
            TxtMoneda14.Focus()
        End If
        If kAsc = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda13.Focus() : e.Handled = True
            Case Keys.Down : TxtMoneda9.Focus() : e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Enter on the last box of the chain switches to Panel4 and focuses TxtConta1.
    ''' </summary>
    Private Sub TxtMoneda14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda14.KeyPress
        Dim kAsc As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(kAsc)) = 0 Then kAsc = 0
        If kAsc = Keys.Enter Then
            ' Each Visible change raises Panel_VisibleChanged, which ends with cmdContables bold.
            ' Panel5 is not touched here, so it keeps whatever visibility it had.
            Panel0.Visible = False
            Panel1.Visible = False
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = True
            TxtConta1.Focus()
        End If
        If kAsc = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda14.TextChanged
    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged
    End Sub

    Private Sub TxtMoneda10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda10.TextChanged

    End Sub

    Private Sub TxtMoneda12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged

    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub

    Private Sub TxtMoneda6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.TextChanged

    End Sub

    ''' <summary>
    ''' Up goes back to TxtMoneda6 and Down goes on to TextBox12.
    ''' </summary>
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda6.Focus() : e.Handled = True
            Case Keys.Down : TextBox12.Focus() : e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Same pattern as the other code boxes: Enter goes to TextBox12, and '*' looks up LINEANEGOCIO
    ''' into Tag, Text and Label97.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim kAsc As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(kAsc)) = 0 Then kAsc = 0
        If kAsc = Keys.Enter Then
            TextBox12.Focus()
        End If
        If kAsc = 42 Then
            Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Linea de Negocio")
            If Campo_clave_tablas <> 0 Then
                TextBox22.Tag = Campo_clave_tablas
                TextBox22.Text = Campo_numero_tablas
                Label97.Text = Campo_descripcion_tablas
            End If
            kAsc = 0
        End If
        If kAsc = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox22_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox22.TextChanged

    End Sub

    ''' <summary>
    ''' Checks the typed business-line number against LINEANEGOCIO and shows the result through
    ''' Mensaje.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox22, Label97, "CODLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", "NUMLINEANEGOCIO", EmpCodigo))
    End Sub

    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub TxtConta2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta2.TextChanged

    End Sub

    Private Sub TxtConta4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta4.TextChanged

    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint

    End Sub

    Private Sub TxtConta1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta1.TextChanged

    End Sub

    Private Sub TxtConta3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta3.TextChanged

    End Sub

    ''' <summary>
    ''' Down from TextBox23 wraps back to TxtConta1, closing the loop through the accounting boxes.
    ''' </summary>
    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtConta3.Focus() : e.Handled = True
            Case Keys.Down : TxtConta1.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter returns to Panel0, hiding panels 1 to 4. Focus goes to cmdGrabar when saving is
    ''' enabled and to cmdNuevo otherwise. '*' opens the cost-center lookup into Tag, Text and
    ''' Label102.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim kAsc As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(kAsc)) = 0 Then kAsc = 0
        If kAsc = Keys.Enter Then
            Panel0.Visible = True
            Panel1.Visible = False
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            If cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If
        End If
        If kAsc = 42 Then
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo")
            If Campo_clave_tablas <> 0 Then
                TextBox23.Tag = Campo_clave_tablas
                TextBox23.Text = Campo_numero_tablas
                Label102.Text = Campo_descripcion_tablas
            End If
            kAsc = 0
        End If
        If kAsc = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox23_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox23.TextChanged

    End Sub

    ''' <summary>
    ''' Unlike the other Validated handlers, this one looks up the key directly. The typed number is
    ''' resolved to CODCENTRO and stored in Tag, even when cmdGrabar is disabled.
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        TextBox23.Tag = funcion.Validar_Tabla("CODCENTRO", "CENTROCOSTO", "NUMCENTRO", TextBox23.Text, EmpCodigo)
        ' Clearing and the message only happen while saving is enabled. For example, an unknown
        ' number sets Tag to 0, empties the box and the label, and shows "Código no existe". A
        ' known number fills Label102 with the description found by key.
        If cmdGrabar.Enabled Then
            If TextBox23.Tag = 0 Then
                TextBox23.Text = ""
                Label102.Text = ""
                Mensaje("Código no existe")
            Else
                Label102.Text = funcion.Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "CODCENTRO", CStr(TextBox23.Tag), EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
