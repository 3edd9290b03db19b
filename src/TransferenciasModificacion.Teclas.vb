' Keyboard handlers move focus between the transfer form's fields with the Up and Down arrows. The
' quantity box's Validated handler checks a changed quantity against what the stored transfer
' already holds and against branch stock, then recomputes the line total. Lookups go through the
' shared helpers funcion, SentTransferencias and MdBuscador, and each search's result is read back
' from the Campo_*_tablas values. BuscarXNumero loads a transfer picked from a search, and buscar
' picks a product. ImprimirComprobante settles on a printer before PrintReport sends the report
' that matches the form's caption, and Configuraciones applies window and colour settings from an
' XML file beside the executable.
Imports SentTransferencias.Transferencias
Imports System.Xml
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Color

Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

#Region "TextBox"

    ''' <summary>
    ''' Up from this first header field wraps to TxtMoneda2. The arrow keys therefore cycle through
    ''' TextBox1, TextBox2, TextBox3, TextBox4, Fecha1, TextBox5, TxtMoneda1 and TxtMoneda2, then go
    ''' on down to TextBox6 and the product fields.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Me.Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
            Case Keys.Down
                Me.TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up goes to TextBox7, but Down jumps back to TxtMoneda1, so this field does not continue the
    ''' downward chain of the header fields.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                Me.TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                Me.TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' Enter (code 13) moves straight to the quantity box TxtMoneda3, the same target as the
        ' Down arrow. A null character (code 0) is swallowed by setting Handled.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Me.TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

#End Region


    ''' <summary>
    ''' The date picker sits between TextBox4 and TextBox5 in the arrow-key order, matching those
    ''' boxes' own handlers.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' This runs only while saving is enabled and only when both quantity and price are filled. In
    ''' any other case the total in TxtMoneda5 is left as it was.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        ' This holds the quantity of this product already stored on the loaded transfer (product
        ' key in TextBox6.Tag, transfer code in TextBox8), or 0 when the product is not on it yet.
        ' Stock already taken by this transfer therefore counts back toward the allowed amount.
        Dim CantidadOriginal As Decimal = 0
        If cmdGrabar.Enabled = True Then
            If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub

            Try

                If funcion.Validar_Tabla("CODPRODUCTO", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " & Val(TextBox6.Tag) & " AND CODTRANSFERENCIA", Val(TextBox8.Text) & "'---", EmpCodigo) > 0 Then
                    CantidadOriginal = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(CANTIDADTRANFERENCIA,0", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " & Val(TextBox6.Tag) & " " & "AND CODTRANSFERENCIA = " & Val(TextBox8.Text) & " ---", "", EmpCodigo)
                Else
                    CantidadOriginal = 0
                End If
                ' Lowering the quantity is checked only for products whose line is CodLineaTarjeta
                ' or CodLineaDsn; other lines go straight to the stock check. Example: an original
                ' of 10 and a new value of 4 give a difference of 6. If CargarSubdetalleOtro
                ' returns 5, then 6 > 5, so the box is reset to 10.
                If CantidadOriginal > CDec(TxtMoneda3.Text) Then
                    If funcion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo) = Me.CodLineaTarjeta Then
                        Dim cant As Decimal = 0
                        ' Mode 0 is passed for the CodLineaTarjeta line and mode 1 for the
                        ' CodLineaDsn line below. The returned amount caps how far the quantity
                        ' may drop.
                        cant = SentTransferencias.CargarSubdetalleOtro(Val(TextBox8.Text), 0)
                        If CantidadOriginal - CDec(TxtMoneda3.Text) > cant Then
                            Mensajes("Para Cambiar la Cantidad debe tener disponible la diferencia entre Cantidad Actual - Cantidad Correcta")
                            TxtMoneda3.Text = CantidadOriginal
                            ' The restored value is passed to TextoSQL as well as set as Text
                            ' before focus returns. Leaving here still runs the Finally block but
                            ' skips the total recomputation below.
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                            TxtMoneda3.Focus()
                            Exit Sub
                        End If
                        ' For the CodLineaTarjeta line, any reduction is refused when the
                        ' destination in TextBox2.Tag differs from CodSucursalDestino, even if the
                        ' available amount would cover it.
                        If Val(TextBox2.Tag) <> CodSucursalDestino Then
                            Mensajes("No se puede indicar una cantidad menor a la actual cuando hay cambio de Sucursal destino")
                            TxtMoneda3.Text = CantidadOriginal
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                            TxtMoneda3.Focus()
                            Exit Sub
                        End If

                    ElseIf funcion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo) = Me.CodLineaDsn Then
                        Dim cant As Decimal = 0
                        cant = SentTransferencias.CargarSubdetalleOtro(Val(TextBox8.Text), 1)
                        If (CantidadOriginal - CDec(TxtMoneda3.Text)) > cant Then
                            Mensajes("Para Cambiar la Cantidad debe tener disponible la diferencia entre Cantidad Actual - Cantidad Correcta")
                            TxtMoneda3.Text = CantidadOriginal
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                            TxtMoneda3.Focus()
                            Exit Sub
                        End If
                    End If
                End If
                ' Stock is read for the branch in TextBox1.Tag, and no rows means no stock, so the
                ' quantity is cleared. Each row is checked in turn. Zero stock is accepted only
                ' when the transfer already held some of the product, and the new quantity may not
                ' exceed stock plus CantidadOriginal. Example: stock 3, original 5 and new 9 give
                ' 9 > 8, so it is rejected, while 8 passes.
                dr = SentTransferencias.Producto_Sucursal(Val(TextBox6.Tag), TextBox1.Tag)
                Dim cantidad1 As Decimal
                Dim cantidad2 As Decimal
                cantidad1 = TxtMoneda3.Text
                If Not dr.HasRows Then
                    Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TxtMoneda3.Text = ""
                    TxtMoneda3.Focus()
                    Exit Sub
                Else
                    Do While dr.Read
                        cantidad2 = dr("cantidad")
                        If cantidad2 = 0 And CantidadOriginal = 0 Then
                            Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                            TxtMoneda3.Text = ""
                            TxtMoneda3.Focus()
                            Exit Sub
                        ElseIf cantidad1 > (cantidad2 + CantidadOriginal) Then
                            ' The message reports only branch stock rounded to whole units, not
                            ' the amount already on the transfer. With stock 3 and original 5 it
                            ' says 3, although 8 would be accepted.
                            Mensajes("Este producto no tiene suficiente existencia en esta Sucursal, " & "solamente posee " & Math.Round(cantidad2, 0) & _
                                     " und.")
                            TxtMoneda3.Text = ""
                            TxtMoneda3.Focus()
                            Exit Sub
                        End If
                    Loop
                End If
            Catch ex As Exception
                ' After the error is shown, execution carries on to the total below with whatever
                ' the boxes still hold.
                MsgBox(ex.ToString)
            Finally
                ' dr is the form-level reader. Closing it here covers a normal finish and every
                ' Exit Sub above.
                If dr IsNot Nothing Then dr.Close()

            End Try

            ' An empty box is treated as 0 so CDec has a number to convert. The total is quantity
            ' times price, e.g. 3 × 12.50 puts 37.50 in TxtMoneda5.
            If Me.TxtMoneda3.Text.Length = 0 Then Me.TxtMoneda3.Text = 0
            If Me.TxtMoneda4.Text.Length = 0 Then Me.TxtMoneda4.Text = 0

            Dim cant1 As Decimal = CDec(Me.TxtMoneda3.Text)
            Dim precio As Decimal = CDec(Me.TxtMoneda4.Text)

            Me.TxtMoneda5.TextoSQL(cant1 * precio)
        End If
    End Sub
    Private Sub ImprimirComprobante()

        ' Printing needs a Yes here. If nomImpresora already holds a name from an earlier print,
        ' the loop is skipped and that printer is used without asking again.
        If MsgBox("Desea imprimir este Comprobante", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Transferencia") = MsgBoxResult.Yes Then

            ' Each Ok looks up the printer set in DETPC for this machine's IpMaquina and the
            ' voucher type in TextBox3.Tag. UsuNivel 2 uses the branch in TextBox2.Tag, and every
            ' other level uses TextBox1.Tag. An invalid or empty name is cleared, so the prompt
            ' repeats until a valid name comes back or the user picks Cancel.
            Do While nomImpresora = ""
                Mensajes("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Impresión de Comprobante") = MsgBoxResult.Ok Then

                    If UsuNivel = 2 Then
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & _
                                                                  Val(TextBox2.Tag) & " AND CODCOMPROBANTE = " & _
                                                                  Val(TextBox3.Tag) & " AND IP", _
                                                                  IpMaquina, EmpCodigo)
                    Else
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & _
                                                                  Val(TextBox1.Tag) & " AND CODCOMPROBANTE = " & _
                                                                 Val(TextBox3.Tag) & " AND IP", _
                                                                 IpMaquina, EmpCodigo)
                    End If

                    ' The PrintDocument serves only to test the name through
                    ' PrinterSettings.IsValid and is disposed straight after.
                    Dim printDoc As New System.Drawing.Printing.PrintDocument()
                    printDoc.PrinterSettings.PrinterName = nomImpresora
                    If Not printDoc.PrinterSettings.IsValid Then
                        Mensajes("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    printDoc.Dispose()
                Else
                    Exit Do
                End If
            Loop

            If nomImpresora = "" Then
                Mensajes("Comprobante no impreso")
            Else
                Mensajes("Imprimiendo Comprobante")
                PrintReport(nomImpresora)
            End If
        Else
            Mensajes("Comprobante no impreso")
        End If
    End Sub
    Private Sub PrintReport(ByVal printerName As String)
        Dim pageSettings As New CrystalDecisions.Shared.PageMargins

        ' The report is chosen by the exact form caption, and any other caption prints nothing and
        ' shows no message. Both branches set all four margins to 350 before binding data and
        ' printing.
        If Me.Text = "Transferencia con Impresión de Comprobante" Then
            reporte = New Reportes.imptransferencia
            pageSettings = reporte.PrintOptions.PageMargins
            pageSettings.bottomMargin = 350
            pageSettings.leftMargin = 350
            pageSettings.rightMargin = 350
            pageSettings.topMargin = 350
            reporte.PrintOptions.ApplyPageMargins(pageSettings)
            reporte.SetDataSource(Impcomprobante)
            reporte.PrintOptions.PrinterName = printerName
            ' This prints one copy, not collated. A start and end page of 0 asks Crystal Reports
            ' for every page.
            reporte.PrintToPrinter(1, False, 0, 0)
        ElseIf Me.Text = "Transferencia con Impresión de Nota de Remisión" Then
            reporte = New Reportes.impNotaRemisión
            pageSettings = reporte.PrintOptions.PageMargins
            pageSettings.bottomMargin = 350
            pageSettings.leftMargin = 350
            pageSettings.rightMargin = 350
            pageSettings.topMargin = 350
            reporte.PrintOptions.ApplyPageMargins(pageSettings)
            reporte.SetDataSource(Impcomprobante1)
            reporte.PrintOptions.PrinterName = printerName
            reporte.PrintToPrinter(1, False, 0, 0)
        End If

    End Sub
    ''' <summary>
    ''' Each call replaces the shared Ver with a new VerInformes before building the data set for
    ''' the transfer whose code is in TextBox8. PrintReport calls this while binding the report.
    ''' </summary>
    Function Impcomprobante() As DataSet
        Ver = New VerInformes
        Return informe.ImpTransferencia(Val(TextBox8.Text), TARJETAS, ESN, SIMCARD, CARGAEXPRES, "")
    End Function
    ''' <summary>
    ''' This works like Impcomprobante but feeds the impNotaRemisión report, and ImpNotaRemisión
    ''' gets no trailing empty argument.
    ''' </summary>
    Function Impcomprobante1() As DataSet
        Ver = New VerInformes
        Return informe.ImpNotaRemisión(Val(TextBox8.Text), TARJETAS, ESN, SIMCARD, CARGAEXPRES)
    End Function
    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    ''' <summary>
    ''' Opens the product search over active products joined with line and rubro, seeded with the
    ''' current TextBox6 text. A key of 0 means nothing was picked, and the fields stay as they
    ''' were. Otherwise the key goes to TextBox6.Tag, which the quantity checks read, the number to
    ''' TextBox6.Text and the description to TextBox7. Focus returns to TextBox6 in either case.
    ''' </summary>
    Public Sub buscar()
        MdBuscador.Buscar_Tabla("PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO", "P.DESPRODUCTO", _
                               "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", _
                               "RTRIM(R.DESRUBRO)", "Rubro", "", "", "", "", _
                               TextBox6.Text.Trim)
        If Not Campo_clave_tablas = 0 Then
            TextBox6.Tag = Campo_clave_tablas
            TextBox6.Text = Campo_numero_tablas
            TextBox7.Text = Campo_descripcion_tablas
        End If
        TextBox6.Focus()
    End Sub

    Public Sub BuscarXNumero()
        Dim tipo As String
        ' Every level maps to one of the three names, so one of the two searches below always
        ' runs. Level 1 sees every transfer of the company; any other level sees only transfers
        ' whose origin is SucCodigo.
        If UsuNivel = 1 Then
            tipo = "Administrador"
        ElseIf UsuNivel = 2 Then
            tipo = "Supervisor"
        Else
            tipo = "Operador"
        End If


        If tipo = "Administrador" Then
            MdBuscador.Buscar_Tabla("TRANFERENCIA TR INNER JOIN TIPOCOMPROBANTE T ON TR.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN SUCURSAL S ON TR.CODSUCURSAL = S.CODSUCURSAL INNER JOIN SUCURSAL SU ON TR.SUCURSALDESTINO = SU.CODSUCURSAL", _
                                   "RTRIM(T.DESCOMPROBANTE)", "TR.CODTRANSFERENCIA", "TR.NUMTRANSFERENCIA", "Buscar Transferencias", "TR.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),TR.FECHATRANSFERENCIA,103)", "Fecha", _
                                   "S.DESSUCURSAL", "Origen", "SU.DESSUCURSAL", "Destino", "", "", _
                                   "")
        ElseIf tipo = "Supervisor" Or tipo = "Operador" Then
            MdBuscador.Buscar_Tabla("TRANFERENCIA TR INNER JOIN TIPOCOMPROBANTE T ON TR.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN SUCURSAL S ON TR.CODSUCURSAL = S.CODSUCURSAL INNER JOIN SUCURSAL SU ON TR.SUCURSALDESTINO = SU.CODSUCURSAL", _
                                   "RTRIM(T.DESCOMPROBANTE)", "TR.CODTRANSFERENCIA", "TR.NUMTRANSFERENCIA", "Buscar Transferencias", "TR.CODSUCURSAL = " & SucCodigo & "  AND TR.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),TR.FECHATRANSFERENCIA,103)", "Fecha", _
                                   "S.DESSUCURSAL", "Origen", "SU.DESSUCURSAL", "Destino", "", "", _
                                   "")
        End If

        ' When a transfer was picked, its code goes into TextBox8, which the quantity checks and
        ' the printed data sets later read. AsignarDataBindsBuscar then loads it before
        ' CargarDatos is set.
        If Not Campo_clave_tablas = 0 Then
            TextBox8.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox8.Text))
            CargarDatos = True
        End If
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder. An add entry whose key equals the form name
    ''' maximizes the window. The two colour keys set the gradient corners by colour name.
    ''' </summary>
    Private Sub Configuraciones()
        ' The file is looked for beside the running assembly, not in the current directory, so
        ' launching from elsewhere still finds it. A missing file makes Load throw.
        Dim _Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim _Ruta As String = _Assembly.Location
        Dim _Directorio As String = _Ruta
        _Directorio = System.IO.Path.GetDirectoryName(_Ruta)
        Dim _ConfigFile As New System.IO.FileInfo(_Directorio & "\ElriVo.xml")

        Dim config As New XmlDocument
        ' With no resolver, Load does not fetch external DTDs or entities that the file
        ' references.
        config.XmlResolver = Nothing
        config.Load(_ConfigFile.FullName)
        'para cargar el archivo de configuración 
        Dim attribCollection As XmlNode


        ' Only add children of configuration/Usuario are read, and a missing element makes the
        ' lookup return Nothing and the loop throw. Each add must carry a key attribute, since
        ' GetNamedItem returns Nothing otherwise. When a colour key repeats, the later entry wins.
        For Each attribCollection In config.Item("configuration").Item("Usuario")
            If attribCollection.Name = "add" Then
                If attribCollection.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    Me.WindowState = FormWindowState.Maximized
                End If
                If attribCollection.Attributes.GetNamedItem("key").Value = "TransferenciasColor1" Then
                    ' For text that is neither a colour name nor hex, ColorGuardado gives all
                    ' components zero rather than raising an error.
                    Me.TopLeftColor.Color = ColorGuardado(attribCollection.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If attribCollection.Attributes.GetNamedItem("key").Value = "TransferenciasColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(attribCollection.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub


End Class
