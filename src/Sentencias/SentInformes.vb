Namespace Global.SentInformes
    Partial Public Class Informes
        ''' <summary>
        ''' ConEmpresa reads these four fields each time it runs, so they have to be set before
        ''' Datos or ConEmpresa is called; empCodigo also keys the name lookup.
        ''' </summary>
        Public empCodigo As Long
        ''' <summary>
        ''' Written as is; Nothing or empty makes ConEmpresa fetch the name from EMPRESA instead.
        ''' </summary>
        Public empDescripcion As String
        Public empLogo As Byte()
        Public Membrete As Byte()

        ''' <summary>
        ''' What every report's data carries besides its rows: table EMPRESA, one row with the
        ''' company (empCodigo), its name (empDescripcion, or EMPRESA's when not given), logo and
        ''' letterhead. The report's own tables keep their names.
        ''' </summary>
        Friend Function ConEmpresa(ByVal ds As DataSet) As DataSet
            ' Tables.Add throws when ds already holds a table named EMPRESA, so ConEmpresa can run
            ' only once per DataSet; a DataSet that came from Datos already has it.
            Dim t As DataTable = ds.Tables.Add("EMPRESA")
            t.Columns.Add("CODEMPRESA", GetType(Long))
            t.Columns.Add("DESEMPRESA", GetType(String))
            t.Columns.Add("LOGO", GetType(Byte()))
            t.Columns.Add("MEMBRETE", GetType(Byte()))
            Dim nombre As String = empDescripcion
            If String.IsNullOrEmpty(nombre) Then nombre = Funcion.Funcion.Descripcion_Tabla("DESEMPRESA", "EMPRESA", "CODEMPRESA", empCodigo, empCodigo)
            ' Values follow the column order just added: code, name, logo, letterhead.
            t.Rows.Add(empCodigo, nombre, empLogo, Membrete)
            Return ds
        End Function

        ''' <summary>A report's data: the rows of sql as table nombre, with the company (ConEmpresa).</summary>
        Friend Function Datos(ByVal nombre As String, ByVal sql As String) As DataSet
            Dim ds As DataSet = BD.ABD.Consulta(sql)
            ' Only the first result table takes nombre; any further result sets of sql keep the
            ' names the DataSet gave them.
            ds.Tables(0).TableName = nombre
            Return ConEmpresa(ds)
        End Function
        Public Function infControlRentabilidadDetalladisimo(ByVal AppPath As String, ByVal EmpCodigo As Long, ByVal EmpDescripcion As String, ByVal p4 As Object, ByVal p5 As String, ByVal Importe6 As String, ByVal canDecimales As Integer, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal Fecha14 As String, ByVal Fecha15 As String, ByVal condiciones As String, ByVal condicionesVentas As String, ByVal ckFechaTitulo As Byte, ByVal IVentas As Byte, ByVal TipoFormato As Byte, ByVal TipoDetalleGasto As Byte, ByVal condicionesDebitos As String, ByVal Fecha23 As String, ByVal Fecha24 As String, ByVal TipoDiv As Byte, ByVal Total As Byte) As DataSet
            ' Only the first argument separates this report from
            ' infControlRentabilidadUltimoComparativo_unico, which passes False with the same
            ' remaining arguments.
            Return Rentabilidad(True, EmpCodigo, EmpDescripcion, p5, Importe6, canDecimales, p9, p11, p12, p13, Fecha14, Fecha15, condiciones, condicionesVentas, ckFechaTitulo, TipoFormato, Fecha23, Fecha24, TipoDiv, Total)
        End Function
        Public Function infControlRentabilidadUltimoComparativo_unico(ByVal AppPath As String, ByVal EmpCodigo As Long, ByVal EmpDescripcion As String, ByVal p4 As Object, ByVal p5 As String, ByVal Importe6 As String, ByVal canDecimales As Integer, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal Fecha14 As String, ByVal Fecha15 As String, ByVal condiciones As String, ByVal condicionesVentas As String, ByVal ckFechaTitulo As Byte, ByVal IVentas As Byte, ByVal TipoFormato As Byte, ByVal TipoDetalleGasto As Byte, ByVal condicionesDebitos As String, ByVal Fecha23 As String, ByVal Fecha24 As String, ByVal TipoDiv As Byte, ByVal Total As Byte) As DataSet
            Return Rentabilidad(False, EmpCodigo, EmpDescripcion, p5, Importe6, canDecimales, p9, p11, p12, p13, Fecha14, Fecha15, condiciones, condicionesVentas, ckFechaTitulo, TipoFormato, Fecha23, Fecha24, TipoDiv, Total)
        End Function
        Public Function infResumenCobranzasPOSCaja(ByVal rutaInforme As String, ByVal EmpCodigo As Long, ByVal EmpDescripcion As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal condiciones As String, ByVal p11 As Integer) As DataSet
            ' p11 = 0 adds the cashier columns, so charges are summed per day, cashier and
            ' terminal; any other value sums per day and terminal only.
            Return CobranzasPOS(EmpCodigo, EmpDescripcion, p4, p5, p6, p7, p8, p9, condiciones, If(p11 = 0, "F.NUMFACTURADOR, F.DESFACTURADOR, ", ""))
        End Function
        Public Function infResumenCobranzasPOSEquipoCaja(ByVal rutaInforme As String, ByVal EmpCodigo As Long, ByVal EmpDescripcion As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal condiciones As String) As DataSet
            ' Always without cashier columns: one row per day and terminal.
            Return CobranzasPOS(EmpCodigo, EmpDescripcion, p4, p5, p6, p7, p8, p9, condiciones, "")
        End Function

        ' The POS charges (COBRANZASPOS C) of the ranges added up per day and terminal, and per
        ' cashier too when porFacturador names its columns.
        Private Function CobranzasPOS(ByVal EmpCodigo As Long, ByVal EmpDescripcion As String, ByVal facturador1 As String, ByVal facturador2 As String, ByVal equipo1 As String, ByVal equipo2 As String, ByVal fecha1 As String, ByVal fecha2 As String, ByVal condiciones As String, ByVal porFacturador As String) As DataSet
            ' porFacturador is spliced into SELECT, GROUP BY and ORDER BY right before
            ' E.NUMEQUIPO, so it must be empty or end in ", ". The date is grouped as dd/mm/yyyy
            ' text (style 103), which drops the time of day, and sorted by MIN of the real date,
            ' since as text "15/01" would come after "01/02". The object array pairs each header
            ' label with InfRango's result for its two bounds.
            Return InfArmar(BD.ABD.Consulta("SELECT CONVERT(VARCHAR(10), C.FECHAPROCESO, 103) AS FECHA, " & porFacturador & "E.NUMEQUIPO, E.DESEQUIPO," & _
                " COUNT(*) AS CANTIDAD, SUM(C.IMPORTE) AS IMPORTE FROM COBRANZASPOS C INNER JOIN EQUIPOSPOS E ON E.CODEQUIPO = C.CODEQUIPO" & _
                " INNER JOIN FACTURADOR F ON F.CODFACTURADOR = C.CODFACTURADOR WHERE C.CODEMPRESA = " & EmpCodigo & " " & condiciones & _
                " GROUP BY CONVERT(VARCHAR(10), C.FECHAPROCESO, 103), " & porFacturador & "E.NUMEQUIPO, E.DESEQUIPO ORDER BY MIN(C.FECHAPROCESO), " & porFacturador & "E.NUMEQUIPO"), _
                EmpCodigo, EmpDescripcion, New Object() {"Facturador", InfRango(facturador1, facturador2), "Equipo", InfRango(equipo1, equipo2), "Fecha", InfRango(fecha1, fecha2)})
        End Function
        Public Function InsertaDwRenta(ByVal dsPrincipal As DataSet, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Same save as InsertaDwRentaDetalles, into DWRENTA rather than DWRENTADETALLE.
            Return GuardarRenta("DWRENTA", dsPrincipal, UsuCodigo, EmpCodigo)
        End Function
        Public Function InsertaDwRentaDetalles(ByVal dsPrincipal As DataSet, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return GuardarRenta("DWRENTADETALLE", dsPrincipal, UsuCodigo, EmpCodigo)
        End Function
    End Class
End Namespace
