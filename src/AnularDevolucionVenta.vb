Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Xml
Imports LaMarvin.Windows.Forms
Public Class AnularDevolucionVenta
    ''' <summary>
    ''' Service object that loads the detail rows of the selected return in CargarDetalle and
    ''' performs the annulment in Anular.
    ''' </summary>
    Private sentDevolucion As New SentDevolucion.Devolucion
    Private SentCobranzas As New SentCobranzas.Cobranzas
    ''' <summary>
    ''' Branch code of the selected return. TextBox4_Validated reads it from DEVOLUCION and Limpiar
    ''' resets it to 0. It is passed to the annulment call.
    ''' </summary>
    Dim codSucursal As Long
    ''' <summary>
    ''' Detail rows of the selected return. CargarDetalle replaces this table each time a return
    ''' number is validated, and Anular hands it to the service.
    ''' </summary>
    Dim dtDetalle As New DataTable("DETALLE")
    ''' <summary>
    ''' Names of the two gradient colors. Only ColorChanged sets them, and the Closing handler
    ''' writes them to the XML configuration.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    Dim dr As SqlClient.SqlDataReader

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Refreshes so the gradient is redrawn with the new color, then keeps both color names for
    ''' saving when the form closes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. The brush is disposed in Finally even if filling fails.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bgBrush As Brush
        Try
            bgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bgBrush, ClientRectangle)
        Catch
        Finally
            If Not (bgBrush Is Nothing) Then
                bgBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized from ClientRectangle, so a full repaint is needed for it to span the
    ''' new client size.
    ''' </summary>
    Private Sub AnularDevolucionVenta_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Order: events are wired, the fields are cleared, window state and colors are restored from
    ''' the XML file, and focus goes to the document-type box. Escape is then handled through Salir.
    ''' </summary>
    Private Sub AnularDevolucionVenta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        TextBox3.Focus()
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Resets the form to its empty state. Each Tag holds the database code behind the number shown
    ''' in its box, so it is reset to 0 together with the text.
    ''' </summary>
    Private Sub Limpiar()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        TextBox4.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TextBox2.Tag = 0
        TextBox2.Text = ""
        codSucursal = 0
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly and scans the entries under
    ''' configuration/Usuario. A key equal to the form name sets the window state: "1" means
    ''' maximized and any other value means normal. The keys Name &amp; "Color1" and Name &amp;
    ''' "Color2" give the gradient colors through ColorGuardado. For example, the key
    ''' "AnularDevolucionVentaColor1" sets TopLeftColor.
    ''' </summary>
    Private Sub Configuraciones()
        Dim xmlDocu As XmlDocument
        Dim rootnode As XmlNode
        Dim configFile As FileInfo
        Dim Ensamblado As Reflection.Assembly
        Dim Directorio As String
        Ensamblado = System.Reflection.Assembly.GetExecutingAssembly
        Directorio = Ensamblado.Location
        Directorio = System.IO.Path.GetDirectoryName(Directorio)
        configFile = New FileInfo(Directorio + "\ElriVo.xml")
        xmlDocu = New XmlDocument
        xmlDocu.Load(configFile.FullName)
        'Logica para inicializar un usuario--------------------------------------------------
        For Each rootnode In xmlDocu.Item("configuration").Item("Usuario")
            ' Child nodes that are not "add" elements are skipped.
            If rootnode.Name = "add" Then
                'RECUPERA LAS INFORMACIONES DE CONFIGURACION DEL FORMULARIO
                If rootnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If rootnode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                'recupera informacion de configuracion del color 1
                If rootnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(rootnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                'recupera informacion de configuracion del color 2
                If rootnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(rootnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next rootnode
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones on the same file and keys. It writes "1" or "0" for the window state
    ''' and the stored color names, then saves the whole document back. Only keys already present
    ''' are updated, and no entries are added.
    ''' </summary>
    Private Sub AnularDevolucionVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim xmlDocu As XmlDocument
        Dim rootnode As XmlNode
        Dim configFile As FileInfo
        Dim Ensamblado As Reflection.Assembly
        Dim Directorio As String

        Ensamblado = System.Reflection.Assembly.GetExecutingAssembly
        Directorio = Ensamblado.Location
        Directorio = System.IO.Path.GetDirectoryName(Directorio)
        configFile = New FileInfo(Directorio + "\ElriVo.xml")
        xmlDocu = New XmlDocument
        xmlDocu.Load(configFile.FullName)
        'Logica para actualizar
        For Each rootnode In xmlDocu.Item("configuration").Item("Usuario")
            If rootnode.Name = "add" Then
                'guarda la configuracion del estado del formulario
                If rootnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        rootnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        rootnode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                'guarda la configuracion del color 1
                If rootnode.Attributes.GetNamedItem("key").Value = (Me.Name.ToString & "Color1") Then
                    rootnode.Attributes.GetNamedItem("value").Value = color1
                End If
                'guarda la configuracion del color 2
                If rootnode.Attributes.GetNamedItem("key").Value = (Me.Name.ToString & "Color2") Then
                    rootnode.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next rootnode
        xmlDocu.Save(configFile.FullName)
    End Sub
    ''' <summary>
    ''' Character code 27 is Escape, which closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case 27
                Me.Close()
        End Select
    End Sub
    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub
    ''' <summary>
    ''' Checks run in this order: a document type is entered, a number is entered, the return is not
    ''' already annulled, and no collection uses it. Only then is confirmation asked.
    ''' </summary>
    Private Sub Anular()
        Dim advertencia As frmMensaje
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante")
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número")
            TextBox4.Focus()
            Exit Sub
        End If
        ' ESTADO is looked up by the return code held in TextBox4.Tag. A value of 1 counts as
        ' already annulled.
        If funcion.Validar_Tabla("ESTADO", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo) = 1 Then
            Mensaje("Esta factura ya fue anulada")
            TextBox3.Focus()
            Exit Sub
        End If
        'Controla que no exista cobranza
        If funcion.Maximo("CODCOBRANZA", "COBRANZAS WHERE CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMCOMPROBANTE = " & "'" & TextBox4.Text.Replace("'", "''") & "'" & " and codcliente = " & Val(TextBox1.Tag) & " ") > 0 Then
            Mensaje("Esta Devolución no se puede anular porque ya fue aplicada.")
            Exit Sub
        End If
        ' Only a Yes answer proceeds, and the dialog is disposed in every case.
        advertencia = New frmMensaje
        advertencia.lblMensaje.Text = "Desea anular el Comprobante"
        advertencia.ShowDialog()
        If advertencia.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' Besides the form values, the call receives the currency, both exchange rates and the
            ' return date, each read from DEVOLUCION by number. The date comes as dd/mm/yyyy
            ' through CONVERT style 103. A True result clears the form and False only reports
            ' failure.
            If sentDevolucion.anular(TextBox4.Tag, codSucursal, dtDetalle, TextBox3.Tag, EmpCodigo, TextBox4.Text, _
            funcion.Validar_Tabla("CODMONEDA", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION1, 0", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, EmpCodigo), _
            funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION2, 0", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, EmpCodigo), _
            funcion.Descripcion_Tabla("'') AS NADA, CONVERT(VARCHAR(10),FECHADEVOLUCION,103", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, EmpCodigo), TxtMoneda4.TxtMonedaBase, UsuCodigo) Then

                Mensaje("Comprobante anulado correctamente")
                Limpiar()
            Else
                Mensaje("El registro no se ha anulado")
            End If
            TextBox3.Focus()
        End If
        advertencia.Dispose()
    End Sub
    Public Sub CargarDetalle()
        ' Val turns an empty or non-numeric Tag into 0.
        dtDetalle = sentDevolucion.DsRecorrerDescripcionA(Val(TextBox4.Tag))
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Enter (13) moves on to the number box. The asterisk (42) opens the document-type lookup
        ' and is marked handled so it is not typed into the box.
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox4.Focus()
            Case 42
                MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante")
                ' A key of "0" means the lookup ended without a selection, so the current values
                ' are kept.
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox3.Tag = MdBuscador.Campo_clave_tablas ' Me recupera el codigo 
                    TextBox3.Text = MdBuscador.Campo_numero_tablas     'Me recupera el numero del Comprobante
                    Label20.Text = MdBuscador.Campo_descripcion_tablas   'Me recupera la descripcion del comprobante.
                End If
                e.Handled = True
        End Select
        ' Character code 0 is suppressed.
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.None Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        ' Enter moves to the annul button. The asterisk opens a lookup of returns with ESTADO = 0
        ' for the selected document type only, with the date shown as dd/mm/yyyy and the branch
        ' description.
        Select Case Asc(e.KeyChar)
            Case 13
                cmdAnular.Focus()
            Case 42
                MdBuscador.Buscar_Tabla("DEVOLUCION D INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL", _
                "CONVERT(VARCHAR(10),D.FECHADEVOLUCION,103)", "D.CODDEVOLUCION", "D.NUMDEVOLUCION", "Buscar Comprobante de Devolución", "D.ESTADO = 0 AND D.CODCOMPROBANTE = " & TextBox3.Tag & " AND D.CODEMPRESA = ", , , "S.DESSUCURSAL", "SUCURSAL")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    ' Val stores the chosen code as a number so later lookups that read this Tag
                    ' get a numeric code.
                    TextBox4.Tag = Val(MdBuscador.Campo_clave_tablas) 'Me recupera el codigo de la factura
                    TextBox4.Text = MdBuscador.Campo_numero_tablas    'Me recupera el numero de la factura
                End If
                e.Handled = True
        End Select
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.None Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        ' Both Up and Down jump to the number box, because the form has only two input boxes.
        Select Case e.KeyCode
            Case Keys.Down
                TextBox4.Focus()
            Case Keys.Up
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        ' Both Up and Down jump back to the document-type box.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' Validates the typed document type against TIPOCOMPROBANTE, filling Label20 with its
        ' description. Any text returned is shown through Mensaje.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' A throwaway label receives the description, because no description is displayed for the
        ' return. Validation accepts returns in state 0 or 1.
        Dim etiqueta As Label = New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, etiqueta, "CODDEVOLUCION", "DEVOLUCION", "NUMDEVOLUCION", "ESTADO IN(0, 1) AND NUMDEVOLUCION", EmpCodigo))
        If TextBox4.Text <> "" Then
            ' The return code must be resolved first, from the document type and number, because
            ' every later lookup reads Val(TextBox4.Tag).
            TextBox4.Tag = funcion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMDEVOLUCION", TextBox4.Text, EmpCodigo)
            codSucursal = funcion.Validar_Tabla("CODSUCURSAL", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Tag = funcion.Validar_Tabla("CODCLIENTE", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo)
            ' The client number and name depend on TextBox1.Tag, so they are read after the client
            ' code.
            TextBox1.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            ' The name is built as the trimmed surname, a space and the trimmed first name, with
            ' leading spaces removed.
            Label4.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            TxtMoneda4.Text = funcion.Validar_Tabla("TOTALDEVOLUCION", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo)
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            TextBox2.Text = funcion.Descripcion_Tabla("TIMBRADO", "DEVOLUCION", "CODDEVOLUCION", Val(TextBox4.Tag), EmpCodigo)
            CargarDetalle()
        Else
            ' An empty number clears the whole form, including the document type and the branch.
            Limpiar()
        End If
    End Sub
End Class
