Partial Public Class Transferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation and a valid printer, then prints the saved transfer (TextBox8).
    ''' </summary>
    Private Sub ImprimirComprobante()
        If MsgBox("Desea imprimir este Comprobante", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Transferencia") = MsgBoxResult.Yes Then
            ' The loop repeats until a looked-up name passes the validity check or the user
            ' presses Cancel, so after it nomImpresora is either a usable printer name or empty.
            Do While nomImpresora = ""
                Mensajes("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    ' Supervisors take the printer of the destination branch, others the origin's.
                    If UsuNivel = 2 Then
                        ' Val turns an empty or non-numeric Tag into 0, so the filter always gets
                        ' a number for the branch and voucher type.
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Val(TextBox2.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Val(TextBox1.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP", IpMaquina, EmpCodigo)
                    End If
                    Dim printDoc As New System.Drawing.Printing.PrintDocument()
                    printDoc.PrinterSettings.PrinterName = nomImpresora
                    ' IsValid tells whether the name matches an installed printer; clearing the
                    ' name on failure makes the loop ask again.
                    If Not printDoc.PrinterSettings.IsValid Then
                        Mensajes("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    ' The PrintDocument is only used for the check above, so it is disposed
                    ' whether or not the name was valid.
                    printDoc.Dispose()
                Else
                    ' Cancel leaves the loop with nomImpresora still empty, which the next test
                    ' reports as not printed.
                    Exit Do
                End If
            Loop
            If nomImpresora = "" Then
                Mensajes("Comprobante no impreso")
            Else
                Mensajes("Imprimiendo Comprobante")
                ' The report type depends on an exact match with the form caption; any other
                ' caption prints the plain transfer report.
                If Me.Text = "Transferencia con Impresión de Nota de Remisión" Then
                    ' reporte has to be assigned before Imprimir is called, because Imprimir reads
                    ' and sets its print options.
                    reporte = New Reportes.impNotaRemisión
                    Imprimir(informe.ImpNotaRemisión(Val(TextBox8.Text), TARJETAS, ESN, SIMCARD, CARGAEXPRES))
                Else
                    reporte = New Reportes.imptransferencia
                    Imprimir(informe.ImpTransferencia(Val(TextBox8.Text), TARJETAS, ESN, SIMCARD, CARGAEXPRES, ""))
                End If
            End If
        Else
            Mensajes("Comprobante no impreso")
        End If
    End Sub

    ''' <summary>
    ''' Sends the report already placed in reporte to nomImpresora, one copy, 350-twip margins.
    ''' </summary>
    Private Sub Imprimir(ByVal datos As DataSet)
        ' The margins are read, changed and then applied back as a whole before the data source
        ' and printer are set; 350 twips is about 0.24 inch (350 / 1440).
        Dim margenes As CrystalDecisions.Shared.PageMargins = reporte.PrintOptions.PageMargins
        margenes.bottomMargin = 350
        margenes.leftMargin = 350
        margenes.rightMargin = 350
        margenes.topMargin = 350
        reporte.PrintOptions.ApplyPageMargins(margenes)
        reporte.SetDataSource(datos)
        reporte.PrintOptions.PrinterName = nomImpresora
        ' One copy, not collated; a start and end page of 0 and 0 prints every page.
        reporte.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>
    ''' Shows the loaded transfer in the report viewer.
    ''' </summary>
    Private Sub ImprimePantalla()
        ' Each call opens a new viewer form and replaces reporte, so the previous report object is
        ' no longer referenced here.
        Ver = New VerInformes
        reporte = New Reportes.imptransferencia
        reporte.SetDataSource(informe.ImpTransferencia(Val(TextBox8.Text), TARJETAS, ESN, SIMCARD, CARGAEXPRES, ""))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Shows the products of the acopio (TextBox8.Tag) that the stock did not cover.
    ''' </summary>
    Private Sub ImprimePantallaNoCubiertos()
        Ver = New VerInformes
        reporte = New Reportes.ImpNoCubiertos
        ' TextBox8.Tag holds the CODACOPIO value bound from the header row in AsignarDataBinds.
        reporte.SetDataSource(informe.ImpNoCubiertos(TextBox8.Tag))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Prints the remission notes of every transfer generated from the acopio in TextBox8.Tag.
    ''' </summary>
    Private Sub ImprimirRemisionesAcopio()
        ' There is no prompt here, unlike ImprimirComprobante: it uses whatever nomImpresora
        ' already holds, and both empty and "0" count as having no printer.
        If nomImpresora = "" Or nomImpresora = "0" Then
            Mensajes("Esta maquina no tiene definida una impresora válida")
            Exit Sub
        End If
        Mensajes("Imprimiendo Remisiones")
        reporte = New Reportes.impRangoNotaRemisión
        ' CLng, unlike Val, raises an error when the Tag is an empty or non-numeric string.
        Imprimir(informe.ImpRangoNotaRemisión(" AND T.CODACOPIO = " & CLng(TextBox8.Tag) & " ", TARJETAS, ESN, SIMCARD, CARGAEXPRES))
    End Sub

    ''' <summary>
    ''' Product search prefiltered with the text typed in TextBox6; a choice fills TextBox6 (code
    ''' in Tag) and TextBox7.
    ''' </summary>
    Public Sub buscar()
        ' The text typed in TextBox6 is the last argument and prefilters the list; the choice
        ' comes back through Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas.
        MdBuscador.Buscar_Tabla("PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO", "P.DESPRODUCTO", _
                               "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", _
                               "RTRIM(R.DESRUBRO)", "Rubro", "", "", "", "", _
                               TextBox6.Text.Trim)
        ' A key of zero means nothing was chosen, so all three fields keep their values.
        If Not Campo_clave_tablas = 0 Then
            TextBox6.Tag = Campo_clave_tablas
            TextBox6.Text = Campo_numero_tablas
            TextBox7.Text = Campo_descripcion_tablas
        End If
        ' Focus returns to TextBox6 in both cases, which fires TextBox6_GotFocus and so
        ' MoverLinea.
        TextBox6.Focus()
    End Sub

End Class
