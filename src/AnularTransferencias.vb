Imports System.Data.SqlClient
Imports System.ComponentModel

''' <summary>
''' Voids a stock transfer. The user picks a comprobante type in TextBox3 and a transfer number in
''' TextBox4; pressing * in either box opens a search. When TextBox4 is validated, the form looks up
''' the transfer's code, origin branch, destination branch and timbrado, and totals its detail lines
''' into TxtMoneda4. Anular reads that shared state (TextBox4.Tag, codSucursal, TextBox1.Tag,
''' dtDetalle), so TextBox4 must be validated before voiding. Anular then runs its blocking checks,
''' asks for confirmation and passes everything to SentTransferencias.anular. The window state and
''' gradient colors are read from OndaNet.xml on Load and written back on Closing.
''' </summary>
Public Class AnularTransferencias
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Supplies the detail table and reader used by CargarDetalle and performs the void in Anular.
    ''' </summary>
    Dim SentTransferencias As New SentTransferencias.Transferencias
    ''' <summary>
    ''' Origin branch of the selected transfer: set in TextBox4_Validated, reset to 0 by Limpiar,
    ''' passed to anular.
    ''' </summary>
    Dim codSucursal As Long
    ''' <summary>
    ''' Replaced by CargarDetalle; until that runs, Anular passes this empty DETALLE table.
    ''' </summary>
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtCobranza As New DataTable("COBRANZA")
    ''' <summary>
    ''' Color names set only in ColorChanged; the Closing handler writes them into the Color1 and
    ''' Color2 entries.
    ''' </summary>
    Private color1 As String
    Private color2 As String
    ''' <summary>
    ''' Reader shared with CargarDetalle, which closes it in its Finally block.
    ''' </summary>
    Private dr As SqlDataReader

    Public Sub New()
        MyBase.New()

        '¡INSTRUCCIÓN REQUERIDA PARA EL DISEÑADOR DE WINDOWS FORMS!
        InitializeComponent()

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints through OnPaintBackground with the new colors. Color.Name gives a known
        ' name such as "Red", or an ARGB hex string for unnamed colors.
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As Brush
        Try
            ' Paints a diagonal gradient over the whole client area in place of the base
            ' background. An empty client rectangle, as when the form is minimized, makes the
            ' brush constructor throw; the empty Catch then leaves the background unpainted.
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' br stays Nothing when the constructor threw, so it is disposed only if it was
            ' created.
            If Not (br Is Nothing) Then br.Dispose()
        End Try
    End Sub

    Private Sub AnularTransferencias_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient depends on the client size, so it must be repainted on every resize.
        Me.Refresh()
    End Sub

    Private Sub AnularTransferencias_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Limpiar runs before Configuraciones, so the fields start empty and the stored window
        ' state and colors are then applied on top.
        Call AsignarEventos(Me)
        Call Limpiar()
        Call Configuraciones()
        TextBox3.Focus()
        AddHandler KeyPress, New KeyPressEventHandler(AddressOf Salir)
    End Sub

    Private Sub Limpiar()
        ' Tags are reset to 0, so later Val(Tag) lookups query code 0 until a new selection is
        ' made.
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        TextBox4.Text = ""
        TextBox2.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        codSucursal = 0
    End Sub
    Private Sub Configuraciones()
        Dim objConf As Reflection.Assembly
        Dim objArchivoConfiguracion As IO.FileInfo
        objConf = Reflection.Assembly.GetExecutingAssembly()
        ' OndaNet.xml is read from the executable's folder. XmlDocument.Load throws if it is
        ' absent, and a missing configuration/Usuario section makes the For Each fail.
        Dim ubicacion As String = objConf.Location

        Dim directorio As String = ubicacion

        directorio = IO.Path.GetDirectoryName(ubicacion)
        objArchivoConfiguracion = New IO.FileInfo(directorio & "\OndaNet.xml")

        Dim mydoc As New Xml.XmlDocument
        mydoc.Load(objArchivoConfiguracion.FullName)


        Dim n As Xml.XmlNode

        '///////////////////////////////////////////////////////////////////////////////////////
        '//ABRE EL XML PARA MODIFICAR LAS CONFIGURACIONES
        '////////////////////////////////////////////////////////////////////////////////////////

        For Each n In mydoc("configuration")("Usuario")
            ' Only "add" elements are examined. A key equal to the form's Name sets the window
            ' state ("1" maximizes, anything else restores), and Name plus Color1 or Color2 sets a
            ' gradient color through ColorGuardado.
            If n.Name = "add" Then
                '//MAXIMIZA EL FORMULARIO

                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If n.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal

                    End If
                End If

                '//COLORES DEL FORMULARIO

                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(n.Attributes.GetNamedItem("value").Value.ToString)

                End If

                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(n.Attributes.GetNamedItem("value").Value.ToString)

                End If


            End If
        Next
    End Sub
    Private Sub AnularTransferencias_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim objConf As Reflection.Assembly
        Dim objArchivoConfiguracion As IO.FileInfo
        objConf = Reflection.Assembly.GetExecutingAssembly()
        Dim ubicacion As String = objConf.Location

        Dim directorio As String = ubicacion

        directorio = IO.Path.GetDirectoryName(ubicacion)
        ' Rewrites the same file that Configuraciones read.
        objArchivoConfiguracion = New IO.FileInfo(directorio & "\OndaNet.xml")


        Dim mydoc As New Xml.XmlDocument
        mydoc.Load(objArchivoConfiguracion.FullName)


        Dim n As Xml.XmlNode

        '///////////////////////////////////////////////////////////////////////////////////////
        '//ABRE EL XML PARA MODIFICAR LAS CONFIGURACIONES
        '////////////////////////////////////////////////////////////////////////////////////////

        For Each n In mydoc("configuration")("Usuario")
            If n.Name = "add" Then
                '//MAXIMIZA EL FORMULARIO

                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only entries that already exist are updated; no new add element is created,
                    ' so a form without entries in the file keeps no settings.
                    If Me.WindowState = FormWindowState.Maximized Then
                        n.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        n.Attributes.GetNamedItem("value").Value = "0"

                    End If
                End If

                '//COLORES DEL FORMULARIO

                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    n.Attributes.GetNamedItem("value").Value = Me.color1

                End If

                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    n.Attributes.GetNamedItem("value").Value = Me.color2
                End If

            End If
        Next
        ' Saving overwrites OndaNet.xml with every change made in the loop.
        mydoc.Save(objArchivoConfiguracion.FullName)

    End Sub


    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        ' 27 is Escape.
        If KeyAscii = 27 Then
            Close()
        End If

    End Sub

    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click

        Call Anular()

    End Sub
    Private Sub Anular()

        ' Guards run in order, and each one shows a message and exits before the confirmation
        ' dialog appears.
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

        ' A value of 1 from the ESTADO lookup for the selected transfer code is treated as already
        ' voided.
        If funcion.Validar_Tabla("ESTADO", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo) = 1 Then
            Mensaje("Esta transferencia ya fue anulada")
            TextBox3.Focus()
            Exit Sub
        End If



        'VALIDACION DE PRIMARY KEY o FOREING KEY CON LA TABLA MOVIASIENTOMOVI
        'SI EXISTE EL CODTRANSFERENCIA,(es el codigo principal de la tabla y va en las demas tablas, y esto es Foreign Key, lo mismo Primary Key),
        'SE EVITA QUE ELIMINE EL REGISTRO PRINCIPAL PARA MANTENER LA INTEGRIDAD REFERENCIAL

        If funcion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & Val(TextBox4.Tag) & " ") > 0 Then
            Mensaje("Esta transferencia no se puede eliminar porque ya fue generado el asiento correspondiente")
            Exit Sub
        End If

        ' Each of the three stock checks looks for rows with ESTADO = 1 that carry a CODVENTA; any
        ' positive Maximo blocks the void. An unloaded transfer gives Val(Tag) = 0, so the filters
        ' read CODTRANSFERENCIA = 0.
        If funcion.Maximo("CODTPY", "TPYSTOCK WHERE ESTADO = 1 AND CODTRANSFERENCIA = " & Val(TextBox4.Tag) & " AND CODVENTA IS NOT NULL") > 0 Then
            Mensaje("La Transferencia contiene algunos TPY`S que ya fueron vendidos...")
            Exit Sub
        End If

        If funcion.Maximo("CODSIMCARD", "SIMCCARDSTOCK WHERE ESTADO = 1 AND CODTRANSFERENCIA = " & Val(TextBox4.Tag) & " AND CODVENTA IS NOT NULL") > 0 Then
            Mensaje("La Transferencia contiene algunos Simcard que ya fueron vendidos...")
            Exit Sub
        End If

        If funcion.Maximo("CODEQUIPO", "EQUIPOSSTOCK WHERE ESTADO = 1 AND CODTRANSFERENCIA = " & Val(TextBox4.Tag) & " AND CODVENTA IS NOT NULL") > 0 Then
            Mensaje("La Transferencia contiene algunos Equipos que ya fueron vendidos...")
            Exit Sub
        End If

        ' Only a Yes result proceeds; the dialog is disposed either way.
        Dim Anula As New frmMensaje
        Anula.lblMensaje.Text = "Desea anular el Comprobante"
        Anula.ShowDialog()

        If Anula.DialogResult = Windows.Forms.DialogResult.Yes Then

            ' Passes the transfer code, origin branch, detail table, comprobante code, company,
            ' number, currency, both cotizaciones, the date as dd/mm/yyyy (style 103), the
            ' TxtMoneda4 base amount, the user and the destination branch. The currency, rate and
            ' date lookups key on NUMTRANSFERENCIA, the typed number, rather than
            ' CODTRANSFERENCIA.
            If SentTransferencias.anular(TextBox4.Tag, codSucursal, dtDetalle, TextBox3.Tag, EmpCodigo, TextBox4.Text, funcion.Validar_Tabla("CODMONEDA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION1, 0", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION2, 0", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo), TxtMoneda4.TxtMonedaBase, UsuCodigo, TextBox1.Tag) Then

                Mensaje("Comprobante anulado correctamente")
                ' After a successful void the form is cleared, so another transfer must be
                ' selected before voiding again.
                Call Limpiar()
            Else
                Mensaje("El registro no se ha anulado")
            End If
            TextBox3.Focus()
        End If
        Anula.Dispose()
    End Sub
    Sub CargarDetalle()

        ' dtDetalle is passed to anular, while a second reader over the same code computes the
        ' displayed total.
        dtDetalle = Me.SentTransferencias.dtDetalle(Val(TextBox4.Tag))
        Dim Total As Decimal

        Total = 0

        dr = Me.SentTransferencias.drDetalle(Val(TextBox4.Tag))

        Try
            Dim precio As Decimal
            Dim cantidad As Decimal

            While dr.Read = True

                ' A DBNull CANTIDAD or COSTOULTIMO fails the Decimal conversion; Finally still
                ' closes the reader.
                cantidad = dr("CANTIDAD")
                precio = dr("COSTOULTIMO")

                ' TxtMoneda4 first shows the line amount, which is added to Total, and then shows
                ' the running total. For example, rows 2×10.50 and 3×4 show 21 and then 33. With
                ' no rows, the previous text is left unchanged.
                TxtMoneda4.Text = cantidad * precio
                Total += TxtMoneda4.Text
                TxtMoneda4.Text = Total
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)

            End While
        Finally
            ' The reader is closed even when a row throws, keeping it from staying open on the
            ' shared field.
            dr.Close()
        End Try


    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        ' Enter moves to the number field.
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If

        ' 42 is '*', which opens the TIPOCOMPROBANTE search. A returned key of "0" is treated as
        ' no selection and leaves the fields unchanged.
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox3.Tag = Campo_clave_tablas
                Me.TextBox3.Text = Campo_numero_tablas
                Me.Label20.Text = Campo_descripcion_tablas
            End If
            ' Marks the '*' handled so it is not typed into the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        ' Enter moves focus to the void button.
        If KeyAscii = 13 Then
            Me.cmdAnular.Focus()
        End If

        If KeyAscii = 42 Then

            ' The search lists only transfers with T.ESTADO = 0 for the comprobante held in
            ' TextBox3.Tag, and adds branch, comprobante type and timbrado columns.
            Buscar_Tabla("TRANFERENCIA T INNER JOIN SUCURSAL S ON T.CODSUCURSAL = S.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE", "CONVERT(VARCHAR(10),T.FECHATRANSFERENCIA,103)", "T.CODTRANSFERENCIA", "T.NUMTRANSFERENCIA", "Buscar Comprobante de Transferencia", "T.ESTADO = 0 AND T.CODCOMPROBANTE = " & TextBox3.Tag & " AND T.CODEMPRESA = ", "", "", "S.DESSUCURSAL", "SUCURSAL", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "ISNULL(T.TIMBRADO, 0)", "Timbrado", "", "", "")
            If Campo_clave_tablas <> "0" Then
                ' TextBox4_Validated later recomputes this Tag from the comprobante and number.
                Me.TextBox4.Tag = Val(Campo_clave_tablas)
                Me.TextBox4.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        ' Up and Down both move to TextBox4, since the form has only these two entry fields.
        Select Case e.KeyCode

            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()

        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()

        End Select
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        ' The helper receives cmdAnular, TextBox3 and Label20 along with the TIPOCOMPROBANTE
        ' column names and the company; whatever string it returns is shown through Mensaje.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAnular, Me.TextBox3, Me.Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        Dim lblmensaje As New Label

        ' An empty number clears the whole form through Limpiar, including the comprobante in
        ' TextBox3.
        If TextBox4.Text <> "" Then

            ' The order matters: the transfer code is found first from comprobante plus number,
            ' then the origin and destination branches by that code, then the destination's number
            ' and description by TextBox1.Tag.
            Me.TextBox4.Tag = funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMTRANSFERENCIA", Me.TextBox4.Text, EmpCodigo)
            codSucursal = funcion.Validar_Tabla("CODSUCURSAL", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Tag = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(TextBox1.Tag), EmpCodigo)
            Label4.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(DESSUCURSAL))", "SUCURSAL", "CODSUCURSAL", Val(TextBox1.Tag), EmpCodigo)
            TextBox2.Text = funcion.Descripcion_Tabla("TIMBRADO", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo)
            ' The detail table and total are reloaded for the transfer just resolved.
            Call CargarDetalle()

        Else
            Call Limpiar()

        End If

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            ' Up returns to the number field and Down moves to the destination branch box.
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
End Class
