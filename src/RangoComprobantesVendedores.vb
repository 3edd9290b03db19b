Imports Funcion

''' <summary>
''' Filter form for the salesperson document-range report. It collects branch, document type,
''' validity date and salesperson ranges plus a sort choice, and passes them to
''' SentInformes.infRangoVendedor.
''' </summary>
Public Class RangoComprobantesVendedores
#Region "Declaraciones Globales"
    'Inicio Declaraciones globales
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    Private decimales As Integer
    Private canDecimales As Integer
    Private condiciones As String
    Private ds As New DataSet
    Private DsMover As New DataSet
    Private Color1 As String
    Private Color2 As String
    Private orden As String
    'fin declaraciones globales
#End Region
#Region "Funciones para el Color de fondo"
    'Funciones para el Color de fondo
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        ' Refresh repaints the gradient with the new colour. The names kept here are what RangoComprobantesVendedores_Closing
        ' writes to the settings file; RangoComprobantesVendedores_Closing also sets them from the current colours.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient across the client area, from the top-left colour to the
    ''' bottom-right colour. Building the brush throws when the client area has zero width or
    ''' height, as when the form is minimized. The empty Catch then skips painting, and Pincel stays
    ''' Nothing, so Finally disposes only a brush that exists.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim Pincel As Brush
        Try
            Pincel = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Pincel, Me.ClientRectangle)

        Catch

        Finally
            If Not Pincel Is Nothing Then
                Pincel.Dispose()
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Under configuration/Usuario, an
    ''' add entry keyed by the form name sets the window state ("1" is maximized, anything else is
    ''' normal). Keys made of the form name plus "Color1" or "Color2" give the gradient colour
    ''' names. Nothing here catches errors, so a missing file, element or key attribute throws out
    ''' of the Load handler.
    ''' </summary>
    Private Sub Configuraciones()
        Dim MiEnsablado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim MiArchivo As IO.FileInfo
        Dim str As String = MiEnsablado.Location
        Dim Directorio As String = str
        Directorio = IO.Path.GetDirectoryName(str)
        MiArchivo = New IO.FileInfo(Directorio & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument
        ' With no resolver, loading never fetches external DTDs or entities.
        doc.XmlResolver = Nothing
        doc.Load(MiArchivo.FullName)

        Dim elemento As Xml.XmlNode

        ' Nodes other than add elements, such as comments, fail the name check and are skipped.
        For Each elemento In doc("configuration")("Usuario")
            If elemento.Name = "add" Then


                'Formularios
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If elemento.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized


                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                'fin formularios


                'Color  Inicio

                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then

                    Me.TopLeftColor.Color = ColorGuardado(elemento.Attributes.GetNamedItem("value").Value.ToString())

                End If

                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then

                    Me.BottomRightColor.Color = ColorGuardado(elemento.Attributes.GetNamedItem("value").Value.ToString())

                End If


                'Color Fin

            End If

        Next

    End Sub
    ''' <summary>
    ''' Rewrites the same settings file on every close. Only entries already in the file are
    ''' updated; missing keys are not added. A minimized form is saved as "0" and reopens in the
    ''' normal state.
    ''' </summary>
    Private Sub RangoComprobantesVendedores_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Bloque al cerrar.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
        Dim MiEnsablado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim MiArchivo As IO.FileInfo
        Dim str As String = MiEnsablado.Location
        Dim Directorio As String = str
        Directorio = IO.Path.GetDirectoryName(str)
        MiArchivo = New IO.FileInfo(Directorio & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(MiArchivo.FullName)

        Dim elemento As Xml.XmlNode

        For Each elemento In doc("configuration")("Usuario")
            If elemento.Name = "add" Then


                'Formularios
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then

                    If Me.WindowState = FormWindowState.Maximized Then
                        elemento.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elemento.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                'Color Inicio

                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    elemento.Attributes.GetNamedItem("value").Value = Color1
                End If

                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    elemento.Attributes.GetNamedItem("value").Value = Color2
                End If
                'Color Fin


            End If

        Next
        doc.Save(MiArchivo.FullName)
    End Sub
#End Region
#Region "Salir"

    ''' <summary>
    ''' Escape (27) closes the form. This handler has no Handles clause, so it runs only where it is
    ''' attached at runtime.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        'para poder salir con la tecla escape
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
#End Region
#Region "Limpiar"

    Sub Limpiar()
        TextBox1.Text = "" 'Desde Sucursal
        TextBox3.Text = "" 'Desde Fecha de validez
        TextBox4.Text = "" 'Hasta fecha de validez
        TextBox5.Text = "" 'Desde Comprobante
        TextBox6.Text = "" 'Hasta Comprobante
        TextBox10.Text = "" 'Hasta Sucursal

        Label13.Text = "" 'Desde Comprobante
        Label14.Text = "" 'Hasta Comprobante
        ' Label16 and Label17 are the branch range captions, not descriptions; Texto puts their
        ' text back.
        Label16.Text = "" 'Desde Sucursal
        Label17.Text = "" 'Hasta Sucursal
        Label18.Text = "" 'Desde Sucursal
        Label19.Text = "" 'Hasta Sucursal
        TextBox11.Text = "" 'Desde Vendedor
        TextBox12.Text = "" 'Hasta Vendedor
        Label11.Text = ""
        Label12.Text = ""
        ' Both dates default to today, so an untouched form reports a single day of validity.
        TextBox3.Text = funFecha()
        TextBox4.Text = funFecha()
        cargarcombobox()
        ' The combo is Sorted, so index 0 is the alphabetically first item, "COMPROBANTE,P.DE
        ' EXP.", not the first one added. The default order is therefore by branch, document type
        ' and issue point.
        FlatComboBox3.SelectedIndex = 0
    End Sub
#End Region
#Region "Armar Condicion y orden"
    ''' <summary>
    ''' Every clause starts with " AND ", so the fragment must be appended after an existing
    ''' condition. It uses the aliases S, T, NR and VD, which the receiving query must define. For
    ''' dates and salespersons an empty box drops that side of its range, and two empty boxes drop
    ''' the filter.
    ''' </summary>
    Sub ArmarCondicion()
        'Funcion que arma las condiciones del informe
        condiciones = ""
        condiciones = sentFuncion.armar_condiciones_informe(condiciones, "S.NUMSUCURSAL", TextBox1, TextBox10, 10, 0)
        condiciones = sentFuncion.armar_condiciones_informe(condiciones, "T.NUMTIPOCOMPRO", TextBox5, TextBox6, 10, 0)
        If TextBox3.Text <> "" And TextBox4.Text <> "" Then
            ' The dates go to the server as text inside a CAST. How a day-first string like the
            ' one funFecha builds is read depends on the server's date-format setting, not on this
            ' machine's culture. Doubling single quotes keeps the typed text inside the literal.
            condiciones = condiciones + " AND NR.FECHAVALIDEZ BETWEEN CAST('" + TextBox3.Text.Trim().Replace("'", "''") + "' AS DATETIME) AND CAST('" + TextBox4.Text.Trim().Replace("'", "''") + "' AS DATETIME) "
        End If
        If TextBox3.Text <> "" And TextBox4.Text = "" Then
            condiciones = condiciones + " AND NR.FECHAVALIDEZ>= CAST('" + TextBox3.Text.Trim().Replace("'", "''") + "'AS DATETIME) "
        End If
        If TextBox3.Text = "" And TextBox4.Text <> "" Then
            condiciones = condiciones + " AND NR.FECHAVALIDEZ<= CAST('" + TextBox4.Text.Trim().Replace("'", "''") + "' AS DATETIME) "
        End If

        ' The salesperson bounds are quoted literals. If NUMVENDEDOR is a character column they
        ' compare as text, where "10" orders before "9".
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            condiciones = condiciones + " AND VD.NUMVENDEDOR >= '" + TextBox11.Text.Replace("'", "''") + "' AND VD.NUMVENDEDOR <= '" + TextBox12.Text.Replace("'", "''") + "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            condiciones = condiciones + " AND VD.NUMVENDEDOR >= '" + TextBox11.Text.Replace("'", "''") + "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            condiciones = condiciones + " AND VD.NUMVENDEDOR <= '" + TextBox12.Text.Replace("'", "''") + "' "
        End If


    End Sub
    ''' <summary>
    ''' The cases must match the strings added in cargarcombobox exactly; with no match, orden stays
    ''' empty.
    ''' </summary>
    Private Sub ArmarOrden()
        'Funcion para armar el orden del informe
        orden = ""
        Select Case FlatComboBox3.SelectedItem
            Case "VENDEDOR"
                orden = " VD.NUMVENDEDOR"
            Case "COMPROBANTE,P.DE EXP."
                orden = " NUMSUCURSAL, NUMTIPOCOMPRO, PUNTOEXPEDISION"
        End Select

    End Sub
#End Region
#Region "Texto"
    Sub Texto()
        'Leyendas a los formularios
        Label16.Text = "Desde Sucursal"
        Label17.Text = "Hasta Sucursal"
        Label3.Text = "Desde Fecha de Validez"
        Label4.Text = "Hasta Fecha de Validez"
        Label6.Text = "Desde Tipo de Comprobante"
        Label5.Text = "Hasta Tipo de Comprobante"
        Label10.Text = "Desde Vendedor"
        Label9.Text = "Hasta Vendedor"
        cmdMostrar.Text = "&Mostrar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe")
    End Sub
#End Region
#Region "Funciones varias"
    ''' <summary>
    ''' Returns today as a zero-padded day, month and four-digit year joined by literal slashes.
    ''' That is ten characters, the MaxLength of the date boxes; for day 5 of month 3 it starts
    ''' "05/03/".
    ''' </summary>
    Private Function funFecha() As String

        Dim var As String

        var = Format(Now, "dd")
        var = var + "/" + Format(Now, "MM")
        var = var + "/" + Format(Now, "yyyy")

        funFecha = var
    End Function
#End Region
#Region "RangoFacturasEmitidasPorVendedor_Load"

    ''' <summary>
    ''' Limpiar must run before Texto, because Limpiar blanks Label16 and Label17, which are the
    ''' branch range captions, and Texto writes them back. Configuraciones runs last so the saved
    ''' window state and colours replace the designer values.
    ''' </summary>
    Private Sub RangoFacturasEmitidasPorVendedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        'Cargamos todos los eventos del formulario
        Call AsignarEventos(Me)
        'Limpiamos todos los paneles y controles
        Call Limpiar()
        'Cargamos todoa  las leyendas de los objetos
        Call Texto()
        Call Configuraciones()
        cmdMostrar.Focus()

    End Sub
#End Region
#Region "KeyDown"

    'cajas de texto KeyDown
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        ' The Up and Down arrows move through the boxes as a ring: branch from, branch to, type
        ' from, type to, date from, date to, salesperson from, salesperson to, and back to branch
        ' from.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select

    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

#End Region
#Region "KeyPress"

    'Cajas de texto KeyPress

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If

        If KeyAscii = 42 Then
            ' '*' (42) opens the lookup. Zeroing KeyAscii makes the check below set Handled, so
            ' the asterisk is not typed into the box.
            KeyAscii = 0
            '                                 Tabla, DescripcionCampo, CodigoCampo, CodigoValor, Cadena, Cadena
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "")

            ' The lookup sets campo_clave_tablas, and 0 is taken as no selection, which clears the
            ' box, its Tag and its description. Otherwise the Tag keeps the chosen code while the
            ' box shows the branch number, the value the Validated handler and the filter work
            ' with.
            If campo_clave_tablas = 0 Then
                TextBox10.Tag = 0
                TextBox10.Text = ""
                Label19.Text = ""
            Else
                TextBox10.Tag = campo_clave_tablas
                TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                Label19.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                If Label19.Text = "0" Then
                    Label19.Text = ""
                End If
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If

        If KeyAscii = 42 Then
            KeyAscii = 0
            '                                 Tabla, DescripcionCampo, CodigoCampo, CodigoValor, Cadena, Cadena
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If campo_clave_tablas = 0 Then
                TextBox1.Tag = 0
                TextBox1.Text = ""
                Label18.Text = ""
            Else
                TextBox1.Tag = campo_clave_tablas
                TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                If Label18.Text = "0" Then
                    Label18.Text = ""
                End If
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Only digits, slash, Backspace (8), Enter (13) and '*' (42) are accepted; any other key
        ' is zeroed and swallowed.
        Dim CADENA = "0123456789/" + Chr(8) + Chr(13) & Chr(42)

        If InStr(CADENA, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' A slash is appended before the third and sixth characters, so typing 12345678 gives
            ' "12/34/5678". Backspace is exempt so that deleting back past a slash does not add it
            ' again, and Enter and a typed slash so that no stray or doubled slash is added.
            If KeyAscii <> 8 And KeyAscii <> 47 And KeyAscii <> 13 And (TextBox3.Text.Length = 2 Or TextBox3.Text.Length = 5) Then
                TextBox3.AppendText("/")
            End If
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If

            ' '*' fills in today's date; Handled stops the asterisk from being inserted after the
            ' text is replaced.
            If KeyAscii = 42 Then
                TextBox3.Text = funFecha()
                Call Mensaje("Fecha de hoy cargada como fecha Desde", Nothing)
                e.Handled = True
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim CADENA = "0123456789/" + Chr(8) + Chr(13) & Chr(42)

        If InStr(CADENA, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii <> 8 And KeyAscii <> 47 And KeyAscii <> 13 And (TextBox4.Text.Length = 2 Or TextBox4.Text.Length = 5) Then
                TextBox4.AppendText("/")
            End If
            If KeyAscii = 13 Then
                TextBox11.Focus()
            End If

            If KeyAscii = 42 Then
                TextBox4.Text = funFecha()
                Call Mensaje("Fecha de hoy cargada como fecha Hasta", Nothing)
                e.Handled = True
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If

        If KeyAscii = 42 Then
            KeyAscii = 0
            '                                 Tabla, DescripcionCampo, CodigoCampo, CodigoValor, Cadena, Cadena
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If campo_clave_tablas = 0 Then
                TextBox5.Tag = 0
                TextBox5.Text = ""
                Label13.Text = ""
            Else
                TextBox5.Tag = campo_clave_tablas
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
                Label13.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
                If Label13.Text = "0" Then
                    Label13.Text = ""
                End If
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If

        If KeyAscii = 42 Then
            KeyAscii = 0
            '                                 Tabla, DescripcionCampo, CodigoCampo, CodigoValor, Cadena, Cadena
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If campo_clave_tablas = 0 Then
                TextBox6.Tag = 0
                TextBox6.Text = ""
                Label14.Text = ""
            Else
                TextBox6.Tag = campo_clave_tablas
                TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
                Label14.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
                If Label14.Text = "0" Then
                    Label14.Text = ""
                End If
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region
#Region "Validated"
    'cajas de texto Validated
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        'Validacion de cajas de texto.
        'Si la caja no tiene nada, no va a haber nada con la cual compararlo
        'Entonces pregunta si esta vacia
        If TextBox1.Text.Trim().Length > 0 Then
            'Si no esta vacia entonces procedemos a validar
            'Preguntamos si existe, esto lo logramos pasandole los filtros al campo y consultando si en vez de devolver Cero, le debuelve un valor
            'Si el valor es diferente de cero entonces existe la clave
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            ' Descripcion_Tabla returning "0" is treated as key not found.
            If Label18.Text = "0" Then
                Label18.Text = "" ' Si no existe la clave cargamos una cadena vacía en la etiqueta descriptora

            End If
        Else
            'Si la caja queda vacía o sin ningún valor cargamos una cadena vacía a la etiqueta descriptora
            Label18.Text = ""
        End If
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        'Validacion de cajas de texto.
        'Si la caja no tiene nada, no va a haber nada con la cual compararlo
        'Entonces pregunta si esta vacia
        If TextBox10.Text.Trim().Length > 0 Then
            'Si no esta vacia entonces procedemos a validar
            'Preguntamos si existe, esto lo logramos pasandole los filtros al campo y consultando si en vez de devolver Cero, le debuelve un valor
            'Si el valor es diferente de cero entonces existe la clave
            Label19.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox10.Text, EmpCodigo)
            If Label19.Text = "0" Then
                Label19.Text = "" ' Si no existe la clave cargamos una cadena vacía en la etiqueta descriptora

            End If
        Else
            'Si la caja queda vacía o sin ningún valor cargamos una cadena vacía a la etiqueta descriptora
            Label19.Text = ""
        End If
        'validamos los rangos hasta menor que desde
        If TextBox1.Text.Trim().Length <> 0 And TextBox10.Text.Trim().Length <> 0 Then
            ' Numeric codes compare by value and anything else compares as text. With Desde "10"
            ' and Hasta "9" the value check warns because 10 > 9, while a text check would not,
            ' since "10" < "9". The check runs only when the Hasta box is validated, and it only
            ' warns and moves focus; the range is still used.
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox10.Text) = True Then
                If Val(TextBox1.Text) > Val(TextBox10.Text) Then
                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                    TextBox1.Focus()
                End If
            Else
                If TextBox1.Text > TextBox10.Text Then

                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                    TextBox1.Focus()
                End If
            End If

        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        'Validacion de cajas de texto de fechas
        'Hasta menor que desde
        If TextBox3.Text.Trim() <> "" Then
            If Not IsDate(TextBox3.Text) Then
                Call Mensaje("No ha ingresado una fecha correcta", Nothing)
                TextBox3.Focus()
            End If
        End If
        'este if no permite que se ingresen datos no validos, pediendo luego unafecha correcta
        If TextBox3.Text.Trim().Length <> 0 Then
            ' Assigning the converted Date back to Text rewrites the box in the current culture's
            ' short date format. That text is what ArmarCondicion later puts into the SQL.
            Try
                'conversion a tipo fecha
                TextBox3.Text = CType(TextBox3.Text, Date)

                ' An out-of-order range only produces a message and a focus change; it is still
                ' accepted for the report.
                If TextBox4.Text.Trim().Length <> 0 Then
                    'Si el rango desde es mayor que el rango hasta, se muestra un mensaje
                    If CType(TextBox4.Text, Date) < CType(TextBox3.Text, Date) Then
                        Call Mensaje("La fecha desde debe ser menor", Nothing)
                        TextBox3.Focus()
                    End If
                End If
            Catch ex As Exception
                Call Mensaje("La fecha esta mal escrita", Nothing)
                TextBox3.Focus()
            Finally

            End Try
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        'Validacion de cajas de texto de fechas
        'Hasta mayor que desde
        If TextBox4.Text.Trim() <> "" Then
            If Not IsDate(TextBox4.Text) Then
                Call Mensaje("No ha ingresado una fecha correcta", Nothing)
                TextBox4.Focus()
            End If
        End If
        'este if no permite que se ingresen datos no validos, pediendo luego unafecha correcta
        If TextBox4.Text.Trim().Length <> 0 Then
            Try
                'conversion a tipo fecha
                TextBox4.Text = CType(TextBox4.Text, Date)

                If TextBox3.Text.Trim().Length <> 0 Then
                    'Si el rango desde es mayor que el rango hasta, se muestra un mensaje
                    If CType(TextBox3.Text, Date) > CType(TextBox4.Text, Date) Then
                        Call Mensaje("La fecha Hasta debe ser mayor", Nothing)
                        TextBox4.Focus()
                    End If
                End If
            Catch ex As Exception
                Call Mensaje("La fecha esta mal escrita", Nothing)
                TextBox4.Focus()
            End Try
        End If

    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        'Validacion de cajas de texto.
        'Si la caja no tiene nada, no va a haber nada con la cual compararlo
        'Entonces pregunta si esta vacia
        If TextBox5.Text.Trim().Length > 0 Then
            'Si no esta vacia entonces procedemos a validar
            'Preguntamos si existe, esto lo logramos pasandole los filtros al campo y consultando si en vez de devolver Cero, le debuelve un valor
            'Si el valor es diferente de cero entonces existe la clave
            Label13.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
            If Label13.Text = "0" Then
                Label13.Text = "" ' Si no existe la clave cargamos una cadena vacía en la etiqueta descriptora

            End If
        Else
            'Si la caja queda vacía o sin ningún valor cargamos una cadena vacía a la etiqueta descriptora
            Label13.Text = ""
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        'Validacion de cajas de texto.
        'Si la caja no tiene nada, no va a haber nada con la cual compararlo
        'Entonces pregunta si esta vacia
        If TextBox6.Text.Trim().Length > 0 Then
            'Si no esta vacia entonces procedemos a validar
            'Preguntamos si existe, esto lo logramos pasandole los filtros al campo y consultando si en vez de devolver Cero, le debuelve un valor
            'Si el valor es diferente de cero entonces existe la clave
            Label14.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox6.Text, EmpCodigo)
            If Label14.Text = "0" Then
                Label14.Text = "" ' Si no existe la clave cargamos una cadena vacía en la etiqueta descriptora

            End If
        Else
            'Si la caja queda vacía o sin ningún valor cargamos una cadena vacía a la etiqueta descriptora
            Label14.Text = ""
        End If
    End Sub
#End Region
#Region "Click de los botones"

    ''' <summary>
    ''' ArmarCondicion and ArmarOrden must run before SetDataSource, because they fill condiciones
    ''' and orden, which that call reads. Each click replaces Ver and reporte with new instances and
    ''' shows the viewer non-modally, so several report windows can be open at once.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        'Cargamos el formulario donde se va a mostrar el reporte
        Ver = New VerInformes
        'Nueva instancia del reporte
        reporte = New Reportes.infRangoVendedor
        Call ArmarCondicion()
        Call ArmarOrden()
        reporte.SetDataSource(SentInformes.infRangoVendedor(Label18.Text, Label19.Text, TextBox5.Text, TextBox6.Text, TextBox11.Text, TextBox12.Text, Label11.Text, Label12.Text, TextBox3.Text, TextBox4.Text, EmpCodigo, "", condiciones, orden))
        'Visualizamos el reporte
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        'Indicamos que se muestre maximizada la ventana
        Ver.WindowState = FormWindowState.Maximized
        'Mostramos todo
        Ver.Show()

    End Sub
#End Region

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Call Mensaje(Principal.funcion.descripcion_rango(TextBox11, Label11, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Call Mensaje(Principal.funcion.descripcion_rango(TextBox12, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub


    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        ' StringCadena decides which keys are accepted. Enter moves focus and '*' opens the lookup
        ' only if StringCadena contains them, because any other key is zeroed before those checks.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        'Validacion para ver que solo ingresen numeros
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            '  Buscar_Tabla("tabla","campo_descripcion","campo_clave","campo_devuelve","titulo",filtro,filtro,filtro,filtro,filtro)
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A lookup that returns 0 leaves the current code and description as they were, unlike
            ' the branch and type lookups, which clear them.
            If campo_clave_tablas <> 0 Then
                TextBox11.Tag = campo_clave_tablas
                TextBox11.Text = campo_numero_tablas
                Label11.Text = campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        'Validacion para ver que solo ingresen numeros
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter in the last box moves focus to cmdMostrar instead of running the report.
                cmdMostrar.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            '  Buscar_Tabla("tabla","campo_descripcion","campo_clave","campo_devuelve","titulo",filtro,filtro,filtro,filtro,filtro)
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox12.Tag = campo_clave_tablas
                TextBox12.Text = campo_numero_tablas
                Label12.Text = campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The order of Add has no effect on what is shown because the combo is Sorted. These strings
    ''' are matched literally in ArmarOrden.
    ''' </summary>
    Private Sub cargarcombobox()

        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("VENDEDOR")
        FlatComboBox3.Items.Add("COMPROBANTE,P.DE EXP.")
    End Sub
End Class
