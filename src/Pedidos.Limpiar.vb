' Part of the Pedidos order form that paints its gradient background, restyles child controls,
' restores and saves per-user window settings, and resets or prepares the form for a new or
' modified order. Configuraciones reads the window state and the two gradient colours from
' ElriVo.xml beside the executing assembly, and Pedidos_Closing writes the same three keys back to
' that file. ColorChanged repaints the form and keeps Color1 and Color2 current for that save. On
' load, Texto sets captions, decimal places and the Escape handler, and then Nuevo calls limpiar
' and limpiarDetalle before filling branch, user, date and currency defaults. Modificar puts a
' loaded order into edit mode only when it has not been invoiced or taken into an Acopio.
Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' LinearGradientBrush throws when the rectangle has zero width or height, as the client area
    ''' can when the window is minimised. Any exception from creating the brush or painting is
    ''' caught and discarded, so the background is left unpainted. Finally disposes the brush
    ''' whenever one was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bkBrush As Brush
        Try

            ' Create a brush
            bkBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' Use Graphics.FillRectangle to paint on it
            e.Graphics.FillRectangle(bkBrush, Me.ClientRectangle)
        Catch
        Finally
            If bkBrush IsNot Nothing Then bkBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs for either colour picker. Refresh repaints at once through OnPaintBackground, which
    ''' reads the pickers directly, so this repaint does not depend on Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' The colour names are stored because Pedidos_Closing writes them to the settings file and
        ' Configuraciones reads them back with ColorGuardado.
        Me.Color1 = TopLeftColor.Color.Name.ToString()
        Me.Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Sets font and text colour on the direct children of elControl only; controls inside a
    ''' GroupBox or Panel are not visited unless the method is called again for that container.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim controlActual As Control
        Dim func As Funcion.Funcion = New Funcion.Funcion
        Dim tam1, tam2, tam3, tam4 As Single
        ' Each size is the configured point size plus a quarter point, so a TAMANO1 of 8 gives
        ' 8.25 pt.
        tam1 = CDbl(Principal.TAMANO1) + 0.25
        tam2 = CDbl(Principal.TAMANO2) + 0.25
        tam3 = CDbl(Principal.TAMANO3) + 0.25
        tam4 = CDbl(Principal.TAMANO4) + 0.25
        For Each controlActual In elControl.Controls


            ' Matches the exact runtime type name, so a subclass with a different class name is
            ' left unchanged. Each colour channel is converted to Byte, and a channel outside 0 to
            ' 255 raises OverflowException.
            If controlActual.GetType().Name = "TextBox" Or controlActual.GetType().Name = "RadioButton" Or controlActual.GetType().Name = "TxtConta" Or controlActual.GetType().Name = "ComboBox" Or controlActual.GetType().Name = "TxtMoneda" Or controlActual.GetType().Name = "GroupBox" Then
                controlActual.Font = New Drawing.Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                controlActual.ForeColor = System.Drawing.Color.FromArgb(CType(func.ColorRed(Principal.CONCOLOR1), Byte), CType(func.ColorGreen(Principal.CONCOLOR1), Byte), CType(func.ColorBlue(Principal.CONCOLOR1), Byte))

            End If
            ' Labels and panels use the second size and the CONCOLOR2 colour.
            If controlActual.GetType().Name = "Label" Or controlActual.GetType().Name = "Panel" Then
                controlActual.Font = New Drawing.Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                controlActual.ForeColor = System.Drawing.Color.FromArgb(CType(func.ColorRed(Principal.CONCOLOR2), Byte), CType(func.ColorGreen(Principal.CONCOLOR2), Byte), CType(func.ColorBlue(Principal.CONCOLOR2), Byte))

            End If
            ' Check boxes share the first size with text boxes but take the CONCOLOR4 colour.
            If controlActual.GetType().Name = "CheckBox" Or controlActual.GetType().Name = "FlatCheckBox" Then
                controlActual.Font = New Drawing.Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                controlActual.ForeColor = System.Drawing.Color.FromArgb(CType(func.ColorRed(Principal.CONCOLOR4), Byte), CType(func.ColorGreen(Principal.CONCOLOR4), Byte), CType(func.ColorBlue(Principal.CONCOLOR4), Byte))

            End If
            ' Buttons get the third size and the CONCOLOR3 colour.
            If controlActual.GetType().Name = "Button" Then
                controlActual.Font = New Drawing.Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                controlActual.ForeColor = System.Drawing.Color.FromArgb(CType(func.ColorRed(Principal.CONCOLOR3), Byte), CType(func.ColorGreen(Principal.CONCOLOR3), Byte), CType(func.ColorBlue(Principal.CONCOLOR3), Byte))

            End If
        Next
    End Sub


    ''' <summary>
    ''' Restores the window state and the gradient colours from ElriVo.xml in the folder of the
    ''' executing assembly.
    ''' </summary>
    Public Sub Configuraciones()
        Dim ass As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim strLoc As String = ass.Location
        Dim strApp As String = strLoc
        strApp = System.IO.Path.GetDirectoryName(strLoc)
        Dim fi As New System.IO.FileInfo(strApp + "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        ' With no resolver, the XmlDocument does not fetch external DTDs or entities while
        ' loading.
        doc.XmlResolver = Nothing
        doc.Load(fi.FullName)
        ' Walks the children of configuration/Usuario. If either element is missing, the indexer
        ' returns Nothing and the loop throws. An add element without a key attribute throws as
        ' well.
        For Each nd As System.Xml.XmlNode In doc("configuration")("Usuario")
            If nd.Name = "add" Then
                If nd.Attributes.GetNamedItem("key").Value = "Pedidos" Then
                    ' Only the value "1" maximises the window. Any other value, including an empty
                    ' one, gives the Normal state.
                    If nd.Attributes.GetNamedItem("value").Value = "1" Then Me.WindowState = FormWindowState.Maximized Else Me.WindowState = FormWindowState.Normal

                End If
                If nd.Attributes.GetNamedItem("key").Value = "PedidosColor1" Then

                    ' ColorGuardado does not throw on text that is neither a colour name nor hex. It
                    ' returns a colour whose ARGB value is zero.
                    Me.TopLeftColor.Color = ColorGuardado(nd.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If nd.Attributes.GetNamedItem("key").Value = "PedidosColor2" Then

                    ' If a key appears more than once, the last entry in the file wins.
                    Me.BottomRightColor.Color = ColorGuardado(nd.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. Only add entries already present in the file are updated, and a
    ''' missing key is not added before the whole document is saved.
    ''' </summary>
    Private Sub Pedidos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ass As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim strLoc As String = ass.Location
        Dim strApp As String = strLoc
        strApp = System.IO.Path.GetDirectoryName(strLoc)
        Dim fi As New System.IO.FileInfo(strApp + "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(fi.FullName)
        For Each nd As System.Xml.XmlNode In doc("configuration")("Usuario")
            If nd.Name = "add" Then
                If nd.Attributes.GetNamedItem("key").Value = "Pedidos" Then
                    ' Stores "1" for Maximized and "0" otherwise, which matches the "1" test in
                    ' Configuraciones.
                    If Me.WindowState = FormWindowState.Maximized Then nd.Attributes.GetNamedItem("value").Value = "1" Else nd.Attributes.GetNamedItem("value").Value = "0"

                End If
                If nd.Attributes.GetNamedItem("key").Value = "PedidosColor1" Then


                    ' Writes the colour name last recorded by ColorChanged.
                    nd.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If nd.Attributes.GetNamedItem("key").Value = "PedidosColor2" Then

                    nd.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        ' Saves over the file it was loaded from, which rewrites every setting in it, not just
        ' this form's keys.
        doc.Save(fi.FullName)

    End Sub

    ''' <summary>
    ''' Texto must run before Nuevo, because it sets the decimal places of the amount boxes and
    ''' attaches the Escape handler before the form is reset for a new order.
    ''' </summary>
    Private Sub Pedidos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Texto()
        OrdenPrioridad()
        Call Nuevo()

    End Sub

    ''' <summary>
    ''' Handles Escape (ASCII 27). While Grabar is enabled an edit is in progress, so Escape cancels
    ''' it; otherwise Escape closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim ascii As Short = Asc(e.KeyChar)
        If ascii = 27 Then
            If Me.cmdGrabar.Enabled Then Call Cancelar() Else Me.Close()


        End If
    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The string "0" means there is no message to show, and the popup is left untouched.
        If mensaje_desplegar <> "0" Then


            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If

    End Sub
    ''' <summary>
    ''' Resets the header fields, totals and detail grid to empty. TextBox11 starts at "1",
    ''' TxtMoneda19 to TxtMoneda21 start at "0", and the payment option returns to Contado.
    ''' </summary>
    Public Sub limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = "1"
        TextBox12.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        Label39.Text = ""
        TextBox24.Text = ""
        Label43.Text = ""
        Label50.Text = ""
        ' The table styles and data source are removed from the grid before the detail rows are
        ' cleared.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing

        dtDetalle.Rows.Clear()

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = "0"
        TxtMoneda20.Text = "0"
        TxtMoneda21.Text = "0"
        TxtMoneda26.Text = ""
        TxtMoneda31.Text = ""
        TxtMoneda35.Text = ""
        TextBox35.Text = ""
        TextBox36.Text = ""
        TextBox5.Text = ""
        TextBox5.Tag = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        ' Width and caption restore the invoicing status label to its state for an order that has
        ' not been invoiced.
        Label7.Width = 216
        Label7.Text = "NO FACTURADO"
        cmdGrabar.Text = ""

        RadioButton1.Checked = True
        modalidad = 0

        TextBox6.ReadOnly = False

        'PermitirModificarPrecios
        Principal.ModuloCodigo = "MODIFICAR LISTA DE PRECIO EN PEDIDO"
        ' Without the permission TextBox5 becomes read-only; with it, TextBox5 becomes editable
        ' again after an earlier denial.
        If Not Principal.funcion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", Ventas.cmdAnterior, Ventas.cmdPrimero, Ventas.cmdSiguiente, Ventas.cmdUltimo, Ventas.cmdEliminar, Ventas.cmdBuscar, Ventas.cmdNuevo, Ventas.cmdModificar, Principal.EmpCodigo) Then
            TextBox5.ReadOnly = True
        Else
            TextBox5.ReadOnly = False

        End If

        TextBox2.ReadOnly = False

    End Sub


    ''' <summary>
    ''' Runs once per form load. It creates empty CODIGO, DESCRIPCION and IVA tables and sets
    ''' captions, decimal places, visibility and fonts.
    ''' </summary>
    Private Sub Texto()


        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtIva = New DataTable("IVA")

        Label1.Text = "Cliente"
        Label2.Text = "Tipo de Comprobante"
        Label3.Text = "Número"
        Label4.Text = "Fecha"
        Label5.Text = "Moneda"
        Label6.Text = "Cotizacion"
        Label8.Text = "Producto"
        Label10.Text = "Cantidad"
        Label11.Text = "Precio"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        Label14.Text = "SubTotal"
        Label15.Text = "Total"
        Label16.Text = "Descuento"
        Label17.Text = "Iva"
        Label18.Text = "Total Factura"
        Label28.Text = "Vendedor"
        Label30.Text = "%Desc."
        Label32.Text = "Sucursal"
        Label34.Text = "Dirección de envío"
        Label38.Text = "%Com."

        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"

        ' The value is written to the shared Principal field, so any other form that reads
        ' CANDECIMALESCANTIDAD afterwards also gets 2. TxtMoneda3 alone is set to 3 decimals.
        Principal.CANDECIMALESCANTIDAD = 2
        Me.TxtMoneda3.TxtMonedaDecimales = 3

        Me.TxtMoneda19.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda20.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda21.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda26.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda29.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD

        ' These fields stay hidden but still hold values, and LimpiarDatabinds and
        ' LimpiarDatabindsMoneda also unbind them.
        TextBox1.Visible = False
        TextBox11.Visible = False
        TextBox12.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TextBox19.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda28.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda24.Visible = False
        TxtMonedaTemp.Visible = False
        TxtMonedaTemp2.Visible = False
        TxtMonedaTemp3.Visible = False

        TxtMoneda31.Visible = False
        TxtMoneda35.Visible = False
        TextBox35.Visible = False
        TextBox36.Visible = False
        Label50.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Label50.ForeColor = Color.IndianRed
        Label50.TextAlign = ContentAlignment.MiddleCenter
        Label7.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Label7.ForeColor = Color.IndianRed
        Label7.TextAlign = ContentAlignment.MiddleLeft
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed

        Label14.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Label15.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Label16.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Label17.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Label18.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Label33.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

        TxtMoneda7.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TxtMoneda8.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TxtMoneda9.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TxtMoneda10.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TxtMoneda11.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TxtMoneda26.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

        ' Texto is called once, from Pedidos_Load. Calling it again would attach Salir a second time, and
        ' Escape would then run twice.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Removes the data bindings from the amount boxes. WinForms throws ArgumentException when a
    ''' second binding targets the same property, so they must be cleared before the boxes are bound
    ''' to another record.
    ''' </summary>
    Public Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda20.DataBindings.Clear()
        TxtMoneda21.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()
        TextBox19.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Does the same for the header text boxes, labels, date and GroupBox4.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        TxtMoneda28.DataBindings.Clear()
        TextBox21.DataBindings.Clear()
        TextBox24.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label39.DataBindings.Clear()
        Label43.DataBindings.Clear()
        Label50.DataBindings.Clear()
        Label7.DataBindings.Clear()
        GroupBox4.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Puts the form in new-order mode. limpiar and limpiarDetalle run first, so the branch, user,
    ''' date and currency defaults set afterwards are not wiped.
    ''' </summary>
    Private Sub Nuevo()

        limpiar()
        limpiarDetalle()


        ' The number is shown in TextBox17, and the branch code is kept in its Tag.
        TextBox17.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        TextBox17.Tag = Principal.SucCodigo
        Label31.Text = Principal.SucDescripcion

        Label50.Text = Principal.funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Principal.UsuCodigo, Principal.EmpCodigo)
        ' A MODIFICAPRECIO of 0 locks TxtMoneda4; any other value unlocks it.
        If Principal.MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True

        Else
            TxtMoneda4.ReadOnly = False

        End If

        ' Uses the current culture's short date format for today.
        Fecha1.Text = Now.ToShortDateString()

        MonedaPredeterminada()

        txtFocus.Text = "agregarNuevoDetalle()"

        TextBox11.Text = 1
        DeshabilitarBotones()
        ' The ampersand makes G the access key (Alt+G). Modificar sets a different caption for
        ' edit mode.
        Me.cmdGrabar.Text = "&Grabar"


        TextBox3.Focus()

    End Sub

    ''' <summary>
    ''' Val of an empty TextBox1, as limpiar leaves it, is 0, so nothing happens until an order is
    ''' loaded. Val reads only the leading digits, so "12abc" gives 12.
    ''' </summary>
    Private Sub Modificar()
        If Val(TextBox1.Text) = 0 Then Exit Sub

        ' A matching VENTAS row for this company means the order was invoiced, and editing stops
        ' with a popup message.
        If Principal.funcion.Validar_Tabla("CODVENTA", "VENTAS", "CODPEDIDO", Val(TextBox1.Text), Principal.EmpCodigo) > 0 Then

            Mensaje("Este pedido ya fue facturado, no se puede modificar...")
            Exit Sub


        End If

        ' This check ignores the company and blocks editing if any ACOPIODETALLE row refers to the
        ' order number.
        If Principal.funcion.Validar_Tabla_Sin_Empresa("CODACOPIO", "ACOPIODETALLE", "CODPEDIDO", Val(TextBox1.Text)) > 0 Then

            Mensaje("Este pedido ya ingresó a un Acopio, no se puede modificar...")
            Exit Sub


        End If

        ' Parsed as (result = No) = True, so answering No leaves the form unchanged.
        If MsgBox("¿Desea modificar este pedido?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pedidos") = MsgBoxResult.No = True Then Exit Sub

        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&GrabarMod."


        ' TextBox3 stays read-only during the edit, so it cannot be changed, and focus moves to
        ' TextBox17.
        TextBox3.ReadOnly = True
        TextBox17.Focus()


    End Sub

End Class
