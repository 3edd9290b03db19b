' Lets the user pick a sales voucher by type and number, shows its client, seller, total and date,
' and then changes either the invoice date or the seller through sentVentas.CambiarDatos. Each
' lookup box keeps the chosen record key in its Tag and the visible number in its Text.
' TextBox4_TextChanged clears the sale key on every edit, so TextBox4_Validated must find it again
' before Cambiar can use it. Load calls Limpiar and then Configuraciones, which reads window state
' and gradient colours from ElriVo.xml; Closing writes them back to the same entries.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System.Xml
Imports System.IO
Imports System.Reflection

Public Class CambiarDatosFactura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Service object that Cambiar uses to apply the date or seller change.
    ''' </summary>
    Dim sentVentas As New SentVentas.Ventas
    ''' <summary>
    ''' Branch of the selected sale; TextBox4_Validated reads it from VENTAS, Limpiar resets it to
    ''' 0, and Cambiar passes it to CambiarDatos.
    ''' </summary>
    Dim codSucursal As Long
    Dim color1, color2 As String

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

#End Region
    ''' <summary>
    ''' Refresh repaints the gradient and keeps the colour names. CambiarDatosFactura_Closing stores the current colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Me.color1 = TopLeftColor.Color.Name.ToString
        Me.color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the plain background. If the brush constructor throws, myBrush stays Nothing, so
    ''' the Finally block disposes it only when it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim myBrush As Brush
        Try
            myBrush = New System.Drawing.Drawing2D.LinearGradientBrush( _
               ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
               System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, ClientRectangle)
        Catch
            'Minimized controls will 
            'generate "invalid parameter exception".
            'Sitting this
            'control within a panel or group box will 
            'create "out of memory exception".
        Finally
            If Not (myBrush Is Nothing) Then
                myBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A gradient is sized to the client rectangle, so a full repaint is needed after every resize.
    ''' </summary>
    Private Sub CambiarDatosFactura_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Limpiar runs before Configuraciones, so the saved window state and colours are applied to an
    ''' already cleared form. The form's KeyPress is wired to Salir here rather than with Handles.
    ''' </summary>
    Private Sub Anular_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Call Limpiar()
        Call Configuraciones()
        Me.TextBox3.Focus()
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Tag 0 on each lookup box means no record is chosen. Setting RadioButton1 raises its
    ''' CheckedChanged handler when it was not already checked, which puts the form back into
    ''' date-change mode.
    ''' </summary>
    Private Sub Limpiar()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""

        Fecha1.ResetText()

        TextBox4.Text = ""
        TextBox4.Tag = 0

        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""

        Fecha2.ResetText()

        TextBox2.Text = ""
        TextBox2.Tag = 0
        Label9.Text = ""

        TextBox5.Tag = 0
        TextBox5.Text = ""
        Label12.Text = ""

        TxtMoneda4.Text = ""
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE

        RadioButton1.Checked = True

        Me.codSucursal = 0

        Me.TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the assembly. Under configuration/Usuario, an add entry whose key
    ''' is the form name holds "1" for maximised. Keys with the suffix Color1 and Color2 hold colour
    ''' names for ColorGuardado. Load throws if the file is absent.
    ''' </summary>
    Private Sub Configuraciones()
        'Armo la ruta
        Dim oAsm As System.Reflection.Assembly
        oAsm = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Fi As System.IO.FileInfo = New FileInfo(System.IO.Path.GetDirectoryName(oAsm.Location) + "\ElriVo.xml")

        Dim doc As New XmlDocument
        doc.Load(Fi.FullName)
        Dim xE As Xml.XmlNode
        ' Every add element under Usuario needs both key and value attributes, because
        ' GetNamedItem returns Nothing for a missing one and .Value would then throw.
        For Each xE In doc.Item("configuration").Item("Usuario")
            If xE.Name = "add" Then

                If xE.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xE.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If xE.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(xE.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If xE.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(xE.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Only updates entries that already exist in the file; a form whose keys are absent writes
    ''' nothing new. The whole document is then saved back over the same file.
    ''' </summary>
    Private Sub CambiarDatosFactura_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim oAsm As System.Reflection.Assembly
        oAsm = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Fi As System.IO.FileInfo = New FileInfo(System.IO.Path.GetDirectoryName(oAsm.Location) + "\ElriVo.xml")

        Dim doc As New XmlDocument
        doc.Load(Fi.FullName)
        Dim xE As Xml.XmlNode
        For Each xE In doc.Item("configuration").Item("Usuario")
            If xE.Name = "add" Then

                If xE.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stores "1" for maximised and "0" for any other state, matching what
                    ' Configuraciones reads.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xE.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xE.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If xE.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xE.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If

                If xE.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xE.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If

        Next

        doc.Save(Fi.FullName)

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' 27 is Escape.
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCambiar.Click
        Call Cambiar()
    End Sub

    ''' <summary>
    ''' The checks run in order, and the first failure shows a message, focuses the field and stops.
    ''' </summary>
    Private Sub Cambiar()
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

        If Not RadioButton1.Checked And Not RadioButton2.Checked Then
            Mensaje("Especifique el Cambio que desea Hacer...")
            Exit Sub
        End If

        If RadioButton1.Checked Then
            If Fecha2.FechaCadena = "" Then
                Mensaje("Ingrese una Nueva Fecha de Factura...")
                Fecha2.Focus()
                Exit Sub
            End If
        End If

        If RadioButton2.Checked Then
            If TextBox2.Text.Trim.Length = 0 Then
                Mensaje("Ingrese el Nuevo Vendedor...")
                TextBox2.Focus()
                Exit Sub
            End If
        End If

        ' Uses the sale key in TextBox4.Tag, not the typed number. A sale with any row in
        ' CONVENTAS is rejected with the accounting message.
        If funcion.Maximo("CODCONVENTAS", "CONVENTAS WHERE CODVENTA = " & TextBox4.Tag) > 0 Then
            mensaje("La factura no puede modificar porque ya fue integrado a Contabilidad...")

            TextBox4.Focus()
            Exit Sub
        End If

        Dim opcion As Integer
        If RadioButton1.Checked = True Then
            opcion = 0 ' 0= Cambia fecha 

        ElseIf RadioButton2.Checked = True Then
            opcion = 1 '1 =  cambia vendedor 

        End If

        Dim msj As frmMensaje
        msj = New frmMensaje
        msj.lblMensaje.Text = "Desea Cambiar el Comprobante"
        msj.ShowDialog()
        If msj.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' Currency, both exchange rates and the current sale date (style 103, dd/mm/yyyy) are
            ' read from VENTAS for the same sale key and passed along with the client name, base
            ' total, user, old seller key, new date and new seller key. In date mode TextBox2.Tag
            ' is 0, because RadioButton1_CheckedChanged cleared it.
            Dim res As Boolean = sentVentas.CambiarDatos(CLng(TextBox4.Tag), Me.codSucursal, Me.TextBox3.Tag, EmpCodigo, Me.TextBox4.Text, funcion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION1, 0", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION2, 0", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, CONVERT(VARCHAR(10),FECHAVENTA,103", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo), Label4.Text, TxtMoneda4.TxtMonedaBase, UsuCodigo, CLng(Me.TextBox5.Tag), Me.Fecha2.FechaCadena, CLng(Me.TextBox2.Tag), opcion)

            ' On success the form is cleared for the next voucher; on failure the entered data
            ' stays so the user can retry.
            If res Then
                Mensaje("Comprobante Cambiado correctamente")
                Call Limpiar()
            Else
                Mensaje("El registro no se ha Cambiado")
            End If
        End If
        ' The dialog is disposed whether or not the user answered Yes.
        msj.Dispose()
        TextBox3.Focus()
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' 13 is Enter and moves on to the number field; 42 is '*' and opens the voucher-type
        ' lookup.
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")

            ' A key of "0" means nothing was chosen, and the fields are left as they were.
            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If

            ' Marking the key handled keeps the '*' out of the text box.
            e.Handled = True

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            RadioButton1.Focus()
        End If

        If KeyAscii = 42 Then
            ' Lists only sales of the voucher type whose key is in TextBox3.Tag, showing each
            ' sale's date and branch.
            Buscar_Tabla("VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL=V.CODSUCURSAL ", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "NUMVENTA", "Buscar Comprobante Venta", "CODCOMPROBANTE = " & TextBox3.Tag & "  AND V.CODEMPRESA = ", "", "", "RTRIM(S.DESSUCURSAL)", "SUCURSAL", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                ' Text must be set before Tag, because setting Text fires TextBox4_TextChanged,
                ' which would reset the Tag back to 0.
                TextBox4.Text = Campo_numero_tablas
                TextBox4.Tag = Val(Campo_clave_tablas)
            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdCambiar.Focus()
        End If

        If KeyAscii = 42 Then
            ' Seller lookup; the chosen seller's key in Tag is the new seller sent by Cambiar.
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas

            End If
            e.Handled = True

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            cmdCambiar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            ' Up and Down switch between the voucher-type and number boxes.
            Case Keys.Up, Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up, Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Whatever text validacion_codigo_tabla_dependiente returns for the typed seller number is
        ' shown through Mensaje.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdCambiar, TextBox2, Label9, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdCambiar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' Throwaway label that receives the description, since this form shows no text for the
        ' sale number.
        Dim lbs As New Label

        ' Tag is 0 after any typing, so a typed number is looked up again among sales with ESTADO
        ' 0 or 1 of the current voucher type.
        If TextBox4.Tag = 0 Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdCambiar, TextBox4, lbs, "CODVENTA", "VENTAS", "NUMVENTA", "ESTADO IN(0, 1) AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMVENTA", EmpCodigo))
        End If

        ' With a number present, every detail is read from VENTAS by the sale key. An empty number
        ' clears the whole form, including the voucher type.
        If TextBox4.Text <> "" Then

            Me.codSucursal = funcion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)

            TextBox1.Tag = funcion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            Label4.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)

            TextBox5.Tag = funcion.Validar_Tabla("CODVENDEDOR", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TextBox5.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Val(TextBox5.Tag), EmpCodigo)
            Label12.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", Val(TextBox5.Tag), EmpCodigo)

            ' Total shown is exempt plus taxed plus VAT minus discount, for example 100 + 200 + 42
            ' - 10 = 332.
            TxtMoneda4.Text = funcion.Descripcion_Tabla("''), (TOTALEXENTA + TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)

            Fecha1.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAVENTA,103)", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)

        Else
            Call Limpiar()
        End If

    End Sub

    ''' <summary>
    ''' Only RadioButton1 is handled, so the Else branch covers switching to RadioButton2. Each mode
    ''' clears the other mode's input, so a stale date or seller is never sent with the change.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            TextBox2.Tag = 0
            TextBox2.Text = ""
            TextBox2.Enabled = False
            Label9.Text = ""

            Fecha2.Enabled = True
            Fecha2.Focus()
        Else
            TextBox2.Enabled = True

            Fecha2.Enabled = False
            Fecha2.Text = ""
            Fecha2.ResetText()

            TextBox2.Focus()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Any edit to the number, including Limpiar clearing it, invalidates the sale key until
    ''' TextBox4_Validated or the lookup sets it again.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        TextBox4.Tag = 0
    End Sub
End Class
