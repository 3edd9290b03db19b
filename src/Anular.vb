Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports SentVentas
''' <summary>
''' Form that voids a sale voucher. The user picks a voucher type in TextBox3 and a sale number in
''' TextBox4. Validating TextBox4 resolves the sale key and loads its branch, client, total, detail
''' and collection tables. AnularComprobante runs guard checks and then calls objVentas.anular. The
''' form also restores and saves its window state and gradient colors in an XML file next to the
''' executable.
''' </summary>
Public Class Anular

    ''' <summary>
    ''' Sale service used for the cash-close check, the void itself, and loading the detail and
    ''' collection tables.
    ''' </summary>
    Private objVentas As New SentVentas.Ventas
    ''' <summary>
    ''' Branch of the loaded sale. It is set in TextBox4_Validated, reset to 0 by Limpiar, and
    ''' passed to anular.
    ''' </summary>
    Private codSucursal As Long
    ''' <summary>
    ''' Holds the sale's detail rows after CargarDetalle replaces this empty table. Limpiar does not
    ''' reset it, so it keeps the last loaded sale's rows until another number is validated.
    ''' </summary>
    Private dtDetalle As New DataTable("DETALLE")
    Private dtCobranza As New DataTable("COBRANZA")
    ''' <summary>
    ''' Color names are captured only when a picker's color changes, and Anular_Closing writes them
    ''' to the config file.
    ''' </summary>
    Private color1 As String
    Private color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Repaints so the new gradient shows, then records both colors by Color.Name, which gives a
    ''' known color's name or its ARGB value in hex.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Me.color1 = Me.TopLeftColor.Color.Name.ToString
        Me.color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub


    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor over the whole client area. Any exception while building or filling is
    ''' swallowed, leaving the background unpainted. The Finally block disposes the brush whenever
    ''' one was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim brushBackground As System.Drawing.Brush

        Try
            brushBackground = New System.Drawing.Drawing2D.LinearGradientBrush( _
            Me.ClientRectangle, Me.TopLeftColor.Color, _
            Me.BottomRightColor.Color, _
             System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)


            e.Graphics.FillRectangle(brushBackground, Me.ClientRectangle)


        Catch

        Finally

            If (Not brushBackground Is Nothing) Then

                brushBackground.Dispose()

            End If

        End Try

    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so it must be redrawn after every resize.
    ''' </summary>
    Private Sub Anular_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Order matters here: events are wired first, then fields are cleared and saved settings
    ''' applied, focus goes to the voucher type box, and Escape is hooked to close the form.
    ''' </summary>
    Private Sub Anular_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        TextBox3.Focus()
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' A Tag of 0 in TextBox3, TextBox4 and TextBox1 means no record is selected. Clearing
    ''' TextBox4.Text also raises TextBox4_TextChanged, which zeroes its Tag again.
    ''' </summary>
    Private Sub Limpiar()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        codSucursal = 0
    End Sub

    ''' <summary>
    ''' Reads the settings file beside the executable and scans the add entries under
    ''' configuration/Usuario for keys built from the form's Name. The bare name holds the window
    ''' state ("1" means maximized, anything else normal), and Name plus "Color1"/"Color2" hold the
    ''' gradient colors. There is no error handling here, so a missing file or element throws out of
    ''' Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim mytransAssembly As Assembly
        Dim fi As FileInfo
        Dim directorio As String
        mytransAssembly = System.Reflection.Assembly.GetExecutingAssembly
        'Toma el directorio donde se encuentra el programa
        directorio = mytransAssembly.Location
        fi = New FileInfo(Path.GetDirectoryName(directorio) & "\ElriVo.xml")


        Dim xmlDoc As New XmlDocument()
        ' With no resolver, external DTDs and entities referenced by the file are not fetched.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(fi.FullName)
        Dim xmlNode2 As XmlNode
        Dim forma As String


        ' The indexers return the first child element with each name. Iterating it visits every
        ' child node, so comments and other nodes are skipped by the "add" check below.
        For Each xmlNode2 In xmlDoc("configuration")("Usuario")
            If xmlNode2.Name = "add" Then

                If xmlNode2.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    forma = xmlNode2.Attributes.GetNamedItem("value").Value
                    If forma = "1" Then

                        Me.WindowState = FormWindowState.Maximized
                    Else

                        Me.WindowState = FormWindowState.Normal


                    End If
                End If
                If xmlNode2.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(xmlNode2.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If xmlNode2.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(xmlNode2.Attributes.GetNamedItem("value").Value.ToString())
                End If


            End If

        Next

    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it walks the same entries, writes "1" or "0" for the window state
    ''' and the stored color names, then saves the whole document back. It only updates existing
    ''' entries and never adds missing ones.
    ''' </summary>
    Private Sub Anular_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        Dim mytransAssembly As Assembly
        Dim fi As FileInfo
        Dim directorio As String
        mytransAssembly = System.Reflection.Assembly.GetExecutingAssembly
        'Toma el directorio donde se encuentra el programa
        directorio = mytransAssembly.Location
        fi = New FileInfo(Path.GetDirectoryName(directorio) & "\ElriVo.xml")


        Dim xmlDoc As New XmlDocument()
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(fi.FullName)
        Dim xmlNode2 As XmlNode


        For Each xmlNode2 In xmlDoc("configuration")("Usuario")
            If xmlNode2.Name = "add" Then

                If xmlNode2.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlNode2.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlNode2.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmlNode2.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then

                    xmlNode2.Attributes.GetNamedItem("value").Value = Me.color1
                End If
                If xmlNode2.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then

                    xmlNode2.Attributes.GetNamedItem("value").Value = Me.color2
                End If
            End If

        Next
        xmlDoc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Character code 27 is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Dim Keyascii As Short = CType(Asc(e.KeyChar), Short)
        If Keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click

        AnularComprobante()
    End Sub

    ''' <summary>
    ''' Guards run in order and each failure shows a message and stops. Both boxes must be filled,
    ''' and ESTADO 1 means the sale is already voided. The If/ElseIf chain reports only the first
    ''' table that references the sale. For example, a sale present in both FACTURAAFECTADA and
    ''' CONVENTAS shows only the applied-collections message.
    ''' </summary>
    Private Sub AnularComprobante()

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", Nothing)
            TextBox3.Focus()
            Return
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", Nothing)
            TextBox4.Focus()
            Return
        End If
        If funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo) = 1 Then
            Mensaje("Esta factura ya fue anulada", Nothing)
            TextBox3.Focus()
            Return
        End If
        If funcion.Maximo("CODVENTA", "FACTURAAFECTADARRHH WHERE CODVENTA = " & Val(TextBox4.Tag) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados en RRHH", Nothing)

        ElseIf funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox4.Tag) & " ") > 0 Then
            Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados", Nothing)

        ElseIf funcion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox4.Tag) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el libro de ventas", Nothing)

        ElseIf funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox4.Tag) & " ") > 0 Then
            Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente", Nothing)

        Else
            'esto sirve, no tocar mientras tanto

            Dim FechaM As Object
            Dim codingreso As Long
            Dim Cod As Long
            Dim ultimacaja, fecha As String
            ' This applies only when the sale was collected through a cash receipt. The receipt
            ' date (style 103, dd/mm/yyyy) must pass ControlFechaCierre, and its cash box must not
            ' be closed for that date. Otherwise codingreso stays 0, and that value is still
            ' passed to anular.
            If funcion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox4.Tag) & " ") > 0 Then
                Cod = Val(TextBox4.Tag)
                codingreso = funcion.Maximo("CODINGRESO", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox4.Tag) & " ")
                FechaM = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECINGRESO,103),'')", "CAJAINGRESOS", "CODINGRESO", Val(codingreso), EmpCodigo)
                If Not ControlFechaCierre(FechaM) Then
                    Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", Nothing)
                    Return
                End If
                ultimacaja = funcion.Descripcion_Tabla("NUMCAJA", "CAJAINGRESOS", "CODINGRESO", Val(codingreso), EmpCodigo)
                fecha = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECINGRESO,103),'')", "CAJAINGRESOS", "CODINGRESO", Val(codingreso), EmpCodigo)
                If objVentas.ExisteCierre(ultimacaja, EmpCodigo, fecha, UsuNivel) Then
                    Mensaje("Este Nro de Comprobante no puede ser eliminado por que su Caja ya fue cerrada!", Nothing)
                    Exit Sub
                End If
            End If
            '-------- TERMIN 

            If funcion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox4.Tag) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas", Nothing)
            Else
                ' The void proceeds only on a Yes answer. The dialog is disposed whatever the
                ' answer.
                Dim Msga As New frmMensaje
                Msga.lblMensaje.Text = "Desea anular el Comprobante"
                Msga.ShowDialog()
                If Msga.DialogResult = DialogResult.Yes Then
                    ' Currency, both quotations and the sale date are read fresh from VENTAS at
                    ' this moment. The detail and collection tables come from the last TextBox4
                    ' validation. On success the form is cleared for the next voucher.
                    If objVentas.anular(TextBox4.Tag, codSucursal, dtDetalle, dtCobranza, TextBox3.Tag, EmpCodigo, TextBox4.Text, funcion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, " & "ISNULL(COTIZACION1, 0", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, " & "ISNULL(COTIZACION2, 0", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, " & "CONVERT(VARCHAR(10),FECHAVENTA,103", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo), Label4.Text, TxtMoneda4.TxtMonedaBase, UsuCodigo, codingreso) Then
                        Mensaje("Comprobante anulado correctamente", Nothing)
                        Limpiar()
                    Else
                        Mensaje("El registro no se ha anulado", Nothing)
                    End If
                End If
                Msga.Dispose()
            End If
        End If
        TextBox3.Focus()
    End Sub
    ''' <summary>
    ''' Called from TextBox4_Validated; the table it loads is handed to anular.
    ''' </summary>
    Public Sub CargarDetalle()
        dtDetalle = objVentas.dtDetalle(Val(TextBox4.Tag))
    End Sub
    Public Sub CargaFacturaCobrar()
        dtCobranza = objVentas.dtFacturaCobrar(Val(TextBox4.Tag))
    End Sub

    ''' <summary>
    ''' Enter moves to the number box. '*' opens a search over TIPOCOMPROBANTE, and a key other than
    ''' "0" means a row was chosen, so its key, number and description are stored. Handled keeps the
    ''' '*' out of the text.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim Keyascii As Short = CType(Asc(e.KeyChar), Short)

        If Keyascii = 13 Then
            TextBox4.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", _
                            "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter jumps to the void button. '*' searches only this voucher type's non-voided sales
    ''' (ESTADO = 0) in the current NumCaja, joined to branch and voucher type for display.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim Keyascii As Short = CType(Asc(e.KeyChar), Short)

        If Keyascii = 13 Then
            Me.cmdAnular.Focus()

        End If
        If Keyascii = 42 Then
            Buscar_Tabla("VENTAS V " & _
                            "INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " & _
                            "INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE", "CONVERT(VARCHAR(10),V.FECHAVENTA,103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Comprobante Venta", _
                            "V.ESTADO = 0 AND V.CODCOMPROBANTE = " & TextBox3.Tag & " AND V.NUMCAJA = " & NumCaja & " AND V.CODEMPRESA = ", _
                            "", "", "S.DESSUCURSAL", "SUCURSAL", "TC.DESCOMPROBANTE", "TIPO COMPROBANTE", _
                            "ISNULL(V.TIMBRADO, 0)", "TIMBRADO", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                ' Text is set before Tag on purpose. Setting Text fires TextChanged, which zeroes
                ' Tag, so the chosen key must be assigned afterwards.
                TextBox4.Text = Campo_numero_tablas

                TextBox4.Tag = Val(Campo_clave_tablas)
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down both move to the other box; the form has only these two input fields to cycle
    ''' between.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Shared validation checks the typed voucher type against TIPOCOMPROBANTE and fills Label20.
    ''' Its returned text is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' A Tag of 0 means the number was typed rather than picked, so the key is looked up by voucher
    ''' type and NUMVENTA. Branch, client and total then come from that key. The total is exempt
    ''' plus taxed plus VAT minus discount, so 100 + 1000 + 100 - 50 gives 1150. An empty box clears
    ''' the form instead.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim lbl As New Label
        If (TextBox4.Text <> "") Then
            If TextBox4.Tag = 0 Then
                TextBox4.Tag = funcion.Validar_Tabla("CODVENTA", "VENTAS", "CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMVENTA", TextBox4.Text, EmpCodigo)

            End If
            codSucursal = funcion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Tag = funcion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            Label4.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            TxtMoneda4.Text = funcion.Descripcion_Tabla("''), (TOTALEXENTA + TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TextBox2.Text = funcion.Descripcion_Tabla("TIMBRADO", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            CargarDetalle()
            CargaFacturaCobrar()

        Else
            Limpiar()

        End If
    End Sub

    ''' <summary>
    ''' Any edit discards the selected key, so validation must resolve the sale again from the typed
    ''' number.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        TextBox4.Tag = 0
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
