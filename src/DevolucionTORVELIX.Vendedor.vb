#Region "Imports"

Imports BD.BaseDatos
Imports Funcion.Funciones
Imports System.Drawing.Printing
Imports System.Data.SqlClient

#End Region

Partial Public Class DevolucionTORVELIX : Inherits System.Windows.Forms.Form

#Region "Var_DevTORVELIX"

#End Region

#Region "Controles"

#End Region

#Region "SaldoFactura"

    ''' <summary>
    ''' Resets the shared total before summing, so repeated calls do not add to an earlier result.
    ''' The invoice is the one whose key is in TextBox7.Tag. Its debit rows are read, and each
    ''' SALDOMONEDAPRINCIPAL is added to the total. The reader is closed in Finally even when a read
    ''' fails, and in that case the total keeps whatever was summed before the error.
    ''' </summary>
    Private Sub saldofactura()

        totalsaldofactura = 0

        dr = SentCobranzas.Debitos_ClienteFactura(CType(TextBox7.Tag, Long), EmpCodigo)

        Try
            Do While dr.Read
                totalsaldofactura = totalsaldofactura + dr.Item("SALDOMONEDAPRINCIPAL")
            Loop
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()
        End Try

    End Sub

#End Region

#Region "Vendedor_Sucursal"
    ''' <summary>
    ''' Runs only while cmdGrabar is enabled. It turns the typed vendor number into its key, stored
    ''' in Tag, where 0 means not found. It then checks the vendor's validity date for the document
    ''' type in TextBox3.Tag. After that it builds the next document number from the vendor's range,
    ''' rejects duplicates and numbers past the range end, and finally checks the configured
    ''' printer.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated

#Region "Declaracion_varTextBox13_Validated"

        Dim numsucursal As Long
        Dim numsucursalTimbrado As String

#End Region

        If Me.cmdGrabar.Enabled Then
            TextBox13.Text = TextBox13.Text.ToUpper
            TextBox13.Tag = funcion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
            If TextBox13.Tag = 0 Then
                Mensajes("Codigo no existe...Verifique!!!")
                Label29.Text = ""
                TextBox13.Focus()
                Exit Sub
            Else
                Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
            End If
        Else
            Exit Sub
        End If

#Region "CargaResoluciona"
        Dim v_resolucion As String
        Dim Resolucion As String
        ' The result "0" is treated as "no validity date found", which leads to the message at the
        ' end of the method.
        v_resolucion = funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox13.Tag, EmpCodigo)
#End Region

        If Not v_resolucion = "0" Then
            FechaValidez = CType(v_resolucion, Date)
            Dim fecha As Date = Fecha1.Text
            ' The range is usable only if its validity date is on or after the document date typed
            ' in Fecha1. An earlier date falls to the Else branch further down.
            If FechaValidez >= fecha Then
                ' The vendor's branch key is looked up first. That key is then used to read the
                ' branch number, which later becomes the three-digit establishment prefix.
                numsucursal = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                numsucursalTimbrado = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", numsucursal, EmpCodigo)

                If cmdGrabar.Enabled = True And TextBox13.ReadOnly = False Then

                    'PARA CARGAR VALOR DE LA NUMERACION DESDE RANGO POR VENDEDOR
                    If Not TextBox13.Tag = 0 Then
                        Dim huboError As Boolean = False
                        Try
                            ' When the range has no ULTIMO value, TextBox4 is left empty, and the
                            ' Finally block then reports that the document type has no number
                            ' range.
                            If funcion.Validar_Tabla_cod_string("ULTIMO", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox13.Tag, EmpCodigo) = True Then
                                TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                            Else
                                TextBox4.Text = ""
                            End If
                            TimbradoVendedor = funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                            Sucursal = ""
                            Ip = ""
                            If Not TextBox4.Text = "" Then
                                ' The suggested number is the last used number plus one, so an
                                ' ULTIMO of 41 gives 42.
                                TextBox4.Text = Val(TextBox4.Text) + 1
                                ' For any type other than RANGOTICKET, the displayed number is
                                ' branch (3 digits) + issue point (3 digits) + sequence (7
                                ' digits). For example, branch "1", point "2" and number 42 give
                                ' "001" "002" "0000042", which is "0010020000042". A ticket shows
                                ' only the plain number.
                                If TextBox3.Tag <> RANGOTICKET Then
                                    NumsucursalTimb = numsucursalTimbrado
                                    If NumsucursalTimb.Trim.Length < 3 Then
                                        ' Left-pads with zeros until the trimmed length reaches 3.
                                        For i As Long = 1 To 3 - NumsucursalTimb.Trim.Length
                                            NumsucursalTimb = "0" & NumsucursalTimb
                                        Next
                                    End If
                                    Sucursal = NumsucursalTimb
                                    ipboleta = funcion.Descripcion_Tabla("PUNTOEXPEDISION", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                                    If ipboleta.Trim.Length < 3 Then
                                        For i As Long = 1 To 3 - ipboleta.Trim.Length
                                            ipboleta = "0" & ipboleta
                                        Next
                                    End If
                                    Ip = ipboleta
                                    Dim numeroComprobante As String = TextBox4.Text.Trim
                                    ' The sequence is padded to 7 digits the same way.
                                    If numeroComprobante.Trim.Length < 7 Then
                                        For i As Long = 1 To 7 - numeroComprobante.Trim.Length
                                            numeroComprobante = "0" & numeroComprobante
                                        Next
                                    End If
                                    Label61.Text = NumsucursalTimb & ipboleta & numeroComprobante
                                    TextBox20.Text = TimbradoVendedor
                                    ' The validity date is read again, this time by stamp number,
                                    ' and this value is the one the expiry check below compares
                                    ' against.
                                    FechaValidez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND NROTIMBRADO", TimbradoVendedor, EmpCodigo)
                                    Resolucion = funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag, EmpCodigo)

                                    ' When CONTROLTIMBRADO is 1, the stamp must exist and must not
                                    ' have expired against Fecha1. Exit Sub inside Try still runs
                                    ' the Finally block, and TextBox4 still holds the number at
                                    ' that point.
                                    If Resolucion = 1 Then
                                        If TimbradoVendedor = "0" Then
                                            Mensajes("El numero de comprobante no esta dentro del rango de ese timbrado. Favor verificar!")
                                            TextBox20.Text = ""
                                            TextBox20.Focus()
                                            Exit Sub
                                        Else
                                            If FechaValidez < fecha Then
                                                Mensajes("El número de timbrado ha expirado. Favor verificar!")
                                                TextBox20.Focus()
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                Else
                                    Label61.Text = TextBox4.Text
                                End If
                                ' The extra clause is appended to the company argument, so the
                                ' duplicate search in VENTAS is limited to this document type.
                                ' Clearing TextBox4 here makes the Finally block reset the vendor
                                ' as well.
                                If funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Label61.Text.Trim, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ") > 0 Then
                                    Mensajes("Número de Comprobante ya Existe.!!!")
                                    TextBox4.Text = ""
                                    Label61.Text = ""
                                    TextBox13.Focus()
                                End If
                                ' Numbers above the range end RANGO2 are cleared. Val of the
                                ' emptied box is 0, so it cannot trip this check a second time.
                                If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox13.Tag, EmpCodigo) Then
                                    TextBox4.Text = ""
                                    Label61.Text = ""
                                End If
                            End If
                        Catch
                            ' huboError stops the Finally block from showing a second, "no range"
                            ' message on top of this one.
                            huboError = True
                            Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                            nomImpresora = ""
                            TextBox13.Tag = 0
                            TextBox13.Text = ""
                            Label29.Text = ""
                            TextBox4.Text = ""
                        Finally
                            ' An empty TextBox4 means no usable number, so all vendor fields are
                            ' reset. Otherwise the number is kept as NumeroSugerido and the
                            ' printer name is checked, with both "" and "0" treated as unset.
                            If TextBox4.Text = "" Then
                                If Not huboError Then Mensajes("Este comprobante no tiene un rango de número asignado")
                                nomImpresora = ""
                                TextBox13.Tag = 0
                                TextBox13.Text = ""
                                Label29.Text = ""
                                TextBox4.Text = ""
                                TextBox13.Focus()
                            Else
                                NumeroSugerido = TextBox4.Text
                                If nomImpresora = "" Or nomImpresora = "0" Then
                                    Mensajes("Esta maquina no tiene definida una impresora válida")
                                Else
                                    ' The PrintDocument exists only so PrinterSettings.IsValid can
                                    ' test the name. It is disposed straight away, and an invalid
                                    ' name is cleared.
                                    Dim prtDoc As New PrintDocument
                                    prtDoc.PrinterSettings.PrinterName = nomImpresora
                                    If Not prtDoc.PrinterSettings.IsValid Then
                                        Mensajes("La impresora especificada no es válida")
                                        nomImpresora = ""
                                    End If
                                    prtDoc.Dispose()
                                End If
                            End If
                        End Try
                    Else
                        nomImpresora = ""
                        TextBox4.Text = ""
                    End If
                End If
            Else
#Region "NoIntroduce"
                Mensajes("EL vendedor no pertenece a esta sucursal")
                ' Focus goes back to the document-type box if it is empty, because the range
                ' lookup depends on it. Otherwise focus returns to the vendor box.
                If TextBox3.Text = "" Then
                    TextBox13.Text = ""
                    TextBox3.Focus()
                Else
                    TextBox13.Text = ""
                    TextBox13.Focus()
                End If
#End Region
            End If

        Else
            Mensajes("El comprobante de este vendedor no tiene fecha de validez")
            TextBox13.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter moves on to the number label, and '*' opens the vendor lookup. Unlike TextBox11, keys
    ''' are not filtered against StringCadena here. A lookup key of "0" means nothing was picked, so
    ''' the fields keep their values.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Label61.Focus()
        End If
        If KeyAscii = 42 Then
            Dim Dataset As New DataSet
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus from the document number to the date.
    ''' </summary>
    Private Sub Label61_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Label61.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then

            Fecha1.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys move along the field order TextBox3, TextBox13, Label61, Fecha1.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()

            Case Keys.Down : Label61.Focus()

        End Select
    End Sub

    Private Sub Label61_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Label61.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox13.Focus()

            Case Keys.Down : Fecha1.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' An empty branch box is allowed and left alone. Any other text must match a branch number,
    ''' and the found key is stored in Tag, where 0 means not found.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated

        If Me.cmdGrabar.Enabled Then
            If TextBox11.Text.Length = 0 Then
                Exit Sub
            End If
            Label30.Text = ""
            TextBox11.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox11.Text, EmpCodigo)
            If TextBox11.Tag = 0 Then
                Mensajes("Codigo no existe...Verifique!!!")
                Label30.Text = ""
                TextBox11.Focus()
            Else
                Label30.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox11.Text, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Characters not found in StringCadena are zeroed and swallowed. Because of this, Enter
        ' and '*' work only if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", " NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                ' The key is stored as a number through Val, while TextBox13 stores the lookup key
                ' as returned.
                TextBox11.Tag = Val(Campo_clave_tablas)
                TextBox11.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys move along the field order TextBox7, TextBox11, TextBox2.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox7.Focus()

            Case Keys.Down : TextBox2.Focus()

        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Product lookup by barcode. The product key goes into TextBox9.Tag, the barcode into its
    ''' Text, and the description into TextBox10. A key of 0 leaves them unchanged.
    ''' </summary>
    Private Sub BuscarProductos()

        Buscar_Tabla("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "", "")

        If Not CType(Campo_clave_tablas, Double) = 0 Then

            TextBox9.Tag = Val(Campo_clave_tablas)
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas

        End If

    End Sub

#Region "DevolucionResize"

    ''' <summary>
    ''' The grid style is rebuilt to fit the new size. Any error is ignored, and the form is
    ''' refreshed in every case.
    ''' </summary>
    Private Sub Devolucion_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        Finally
            Me.Refresh()
        End Try
    End Sub

#End Region

#Region "Botones_para_cerrar_ventana"

    ''' <summary>
    ''' Both buttons close the ESN panel the same way, re-enabling the other panels and returning
    ''' focus to the product box.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        HabilitarPaneles()
        Panel8.Visible = False
        TextBox9.Focus()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        HabilitarPaneles()
        Panel8.Visible = False
        TextBox9.Focus()
    End Sub

#End Region

    ''' <summary>
    ''' Column 0 is Lin, which is always renumbered as row index + 1, so Linea_6 becomes the 1-based
    ''' line of the clicked row. Any exception raised during hit-testing or loading is swallowed.
    ''' </summary>
    Private Sub dgDsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        Try
            Dim myDataGrid As System.Windows.Forms.DataGrid = CType(sender, System.Windows.Forms.DataGrid)
            Dim HTI As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            Linea_6 = dgDsn(HTI.Row, 0)
            dgDsn.Select(HTI.Row)
            'Buscar el registro 
            CargarLineaDsn()
        Catch

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Linea_6 is 1-based, so the row index is Linea_6 - 1. Setting EstadoDetalle6 to 2 puts the
    ''' detail in edit mode, so the next CargarDsn overwrites this row instead of adding a new one.
    ''' </summary>
    Private Sub CargarLineaDsn()
        Panel8.Tag = detDsn.Rows(Linea_6 - 1).Item("CodProducto")
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1).Item("CodDsn")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1).Item("ESN")
        TextBox21.Focus()
        EstadoDetalle6 = 2
    End Sub

    Private Sub pbAgregarDsn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click
        CargarDsn()
    End Sub

    Private Sub pbEliminarDsn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        EliminarESN()
    End Sub

    Private Sub EliminarESN()

        Dim Ventana As frmMensaje
        Dim linea As Integer
        Dim dataset As DataSet
        Dim i As Integer
        ' With no rows there is nothing to delete, and Linea_6 = 0 below means no line is
        ' selected.
        If detDsn.Rows.Count = 0 Then Me.TextBox21.Focus() : Exit Sub

        If Not Linea_6 = 0 Then
            Ventana = New frmMensaje
            Ventana.lblMensaje.Text = "Desea eliminar el Detalle " & detDsn.Rows(Linea_6 - 1).Item("ESN") & " "

            Ventana.ShowDialog()
            If Ventana.DialogResult = Windows.Forms.DialogResult.Yes Then
                dataset = New DataSet
                linea = Linea_6 - 1
                detDsn.Rows.RemoveAt(linea)

                EstadoDetalle6 = 0
                Linea_6 = 0
                For i = 0 To detDsn.Rows.Count - 1
                    detDsn.Rows(i).Item("Lin") = i + 1
                Next
                ' When the table becomes empty, the grid is unbound and loses its style, and the
                ' next add recreates the table.
                If detDsn.Rows.Count = 0 Then
                    dgDsn.TableStyles.Clear()
                    dgDsn.DataSource = Nothing
                End If

                MakeStyleDSN()
                TextBox21.Text = ""
                TextBox21.Focus()
            Else
                EstadoDetalle6 = 2

            End If

            Ventana.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' An empty box only refocuses, and 1 to 9 characters are rejected. In add mode (EstadoDetalle6
    ''' = 0), a product that already has CantidadAux ESNs cannot take another: with CantidadAux 3
    ''' and three rows for that product, the fourth is refused.
    ''' </summary>
    Private Sub CargarDsn()
        If TextBox21.Text.Trim.Length = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If

        If (TextBox21.Text.Trim.Length > 0 And TextBox21.Text.Trim.Length < 10) Then
            Mensajes("El ESN debe tener al menos 10 digitos...")
            TextBox21.Focus()
            Exit Sub
        End If
        detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 0 Then
            Mensajes("La cantidad de ESN cargada no puede superar a la Cantidad de Devolución...")
            detDsn.DefaultView.RowFilter = ""
            TextBox21.Text = ""
            TextBox21.Focus()
            Exit Sub
        End If
        ' The filter is cleared on every path because the grid shows the table's DefaultView. Left
        ' in place, it would hide other products' rows.
        detDsn.DefaultView.RowFilter = ""
        Dim i As Long = 0
        For i = 0 To detDsn.Rows.Count - 1
            ' Duplicates are checked against all products by exact, untrimmed text.
            If TextBox21.Text = detDsn.Rows(i)("ESN") Then
                Mensajes("ESN ya fue cargado en el detalle...")
                TextBox21.Focus()
                Exit Sub
            End If
        Next
        ' The row is written first, then the style is built, and then the grid is bound to the
        ' updated table.
        MakeDataseDsn()
        MakeStyleDSN()
        dgDsn.DataSource = detDsn
        TextBox21.Text = ""
        TextBox21.Focus()
    End Sub

    Private Sub MakeDataseDsn()
        ' A new table replaces detDsn whenever it has no rows, which also covers the state after
        ' the last row is deleted.
        If detDsn.Rows.Count() = 0 Then
            MakeTableDsn()
        End If

        Dim j As Integer
        ' Edit mode overwrites the selected row using the product kept in Panel8.Tag, then goes
        ' back to add mode. Add mode appends Lin = count + 1 for the product in TextBox9.Tag.
        ' Cantidad is always 1, one unit per ESN.
        If EstadoDetalle6 = 2 Then
            detDsn.Rows(Linea_6 - 1)("CodProducto") = Panel8.Tag
            detDsn.Rows(Linea_6 - 1)("CodDsn") = TextBox21.Tag
            detDsn.Rows(Linea_6 - 1)("Descripcion") = TextBox10.Text
            detDsn.Rows(Linea_6 - 1)("ESN") = TextBox21.Text
            detDsn.Rows(Linea_6 - 1)("Cantidad") = 1
            Linea_6 = 0
            EstadoDetalle6 = 0

        Else
            j = detDsn.Rows.Count() + 1
            Dim nuevafila As DataRow
            nuevafila = detDsn.NewRow
            nuevafila("Lin") = j
            detDsn.Rows.Add(nuevafila)
            detDsn.Rows(j - 1)("CodProducto") = TextBox9.Tag
            detDsn.Rows(j - 1)("CodDsn") = TextBox21.Tag
            detDsn.Rows(j - 1)("Descripcion") = TextBox10.Text
            detDsn.Rows(j - 1)("ESN") = TextBox21.Text
            detDsn.Rows(j - 1)("Cantidad") = 1
        End If
    End Sub

    Private Function MakeTableDsn()
        Dim Linea As DataColumn
        Dim CodDsn As DataColumn
        Dim CodProducto As DataColumn
        Dim Descripcion As DataColumn
        Dim ESN As DataColumn
        Dim Cantidad As DataColumn

        ' The table name "detEsn" must match the MappingName in MakeStyleDSN, or the style is not
        ' applied. Lin is added first, so grid column 0 is the line number read on click.
        detDsn = New DataTable("detEsn")
        'Creamos las columnas

        'creamos la primera columna de tipo entero largo (Long)

        Linea = New DataColumn("Lin", GetType(Long))

        CodDsn = New DataColumn("CodDsn", GetType(String))

        CodProducto = New DataColumn("CodProducto", GetType(String))

        Descripcion = New DataColumn("Descripcion", GetType(String))

        ESN = New DataColumn("ESN", GetType(String))

        Cantidad = New DataColumn("Cantidad", GetType(String))

        'creamos la Columnas

        detDsn.Columns.Add(Linea)
        detDsn.Columns.Add(CodProducto)
        detDsn.Columns.Add(CodDsn)
        detDsn.Columns.Add(Descripcion)
        detDsn.Columns.Add(ESN)
        detDsn.Columns.Add(Cantidad)

    End Function

    ''' <summary>
    ''' CodProducto and Descripcion have width 0, so they are hidden. CodDsn has no column style, so
    ''' it is not shown. The ESN width depends on the form width at call time: a 900-pixel form
    ''' gives 380.
    ''' </summary>
    Private Function MakeStyleDSN()
        Dim aTableStyle As New DataGridTableStyle
        Dim aColumnTextColumn As DataGridTextBoxColumn
        aTableStyle.MappingName = "detEsn"
        aTableStyle.AlternatingBackColor = Color.LightGray

        ' With sorting off, the displayed row order matches the table order, so a clicked row maps
        ' to index Linea_6 - 1.
        aTableStyle.AllowSorting = False

        aColumnTextColumn = New DataGridTextBoxColumn
        aColumnTextColumn.MappingName = "Lin"
        aColumnTextColumn.HeaderText = "Línea"
        aColumnTextColumn.Width = 50
        aTableStyle.GridColumnStyles.Add(aColumnTextColumn)

        aColumnTextColumn = New DataGridTextBoxColumn
        aColumnTextColumn.MappingName = "CodProducto"
        aColumnTextColumn.HeaderText = "CodProducto"
        aColumnTextColumn.Width = 0
        aTableStyle.GridColumnStyles.Add(aColumnTextColumn)

        aColumnTextColumn = New DataGridTextBoxColumn
        aColumnTextColumn.MappingName = "Descripcion"
        aColumnTextColumn.HeaderText = "Descripcion"
        aColumnTextColumn.Width = 0
        aTableStyle.GridColumnStyles.Add(aColumnTextColumn)

        aColumnTextColumn = New DataGridTextBoxColumn
        aColumnTextColumn.MappingName = "ESN"
        aColumnTextColumn.HeaderText = "ESN"
        aColumnTextColumn.Width = Me.Width - 520
        aTableStyle.GridColumnStyles.Add(aColumnTextColumn)

        aColumnTextColumn = New DataGridTextBoxColumn
        aColumnTextColumn.MappingName = "Cantidad"
        aColumnTextColumn.HeaderText = "Cantidad"
        aColumnTextColumn.Width = 55
        aTableStyle.GridColumnStyles.Add(aColumnTextColumn)

        aTableStyle.SelectionBackColor = Color.PaleGreen
        dgDsn.ReadOnly = True

        ' Clearing before adding keeps only one style for "detEsn", so repeated calls do not stack
        ' styles.
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(aTableStyle)

    End Function

End Class
