' A Windows form for entering payment records that paints its background as a diagonal two-colour
' gradient and styles its child controls by type. It resets its fields and grids, fills in
' captions, and switches the toolbar between browse and edit modes. It also binds a currency and
' that currency's exchange rates for the date in TextBox9. The gradient colours are kept in the
' Usuario section of ElriVo.xml, next to the executing assembly: Configuraciones reads them on
' Load and Paganzas_Closing writes them back. Color1 and Color2 are the shared state that carries
' the picker choices from ColorChanged to the save on close.
Imports Funcion.Funcion
Imports System.IO
Imports BD.Seguridad
Imports System.Xml
Imports Stock.Funcion

Partial Public Class Paganzas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Color1 and Color2 keep the colour names that Paganzas_Closing later writes to ElriVo.xml.
    ''' Color.Name gives a known colour's name, or the ARGB value in hex for any other colour.
    ''' Refresh repaints through OnPaintBackground, which reads the pickers directly rather than
    ''' these strings.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Handles the Color Changed events of both the Top Left and Bottom Right 
        ' Color Picker's.  This allows the top left, or bottom right to change the background 
        ' Color of the gradient.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()

        ' Make the form redraw itself with the new GradientColor.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The base method is not called, so the gradient fully replaces the default background fill.
    ''' ForwardDiagonal runs from TopLeftColor at the top-left corner to BottomRightColor at the
    ''' bottom-right corner of the client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Override the OnPaintBackground Event to draw the Form
        ' with our gradient.

        Dim C2 As Brush

        ' LinearGradientBrush throws when the client rectangle has zero width or height, as it
        ' does when the form is minimised. The empty Catch then skips painting for that pass
        ' instead of raising an error.
        Try
            ' Create a new Brush.
            C2 = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' Draw the Gradient
            e.Graphics.FillRectangle(C2, Me.ClientRectangle)

        Catch ' Ignore

        Finally
            ' C2 is still Nothing when the brush constructor threw, so this check stops Dispose
            ' from being called on a null reference. The brush is disposed on every other path.
            If Not C2 Is Nothing Then
                C2.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a resize must trigger a full repaint. Without
    ''' one, newly exposed areas would keep a gradient drawn for the old size.
    ''' </summary>
    Private Sub Paganzas_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
        ' Make sure to redraw.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the saved gradient colours for this form and applies them to the pickers. The keys are
    ''' the form's Name plus "Color1" or "Color2"; for a form named Paganzas they are
    ''' "PaganzasColor1" and "PaganzasColor2". Nothing here catches errors, so a missing file, a
    ''' missing configuration/Usuario element, or an add element without a key attribute raises an
    ''' exception to the caller.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Usuario As String
        Dim ExeAssembly As Reflection.Assembly

        ExeAssembly = Reflection.Assembly.GetExecutingAssembly
        Usuario = ExeAssembly.Location()

        Dim sLocation As String = Usuario
        sLocation = System.IO.Path.GetDirectoryName(Usuario)

        Dim fi As System.IO.FileInfo
        fi = New IO.FileInfo(sLocation & "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument()
        ' With no resolver set, external DTDs and entities referenced by the file are not fetched
        ' while it loads.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(fi.FullName)

        ' The indexer returns the first child element with the given name. Every child of Usuario
        ' is visited, but only add elements are used.
        For Each NodoLeido As XmlNode In xmlDoc("configuration")("Usuario")

            If NodoLeido.Name = "add" Then
                If NodoLeido.Attributes.GetNamedItem("key").Value = (Me.Name.ToString + "Color1") Then
                    ' The stored text goes through ColorGuardado before being assigned, so its
                    ' format must match what Paganzas_Closing saves (Color.Name strings).
                    TopLeftColor.Color = ColorGuardado(NodoLeido.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If NodoLeido.Attributes.GetNamedItem("key").Value = (Me.Name.ToString + "Color2") Then
                    BottomRightColor.Color = ColorGuardado(NodoLeido.Attributes.GetNamedItem("value").Value.ToString())
                End If


            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs on every close, including the one triggered by Escape in Salir. It re-reads the file
    ''' from disk so that entries for other forms are kept. Only the value attribute of add elements
    ''' whose key already exists is changed; if this form's keys are absent, nothing new is added
    ''' and the colours are not saved.
    ''' </summary>
    Private Sub Paganzas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Usuario As String
        Dim ExeAssembly As Reflection.Assembly

        ExeAssembly = Reflection.Assembly.GetExecutingAssembly
        Usuario = ExeAssembly.Location()

        Dim sLocation As String = Usuario
        sLocation = System.IO.Path.GetDirectoryName(Usuario)

        Dim fi As System.IO.FileInfo
        fi = New IO.FileInfo(sLocation & "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument()
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(fi.FullName)


        For Each NodoLeido As XmlNode In xmlDoc("configuration")("Usuario")

            If NodoLeido.Name = "add" Then
                If NodoLeido.Attributes.GetNamedItem("key").Value = (Me.Name.ToString + "Color1") Then

                    NodoLeido.Attributes.GetNamedItem("value").Value = Color1

                End If
                If NodoLeido.Attributes.GetNamedItem("key").Value = (Me.Name.ToString + "Color2") Then
                    NodoLeido.Attributes.GetNamedItem("value").Value = Color2

                End If

            End If
        Next

        ' The whole document is written back in place. An exception here, or while loading,
        ' propagates out of the Closing handler.
        xmlDoc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Styles only the direct children of elControl, not their descendants, which is why Load calls
    ''' it once for each panel and once for the form. Controls are matched by the exact runtime type
    ''' name, so a derived control whose class has another name keeps its own style.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)

        Dim X As System.Windows.Forms.Control, F As Funcion.Funcion
        F = New Funcion.Funcion
        ' tamaños de fuente
        Dim S1 As Single = CSng(TAMANO1 + 0.25)
        Dim S2 As Single = CSng(TAMANO2 + 0.25)
        Dim S3 As Single = CSng(TAMANO3 + 0.25)
        Dim S4 As Single = CSng(TAMANO4 + 0.25)

        For Each X In elControl.Controls
            If X.GetType.Name = "TextBox" Or X.GetType.Name = "RadioButton" Or X.GetType.Name = "TxtConta" Or X.GetType.Name = "ComboBox" Or X.GetType.Name = "TxtMoneda" Or X.GetType.Name = "CheckedListBox" Or X.GetType.Name = "TxtDate" Or X.GetType.Name = "DataGrid" Then
                X.Font = New System.Drawing.Font("Microsoft Sans Serif", S1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Each channel that F.ColorRed, F.ColorGreen and F.ColorBlue extract from the
                ' CONCOLOR setting is converted to Byte. A value above 255 therefore raises an
                ' overflow exception rather than wrapping.
                X.ForeColor = System.Drawing.Color.FromArgb(CType(CType(F.ColorRed(CONCOLOR1), Byte), Integer), CType(CType(F.ColorGreen(CONCOLOR1), Byte), Integer), CType(CType(F.ColorBlue(CONCOLOR1), Byte), Integer))

            End If
            If X.GetType.Name = "Label" Or X.GetType.Name = "GroupBox" Then
                X.Font = New System.Drawing.Font("Microsoft Sans Serif", S2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

                X.ForeColor = System.Drawing.Color.FromArgb(CType(CType(F.ColorRed(CONCOLOR2), Byte), Integer), CType(CType(F.ColorGreen(CONCOLOR2), Byte), Integer), CType(CType(F.ColorBlue(CONCOLOR2), Byte), Integer))
            End If
            If X.GetType.Name = "CheckBox" Then
                X.Font = New System.Drawing.Font("Microsoft Sans Serif", S1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                X.ForeColor = System.Drawing.Color.FromArgb(CType(CType(F.ColorRed(CONCOLOR4), Byte), Integer), CType(CType(F.ColorGreen(CONCOLOR4), Byte), Integer), CType(CType(F.ColorBlue(CONCOLOR4), Byte), Integer))
            End If

            If X.GetType.Name = "Button" Then
                X.Font = New System.Drawing.Font("Microsoft Sans Serif", S3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                X.ForeColor = System.Drawing.Color.FromArgb(CType(CType(F.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(F.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(F.ColorBlue(CONCOLOR3), Byte), Integer))
            End If

            ' TxtMoneda also matched the first group, but this block runs later and overwrites it.
            ' A TxtMoneda control therefore ends with size S3 and colour CONCOLOR3, not S1 and
            ' CONCOLOR1.
            If X.GetType.Name = "TxtMoneda" Then
                X.Font = New System.Drawing.Font("Microsoft Sans Serif", S3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                X.ForeColor = System.Drawing.Color.FromArgb(CType(CType(F.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(F.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(F.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
            ' Every direct child gets the Escape handler, whatever its type. Each further call on
            ' the same container attaches another copy of the handler.
            AddHandler X.KeyPress, AddressOf Salir
        Next

    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim KeyCode As Short = CShort(Asc(e.KeyChar))

        ' Character code 27 is Escape. Closing the form also runs Paganzas_Closing, which saves
        ' the gradient colours.
        If KeyCode = 27 Then
            Me.Close()
        End If
    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The string "0" means there is nothing to show, so callers can pass it to suppress the
        ' popup.
        If mensaje_desplegar <> "0" Then
            With WinPopup1

                .WinPopupTitulo = "ElriVo"
                .WinPopupMensaje = mensaje_desplegar
                .WinPopupAutoHide = True
                .WinPopupGosthSpeed = 25
                .WinPopupAutoShow = True
                .WinPopupGosth = True

                .BringToFront()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: new, delete, search and record navigation are enabled, save and cancel are
    ''' disabled, and the eight secondary buttons are hidden. DeshabilitarBotones sets exactly the
    ''' opposite state, so any button added to one method needs its mirror setting in the other.
    ''' </summary>
    Public Sub HabilitarBotones()

        cmdNuevo.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True

        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdGrabar2.Visible = False
        CmdNuevo2.Visible = False
        CmdCargar1.Visible = False
        CmdBorrar2.Visible = False
        CmdGrabar1.Visible = False
        CmdNuevo1.Visible = False
        CmdCargar2.Visible = False
        CmdBorrar1.Visible = False


    End Sub

    ''' <summary>
    ''' Edit mode, the exact opposite of HabilitarBotones: only save and cancel are usable, and the
    ''' secondary buttons are shown.
    ''' </summary>
    Public Sub DeshabilitarBotones()

        cmdNuevo.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False

        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False

        cmdGrabar2.Visible = True
        CmdNuevo2.Visible = True
        CmdCargar1.Visible = True
        CmdBorrar2.Visible = True
        CmdGrabar1.Visible = True
        CmdNuevo1.Visible = True
        CmdCargar2.Visible = True
        CmdBorrar1.Visible = True


    End Sub
    ''' <summary>
    ''' Returns the form to an empty entry state. Text, tags and visibility are reset, the branch
    ''' fields are refilled from SucCodigo, the payment date is set to today, and the
    ''' payment-method, invoice and cheque grids are rebuilt. Load calls it before Texto, so
    ''' captions that both methods set end up with Texto's wording.
    ''' </summary>
    Public Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        ' The branch code is parked in TextBox2.Tag so that the lookup near the end of this method
        ' can turn it into the number shown in TextBox2.
        TextBox2.Tag = SucCodigo
        TextBox3.Text = ""
        TextBox3.Tag = 0
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        ' Today's short date becomes the payment date, and MonedaCotizacionRecibo uses it to look
        ' up exchange rates.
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

        Label59.Text = "Cotización1"
        TxtMoneda7.Text = ""
        TextBox50.Text = ""
        TextBox51.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda25.Text = ""
        TxtMoneda26.Text = ""
        Label9.Text = Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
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

        Label13.Text = ""
        TextBox10.Text = ""
        Label13.Visible = False
        TextBox10.Visible = False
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
        Panelcheque.Visible = False
        PanelDebitos.Visible = False

        PanelFP.Visible = True
        SimboloMonedaRecibo = ""


        ' Clearing items 0 and 1 and then checking item 0 leaves only the first option checked.
        ' This requires the list to hold at least two items, or SetItemChecked throws.
        CheckedListBox1.SetItemChecked(0, False)

        CheckedListBox1.SetItemChecked(1, False)

        CheckedListBox1.SetItemChecked(0, True)
        TextBox12.Text = "1"
        TextBox2.Text = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CType(TextBox2.Tag, String), EmpCodigo)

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
        DgCheque.DataSource = myDataSet.tables("detCheque")

        ' Focus goes to cmdNuevo so that the next Enter or Space starts a new record.
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Sets every caption, mnemonic and tooltip, and gives each currency box the decimal count
    ''' CANDECIMALESIMPORTE. The Label59 text set here, with its trailing space, replaces the one
    ''' Limpiar wrote.
    ''' </summary>
    Public Sub Texto()


        Label1.Text = "Sucursal"
        Label2.Text = "Proveedor"
        Label3.Text = "Comprobante"
        Label4.Text = "Número"
        Label59.Text = "Cotización1 "
        Label66.Text = "Cotización2"
        Label20.Text = "Moneda"
        Label6.Text = "Importe"
        Label8.Text = "Fecha Pago"
        Label15.Text = "Saldo"
        Label22.Text = "Total "
        Label50.Text = "Moneda"
        Label51.Text = "F.Pago"
        Label52.Text = "Importe"
        Label53.Text = "Cotización1"
        Label54.Text = "Cotización2"

        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"

        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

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
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda5.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda6.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda7.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda8.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda10.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda25.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda26.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda9.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda11.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda12.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda13.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda14.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Tool1.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(Me.cmdBuscar, "Busca registros")
        ' SelectionMode.One limits highlighting, not checking; a CheckedListBox can still hold
        ' several checked items. CheckOnClick makes a single click toggle the check.
        CheckedListBox1.SelectionMode = SelectionMode.One
        CheckedListBox1.CheckOnClick = True
    End Sub

    ''' <summary>
    ''' The order matters. Controls are styled before any values are filled in, and Limpiar runs
    ''' before Texto, whose captions win. Saved colours are applied before browse mode is set. The
    ''' main currency code is read before DecimalMoneda uses it to get that currency's decimal
    ''' count.
    ''' </summary>
    Private Sub Paganzas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me.Panel1)
        AsignarEventos(Me.Panel2)
        AsignarEventos(Panelcheque)
        AsignarEventos(PanelFP)
        AsignarEventos(PanelDebitos)
        AsignarEventos(Me)
        Limpiar()
        MoverLineaDeb(Me, False)
        Call Texto()

        Configuraciones()
        Call HabilitarBotones()
        codMonedaPrincipal = Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)
        candecimalMonedaPrincipal = DecimalMoneda(codMonedaPrincipal)

        Me.cmdNuevo.Focus()

    End Sub

    Private Sub TipoPago_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Dim controlActivo, controlProximo As System.Windows.Forms.Control
        Dim valor As String, Valor2 As Long
        controlActivo = Me.ActiveControl
        Try

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' When the form validates while a Button is active, focus returns to TextBox2. The empty Catch
    ''' covers the case where ActiveControl is Nothing.
    ''' </summary>
    Private Sub TipoPago_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated
        Try
            If Me.ActiveControl.GetType.Name = "Button" Then
                TextBox2.Select()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Binds the currency returned by Predeterminado: its description goes to Label12, its number
    ''' to TextBox6.Text and its code to TextBox6.Tag. Existing bindings are cleared first, because
    ''' binding the same property twice throws ArgumentException. MonedaCotizacionRecibo must run
    ''' after this, since it reads TextBox6.Tag.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            Dim ds As New System.Data.DataSet
            ds = Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label12.DataBindings.Clear()

            Label12.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.DESMONEDA"))

            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.CODMONEDA"))

            MonedaCotizacionRecibo()
        Catch

        Finally
            ' This check runs in Finally, so a failed lookup also shows the missing-currency
            ' popup, not just an empty result.
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the exchange rates for the currency code in TextBox6.Tag and the date in TextBox9. The
    ''' four rates are bound into the Tag of the cot1compra, cot1venta, cot2compra and cot2venta
    ''' controls. TxtMoneda25 and TxtMoneda26 are then filled from the venta tags, and each value is
    ''' also passed to that box's TextoSQL.
    ''' </summary>
    Private Sub MonedaCotizacionRecibo()

        Try

            Dim ds As New System.Data.DataSet
            ds = Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox9.Text)

            TxtMoneda25.DataBindings.Clear()
            TxtMoneda26.DataBindings.Clear()
            cot1compra.DataBindings.Clear()
            cot1venta.DataBindings.Clear()
            cot2compra.DataBindings.Clear()
            cot2venta.DataBindings.Clear()


            cot1compra.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.Cotizacion1Compra"))
            cot1venta.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.Cotizacion1Venta"))
            cot2compra.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.Cotizacion2Compra"))
            cot2venta.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.Cotizacion2Venta"))

            cot1compra.Checked = True
            TxtMoneda25.Text = cot1venta.Tag
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)
            cot2compra.Checked = True
            TxtMoneda26.Text = cot2venta.Tag
            TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        Catch

        Finally
            ' Tag is an Object, so these are late-bound comparisons, and a Tag left at Nothing
            ' compares equal to 0. The popup therefore appears when any rate is zero or was never
            ' bound, including after an exception in the Try block.
            If (cot1compra.Tag = 0) Or (cot2compra.Tag = 0) Or cot1venta.Tag = 0 Or cot2venta.Tag = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + TextBox9.Text + " , por favor ingrese una")

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reduces the currency's DECIMALES setting to two cases: 0 stays 0, and any other value gives
    ''' CANDECIMALESIMPORTE. For example, both 2 and 4 return CANDECIMALESIMPORTE.
    ''' </summary>
    Private Function DecimalMoneda(ByVal CODMONEDA As Long) As Long
        Dim lacandecimal As Integer
        Dim CANDECIMAL As Integer
        CANDECIMAL = CType(Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(CODMONEDA), EmpCodigo), Integer)
        If CANDECIMAL = 0 Then
            lacandecimal = 0
        Else
            lacandecimal = CANDECIMALESIMPORTE

        End If

        Return (lacandecimal)

    End Function

    ''' <summary>
    ''' Each toolbar handler only forwards to the method of the same name, so the record logic lives
    ''' in Nuevo, Grabar, Cancelar, Eliminar, Buscar and the navigation methods.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub

End Class
