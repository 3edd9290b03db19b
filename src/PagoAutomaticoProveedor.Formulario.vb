' Gives the supplier-payment form a diagonal gradient background whose two colours are stored per
' form in ElriVo.xml, restyles child controls from shared font-size and colour settings, and makes
' Escape close the form. On load, styling runs first, then Limpiar resets the entry fields and
' rebuilds the detail grids, Texto sets captions, the saved colours are read back, and the toolbar
' is put in browse mode. HabilitarBotones and DeshabilitarBotones switch the toolbar between
' browse and edit states. MonedaPredeterminada binds the default currency and then loads that
' day's exchange rates into the quote fields. The toolbar buttons call Nuevo, Grabar, Cancelar and
' the other routines.
Imports Funcion.Funcion
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports Stock.Funcion
Partial Public Class PagoAutomaticoProveedor
    Inherits System.Windows.Forms.Form

#Region "Procedimientos para Dibujar el Formulario"
    ''' <summary>
    ''' The names are kept as strings because PagoAutomaticoProveedor_Closing writes Color1 and Color2 back to the settings
    ''' file and Configuraciones reads them with ColorGuardado. Refresh repaints the whole
    ''' gradient.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Paints the client area with a gradient running from TopLeftColor at the top-left to
    ''' BottomRightColor at the bottom-right. The base method is not called, so the default
    ''' background is never drawn underneath.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim brush As System.Drawing.Brush

        ' The brush constructor can throw when the client rectangle has zero width or height, for
        ' example while the form is minimized. The empty Catch swallows that error, so that paint
        ' is skipped and nothing is reported.
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                Me.ClientRectangle, _
                TopLeftColor.Color, _
                BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, Me.ClientRectangle)

        Catch
        Finally

            ' brush is still Nothing if the constructor threw, and this check keeps Dispose from
            ' being called on it.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized from ClientRectangle, so a full repaint is needed after a resize.
    ''' Without it, the parts of the background that were already painted keep their old bands.
    ''' </summary>
    Private Sub PagoAutomaticoProveedor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' This reads the form's gradient colours from ElriVo.xml in the folder of the executing
    ''' assembly. doc.Load throws if the file is missing or malformed, and nothing here catches it,
    ''' so the error reaches the Load handler.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assemblyInfo As System.Reflection.Assembly
        Dim archivo_ini As System.IO.FileInfo
        Dim part As String
        Dim pwd As System.Xml.XmlNode
        Dim ColorAnterior As System.Drawing.Color

        ' The path is built from the folder of the running assembly, not the current directory, so
        ' the file is found whatever the working directory is.
        assemblyInfo = System.Reflection.Assembly.GetExecutingAssembly
        part = (assemblyInfo.Location)
        part = System.IO.Path.GetDirectoryName(part)

        archivo_ini = New System.IO.FileInfo(part & "\ElriVo.xml")

        Dim doc As System.Xml.XmlDocument
        doc = New System.Xml.XmlDocument
        doc.Load(archivo_ini.FullName)

        ' Only the children of the configuration/Usuario element are scanned, so both elements
        ' must exist. Keys are the form's Name plus a suffix. For a form named
        ' PagoAutomaticoProveedor, the keys are "PagoAutomaticoProveedorColor1" and
        ' "PagoAutomaticoProveedorColor2", so one file can hold colour pairs for many forms.
        For Each pwd In doc.Item("configuration").Item("Usuario")

            ' Only "add" entries are checked. Each of them must carry a key attribute, otherwise
            ' reading its Value throws.
            If pwd.Name = "add" Then

                If pwd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(pwd.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If pwd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(pwd.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the current colour names back into the matching add entries of the same file when the
    ''' form closes. Only entries that already exist are updated, and none are created. Load or save
    ''' errors are not caught here, so they propagate out of the Closing handler.
    ''' </summary>
    Private Sub PagoAutomaticoProveedor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim assemblyInfo As System.Reflection.Assembly
        Dim archivo_ini As System.IO.FileInfo
        Dim part As String
        Dim pwd As System.Xml.XmlNode

        assemblyInfo = System.Reflection.Assembly.GetExecutingAssembly
        part = (assemblyInfo.Location)
        part = System.IO.Path.GetDirectoryName(part)

        archivo_ini = New System.IO.FileInfo(part & "\ElriVo.xml")

        Dim doc As System.Xml.XmlDocument
        doc = New System.Xml.XmlDocument
        doc.Load(archivo_ini.FullName)

        For Each pwd In doc.Item("configuration").Item("Usuario")

            If pwd.Name = "add" Then

                If pwd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    pwd.Attributes.GetNamedItem("value").Value = Color1
                End If
                If pwd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    pwd.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' The whole document is saved back to the same path, so entries for other forms and other
        ' settings are kept as they were.
        doc.Save(archivo_ini.FullName)
    End Sub
    ''' <summary>
    ''' Sets the font and text colour of each direct child of elControl, chosen by the runtime type
    ''' name, and attaches the Escape handler to each child. It does not recurse into nested
    ''' containers, which is why Load calls it once per panel and once for the form. Later If blocks
    ''' override earlier ones. A TxtMoneda or RadioButton first gets size 1 and CONCOLOR1 from the
    ''' first block, then ends with size 3 and CONCOLOR3. Controls whose type name matches no entry
    ''' keep their font and colour but still get the handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim Objeto As System.Windows.Forms.Control
        Dim objFuncion As New Funcion.Funcion

        ' Each size is 0.25 point above the shared setting. For example, a TAMANO1 of 8 gives
        ' 8.25, which matches the usual designer font size.
        Dim TamanoFuente1 As Single = CSng(TAMANO1 + 0.25)
        Dim TamanoFuente2 As Single = CSng(TAMANO2 + 0.25)
        Dim TamanoFuente3 As Single = CSng(TAMANO3 + 0.25)
        Dim TamanoFuente4 As Single = CSng(TAMANO4 + 0.25)

        For Each Objeto In elControl.Controls
            If Objeto.GetType().Name = "TextBox" Or Objeto.GetType().Name = "RadioButton" _
            Or Objeto.GetType().Name = "TxtConta" Or Objeto.GetType().Name = "ComboBox" _
            Or Objeto.GetType().Name = "TxtMoneda" Or Objeto.GetType().Name = "CheckedListBox" _
            Or Objeto.GetType().Name = "TxtDate" Or Objeto.GetType().Name = "DataGrid" Then
                Objeto.Font = New Font("Microsoft Sans Serif", TamanoFuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The colour is built from the red, green and blue values that objFuncion returns
                ' for the shared setting CONCOLOR1.
                Objeto.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR1), objFuncion.ColorGreen(CONCOLOR1), objFuncion.ColorBlue(CONCOLOR1))
            End If

            If Objeto.GetType().Name = "Label" Or Objeto.GetType().Name = "GroupBox" Then
                Objeto.Font = New Font("Microsoft Sans Serif", TamanoFuente2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Objeto.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR2), objFuncion.ColorGreen(CONCOLOR2), objFuncion.ColorBlue(CONCOLOR2))

            End If
            If Objeto.GetType().Name = "CheckBox" Then
                Objeto.Font = New Font("Microsoft Sans Serif", TamanoFuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Objeto.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR4), objFuncion.ColorGreen(CONCOLOR4), objFuncion.ColorBlue(CONCOLOR4))

            End If

            If Objeto.GetType().Name = "Button" Then
                Objeto.Font = New Font("Microsoft Sans Serif", TamanoFuente3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Objeto.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR3), objFuncion.ColorGreen(CONCOLOR3), objFuncion.ColorBlue(CONCOLOR3))

            End If
            If Objeto.GetType().Name = "TxtMoneda" Then
                Objeto.Font = New Font("Microsoft Sans Serif", TamanoFuente3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Objeto.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR3), objFuncion.ColorGreen(CONCOLOR3), objFuncion.ColorBlue(CONCOLOR3))

            End If
            If Objeto.GetType().Name = "RadioButton" Then
                Objeto.Font = New Font("Microsoft Sans Serif", TamanoFuente3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Objeto.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR3), objFuncion.ColorGreen(CONCOLOR3), objFuncion.ColorBlue(CONCOLOR3))
            End If
            ' This runs for every direct child, whatever its type, so Escape works from any
            ' control the loop reached.
            AddHandler Objeto.KeyPress, AddressOf Salir
        Next


    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Character code 27 is Escape. Any other key passes through untouched.
        Dim eascii As Short = Asc(e.KeyChar)
        If eascii = 27 Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "Procedimientos Comunes a Todos los Formularios"

#Region "Procedimientos Generales"
    ''' <summary>
    ''' Browse mode: the new, delete, search and navigation buttons are enabled, save and cancel are
    ''' disabled, and the edit-only buttons are hidden. DeshabilitarBotones sets every one of these
    ''' to the opposite value, so a new toolbar button must be added to both methods.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
        Me.cmdGrabar2.Visible = False
        Me.CmdNuevo2.Visible = False
        Me.CmdCargar1.Visible = False
        Me.CmdBorrar2.Visible = False
        Me.CmdNuevo1.Visible = False
    End Sub
    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
        Me.cmdGrabar2.Visible = True
        Me.CmdNuevo2.Visible = True
        Me.CmdCargar1.Visible = True
        Me.CmdBorrar2.Visible = True
        Me.CmdNuevo1.Visible = True

    End Sub
    ''' <summary>
    ''' The string "0" means there is no message, so nothing is shown for it. Any other text is
    ''' passed to WinPopup1 together with its title and its auto-hide and fade settings.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)

        If mensaje_desplegar = "0" Then Exit Sub
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub
    ''' <summary>
    ''' Reloads ds only when CargarDatos has been set, then clears the flag so the reload happens
    ''' once for each request. The binding position is read before Clear and restored on the new
    ''' dataset, so the user stays on the same row number. It falls back to 0 when ds has no "Table"
    ''' yet.
    ''' </summary>
    Public Sub VerificarDatos()

        If CargarDatos Then
            Dim posicion As Integer = If(ds.Tables.Contains("Table"), Me.BindingContext(ds, "Table").Position, 0)
            ds.Clear()
            ds = SentPaganzas.DsRecorrerCodigo(EmpCodigo, 1, 1)
            Me.BindingContext(ds, "Table").Position = posicion
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to its blank entry state. The branch comes from the current SucCodigo, the
    ''' date is set to today, the optional detail fields are hidden, and the payment-form, invoice
    ''' and cheque detail tables and grid styles are rebuilt.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        ' Text shows the branch number while Tag keeps its internal code, the same Text/Tag split
        ' used for the currency in TextBox6.
        TextBox2.Text = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox2.Tag = SucCodigo
        Label9.Text = Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        ' The receipt date starts as today. MonedaCotizacionRecibo looks up exchange rates for
        ' this date, so it must be set before rates are loaded.
        TextBox9.Text = Now.ToShortDateString
        TextBox12.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda1.Text = 0
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = 0
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TextBox3.Enabled = True
        TextBox6.Enabled = True

        TxtMoneda25.Enabled = True
        TxtMoneda26.Enabled = True

        Label59.Text = "Cotización1 "
        TxtMoneda7.Text = ""
        TextBox50.Text = ""
        TextBox51.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda25.Text = ""
        TxtMoneda26.Text = ""

        Label10.Text = ""
        Label11.Text = ""
        Label12.Text = ""

        TextBox25.Text = ""
        TextBox24.Text = ""

        TextBox1.Visible = False
        TextBox12.Visible = False
        TextBox3.Tag = ""
        TextBox4.Tag = ""
        TextBox5.Tag = ""
        TextBox6.Tag = ""
        TextBox9.Tag = ""
        TextBox50.Tag = ""
        TextBox51.Tag = ""
        Label22.Text = "Total "
        lblDiferencia.Text = "Vuelto "
        ' The bindings are cleared first, otherwise a previously bound record could push its
        ' values back into the emptied amount boxes.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()

        TextBox7.Text = ""
        TextBox7.Tag = 0
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox7.Visible = False
        TextBox8.Visible = False
        TextBox11.Visible = False
        TextBox13.Visible = False
        TextBox14.Visible = False
        Label60.Visible = False
        Label61.Visible = False
        Label63.Visible = False
        Label64.Visible = False
        TextBox17.Text = ""
        TextBox23.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        TextBox20.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda11.Text = ""
        TextBox21.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda13.Text = ""
        TextBox21.Visible = False
        TxtMoneda14.Text = ""
        TxtMoneda15.Text = ""
        ' The starting layout shows the payment-form panel and hides the debits panel.
        PanelDebitos.Visible = False
        PanelFP.Visible = True
        SimboloMonedaRecibo = ""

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

        myDataSet = New DataSet("detCheque")
        ' EstadoFactura is reset to 0 with the other fields, and focus returns to Nuevo so the
        ' next step is starting a new record.
        EstadoFactura = 0
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Sets the visible captions, the toolbar tooltips and the decimal count of the amount boxes.
    ''' Every TxtMoneda listed gets CANDECIMALESIMPORTE, so all amounts and quotes are shown with
    ''' the same precision.
    ''' </summary>
    Public Sub Texto()
        Me.Label1.Text = "Sucursal"
        Label2.Text = "Proveedor"
        Label3.Text = "Comprobante"
        Label4.Text = "Número"
        Label59.Text = "Cotización1 "
        Label66.Text = "Cotización2"
        Label20.Text = "Moneda"
        Label6.Text = "Importe"
        Label8.Text = "Fecha"
        Label15.Text = "Saldo"
        Label22.Text = "Total "
        Label50.Text = "Moneda"
        Label51.Text = "Forma Pago"
        Label52.Text = "Importe"
        Label53.Text = "Cotización1"
        Label54.Text = "Cotización2"
        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdBuscar.Text = "&Buscar"
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Text = "&Ultimo"
        Label19.Text = "Compte."
        Label21.Text = "Descripción"
        Label23.Text = "Número"
        Label24.Text = "Cuota"
        Label25.Text = "Importe "
        Label26.Text = "Moneda"
        Label27.Text = "Cotización "
        Label28.Text = "Imp."
        label30.Text = "Total "
        Label14.Text = "Diferencia "
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda5.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda6.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda7.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda8.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda25.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda26.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda9.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda11.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda12.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda13.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda14.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE


        Me.Tool1.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Me.Tool1.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Me.Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Me.Tool1.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Me.Tool1.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Me.Tool1.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Me.Tool1.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Me.Tool1.SetToolTip(Me.cmdBuscar, "Busca registros")
    End Sub
#End Region
#End Region

#Region "Procedimientos Exclusivos de este Formulario"

    ''' <summary>
    ''' The order matters. Controls are styled before the blank state is set, captions follow
    ''' Limpiar (which also writes some labels), and the saved colours are applied before the
    ''' toolbar enters browse mode. An exception from Configuraciones, such as a missing ElriVo.xml,
    ''' escapes this handler.
    ''' </summary>
    Private Sub PagoAutomaticoProveedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Panel1)
        AsignarEventos(Panel2)
        AsignarEventos(PanelFP)
        AsignarEventos(PanelDebitos)
        AsignarEventos(Me)
        MoverLinea(Me, False)
        MoverLineaDeb(Me, False)
        Limpiar()
        Texto()

        Configuraciones()
        HabilitarBotones()

        ' The main currency's internal code is looked up from its number MONEDA1. Its decimal
        ' count is then derived from that code by DecimalMoneda.
        codMonedaPrincipal = Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)
        candecimalMonedaPrincipal = DecimalMoneda(codMonedaPrincipal)
        Me.cmdNuevo.Focus()
    End Sub

    Private Sub TipoPago_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim ControlActivo, ultimoControl As System.Windows.Forms.Control
        Dim aux, ObjetoAux As String
        Dim numero As Long
        ControlActivo = Me.ActiveControl
        Try

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' When validation leaves focus on a Button, selection moves back to TextBox2. The empty Catch
    ''' covers the case where ActiveControl is Nothing.
    ''' </summary>
    Private Sub TipoPago_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated
        Try

            If Me.ActiveControl.GetType().Name = "Button" Then
                TextBox2.Select()

            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Binds the currency returned by Predeterminado to TextBox6, with the number in Text and the
    ''' code in Tag, and its description to Label12. It then loads exchange rates, which needs
    ''' TextBox6.Tag, so the bindings must come first. The Finally block shows a warning whenever
    ''' TextBox6 is still empty, whether the query failed or returned no row.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim myDataSet As New DataSet
            myDataSet = Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label12.DataBindings.Clear()
            Label12.DataBindings.Add(New Binding("Text", myDataSet, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", myDataSet, "Table.CODMONEDA"))
            MonedaCotizacionRecibo()

        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacionRecibo()
        Try
            Dim myDataSet As New DataSet

            ' Rates are looked up for the currency code in TextBox6.Tag and the date typed in
            ' TextBox9.
            myDataSet = Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox9.Text)
            TxtMoneda25.DataBindings.Clear()
            TxtMoneda26.DataBindings.Clear()
            cot1compra.DataBindings.Clear()
            cot1venta.DataBindings.Clear()
            cot2compra.DataBindings.Clear()
            cot2venta.DataBindings.Clear()


            ' Each of the four rates is kept in the Tag of its radio button. The buy-rate buttons
            ' are checked by default, and their values are copied into TxtMoneda25 and
            ' TxtMoneda26.
            cot1compra.DataBindings.Add(New Binding("Tag", myDataSet, "Table.Cotizacion1Compra"))
            cot1venta.DataBindings.Add(New Binding("Tag", myDataSet, "Table.Cotizacion1Venta"))
            cot2compra.DataBindings.Add(New Binding("Tag", myDataSet, "Table.Cotizacion2Compra"))
            cot2venta.DataBindings.Add(New Binding("Tag", myDataSet, "Table.Cotizacion2Venta"))
            cot1compra.Checked = True
            TxtMoneda25.Text = cot1compra.Tag
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)
            cot2compra.Checked = True
            TxtMoneda26.Text = cot2compra.Tag
            TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        Catch
            ' When loading fails, all four Tags are set to 0 so the check in Finally reports the
            ' missing rates.
            cot1compra.Tag = 0
            cot1venta.Tag = 0
            cot2compra.Tag = 0
            cot2venta.Tag = 0
        Finally
            ' If any one of the four rates is 0 or failed to load, the user is told that no rate
            ' exists for the date in TextBox9.
            If cot1compra.Tag = 0 Or cot2compra.Tag = 0 Or cot1venta.Tag = 0 Or cot2venta.Tag = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox9.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns 0 when the currency's DECIMALES value is 0, and otherwise CANDECIMALESIMPORTE,
    ''' ignoring the stored count. For example, DECIMALES 2 with CANDECIMALESIMPORTE 4 gives 4.
    ''' </summary>
    Private Function DecimalMoneda(ByVal CODMONEDA As Long) As Long
        Dim DEC As Integer = CInt(Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CODMONEDA, EmpCodigo))
        If DEC = 0 Then
            DecimalMoneda = 0
        Else
            DecimalMoneda = CInt(CANDECIMALESIMPORTE)
        End If
    End Function


    ''' <summary>
    ''' Each toolbar button handler only delegates to the routine of the same meaning: Nuevo,
    ''' Grabar, Cancelar, Eliminar, Primero, Anterior, Siguiente, Ultimo or Buscar.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()

    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click

        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click

        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub


#End Region


End Class
