' Drives the customer collection screen: it styles the controls, paints a gradient background, and
' keeps the window state and both gradient colours in ElriVo.xml between sessions. On Load,
' AsignarEventos applies fonts, colours and the Escape-to-close handler to each container, Texto
' sets captions, Configuraciones restores the saved settings, and the main currency and its
' decimal count are looked up. Closing writes the same three keys back to the XML. Limpiar resets
' the header and payment fields and rebuilds the grid tables, while HabilitarBotones and
' DeshabilitarBotones switch the toolbar between browsing and editing. MonedaPredeterminada binds
' the default currency and then calls MonedaCotizacionRecibo, which reads TextBox6.Tag and
' TextBox9.Text.
Imports BD.Funcion, System.Data.SqlClient, System.Text, System.IO, System.Drawing.Imaging, System.Drawing.Brush

Partial Public Class CobroCliente
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Every status message on this form goes through here with the same title and the same
    ''' auto-hide and fade settings, so only the text changes between calls.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
        WinPopup1.BringToFront()
    End Sub

    ''' <summary>
    ''' One handler serves both colour pickers. The refresh repaints the gradient, which reads the
    ''' pickers directly, and the colour names are kept in Color1 and Color2 so CobroCliente_Closing
    ''' can write them to the XML.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' Any exception while building or drawing the brush is swallowed and leaves the background
    ''' unpainted. For example, LinearGradientBrush rejects a rectangle with zero width or height,
    ''' as when the form is minimized.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As System.Drawing.Brush = Nothing

        Try
            ' Use ClientRectangle for conveniance.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' brush is still Nothing if the LinearGradientBrush constructor threw, so Dispose only
            ' runs on a brush that was actually created.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Entries are add elements with
    ''' key and value attributes under configuration/Usuario, and other child nodes are skipped. A
    ''' missing file, a missing configuration or Usuario element, or an add element without a key
    ''' attribute throws here, and nothing catches it.
    ''' </summary>
    Sub Configuraciones()
        Dim appSettings As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim fh As FileInfo
        Dim strFullName As String = appSettings.Location
        Dim strPath As String = strFullName
        ' The settings file sits beside the executing assembly, not in the current working
        ' directory.
        strPath = System.IO.Path.GetDirectoryName(strFullName)

        fh = New FileInfo(strPath & "\ElriVo.xml")


        Dim doc As New System.Xml.XmlDocument
        ' With no resolver, the load does not fetch external DTDs or entities referenced by the
        ' file.
        doc.XmlResolver = Nothing
        doc.Load(fh.FullName)

        Dim Nodo As System.Xml.XmlNode

        For Each Nodo In doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                ' Only the exact value "1" maximizes the window. "0", an empty value or any other
                ' text gives Normal.
                If Nodo.Attributes.GetNamedItem("key").Value = "Cobranzas" Then
                    Dim maximizado As Boolean = Nodo.Attributes.GetNamedItem("value").Value = "1"
                    If maximizado Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "CobranzasColor1" Then
                    ' Colour values are names for ColorGuardado, the same form ColorChanged
                    ' stores through Color.Name.
                    Me.TopLeftColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "CobranzasColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' Browsing state: new, delete, search and navigation are enabled, save and cancel are
    ''' disabled, and the eight grid add/load/save/delete buttons are hidden. It is the exact
    ''' inverse of DeshabilitarBotones, so a button added to one list needs adding to the other.
    ''' </summary>
    Sub HabilitarBotones()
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
        Me.CmdGrabar1.Visible = False
        Me.CmdNuevo1.Visible = False
        Me.CmdCargar2.Visible = False
        Me.CmdBorrar1.Visible = False

    End Sub

    ''' <summary>
    ''' Editing state: only save and cancel stay usable, and the grid add/load/save/delete buttons
    ''' become visible.
    ''' </summary>
    Sub DeshabilitarBotones()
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
        Me.CmdGrabar1.Visible = True
        Me.CmdNuevo1.Visible = True
        Me.CmdCargar2.Visible = True
        Me.CmdBorrar1.Visible = True
    End Sub

    ''' <summary>
    ''' Returns the form to an empty receipt. It clears header and amount boxes, hides the cheque,
    ''' debit and card detail boxes, leaves only the payment-method panel showing, and recreates the
    ''' detail tables and grid styles.
    ''' </summary>
    Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        ' TextBox2.Tag must hold the branch code before the lookup further down, which turns it
        ' into the displayed branch number.
        Me.TextBox2.Tag = Principal.SucCodigo
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox6.Tag = 0
        ' Both date boxes start at today's date in dd/MM/yyyy form.
        Me.TextBox9.Text = funFecha()
        Me.TextBox30.Text = funFecha()
        Me.TextBox10.Text = ""
        Me.TextBox12.Text = ""
        Me.TxtMoneda1.Text = 0
        Me.TxtMoneda2.Text = ""
        Me.TxtMoneda3.Text = 0
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda5.Text = ""
        Me.TxtMoneda6.Text = ""
        Me.TextBox3.Enabled = True
        Me.TextBox6.Enabled = True
        Me.TxtMoneda25.Enabled = True
        Me.TxtMoneda26.Enabled = True

        Me.Label59.Text = "Cotización1 "
        Me.TxtMoneda7.Text = ""
        Me.TextBox50.Text = ""
        Me.TextBox51.Text = ""

        Me.TxtMoneda5.Text = ""
        Me.TxtMoneda6.Text = ""
        Me.TxtMoneda8.Text = ""
        Me.TxtMoneda25.Text = ""
        Me.TxtMoneda26.Text = ""

        Me.Label9.Text = Principal.SucDescripcion
        Me.Label10.Text = ""
        Me.Label11.Text = ""
        Me.Label12.Text = ""
        Me.Label16.Text = ""
        Me.TextBox25.Text = ""
        Me.TextBox24.Text = ""

        Me.TextBox1.Visible = False
        Me.TextBox12.Visible = False

        Me.TextBox3.Tag = ""
        Me.TextBox4.Tag = ""
        Me.TextBox5.Tag = ""
        Me.TextBox6.Tag = ""
        Me.TextBox9.Tag = ""
        Me.TextBox10.Tag = ""
        Me.TextBox50.Tag = ""
        Me.TextBox51.Tag = ""

        Me.Label22.Text = "Total "
        Me.lblDiferencia.Text = "Vuelto "

        ' Removing the bindings stops values from a previously bound record from flowing back into
        ' these two amount boxes.
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()

        Me.TextBox7.Text = ""
        Me.TextBox7.Tag = 0
        Me.TextBox8.Text = ""
        Me.TextBox11.Text = ""
        Me.TextBox13.Text = ""
        Me.TextBox14.Text = ""
        Me.TextBox7.Visible = False
        Me.TextBox8.Visible = False
        Me.TextBox11.Visible = False
        Me.TextBox13.Visible = False
        Me.TextBox14.Visible = False

        Me.Label60.Visible = False
        Me.Label61.Visible = False
        Me.Label63.Visible = False
        Me.Label64.Visible = False


        Me.TextBox15.Text = ""
        Me.TextBox15.Tag = 0
        Me.TextBox16.Text = ""
        Me.TextBox22.Text = ""

        Me.TextBox15.Visible = False
        Me.TextBox16.Visible = False
        Me.TextBox22.Visible = False

        Me.Label17.Visible = False
        Me.Label18.Visible = False

        Me.TextBox26.Text = ""
        Me.TextBox26.Tag = 0
        Me.TextBox27.Text = ""
        Me.TextBox28.Text = ""

        Me.TextBox26.Visible = False
        Me.TextBox27.Visible = False
        Me.TextBox28.Visible = False

        Me.TextBox29.Text = ""
        Me.TextBox29.Visible = False
        Me.TextBox17.Text = ""
        Me.TextBox23.Text = ""
        Me.TextBox18.Text = ""
        Me.TextBox19.Text = ""
        Me.TextBox20.Text = ""
        Me.TextBox20.Tag = 0
        Me.TxtMoneda9.Text = ""
        Me.TxtMoneda11.Text = ""
        Me.TextBox21.Text = ""
        Me.TxtMoneda12.Text = ""
        Me.TxtMoneda13.Text = ""
        Me.TextBox21.Visible = False

        Me.TxtMoneda14.Text = ""
        Me.TxtMoneda15.Text = ""


        Me.Panelcheque.Visible = False
        Me.PanelDebitos.Visible = False
        Me.PanelFP.Visible = True

        SimboloMonedaRecibo = ""

        ' Clearing both items and then checking item 0 leaves only the first item checked,
        ' whatever the earlier state. The list must have at least two items, or SetItemChecked
        ' throws ArgumentOutOfRangeException.
        Me.CheckedListBox1.SetItemChecked(0, False)
        Me.CheckedListBox1.SetItemChecked(1, False)
        Me.CheckedListBox1.SetItemChecked(0, True)

        Me.CheckedListBox1.SelectedIndex = 0

        Me.TextBox12.Text = "1"

        ' Looks up NUMSUCURSAL in SUCURSAL for the branch code stored in TextBox2.Tag and the
        ' current company.
        Me.TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Me.TextBox2.Tag, Principal.EmpCodigo)

        ' Each grid is set up in the same order: build its table, apply its style, then create a
        ' DataSet and point the grid at it.
        crearTablaFormaCobro()
        MakeStyleFormaCobro()
        myDataSet = New DataSet("detFormaCobro")
        Me.dgformas.DataSource = myDataSet.tables("detFormaCobro")

        MakeTableFacturas()
        MakeStyleFacturas()
        myDataSet2 = New DataSet("detFactura")
        Me.dgFacturas.DataSource = myDataSet2.tables("detFactura")

        MakeTablaCheque()
        MakeStyleCheque()
        ' myDataSet is reassigned here, so after Limpiar it refers to the detCheque DataSet rather
        ' than the payment-method one.
        myDataSet = New DataSet("detCheque")
        Me.DgCheque.DataSource = myDataSet.tables("detCheque")

        MakeTablaTarjeta()
        MakeTablaNCredito()
        MakeTablaDefinido()

        Me.cmdNuevo.Focus()

    End Sub

    ''' <summary>
    ''' Sets the fixed Spanish captions and tooltips, and gives every amount box the decimal count
    ''' configured in Principal.CANDECIMALESIMPORTE.
    ''' </summary>
    Sub Texto()
        Me.Label1.Text = "Sucursal"
        Me.Label2.Text = "Cliente"
        Me.Label3.Text = "Comprobante"
        Me.Label4.Text = "Número"
        Me.Label59.Text = "Cotización1 "
        Me.Label66.Text = "Cotización2"
        Me.Label20.Text = "Moneda"
        Me.Label6.Text = "Importe"
        Me.Label8.Text = "Fecha Mov."
        Me.Label29.Text = "Fecha Proceso"
        Me.Label13.Text = "Cobrador"
        Me.Label15.Text = "Saldo"
        Me.Label22.Text = "Total "


        Me.Label50.Text = "Moneda"
        Me.Label51.Text = "F.Cobro"
        Me.Label52.Text = "Importe"
        Me.Label53.Text = "Cotización1"
        Me.Label54.Text = "Cotización2"


        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdBuscar.Text = "&Buscar"
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Text = "&Ultimo"

        Me.Label19.Text = "Compte."
        Me.Label21.Text = "Descripción"
        Me.Label23.Text = "Número"
        Me.Label24.Text = "Cuota"
        Me.Label25.Text = "Importe "
        Me.Label26.Text = "Moneda"
        Me.Label27.Text = "Cotización "
        Me.Label28.Text = "Imp."
        Me.label30.Text = "Total "
        Me.Label14.Text = "Diferencia "

        Me.TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda4.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda5.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda6.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda7.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda8.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda10.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda25.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda26.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda9.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda11.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda12.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda13.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda14.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Me.TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE


        Me.Tool.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Me.Tool.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Me.Tool.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Me.Tool.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Me.Tool.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Me.Tool.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Me.Tool.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Me.Tool.SetToolTip(Me.cmdBuscar, "Busca registros")


        ' With single selection and CheckOnClick, one click both selects an item and toggles its
        ' check.
        Me.CheckedListBox1.SelectionMode = SelectionMode.One
        Me.CheckedListBox1.CheckOnClick = True
    End Sub

    ''' <summary>
    ''' Builds the date from three separately formatted parts of Now. For day 5 of month 3 the
    ''' result starts "05/03/" and ends with the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        Dim fecha As String = Format(Now, "dd")
        fecha = fecha & "/" & Format(Now, "MM")
        fecha = fecha & "/" & Format(Now, "yyyy")
        Return fecha
    End Function

    ''' <summary>
    ''' Styles only the direct children of elControl, without recursing, which is why Load calls it
    ''' once for each panel as well as for the form. Every child gets the Escape handler. Types are
    ''' matched by exact class name, so a subclass under another name gets no styling. Font size is
    ''' the configured size plus 0.25 points, and the colour comes from the matching CONCOLOR value
    ''' split by ColorRed, ColorGreen and ColorBlue.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Funcion As New Funcion.Funcion
        Dim tamanoFuente1, tamanoFuente2, tamanoFuente3, tamanoFuente4 As Single
        tamanoFuente1 = Principal.TAMANO1 + 0.25
        tamanoFuente2 = Principal.TAMANO2 + 0.25
        tamanoFuente3 = Principal.TAMANO3 + 0.25
        tamanoFuente4 = Principal.TAMANO4 + 0.25

        For Each Control As Control In elControl.Controls
            AddHandler Control.KeyPress, AddressOf Me.Salir
            If Control.GetType().Name = "TextBox" _
            Or Control.GetType().Name = "RadioButton" _
            Or Control.GetType().Name = "TxtConta" _
            Or Control.GetType().Name = "ComboBox" _
            Or Control.GetType().Name = "TxtMoneda" _
            Or Control.GetType().Name = "CheckedListBox" _
            Or Control.GetType().Name = "TxtDate" _
            Or Control.GetType().Name = "DataGrid" Then

                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR1), Funcion.ColorGreen(Principal.CONCOLOR1), Funcion.ColorBlue(Principal.CONCOLOR1))
            End If
            If Control.GetType().Name = "Label" _
            Or Control.GetType().Name = "GroupBox" Then

                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR2), Funcion.ColorGreen(Principal.CONCOLOR2), Funcion.ColorBlue(Principal.CONCOLOR2))
            End If
            If Control.GetType().Name = "CheckBox" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente4, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR4), Funcion.ColorGreen(Principal.CONCOLOR4), Funcion.ColorBlue(Principal.CONCOLOR4))
            End If
            If Control.GetType().Name = "Button" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR3), Funcion.ColorGreen(Principal.CONCOLOR3), Funcion.ColorBlue(Principal.CONCOLOR3))
            End If

        Next

    End Sub
    ''' <summary>
    ''' Escape (character code 27) in any control that AsignarEventos reached closes the form, which
    ''' runs CobroCliente_Closing and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the whole client rectangle, so a full repaint is needed after
    ''' every size change.
    ''' </summary>
    Private Sub CobroCliente_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Order matters here. Controls are styled before captions are set, and Configuraciones runs
    ''' after Texto so the saved window state and colours apply last. An exception from
    ''' Configuraciones, such as a missing ElriVo.xml, leaves Load at that point, so the main
    ''' currency is not looked up.
    ''' </summary>
    Private Sub CobroCliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me.Panel1)
        AsignarEventos(Me.Panel2)

        AsignarEventos(Me.Panelcheque)
        AsignarEventos(Me.PanelFP)
        AsignarEventos(Me.PanelDebitos)
        AsignarEventos(Me)
        MoverLinea(Me, False)
        MoverLineaDeb(Me, False)
        Call Texto()
        Configuraciones()
        ' Turns the main currency number from Principal.MONEDA1 into its CODMONEDA, which
        ' DecimalMoneda then uses to pick the decimal count.
        codMonedaPrincipal = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Principal.MONEDA1, Principal.EmpCodigo)
        candecimalMonedaPrincipal = DecimalMoneda(codMonedaPrincipal)
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Reloads ElriVo.xml and overwrites only the values of the Cobranzas, CobranzasColor1 and
    ''' CobranzasColor2 entries that already exist. Missing keys are not added. The same missing
    ''' file or element cases that break Configuraciones throw here too.
    ''' </summary>
    Private Sub CobroCliente_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim appSettings As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim fh As FileInfo
        Dim strFullName As String = appSettings.Location
        Dim strPath As String = strFullName
        strPath = System.IO.Path.GetDirectoryName(strFullName)

        fh = New FileInfo(strPath & "\ElriVo.xml")


        Dim doc As New System.Xml.XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(fh.FullName)

        Dim Nodo As System.Xml.XmlNode

        For Each Nodo In doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "Cobranzas" Then

                    If Me.WindowState = FormWindowState.Maximized Then
                        ' Mirrors Configuraciones: "1" means maximized, and "0" covers both Normal
                        ' and Minimized.
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "CobranzasColor1" Then

                    Nodo.Attributes.GetNamedItem("value").Value = Me.Color1
                End If

                If Nodo.Attributes.GetNamedItem("key").Value = "CobranzasColor2" Then

                    Nodo.Attributes.GetNamedItem("value").Value = Me.Color2
                End If

            End If
        Next
        doc.Save(fh.FullName)

    End Sub

    ''' <summary>
    ''' Binds the currency chosen by PRIORIDAD to Label12 and TextBox6, putting its number in Text
    ''' and its code in Tag, then loads that currency's rates. Any exception is swallowed, and the
    ''' Finally check on an empty TextBox6 reports both the no-row case and a failed query.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            Me.TextBox6.DataBindings.Clear()
            Me.Label12.DataBindings.Clear()

            ' Each binding reads the current row of the DataSet's first table, "Table".
            Me.Label12.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))

            MonedaCotizacionRecibo()
        Catch
        Finally
            If Me.TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fetches the exchange rates for the currency code in TextBox6.Tag on the date in
    ''' TextBox9.Text. Callers must set both first. The four rates go into the Tags of the radio
    ''' buttons, the buying options are selected, and their rates are copied into TxtMoneda25 and
    ''' TxtMoneda26.
    ''' </summary>
    Private Sub MonedaCotizacionRecibo()
        Try
            Dim ds2 As New DataSet

            ds2 = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, Me.TextBox6.Tag, Me.TextBox9.Text)

            Me.TxtMoneda25.DataBindings.Clear() : Me.TxtMoneda26.DataBindings.Clear()
            Me.cot1compra.DataBindings.Clear() : Me.cot1venta.DataBindings.Clear()
            Me.cot2compra.DataBindings.Clear() : Me.cot2venta.DataBindings.Clear()

            cot1compra.DataBindings.Add(New Binding("Tag", ds2, "Table.Cotizacion1Compra"))
            cot1venta.DataBindings.Add(New Binding("Tag", ds2, "Table.Cotizacion1Venta"))
            cot2compra.DataBindings.Add(New Binding("Tag", ds2, "Table.Cotizacion2Compra"))
            cot2venta.DataBindings.Add(New Binding("Tag", ds2, "Table.Cotizacion2Venta"))
            Me.cot1compra.Checked = True

            Me.TxtMoneda25.Text = CStr(cot1compra.Tag)
            ' TextoSQL receives the same text just assigned to the box.
            Me.TxtMoneda25.TextoSQL(Me.TxtMoneda25.Text)
            cot2compra.Checked = True
            Me.TxtMoneda26.Text = CStr(cot2compra.Tag)
            Me.TxtMoneda26.TextoSQL(Me.TxtMoneda26.Text)
        Catch
        Finally

            ' Or evaluates all four comparisons, so a zero in any buying or selling rate shows the
            ' missing-rate message. Exceptions in the Try are swallowed first.
            If CBool(cot1compra.Tag = 0 Or cot2compra.Tag = 0 Or cot1venta.Tag = 0 Or cot2venta.Tag = 0) Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox9.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when the currency's DECIMALES is 0. Otherwise it returns the global
    ''' CANDECIMALESIMPORTE, not the stored count: a currency with DECIMALES 2 and one with 4 both
    ''' get the same configured value.
    ''' </summary>
    Private Function DecimalMoneda(ByVal CODMONEDA As Long) As Long
        Dim decimal_moneda As Integer
        Dim Decimales As Integer
        Decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CODMONEDA, Principal.EmpCodigo)
        If Decimales = 0 Then
            decimal_moneda = 0
        Else
            decimal_moneda = CInt(Principal.CANDECIMALESIMPORTE)
        End If
        Return decimal_moneda
    End Function
    ''' <summary>
    ''' Puts the table and column names in Principal's search fields, then shows BuscarCodigo
    ''' modally. campo_clave_tablas is reset to "0" first, so a cancelled search leaves 0 and only
    ''' an OK result stores CodBuscar. The dialog is disposed only after its result has been read.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim buscarCod As New BuscarCodigo

        Dim fun As New Funcion.Funcion
        campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla
        campo_clave_tablas = "0"

        buscarCod.Text = nombre_tabla
        buscarCod.ShowDialog()
        If buscarCod.DialogResult = DialogResult.OK Then
            Dim resultado As parametros = buscarCod.ResultadoBusqueda
            campo_clave_tablas = resultado.CodBuscar
        End If
        buscarCod.Dispose()
    End Sub

    ''' <summary>
    ''' Each toolbar button only delegates to the matching Nuevo, Grabar, Cancelar, Eliminar or
    ''' Primero routine.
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
#End Region
End Class
