Imports System.IO
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml
Imports funcion.Sistema
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Reportes.impDevolucion
Imports SentInformes.Informes
Imports System.Drawing.Printing.PrintDocument
Imports System.Drawing.Printing.PrinterSettings


Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

#Region "Definiciones"

    ''DataReader para la lectura de registros

#End Region


    ''' <summary>
    ''' Enter moves on to TextBox9. An asterisk opens a lookup over VENTAS that is filtered by the
    ''' client code in TextBox2.Tag and the voucher type in TextBox8.Tag. Both tags go unquoted into
    ''' the filter, so a client and a voucher type must already be chosen before a sale number is
    ''' looked up.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Select Case Asc(e.KeyChar)

            Case 13
                TextBox9.Focus()
            Case 42
                buscar_tabla("VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "NUMVENTA", "Buscar Comprobante Venta", "CODCLIENTE = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox8.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

                ' A key of "0" counts as no selection and leaves the box unchanged. Otherwise the
                ' numeric key goes into Tag and the visible sale number into Text.
                If Campo_clave_tablas <> "0" Then
                    TextBox7.Tag = Val(Campo_clave_tablas)
                    TextBox7.Text = Campo_numero_tablas
                End If

                ' Marking the key handled keeps the asterisk itself out of the text box.
                e.Handled = True

            ' NUL characters are swallowed as well.
            Case 0
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' The arrow keys move through the header fields in order: Up goes to the voucher type
    ''' (TextBox8) and Down goes to TextBox9.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up and Down arrows link the date field to Label61 above it and TextBox20 below it.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Label61.Focus()
            Case Keys.Down
                TextBox20.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up and Down arrows move between the neighbouring amount boxes TxtMoneda4 and TxtMoneda6.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' The result of validating the voucher type is passed straight to Mensajes. Clearing the type
    ''' also clears the sale number and unlocks the client. Setting a type locks the client, so the
    ''' client that filters the sale lookup cannot change after a voucher type is chosen.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox8, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox8.Text = "" Then
            TextBox7.Text = ""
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

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox7.Focus()
            Case 42
                buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas <> "0" Then
                    TextBox8.Tag = Val(Campo_clave_tablas)
                    TextBox8.Text = Campo_numero_tablas
                    Label23.Text = Campo_descripcion_tablas
                End If

                e.Handled = True
            Case 0
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' This runs only while a record is being edited (cmdGrabar enabled). An empty number resets
    ''' Tag to 0 and unlocks both boxes. Otherwise the number is resolved to a CODVENTA, where 0
    ''' means not found. An existing sale whose ESTADO is 1 is refused. Only a valid, non-cancelled
    ''' sale locks the fields and loads its detail.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

        If cmdGrabar.Enabled = True Then
            If TextBox7.Text = "" Then
                TextBox8.ReadOnly = False
                TextBox7.ReadOnly = False
                TextBox7.Tag = 0
            Else
                ' The company code is followed in the same argument by the voucher type and client
                ' conditions. The sale must therefore match the current company, voucher type and
                ' client, or the result is 0.
                TextBox7.Tag = funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox7.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox8.Tag & " AND CODCLIENTE = " & TextBox2.Tag & " ")


                If Val(TextBox7.Tag) = 0 Then
                    Mensajes("Comprobante de Ventas no Existe o no pertenece al Cliente " & Label19.Text)
                    TextBox7.Text = ""
                    TextBox7.Focus()
                Else
                    If funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox7.Tag, EmpCodigo) = 1 Then
                        Mensajes("Esta venta está Anulada, no puede aplicar una Devolución")
                        TextBox7.Text = ""
                        TextBox7.Tag = 0
                        TextBox7.Focus()
                    Else

                        ' Locking the voucher type and TxtMoneda4 after a valid sale keeps the
                        ' loaded detail tied to that sale.
                        TextBox8.ReadOnly = True
                        TxtMoneda4.ReadOnly = True
                        CargarDetalleVenta()
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a reader on the detail of the sale whose code is in TextBox7.Tag, rebuilds detVentas
    ''' from scratch and adds one row per reader record. The reader is closed in Finally even when a
    ''' row fails. Errors are shown but not rethrown, so after a failure detVentas may hold only the
    ''' rows read so far.
    ''' </summary>
    Public Sub CargarDetalleVenta()
        drVentas = sentVentas.drDetalle(TextBox7.Tag) ''DataReader
        ' MakeTableVenta must run before the read loop, because MakeDataSetVenta writes into
        ' detVentas by row index.
        MakeTableVenta()
        Try
            While drVentas.Read
                MakeDataSetVenta()
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            drVentas.Close()
        End Try
    End Sub
    ''Metodo que crea la estructura de la tabla
    Private Sub MakeTableVenta()
        ' A brand-new table replaces any previous detVentas, so each call drops the rows of an
        ' earlier sale.
        detVentas = New DataTable("detVentas")

        Dim dcCodProducto As New DataColumn("CodProducto", GetType(Long))

        Dim dcCantidad As DataColumn
        Dim dcCodMoneda As New DataColumn("CodMoneda", GetType(Long))
        ' Only the product and currency codes are typed as Long. Quantities, prices, costs and
        ' percentages are stored as formatted text, so anyone reading them must convert before
        ' doing arithmetic.
        dcCantidad = New DataColumn("Cantidad", GetType(String))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim CostoPromedio As New DataColumn("Costopromedio", GetType(String))
        Dim precioventabruto As New DataColumn("Precioventabruto", GetType(String))
        Dim precioventaneto As New DataColumn("Precioventaneto", GetType(String))
        Dim precioventalista As New DataColumn("Precioventalista", GetType(String))
        Dim dcPorIva As DataColumn
        dcPorIva = New DataColumn("PorIva", GetType(String))
        Dim porDesc As DataColumn
        porDesc = New DataColumn("PorDesc", GetType(String))
        Dim porComi As DataColumn
        porComi = New DataColumn("Porcencomi", GetType(String))
        ' The order of these Add calls sets the column indexes of detVentas.
        detVentas.Columns.Add(dcCodProducto)
        detVentas.Columns.Add(dcCodMoneda)
        detVentas.Columns.Add(dcCantidad)
        detVentas.Columns.Add(precioventabruto)
        detVentas.Columns.Add(precioventaneto)
        detVentas.Columns.Add(precioventalista)
        detVentas.Columns.Add(CostoPromedio)
        detVentas.Columns.Add(UltimoCosto)
        detVentas.Columns.Add(dcPorIva)
        detVentas.Columns.Add(porDesc)
        detVentas.Columns.Add(porComi)

    End Sub
    ''Metodo que crear registros en el datatable a partir de los datos 
    ''obtenidos del DataReader, esto se hace para que la informacion 
    ''pueda ser presentada en un DataGrid
    Private Sub MakeDataSetVenta()
        ' registro is the row count plus one before the add, so registro - 1 is the index of the
        ' row just added. For example, with 3 existing rows registro is 4 and the new row sits at
        ' index 3.
        Dim registro As Integer = detVentas.Rows.Count + 1
        Dim newRow As DataRow = detVentas.NewRow()
        detVentas.Rows.Add(newRow)
        detVentas.Rows(registro - 1)("CodProducto") = drVentas("codproducto")

        txtPrecio.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        txtPrecio.Text = drVentas("cantidadventa")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(registro - 1)("Cantidad") = txtPrecio.Text

        txtPrecio.Text = drVentas("Iva")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(registro - 1)("PorIva") = txtPrecio.Text

        txtPrecio.Text = drVentas("Desc")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(registro - 1)("PorDesc") = txtPrecio.Text

        txtPrecio.Text = drVentas("Porcencomi")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(registro - 1)("Porcencomi") = txtPrecio.Text

        detVentas.Rows(registro - 1)("CodMoneda") = drVentas("CodMoneda")

        ' GroupBox2 being enabled works as a run-once flag. On the first record of a sale, the
        ' currency and both exchange rates are read from the VENTAS header and the group is then
        ' disabled, so later rows skip this block. The group has to be enabled before
        ' CargarDetalleVenta for the header to load.
        If GroupBox2.Enabled = True Then
            TextBox6.Tag = funcion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", drVentas("CODVENTA"), EmpCodigo)
            TextBox6.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)
            Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)
            ' DecimalMoneda runs only after TextBox6.Tag holds the sale's currency, so it works
            ' with that currency.
            DecimalMoneda()

            TxtMoneda1.Text = funcion.Descripcion_Tabla("COTIZACION1", "VENTAS", "CODVENTA", drVentas("CODVENTA"), EmpCodigo)
            TxtMoneda2.Text = funcion.Descripcion_Tabla("COTIZACION2", "VENTAS", "CODVENTA", drVentas("CODVENTA"), EmpCodigo)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            GroupBox2.Enabled = False
        End If
        ' The decimals for prices and costs follow the DECIMALES flag of each row's currency: 1
        ' selects CANDECIMALESIMPORTE and anything else selects 0. The setting applies to the five
        ' fields formatted below.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", drVentas("CODMONEDA"), EmpCodigo) = 1 Then
            txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            txtPrecio.TxtMonedaDecimales = 0
        End If

        txtPrecio.Text = drVentas("precioventabruto")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(registro - 1)("precioventabruto") = txtPrecio.Text
        txtPrecio.Text = drVentas("precioventaneto")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(registro - 1)("precioventaneto") = txtPrecio.Text
        txtPrecio.Text = drVentas("precioventalista")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(registro - 1)("precioventalista") = txtPrecio.Text
        txtPrecio.Text = drVentas("costoultimo")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(registro - 1)("UltimoCosto") = txtPrecio.Text
        txtPrecio.Text = drVentas("Costopromedio")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(registro - 1)("Costopromedio") = txtPrecio.Text
    End Sub

    ''' <summary>
    ''' Reads the XML settings file that sits next to the executing assembly. Under
    ''' configuration/Usuario, each "add" entry whose key equals the form name sets the window state
    ''' ("1" maximizes, anything else restores normal). Keys with the Color1 or Color2 suffix set
    ''' the two gradient colours through ColorGuardado. A missing file makes Load throw.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Assembly As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim file As FileInfo
        Dim path As String = Assembly.Location
        path = System.IO.Path.GetDirectoryName(path)
        file = New FileInfo(path & "\ElriVo.xml")
        Dim miComando As XmlDocument
        miComando = New XmlDocument
        ' With no resolver, external resources referenced by the document are not fetched during
        ' Load.
        miComando.XmlResolver = Nothing
        miComando.Load(file.FullName)
        For Each child As XmlNode In miComando("configuration")("Usuario")
            If child.Name = "add" Then
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If child.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If

                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(child.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones on close: it writes the maximized flag ("1" or "0") and the current
    ''' Color1 and Color2 values into matching entries. Only entries that already exist are updated
    ''' and none are added, so a key absent from the file is not saved. Save then overwrites the
    ''' whole file.
    ''' </summary>
    Private Sub DevolucionTORVELIX_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Assembly As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim file As FileInfo
        Dim path As String = Assembly.Location
        path = System.IO.Path.GetDirectoryName(path)
        file = New FileInfo(path & "\ElriVo.xml")
        Dim miComando As XmlDocument
        miComando = New XmlDocument
        miComando.XmlResolver = Nothing
        miComando.Load(file.FullName)
        For Each child As XmlNode In miComando("configuration")("Usuario")
            If child.Name = "add" Then
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        child.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        child.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If

                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    child.Attributes.GetNamedItem("value").Value = Color1
                End If
                If child.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    child.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        miComando.Save(file.FullName)
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    ''' <summary>
    ''' Opens a lookup over DEVOLUCION that shows the date and the timbrado (0 when null). A key
    ''' other than "0" is placed in TextBox1, and AsignarDataBindsBuscar loads that return.
    ''' </summary>
    Public Sub BuscarXNumero()

        Buscar_Tabla("DEVOLUCION", "CONVERT(VARCHAR(10), FECHADEVOLUCION, 103)", "CODDEVOLUCION", "NUMDEVOLUCION", "Buscar Ventas", "", "", "", "ISNULL(TIMBRADO, 0)", "Timbrado", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> "0" Then
            TextBox1.Text = Val(Campo_clave_tablas)
            AsignarDataBindsBuscar(Val(TextBox1.Text))
        End If

    End Sub

    ''' <summary>
    ''' Runs only when encontro is 1. An empty entry becomes 0 and is compared with canventa. A
    ''' larger quantity shows a message and returns focus, but the entered value stays as it is.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim cantidad As Decimal
        If encontro = 1 Then
            If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
            cantidad = TxtMoneda3.Text
            If cantidad > canventa Then
                Mensajes("La cantidad ingresada es mayor al saldo")
                TxtMoneda3.Focus()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Printing happens only after the user confirms and only when nomImpresora is set; an empty
    ''' printer name shows a message and nothing is printed.
    ''' </summary>
    Private Sub ImprimirComprobante()
        If MsgBox("¿Desea imprimir este Comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Devoluciones") = MsgBoxResult.Yes Then

            If nomImpresora = "" Then
                Mensajes("No ha seleccionado una impresora")
            Else

                PrintReport(nomImpresora)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Fills an impDevolucion report with the data for the return number in TextBox1 and shows it
    ''' maximized in a modal viewer, which is disposed once it closes. When the application path
    ''' ends in "bin", the last 4 characters (the separator and "bin") are cut, so a path ending in
    ''' "\app\bin" becomes one ending in "\app".
    ''' </summary>
    Private Sub prueba()

        Dim f As New Funcion.Sistema
        Dim ireport As New SentInformes.Informes
        Dim path As String
        Dim verreporte As New VerInformes

        path = f.AppPath(False)
        Dim aux As String
        Try
            aux = path.Substring(path.Length - 3, 3)
            If aux = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally

        End Try
        DecimalMoneda()
        path = path & "\DsBalance.xsd"

        Dim frm As New VerInformes
        Dim oReport As New Reportes.impDevolucion
        frm.MyCrystalReportViewer1.DisplayGroupTree = frm.MyCrystalReportViewer1.DisplayGroupTree
        oReport.SetDataSource(informe.ImpDevolucion(Val(TextBox1.Text.Trim), CANDECIMALESIMPORTE, Candecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES))

        frm.MyCrystalReportViewer1.ReportSource = oReport
        frm.WindowState = FormWindowState.Maximized
        frm.ShowDialog()
        frm.Dispose()

    End Sub
    ''' <summary>
    ''' Prints the return to the given printer. The margins are set to 350 on every side and applied
    ''' through ApplyPageMargins before the data source and the printer name are assigned.
    ''' </summary>
    Private Sub PrintReport(ByVal printerName As String)
        ' Create the report document and load it with a report.
        Dim pageMargins As CrystalDecisions.Shared.PageMargins

        Dim doc As New Reportes.impDevolucion

        pageMargins = doc.PrintOptions.PageMargins

        pageMargins.bottomMargin = 350
        pageMargins.leftMargin = 350
        pageMargins.rightMargin = 350
        pageMargins.topMargin = 350


        doc.PrintOptions.ApplyPageMargins(pageMargins)

        ' The data comes from ImpDevolucion, so it reflects the return number currently in
        ' TextBox1.
        doc.SetDataSource(ImpDevolucion())

        ' Specify printer to send report to.
        doc.PrintOptions.PrinterName = printerName

        ' Send report to printer.
        doc.PrintToPrinter(1, False, 0, 0)
        ' Disposing after PrintToPrinter releases the report document once the single copy has
        ' been sent.
        doc.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the report dataset for the return code in TextBox1, together with the decimal
    ''' settings and the line codes for cards, SIM cards and ESN devices. Val turns empty or
    ''' non-numeric text into 0.
    ''' </summary>
    Public Function ImpDevolucion() As DataSet
        Dim f As New Funcion.Sistema
        Dim informe As New SentInformes.Informes
        Dim path As String
        Dim verreporte As New VerInformes

        path = f.AppPath(False)
        Dim aux As String
        Try
            aux = path.Substring(path.Length - 3, 3)
            If aux = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally

        End Try

        path = path & "\DsBalance.xsd"
        Return Principal.informe.ImpDevolucion(Val(TextBox1.Text), CANDECIMALESIMPORTE, Candecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES)
    End Function

    ''' <summary>
    ''' Scrolling the grid moves focus out of it: to TextBox9 while editing, otherwise to the New
    ''' button.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub
End Class
