' Sets up a Windows Forms receipt-entry screen with grids for payment methods, invoices and
' cheques: its look, its saved layout, its reset to a blank receipt and the default currency with
' its exchange rates. On Load it styles the controls panel by panel, sets the captions, restores
' the window state and gradient colours from ElriVo.xml, and resolves the main currency's code and
' decimal count. Closing writes the same three keys back to that file. Browse mode and edit mode
' are switched by two mirror-image button routines. The default-currency lookup must run before
' the rate lookup, because the rate lookup reads the currency code from TextBox6.Tag and the date
' from TextBox9; both report missing data through the popup.
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports System.Math
Imports System
Imports sistema.accesodatos
Imports System.IO


Partial Public Class CobroAutomaticoCliente
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shows a self-hiding popup. Used below to report a missing default currency or missing
    ''' exchange rates, since those routines swallow their exceptions and have no other way to
    ''' signal.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        '....Indica al WinPopup si el mensaje desaparecerá automáticamente.
        WinPopup1.WinPopupAutoHide = True
        '....Indica al WinPopup si el mensaje se desplegará automáticamente.
        With Me.WinPopup1
            .WinPopupGosthSpeed = 25
            .WinPopupAutoShow = True
            .WinPopupGosth = True
        End With
    End Sub
#Region "Pintar Formularios"
    ''' <summary>
    ''' Shared handler for both colour pickers. Color.Name gives a known-colour name such as "Red",
    ''' or an ARGB hex string for a custom colour, and that string is what gets stored.
    ''' </summary>
    Private Sub ColorChanged( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs) _
                Handles TopLeftColor.ColorChanged, _
                BottomRightColor.ColorChanged
        ' Fuerza el repintado del formulario
        Refresh()
        ' Carga los valores de color actuales a las
        ' propiedades Color1 y Color2
        Color1 = TopLeftColor.Color.Name.ToString()
        ' These names are what the Closing handler writes back to ElriVo.xml, and Configuraciones
        ' reads them with ColorGuardado.
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub 'ColorChanged
    ''' <summary>
    ''' Replaces the default solid BackColor fill with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the client area. MyBase is not called, so nothing else paints the
    ''' background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground( _
               ByVal e As PaintEventArgs)
        ' Calcula los colores del gradiente
        Dim myBrush As System.Drawing.Brush = Nothing
        Try
            ' LinearGradientBrush throws ArgumentException for a rectangle of zero width or
            ' height, for example when the form is minimized. The empty Catch then leaves the
            ' background unpainted for that pass.
            myBrush = New _
                   System.Drawing.Drawing2D.LinearGradientBrush( _
                      Me.ClientRectangle, _
                      Me.TopLeftColor.Color, _
                      Me.BottomRightColor.Color, _
                      System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' Pinta el fondo
            e.Graphics.FillRectangle(myBrush, _
                   Me.ClientRectangle)
        Catch
            ' No hay asignado ningún brush.
        Finally
            ' Es necesario colocar el método Dispose
            ' para limpiar el Brush.
            If (Not myBrush Is Nothing) Then
                ' The Finally block releases the GDI+ brush on every path, including when
                ' FillRectangle throws after the brush was created.
                myBrush.Dispose()
            End If
        End Try
    End Sub 'OnPaintBackground
#End Region
    ''' <summary>
    ''' Reads ElriVo.xml next to the executing assembly and applies the window state and both
    ''' gradient colours. Every "add" element under configuration/Usuario must have key and value
    ''' attributes, otherwise reading .Value throws. A missing Usuario element also throws.
    ''' </summary>
    Public Sub Configuraciones()
        Dim EnsambladoActual As Reflection.Assembly
        EnsambladoActual = Reflection.Assembly.GetExecutingAssembly()
        Dim RutaEnsambla As String
        RutaEnsambla = EnsambladoActual.Location
        ' The file is looked for in the folder of the assembly containing this code, not the
        ' current directory. Load throws if it is absent.
        Dim RutaConfigura As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(RutaEnsambla) & "\ElriVo.xml")
        Dim archivodeconfiguracion As New Xml.XmlDocument
        ' With no resolver, any DTD or external entity referenced by the file is not fetched while
        ' loading.
        archivodeconfiguracion.XmlResolver = Nothing
        archivodeconfiguracion.Load(RutaConfigura.FullName)
        Dim elemento As Xml.XmlNode
        ' Iterates every child node of Usuario. Comment and other non-"add" nodes are skipped by
        ' the Name check below.
        For Each elemento In archivodeconfiguracion.Item("configuration").Item("Usuario")
            If elemento.Name = "add" Then
                If elemento.Attributes.GetNamedItem("key").Value = "CobranzasAuto" Then
                    ' Only "1" maximizes; any other value, including the "0" written on a
                    ' minimized close, opens the form Normal.
                    If elemento.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized

                    Else
                        Me.WindowState = FormWindowState.Normal

                    End If
                End If

                ' The three keys are tested independently, so each matching element is applied,
                ' and the last duplicate key wins.
                If elemento.Attributes.GetNamedItem("key").Value = "CobranzasAutoColor1" Then
                    Me.TopLeftColor.Color = ColorGuardado(elemento.Attributes.GetNamedItem("value").Value.ToString())
                End If

                If elemento.Attributes.GetNamedItem("key").Value = "CobranzasAutoColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(elemento.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Browse mode: new, delete, search and the four navigation buttons are enabled, save and
    ''' cancel are disabled, and the five secondary edit buttons are hidden. DeshabilitarBotones
    ''' sets exactly the opposite of each of these fourteen properties.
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
        Me.CmdBorrar1.Visible = False
        Me.CmdNuevo1.Visible = False


    End Sub
    ''' <summary>
    ''' Edit mode, the exact inverse of HabilitarBotones: only save and cancel stay enabled in the
    ''' main toolbar, and the five secondary edit buttons appear.
    ''' </summary>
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
        Me.CmdBorrar1.Visible = True
        Me.CmdNuevo1.Visible = True


    End Sub
    ''' <summary>
    ''' Returns the form to a blank receipt. It clears entry fields and their Tags, hides the
    ''' optional payment-detail boxes, shows the payment-method panel instead of the debit panel,
    ''' and rebuilds each grid's table and style.
    ''' </summary>
    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        ' Must precede the Descripcion_Tabla call at the end, which uses this Tag to fill
        ' TextBox2's text.
        Me.TextBox2.Tag = SucCodigo
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        ' TextBox9's date is the one MonedaCotizacionRecibo sends to Moneda_Cotizacion, so a reset
        ' receipt looks up today's rates.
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
        Label59.Text = "Cotización1 "
        Me.TxtMoneda7.Text = ""
        Me.TextBox50.Text = ""
        Me.TextBox51.Text = ""
        Me.TxtMoneda5.Text = ""
        Me.TxtMoneda6.Text = ""
        Me.TxtMoneda8.Text = ""
        Me.TxtMoneda25.Text = ""
        Me.TxtMoneda26.Text = ""
        Me.Label9.Text = SucDescripcion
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
        ' WinForms throws if a second binding is added to the same property, so clearing here lets
        ' later code rebind these two boxes.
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
        Me.TxtMoneda9.Text = ""
        Me.TxtMoneda11.Text = ""
        Me.TextBox21.Text = ""
        Me.TxtMoneda12.Text = ""
        Me.TxtMoneda13.Text = ""
        Me.TextBox21.Visible = False
        Me.TxtMoneda14.Text = ""
        Me.TxtMoneda15.Text = ""
        Me.PanelDebitos.Visible = False
        Me.PanelFP.Visible = True
        SimboloMonedaRecibo = ""
        ' Replaces the cleared text with the looked-up value for the branch code placed in the Tag
        ' above.
        Me.TextBox2.Text = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Me.TextBox2.Tag, EmpCodigo)
        'Limpiar Grilla de Formas de Cobro
        crearTablaFormaCobro()
        MakeStyleFormaCobro()
        'Limpio el datagrid y le apunto al dataset
        myDataSet = New DataSet("detFormaCobro")
        ' A newly created DataSet holds no tables, so this lookup yields Nothing and the grid is
        ' left without a data source, which empties it.
        Me.dgformas.DataSource = myDataSet.tables("detFormaCobro")

        'Limpiar Grilla de Facturas
        MakeTableFacturas()
        MakeStyleFacturas()
        'Limpio el datagrid y le apunto al dataset
        myDataSet2 = New DataSet("detFactura")
        ' Same pattern as the payment-method grid: the empty DataSet gives Nothing, which clears
        ' the invoice grid.
        Me.dgFacturas.DataSource = myDataSet2.tables("detFactura")

        'Limpiar Grilla de Cheques
        MakeTablaCheque()
        MakeStyleCheque()
        myDataSet = New DataSet("detCheque")

        'Limpiar Grilla de Tarjeta
        MakeTablaTarjeta()

        'Limpiar Grilla de N.Credito
        MakeTablaNCredito()

        'Limpiar Grilla de Definido
        MakeTablaDefinido()

        Me.cmdNuevo.Focus()

    End Sub
    ''' <summary>
    ''' Sets fixed Spanish captions and button texts with access keys, gives every currency box the
    ''' same decimal count CANDECIMALESIMPORTE, and attaches tooltips. It runs once from Load, after
    ''' styling.
    ''' </summary>
    Public Sub Texto()
        Me.Label1.Text = "Sucursal"
        Me.Label2.Text = "Cliente"
        Me.Label3.Text = "Comprobante"
        Me.Label4.Text = "Número"
        Me.Label59.Text = "Cotización1 "
        Me.Label66.Text = "Cotización2"
        Me.Label20.Text = "Moneda"
        Me.Label6.Text = "Importe"
        Me.Label8.Text = "Fecha Mov."
        Me.Label5.Text = "Fecha Proceso"
        Me.Label13.Text = "Cobrador"
        Me.Label15.Text = "Saldo"
        Me.Label22.Text = "Total "
        Me.Label50.Text = "Moneda"
        Me.Label51.Text = "F.Cobro"
        Me.Label52.Text = "Importe"
        Me.Label53.Text = "Cotización1"
        Me.Label54.Text = "Cotización2"
        'Botones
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
        Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda3.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda5.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda6.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda7.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda8.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda25.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda26.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Me.TxtMoneda9.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda11.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda12.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda13.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda14.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Tool.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(Me.cmdBuscar, "Busca registros")

    End Sub

    ''' <summary>
    ''' Builds today's date as two-digit day, two-digit month and four-digit year separated by
    ''' slashes. Day 5 of month 3 gives "05/03/" followed by the year.
    ''' </summary>
    Private Function funFecha() As String
        'Obtiene la fecha actual dd/mm/yyyy
        Dim Fechas As String
        Fechas = Format(Now, "dd")
        Fechas = Fechas & "/" & Format(Now, "MM")
        Fechas = Fechas & "/" & Format(Now, "yyyy")
        funFecha = Fechas

    End Function
    ''' <summary>
    ''' Styles only the direct children of elControl; nested containers are not walked. That is why
    ''' Load calls it separately for each panel and for the form. Every visited control also gets
    ''' the ESC-to-close handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim unControl As Control
        Dim myFuncion As New Funcion.Funcion
        ' Each size is the configured base plus a quarter point. A base of 8 gives 8.25 pt, the
        ' usual WinForms default.
        Dim intTamano1 As Single = Stock.TAMANO1 + 0.25 ' Tamaño de fuente para TextBox, DataGrid, RadioButton, TxtDate
        Dim intTamano2 As Single = Stock.TAMANO2 + 0.25 ' Tamaño de fuene para los Label, GroupBox
        Dim intTamano3 As Single = Stock.TAMANO3 + 0.25 ' Tamaño de fuente para los Button
        Dim intTamano4 As Single = Stock.TAMANO4 + 0.25 ' Para los CheckBox


        For Each unControl In elControl.Controls
            AddHandler unControl.KeyPress, AddressOf Salir
            ' Matching is by the exact short type name, so a subclass with a different class name
            ' gets no font or colour here.
            If unControl.GetType().Name = "TextBox" Or unControl.GetType().Name = "RadioButton" Or unControl.GetType().Name = "TxtConta" Or unControl.GetType().Name = "ComboBox" Or unControl.GetType().Name = "TxtMoneda" Or unControl.GetType().Name = "CheckedListBox" Or unControl.GetType().Name = "TxtDate" Or unControl.GetType().Name = "DataGrid" Then  ' controles con letras pequeñas
                unControl.Font = New Font("Microsoft Sans Serif", intTamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each RGB component goes through CType to Byte, which throws OverflowException
                ' for values outside 0 to 255. That aborts styling of the remaining controls.
                unControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(myFuncion.ColorRed(CONCOLOR1), Byte), Integer), CType(CType(myFuncion.ColorGreen(CONCOLOR1), Byte), Integer), CType(CType(myFuncion.ColorBlue(CONCOLOR1), Byte), Integer))

            End If


            If unControl.GetType().Name = "Label" Or unControl.GetType().Name = "GroupBox" Then   ' Controles con letras grandes
                unControl.Font = New Font("Microsoft Sans Serif", intTamano2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(myFuncion.ColorRed(Stock.CONCOLOR2), Byte), Integer), CType(CType(myFuncion.ColorGreen(CONCOLOR2), Byte), Integer), CType(CType(myFuncion.ColorBlue(CONCOLOR2), Byte), Integer))

            End If
            If unControl.GetType().Name = "CheckBox" Then  '   Control especiales
                unControl.Font = New Font("Microsoft Sans Serif", intTamano4, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(myFuncion.ColorRed(Stock.CONCOLOR4), Byte), Integer), CType(CType(myFuncion.ColorGreen(Stock.CONCOLOR4), Byte), Integer), CType(CType(myFuncion.ColorBlue(Stock.CONCOLOR4), Byte), Integer))

            End If

            If unControl.GetType().Name = "Button" Then  ' Botones
                unControl.Font = New Font("Microsoft Sans Serif", intTamano3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(myFuncion.ColorRed(Stock.CONCOLOR3), Byte), Integer), CType(CType(myFuncion.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(myFuncion.ColorBlue(CONCOLOR3), Byte), Integer))

            End If

        Next

    End Sub
    ''' <summary>
    ''' Attached to every styled control's KeyPress. Character code 27 closes the form, which in
    ''' turn raises Closing and saves the layout.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim MyKeyAscii As Short = Asc(e.KeyChar)
        If MyKeyAscii = 27 Then
            ' ESC
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Styling and captions are applied first; Configuraciones then sets the window state and
    ''' colours. Changing TopLeftColor and BottomRightColor triggers repaints of the gradient.
    ''' </summary>
    Private Sub CobroAutomaticoCliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Panel1)
        AsignarEventos(Panel2)
        AsignarEventos(PanelFP)
        AsignarEventos(PanelDebitos)
        AsignarEventos(Me)
        MoverLinea(Me, False)
        MoverLineaDeb(Me, False)
        Me.Texto()
        Configuraciones()

        ' Resolves Stock.MONEDA1 through the MONEDA table into codMonedaPrincipal. DecimalMoneda
        ' then reduces that currency's decimals to either 0 or CANDECIMALESIMPORTE.
        codMonedaPrincipal = Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Stock.MONEDA1, EmpCodigo)
        candecimalMonedaPrincipal = DecimalMoneda(codMonedaPrincipal)

        Me.cmdNuevo.Focus()

    End Sub

    ''' <summary>
    ''' Without a full refresh, only newly exposed areas would repaint, leaving gradient bands
    ''' computed for the old size.
    ''' </summary>
    Private Sub CobroAutomaticoCliente_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it reloads ElriVo.xml, updates the three keys in place and saves
    ''' the whole document, so other entries are kept. A missing file or element throws out of the
    ''' Closing event.
    ''' </summary>
    Private Sub CobroAutomaticoCliente_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim EnsambladoActual As Reflection.Assembly
        EnsambladoActual = Reflection.Assembly.GetExecutingAssembly()
        Dim RutaEnsambla As String
        RutaEnsambla = EnsambladoActual.Location
        Dim RutaConfigura As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(RutaEnsambla) & "\ElriVo.xml")
        Dim archivodeconfiguracion As New Xml.XmlDocument
        archivodeconfiguracion.XmlResolver = Nothing
        archivodeconfiguracion.Load(RutaConfigura.FullName)
        Dim elemento As Xml.XmlNode
        For Each elemento In archivodeconfiguracion.Item("configuration").Item("Usuario")
            If elemento.Name = "add" Then
                If elemento.Attributes.GetNamedItem("key").Value = "CobranzasAuto" Then
                    ' Only Maximized is stored as "1"; Normal and Minimized both store "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        elemento.Attributes.GetNamedItem("value").Value = "1"

                    Else
                        elemento.Attributes.GetNamedItem("value").Value = "0"

                    End If
                End If

                If elemento.Attributes.GetNamedItem("key").Value = "CobranzasAutoColor1" Then
                    ' Color1 and Color2 hold whatever ColorChanged last copied from the pickers.
                    elemento.Attributes.GetNamedItem("value").Value = Me.Color1
                End If

                If elemento.Attributes.GetNamedItem("key").Value = "CobranzasAutoColor2" Then
                    elemento.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        archivodeconfiguracion.Save(RutaConfigura.FullName)
    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim dsmoneda As New DataSet

            ' The bindings below address columns through the path "Table.<column>", so they expect
            ' the returned DataSet to hold a table named Table and bind to its current row.
            dsmoneda = Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            ' Cleared first because binding the same property twice throws. TextBox6 needs two
            ' bindings here, Text for the number and Tag for the code.
            Me.TextBox6.DataBindings.Clear()
            Me.Label12.DataBindings.Clear()

            Me.Label12.DataBindings.Add(New Binding("Text", dsmoneda, "Table.DESMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Text", dsmoneda, "Table.NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Tag", dsmoneda, "Table.CODMONEDA"))
            ' Must come after the bindings so TextBox6.Tag already holds the currency code the
            ' rate lookup needs.
            MonedaCotizacionRecibo()

        Catch

        Finally
            ' Any exception is swallowed by the empty Catch, so an empty TextBox6 is the only sign
            ' here that no default currency was bound.
            If Me.TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the four exchange rates for the currency in TextBox6.Tag on the date in TextBox9,
    ''' keeps them in the Tags of the four rate radio buttons, and starts both rate boxes on the
    ''' purchase rate.
    ''' </summary>
    Private Sub MonedaCotizacionRecibo()
        Try
            Dim dsRec As New DataSet

            dsRec = Moneda_Cotizacion(EmpCodigo, Me.TextBox6.Tag, Me.TextBox9.Text)

            ' Clearing any bindings on TxtMoneda25 and TxtMoneda26 leaves the Text assignments
            ' below as their only source.
            Me.TxtMoneda25.DataBindings.Clear()
            Me.TxtMoneda26.DataBindings.Clear()
            Me.cot1compra.DataBindings.Clear()
            Me.cot1venta.DataBindings.Clear()
            Me.cot2compra.DataBindings.Clear()
            Me.cot2venta.DataBindings.Clear()

            Me.cot1compra.DataBindings.Add(New Binding("Tag", dsRec, "Table.Cotizacion1Compra"))
            Me.cot1venta.DataBindings.Add(New Binding("Tag", dsRec, "Table.Cotizacion1Venta"))
            Me.cot2compra.DataBindings.Add(New Binding("Tag", dsRec, "Table.Cotizacion2Compra"))
            Me.cot2venta.DataBindings.Add(New Binding("Tag", dsRec, "Table.Cotizacion2Venta"))

            ' Checking the purchase option and copying its Tag selects the purchase rate by
            ' default. If the first table has no row, the Tag stays unset.
            cot1compra.Checked = True
            Me.TxtMoneda25.Text = cot1compra.Tag
            Me.TxtMoneda25.TextoSQL(Me.TxtMoneda25.Text)

            cot2compra.Checked = True
            Me.TxtMoneda26.Text = cot2compra.Tag
            Me.TxtMoneda26.TextoSQL(Me.TxtMoneda26.Text)

        Catch

        Finally
            ' Under late binding, an unset Tag (Nothing) compares equal to 0, so a failed lookup
            ' also shows the message. Any one of the four rates being 0 is enough.
            If Me.cot1compra.Tag = 0 Or Me.cot2compra.Tag = 0 Or Me.cot1venta.Tag = 0 Or Me.cot2venta.Tag = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Me.TextBox9.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

#Region "Busqueda de Tablas "
    ''' <summary>
    ''' Returns 0 when the currency stores zero decimals, and CANDECIMALESIMPORTE for any other
    ''' count. A currency with 3 decimals still gets CANDECIMALESIMPORTE.
    ''' </summary>
    Private Function DecimalMoneda(ByVal CODMONEDA As Long) As Long
        Dim myDecimales As Integer = Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CODMONEDA, EmpCodigo)
        Dim candecimalimp As Integer
        If myDecimales = 0 Then
            candecimalimp = 0
        Else
            candecimalimp = CANDECIMALESIMPORTE
        End If
        Return candecimalimp

    End Function


    ''' <summary>
    ''' Opens the modal BuscarCodigo dialog for nombre_tabla after storing the table and column
    ''' names in CodigoBus, DescripcionBus, NumCodigoBus and NombretablaBus. The chosen code comes
    ''' back in campo_clave_tablas, which stays "0" unless the dialog ends with OK.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim resultado As parametros
        Dim despliegue As New BuscarCodigo()
        Dim myFuncion As New Funcion.Funcion()
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla

        campo_clave_tablas = "0"

        despliegue.Text = nombre_tabla

        ' ShowDialog blocks until the dialog closes. The names set above are in place for its
        ' whole run.
        despliegue.ShowDialog()
        If despliegue.DialogResult = Windows.Forms.DialogResult.OK Then
            resultado = despliegue.ResultadoBusqueda()
            campo_clave_tablas = resultado.CodBuscar
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released
        ' explicitly after its result has been read.
        despliegue.Dispose()

    End Sub

#End Region

    ''' <summary>
    ''' The toolbar click handlers forward straight to the routine with the matching name, so
    ''' keyboard or code paths that call those routines behave the same as a click.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()

    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click

    End Sub

End Class
