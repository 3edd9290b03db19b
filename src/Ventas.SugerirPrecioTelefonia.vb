' Looks up a sale by its number and suggests a price for a product on the sales form.
' BuscarXNumero opens a search over sales joined to customers and receipt types. The search is
' limited to the session period and, for users whose level is not 1, to the session branch. The
' chosen key drives AsignarDataBindsBuscar. SugerirPrecioTelefonia reads the product's price rows
' for the session company and tests them against values held in form controls, in a fixed order of
' rules. It returns the first price found, which most rules convert using TxtMoneda1 and
' TxtMoneda24. Both methods work through shared form state, writing TextBox1, txtPrecio,
' CargarDatos and RetornarPrioridad as well as returning values.
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    Public Sub BuscarXNumero()
        ' The form's Tag picks the receipt set: when it is 3, only sales whose receipt type code
        ' is GIRC or RC are offered, and any other Tag value excludes those two types. In both
        ' modes, sales with ESTADO 5 are hidden and FECHAVENTA must lie between Principal.PERIODO1
        ' and Principal.PERIODO2.
        If Me.Tag <> 3 Then
            ' Level 1 users search every branch, while any other level gets an extra V.CODSUCURSAL
            ' filter on Principal.SucCodigo. The filter text ends at V.CODEMPRESA = when it is
            ' passed to Buscar_Tabla.
            If Principal.UsuNivel = 1 Then
                MdBuscador.Buscar_Tabla("VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE= C.CODCLIENTE INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "RTRIM(V.NUMVENTA) + ' - ' + TC.NUMTIPOCOMPRO", "V.CODVENTA", "CONVERT(VARCHAR(10),V.FECHAVENTA,103)", "Buscar Ventas", "V.ESTADO NOT IN (5) AND (TC.NUMTIPOCOMPRO <> 'GIRC' AND TC.NUMTIPOCOMPRO <> 'RC') AND FECHAVENTA BETWEEN CAST ('" & Principal.PERIODO1 & "' AS DATETIME) AND CAST ('" & Principal.PERIODO2 & "' AS DATETIME) AND V.CODEMPRESA = ", "", "", "TC.DESCOMPROBANTE", "Comprobante", "CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END", "MODALIDAD", "ISNULL(V.TIMBRADO, 0)", "Timbrado", "", "", "")
            Else
                MdBuscador.Buscar_Tabla("VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE= C.CODCLIENTE INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "RTRIM(V.NUMVENTA) + ' - ' + TC.NUMTIPOCOMPRO", "V.CODVENTA", "CONVERT(VARCHAR(10),V.FECHAVENTA,103)", "Buscar Ventas", "V.ESTADO NOT IN (5) AND (TC.NUMTIPOCOMPRO <> 'GIRC' AND TC.NUMTIPOCOMPRO <> 'RC')  AND V.CODSUCURSAL = " & Principal.SucCodigo & " AND FECHAVENTA BETWEEN CAST ('" & Principal.PERIODO1 & "' AS DATETIME) AND CAST ('" & Principal.PERIODO2 & "' AS DATETIME)  AND V.CODEMPRESA = ", "", "", "TC.DESCOMPROBANTE", "Comprobante", "CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END", "MODALIDAD", "ISNULL(V.TIMBRADO, 0)", "Timbrado", "", "", "")
            End If
            ' A key of 0 is taken as no selection, so a search that picks nothing leaves the
            ' loaded sale and CargarDatos as they were. Otherwise the key passes through TextBox1
            ' and Val before AsignarDataBindsBuscar loads that sale.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Text = MdBuscador.Campo_clave_tablas
                AsignarDataBindsBuscar(CLng(Val(TextBox1.Text)))
                CargarDatos = True
            End If
        Else
            If Principal.UsuNivel = 1 Then
                MdBuscador.Buscar_Tabla("VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE= C.CODCLIENTE INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "RTRIM(V.NUMVENTA) + ' - ' + TC.NUMTIPOCOMPRO", "V.CODVENTA", "CONVERT(VARCHAR(10),V.FECHAVENTA,103)", "Buscar Ventas", "V.ESTADO NOT IN (5) AND (TC.NUMTIPOCOMPRO = 'GIRC' OR TC.NUMTIPOCOMPRO = 'RC') AND FECHAVENTA BETWEEN CAST ('" & Principal.PERIODO1 & "' AS DATETIME) AND CAST ('" & Principal.PERIODO2 & "' AS DATETIME) AND V.CODEMPRESA = ", "", "", "TC.DESCOMPROBANTE", "Comprobante", "CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END", "MODALIDAD", "ISNULL(V.TIMBRADO, 0)", "Timbrado", "", "", "")
            Else
                MdBuscador.Buscar_Tabla("VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE= C.CODCLIENTE INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "RTRIM(V.NUMVENTA) + ' - ' + TC.NUMTIPOCOMPRO", "V.CODVENTA", "CONVERT(VARCHAR(10),V.FECHAVENTA,103)", "Buscar Ventas", "V.ESTADO NOT IN (5) AND (TC.NUMTIPOCOMPRO = 'GIRC' OR TC.NUMTIPOCOMPRO = 'RC') AND V.CODSUCURSAL = " & Principal.SucCodigo & " AND FECHAVENTA BETWEEN CAST ('" & Principal.PERIODO1 & "' AS DATETIME) AND CAST ('" & Principal.PERIODO2 & "' AS DATETIME) AND V.CODEMPRESA = ", "", "", "TC.DESCOMPROBANTE", "Comprobante", "CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END", "MODALIDAD", "ISNULL(V.TIMBRADO, 0)", "Timbrado", "", "", "")
            End If
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Text = MdBuscador.Campo_clave_tablas
                AsignarDataBindsBuscar(CLng(Val(TextBox1.Text)))
                CargarDatos = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 when the product has no price rows, because o is then never assigned. Branch
    ''' matching reads the tags of TextBox35 and TextBox17, and currency matching reads the tags of
    ''' TextBox6, TextBox15 and TextBox16.
    ''' </summary>
    Public Function SugerirPrecioTelefonia(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long) As Decimal
        ' Price rows are fetched for the session company, with 0 as the third argument.
        detPrecio = sentVentas.Producto_Precio(CodProducto, Principal.EmpCodigo, 0)
        Dim a As Integer
        Dim b, e As Decimal
        Dim g As Integer
        Dim i As Long
        Dim o As Decimal
        Dim u As Decimal

        ' Each value of a applies one rule to all rows: 1 and 2 match a branch tag plus priority,
        ' 3 matches a currency plus priority, 4 matches priority alone, 5 to 7 match a currency, 8
        ' matches the customer type, and 9 accepts any row. The first rule that finds a row ends
        ' the search, so this order sets precedence.
        For a = 1 To 9
            RetornarPrioridad = 0
            For g = 0 To detPrecio.Rows.Count - 1
                i = detPrecio.Rows(g)("CODMONEDA")
                ' These two calls take the row's currency code before its rule is tested, ahead of
                ' the conversions that read canDecimales, TxtMoneda1 and TxtMoneda24.
                DecimalPrecio(i)
                CotizacionMonedaPrecio(i)
                txtPrecio.Text = detPrecio.Rows(g)("PRECIOVENTA")
                txtPrecio.TextoSQL(txtPrecio.Text)
                ' u keeps the row's price, and rules 6 to 9 convert u without rereading the row.
                u = txtPrecio.Text
                ' Resetting for every row means RetornarPrioridad holds the priority of the row
                ' that produced o, or stays 0 when there are no rows.
                RetornarPrioridad = 0
                Select Case a
                    Case 1
                        If detPrecio.Rows(g)("CODSUCURSAL") = TextBox35.Tag And detPrecio.Rows(g)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.Text = detPrecio.Rows(g)("PRECIOVENTA")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            b = TxtMoneda1.Text
                            e = TxtMoneda24.Text
                            ' Price times TxtMoneda24 over TxtMoneda1, rounded to canDecimales:
                            ' with u = 10, TxtMoneda24 = 7500, TxtMoneda1 = 1 and canDecimales =
                            ' 0, the result is 75000. The division is Decimal, so a 0 in
                            ' TxtMoneda1 raises DivideByZeroException.
                            txtPrecio.Text = Math.Round(u * e / b, canDecimales)
                            o = txtPrecio.Text
                            RetornarPrioridad = detPrecio.Rows(g)("CODPRIORIDAD")
                            a = 9
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(g)("CODSUCURSAL") = TextBox17.Tag And detPrecio.Rows(g)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.Text = detPrecio.Rows(g)("PRECIOVENTA")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            b = TxtMoneda1.Text
                            e = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(u * e / b, canDecimales)
                            o = txtPrecio.Text
                            RetornarPrioridad = detPrecio.Rows(g)("CODPRIORIDAD")
                            a = 9
                            Exit For
                        End If
                    Case 3
                        ' Rules 3 and 5 accept a row already in TextBox6.Tag's currency and return
                        ' its price without conversion.
                        If detPrecio.Rows(g)("CODMONEDA") = TextBox6.Tag And detPrecio.Rows(g)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.Text = detPrecio.Rows(g)("PRECIOVENTA")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            o = txtPrecio.Text
                            RetornarPrioridad = detPrecio.Rows(g)("CODPRIORIDAD")
                            a = 9
                            Exit For
                        End If
                    Case 4
                        ' Rule 4 accepts a priority match from any branch or currency and converts
                        ' it.
                        If detPrecio.Rows(g)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.Text = detPrecio.Rows(g)("PRECIOVENTA")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            b = TxtMoneda1.Text
                            e = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(u * e / b, canDecimales)
                            o = txtPrecio.Text
                            RetornarPrioridad = detPrecio.Rows(g)("CODPRIORIDAD")
                            a = 9
                            Exit For
                        End If
                    Case 5
                        If detPrecio.Rows(g)("CODMONEDA") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(g)("PRECIOVENTA")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            o = txtPrecio.Text
                            RetornarPrioridad = detPrecio.Rows(g)("CODPRIORIDAD")
                            a = 9
                            Exit For
                        End If
                    Case 6
                        ' Rules 6 and 7 convert from u rather than from the reread price, giving
                        ' the same figure.
                        If detPrecio.Rows(g)("CODMONEDA") = TextBox15.Tag Then
                            b = TxtMoneda1.Text
                            e = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(u * e / b, canDecimales)
                            o = txtPrecio.Text
                            RetornarPrioridad = detPrecio.Rows(g)("CODPRIORIDAD")
                            a = 9
                            Exit For
                        End If
                    Case 7
                        If detPrecio.Rows(g)("CODMONEDA") = TextBox16.Tag Then
                            b = TxtMoneda1.Text
                            e = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(u * e / b, canDecimales)
                            o = txtPrecio.Text
                            RetornarPrioridad = detPrecio.Rows(g)("CODPRIORIDAD")
                            ' Setting a to 9 makes Next step a to 10, so the final rule does not
                            ' run after this match.
                            a = 9
                            Exit For
                        End If
                    Case 8
                        ' The row's customer type is compared with the numeric value of TextBox11,
                        ' so blank text compares as 0.
                        If detPrecio.Rows(g)("CODTIPOCLIENTE") = Val(TextBox11.Text) Then
                            b = TxtMoneda1.Text
                            e = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(u * e / b, canDecimales)
                            o = txtPrecio.Text
                            RetornarPrioridad = detPrecio.Rows(g)("CODPRIORIDAD")
                            a = 9
                            Exit For
                        End If
                    ' The catch-all converts every row with no Exit For, so o and
                    ' RetornarPrioridad end with the last row's values, in the order that
                    ' Producto_Precio returns them.
                    Case Else
                        b = TxtMoneda1.Text
                        e = TxtMoneda24.Text
                        txtPrecio.Text = Math.Round(u * e / b, canDecimales)
                        o = txtPrecio.Text
                        RetornarPrioridad = detPrecio.Rows(g)("CODPRIORIDAD")
                End Select
            Next
        Next
        ' o was read back from txtPrecio's text, so it carries the rounding already applied, and
        ' txtPrecio shows the suggested price as a side effect.
        Return o
    End Function

End Class
