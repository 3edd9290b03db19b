Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form


#Region " Código generado por el Diseñador de Windows Forms "

#End Region

#Region "Asignacion Mascara"


#End Region

    ''' <summary>
    ''' In the sale-number box, Enter moves on to the product code. '*' opens a lookup over VENTAS
    ''' restricted to the selected client (TextBox2.Tag) and comprobante type (TextBox8.Tag). A key
    ''' of "0" means nothing was chosen. Marking the event handled keeps the '*' out of the box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "NUMVENTA", "Buscar Comprobante Venta", "CODCLIENTE = " & Val(TextBox2.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox8.Tag) & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox7.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        ' Null characters are swallowed as well.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down arrows step through the header chain TextBox6, TextBox8, TextBox7, TextBox9.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Label61.Focus()
            Case Keys.Down
                TextBox20.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The validation helper's result is passed to Mensajes. Once a comprobante type is entered,
    ''' the client box is locked, because the sale lookup and validation both filter on that client.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensajes(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
        If TextBox8.Text = "" Then
            TextBox2.ReadOnly = False
        Else
            TextBox2.ReadOnly = True
        End If
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' '*' opens the comprobante-type lookup. When a row is chosen, it fills the key into Tag, the
    ''' number into Text and the description into Label23.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox8.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox8.Text = MdBuscador.Campo_numero_tablas
                Label23.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs only while the form is in edit mode (cmdGrabar enabled), and a blank number is left
    ''' alone. The typed number is resolved to CODVENTA within the company, type and client, and a
    ''' result of 0 means no such sale. An ESTADO of 1 is treated as annulled and rejected. On
    ''' success the type is locked and the sale's lines are loaded.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled Then
            If TextBox7.Text = "" Then
                Exit Sub
            End If
            TextBox7.Tag = Principal.funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox7.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & TextBox8.Tag & " AND CODCLIENTE = " & TextBox2.Tag & " ")
            If Val(TextBox7.Tag) = 0 Then
                Mensajes("Comprobante de Ventas no Existe o no pertenece al Cliente " & Label19.Text)
                TextBox7.Text = ""
                TextBox7.Focus()
                Exit Sub
            End If
            If Principal.funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox7.Tag, Principal.EmpCodigo) = 1 Then
                Mensajes("Esta venta está Anulada, no puede aplicar una Devolución")
                TextBox7.Text = ""
                TextBox7.Tag = 0
                TextBox7.Focus()
                Exit Sub
            End If
            TextBox8.ReadOnly = True
            CargarDetalleVenta()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds detVentas from scratch, so loading another sale replaces earlier lines instead of
    ''' adding to them. Each reader record becomes one row via MakeDataSetVenta, which reads the
    ''' reader's current record. Finally closes the reader even when building a row throws; the
    ''' exception text is shown in a MsgBox.
    ''' </summary>
    Public Sub CargarDetalleVenta()
        drVentas = sentVentas.drDetalleAgrupado(CLng(TextBox7.Tag))
        MakeTableVenta()
        Try
            While drVentas.Read()
                MakeDataSetVenta()
            End While
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            drVentas.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Only the two keys are typed Long. Every amount column is String because rows receive text
    ''' already formatted by txtPrecio.
    ''' </summary>
    Private Sub MakeTableVenta()
        detVentas = New Data.DataTable("detVentas")
        Dim dcCantidad As Data.DataColumn
        Dim dcCodProducto As New Data.DataColumn("CodProducto", GetType(Long))
        Dim dcCostopromedio As Data.DataColumn
        Dim dcCodMoneda As New Data.DataColumn("CodMoneda", GetType(Long))
        dcCantidad = New Data.DataColumn("Cantidad", GetType(String))
        Dim dcPorcencomi, dcPorDesc, dcPorIva As Data.DataColumn
        Dim dcUltimoCosto As New Data.DataColumn("UltimoCosto", GetType(String))
        dcCostopromedio = New Data.DataColumn("Costopromedio", GetType(String))
        Dim dcPrecioventabruto As New Data.DataColumn("Precioventabruto", GetType(String))
        Dim dcPrecioventalista As Data.DataColumn
        Dim dcPrecioventaneto As New Data.DataColumn("Precioventaneto", GetType(String))
        dcPrecioventalista = New Data.DataColumn("Precioventalista", GetType(String))
        dcPorIva = New Data.DataColumn("PorIva", GetType(String))
        dcPorDesc = New Data.DataColumn("PorDesc", GetType(String))
        dcPorcencomi = New Data.DataColumn("Porcencomi", GetType(String))
        detVentas.Columns.Add(dcCodProducto)
        detVentas.Columns.Add(dcCodMoneda)
        detVentas.Columns.Add(dcCantidad)
        detVentas.Columns.Add(dcPrecioventabruto)
        detVentas.Columns.Add(dcPrecioventaneto)
        detVentas.Columns.Add(dcPrecioventalista)
        detVentas.Columns.Add(dcCostopromedio)
        detVentas.Columns.Add(dcUltimoCosto)
        detVentas.Columns.Add(dcPorIva)
        detVentas.Columns.Add(dcPorDesc)
        detVentas.Columns.Add(dcPorcencomi)
    End Sub

    ''' <summary>
    ''' fila is 1-based: with 2 rows it is 3, and Rows(2) is the row just added. Each amount goes
    ''' through txtPrecio: set the decimal count, assign the raw value, apply TextoSQL, then read
    ''' the text back. The percentages reuse the quantity precision, because TxtMonedaDecimales is
    ''' changed only after they are stored.
    ''' </summary>
    Private Sub MakeDataSetVenta()
        Dim fila As Integer = detVentas.Rows.Count + 1
        Dim dr As Data.DataRow = detVentas.NewRow()
        detVentas.Rows.Add(dr)
        detVentas.Rows(fila - 1)("CodProducto") = drVentas("codproducto")
        txtPrecio.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        txtPrecio.Text = drVentas("cantidadventa")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1)("Cantidad") = txtPrecio.Text
        txtPrecio.Text = drVentas("Iva")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1)("PorIva") = txtPrecio.Text
        txtPrecio.Text = drVentas("Desc")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1)("PorDesc") = txtPrecio.Text
        txtPrecio.Text = drVentas("Porcencomi")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1)("Porcencomi") = txtPrecio.Text
        detVentas.Rows(fila - 1)("CodMoneda") = drVentas("CodMoneda")
        ' GroupBox2.Enabled serves as a once-only flag. The first record copies the sale's
        ' currency and both exchange rates into the header, then disables the group so later
        ' records skip this block.
        If GroupBox2.Enabled Then
            TextBox6.Tag = Principal.funcion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", drVentas("CODVENTA"), Principal.EmpCodigo)
            TextBox6.Text = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, Principal.EmpCodigo)
            Label21.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, Principal.EmpCodigo)
            DecimalMoneda()
            TxtMoneda1.Text = Principal.funcion.Descripcion_Tabla("COTIZACION1", "VENTAS", "CODVENTA", drVentas("CODVENTA"), Principal.EmpCodigo)
            TxtMoneda2.Text = Principal.funcion.Descripcion_Tabla("COTIZACION2", "VENTAS", "CODVENTA", drVentas("CODVENTA"), Principal.EmpCodigo)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            GroupBox2.Enabled = False
        End If
        ' Price and cost precision is decided per record from that currency's DECIMALES flag. A
        ' value of 1 uses CANDECIMALESIMPORTE; anything else gives whole numbers.
        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", drVentas("CODMONEDA"), Principal.EmpCodigo) = 1 Then
            txtPrecio.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            txtPrecio.TxtMonedaDecimales = 0
        End If
        txtPrecio.Text = drVentas("precioventabruto")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1)("precioventabruto") = txtPrecio.Text
        txtPrecio.Text = drVentas("precioventaneto")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1)("precioventaneto") = txtPrecio.Text
        txtPrecio.Text = drVentas("precioventalista")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1)("precioventalista") = txtPrecio.Text
        txtPrecio.Text = drVentas("costoultimo")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1)("UltimoCosto") = txtPrecio.Text
        txtPrecio.Text = drVentas("Costopromedio")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1)("Costopromedio") = txtPrecio.Text
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executable and scans the "add" entries under
    ''' configuration/Usuario. The entry keyed by the form's Name sets the window state, where "1"
    ''' means maximized. The keys Name &amp; "Color1" and Name &amp; "Color2" set the two gradient
    ''' colours. If a key is absent, that setting keeps its default.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim archivo As IO.FileInfo
        Dim nodo As Xml.XmlNode
        Dim ruta As String = asm.Location
        Dim carpeta As String = ruta
        carpeta = IO.Path.GetDirectoryName(ruta)
        archivo = New IO.FileInfo(carpeta & "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument()
        xmlDoc.Load(archivo.FullName)
        For Each nodo In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString())
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString())
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes back the same keys that Configuraciones reads: "1" when maximized, otherwise "0",
    ''' plus the two colour values. Then it saves the whole file. Only entries already present are
    ''' updated; none are created.
    ''' </summary>
    Private Sub Devolucion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim archivo As IO.FileInfo
        Dim nodo As Xml.XmlNode
        Dim ruta As String = asm.Location
        Dim carpeta As String = ruta
        carpeta = IO.Path.GetDirectoryName(ruta)
        archivo = New IO.FileInfo(carpeta & "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument()
        xmlDoc.Load(archivo.FullName)
        For Each nodo In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then nodo.Attributes.GetNamedItem("value").Value = Color1
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then nodo.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        xmlDoc.Save(archivo.FullName)
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    ''' <summary>
    ''' Lookup over stored returns, showing the date as dd/mm/yyyy (style 103) plus a Timbrado
    ''' column. The chosen key is normalised through Val into TextBox1 and then used to load that
    ''' return.
    ''' </summary>
    Public Sub BuscarXNumero()
        MdBuscador.Buscar_Tabla("DEVOLUCION", "CONVERT(VARCHAR(10), FECHADEVOLUCION, 103)", "CODDEVOLUCION", "NUMDEVOLUCION", "Buscar Ventas", "", "", "", "ISNULL(TIMBRADO, 0)", "Timbrado", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> "0" Then
            TextBox1.Text = CStr(Val(MdBuscador.Campo_clave_tablas))
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Text)))
        End If
    End Sub

    ''' <summary>
    ''' Checked only when encontro = 1. A blank quantity becomes 0. A quantity above canventa is
    ''' reported and refocused but not changed.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If encontro = 1 Then
            Dim cantidad As Decimal
            If TxtMoneda3.Text = "" Then TxtMoneda3.Text = CStr(0)
            cantidad = CDec(TxtMoneda3.Text)
            If cantidad > canventa Then
                Mensajes("La cantidad ingresada es mayor al saldo")
                TxtMoneda3.Focus()
            End If
        End If
    End Sub

#Region "Imprimir Comprobante"
    ''' <summary>
    ''' Prints only after a Yes answer and only when a printer name has been selected.
    ''' </summary>
    Private Sub ImprimirComprobanteFormatoTorvelix()
        If MsgBox("¿Desea imprimir este Comprobante?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Devoluciones") = MsgBoxResult.Yes Then
            If Principal.nomImpresora = "" Then
                Mensajes("No ha seleccionado una impresora")
                Exit Sub
            End If
            PrintReport(Principal.nomImpresora)
        End If
    End Sub

    Private Sub prueba()
        Dim ruta As String
        Dim frmInforme, frmVer As VerInformes
        Dim rpt As Reportes.impDevolucion
        Dim informes As SentInformes.Informes
        Dim sistema As New Funcion.Sistema
        informes = New SentInformes.Informes
        frmVer = New VerInformes
        ruta = sistema.AppPath(False)
        Try
            Dim fin As String = ruta.Substring(ruta.Length - 3, 3)
            If fin = "bin" Then ruta = ruta.Substring(0, ruta.Length - 4)
        Finally
        End Try
        DecimalMoneda()
        ruta &= "\DsBalance.xsd"
        frmInforme = New VerInformes
        rpt = New Reportes.impDevolucion
        frmInforme.MyCrystalReportViewer1.DisplayGroupTree = frmInforme.MyCrystalReportViewer1.DisplayGroupTree
        ' The report is filled for the return key in TextBox1, using the import decimals and the
        ' line codes that agregarDetalle also checks.
        rpt.SetDataSource(Principal.informe.ImpDevolucion(CLng(Val(TextBox1.Text.Trim())), CInt(Principal.CANDECIMALESIMPORTE), Candecimales, Principal.TARJETAS, Principal.SIMCARD, Principal.ESN, Principal.CARGAEXPRES))
        frmInforme.MyCrystalReportViewer1.ReportSource = rpt
        frmInforme.WindowState = FormWindowState.Maximized
        frmInforme.ShowDialog()
        frmInforme.Dispose()
    End Sub

    ''' <summary>
    ''' Sets all four margins to 350 and prints one uncollated copy to the named printer. A page
    ''' range of 0, 0 means all pages to the Crystal engine. The report is disposed afterwards.
    ''' </summary>
    Private Sub PrintReport(ByVal printerName As String)
        Dim margins As PageMargins
        Dim rpt As New Reportes.impDevolucion
        margins = rpt.PrintOptions.PageMargins
        margins.bottomMargin = 350
        margins.leftMargin = 350
        margins.rightMargin = 350
        margins.topMargin = 350
        rpt.PrintOptions.ApplyPageMargins(margins)
        rpt.SetDataSource(ImpDevolucion())
        rpt.PrintOptions.PrinterName = printerName
        rpt.PrintToPrinter(1, False, 0, 0)
        rpt.Dispose()
    End Sub

    Public Function ImpDevolucion() As Data.DataSet
        Dim ruta As String
        Dim frmVer As VerInformes
        Dim informes As SentInformes.Informes
        Dim sistema As New Funcion.Sistema
        informes = New SentInformes.Informes
        frmVer = New VerInformes
        ruta = sistema.AppPath(False)
        Try
            Dim fin As String = ruta.Substring(ruta.Length - 3, 3)
            If fin = "bin" Then ruta = ruta.Substring(0, ruta.Length - 4)
        Finally
        End Try
        ruta &= "\DsBalance.xsd"
        ' Returns the same data set that prueba previews; PrintReport prints from it.
        Return Principal.informe.ImpDevolucion(CLng(Val(TextBox1.Text)), CInt(Principal.CANDECIMALESIMPORTE), Candecimales, Principal.TARJETAS, Principal.SIMCARD, Principal.ESN, Principal.CARGAEXPRES)
    End Function
#End Region

    ''' <summary>
    ''' Scrolling the grid sends focus back to the product code while editing, and otherwise to
    ''' cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub
End Class
