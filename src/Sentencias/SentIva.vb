Imports SentCatalogo

Namespace Global.SentIva
    ''' <summary>VAT rates (IVA); PRIORIDAD 1 marks the one rate used by default.</summary>
    Public Class IVA
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("IVA", "CODIVA", EmpCodigo)
        End Function
        ''' <summary>
        ''' The rate with its debit and credit accounts (code 0 and empty texts when none). Numbers come as
        ''' text in SQL form, as the screen shows them (TextoSQL); text also takes whatever a box left
        ''' bound to the row holds when the window closes (Mono validates every box on closing).
        ''' </summary>
        Public Function DsRecorrerDescripcion(ByVal CODIVA As Double) As DataTable
            Return Tabla("SELECT I.NUMIVA, I.DESIVA, CONVERT(VARCHAR(30), I.PORCENTAJEIVA) AS PORCENTAJEIVA, CONVERT(VARCHAR(30), I.COHEFICIENTE) AS COHEFICIENTE, CONVERT(VARCHAR(30), I.PRIORIDAD) AS PRIORIDAD, CONVERT(VARCHAR(30), ISNULL(I.CUENTADEBE, 0)) AS CUENTADEBE, ISNULL(D.NUMPLANCUENTA, '') AS NUMCUENTADEBE," & _
                " ISNULL(D.DESPLANCUENTA, '') AS DESCUENTADEBE, CONVERT(VARCHAR(30), ISNULL(I.CUENTAHABER, 0)) AS CUENTAHABER, ISNULL(H.NUMPLANCUENTA, '') AS NUMCUENTAHABER, ISNULL(H.DESPLANCUENTA, '') AS DESCUENTAHABER" & _
                " FROM IVA I LEFT JOIN PLANCUENTAS D ON D.CODPLANCUENTA = I.CUENTADEBE LEFT JOIN PLANCUENTAS H ON H.CODPLANCUENTA = I.CUENTAHABER WHERE I.CODIVA = " & CLng(CODIVA))
        End Function
        ''' <summary>A rate that a product has is kept.</summary>
        Public Function Eliminar(ByVal CODIVA As Long, ByVal NUMIVA As String, ByVal DESIVA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Baja("IVA", "CODIVA = " & CODIVA & " AND CODEMPRESA = " & EmpCodigo, "PRODUCTOS WHERE CODIVA = " & CODIVA)
        End Function
        Public Function Insertar(ByVal NUMIVA As String, ByVal DESIVA As String, ByVal Importe3 As String, ByVal Importe4 As String, ByVal PrioridadIva As Integer, ByVal CUENTADEBE As Object, ByVal CUENTAHABER As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            If Not Alta("IVA", "CODIVA", "NUMIVA", NUMIVA, "DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD, CUENTADEBE, CUENTAHABER", _
                Q(DESIVA) & ", " & Importe(Importe3) & ", " & Importe(Importe4) & ", " & PrioridadIva & ", " & Ref(CUENTADEBE) & ", " & Ref(CUENTAHABER), UsuCodigo, EmpCodigo) Then Return False
            Return UnaPrioridad(PrioridadIva, "NUMIVA <> " & Q(NUMIVA), EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODIVA As Long, ByVal NUMIVA As String, ByVal DESIVA As String, ByVal Importe4 As String, ByVal Importe5 As String, ByVal PrioridadIva As Integer, ByVal CUENTADEBE As Object, ByVal CUENTAHABER As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            If Not Cambio("IVA", "DESIVA = " & Q(DESIVA) & ", PORCENTAJEIVA = " & Importe(Importe4) & ", COHEFICIENTE = " & Importe(Importe5) & ", PRIORIDAD = " & PrioridadIva & _
                ", CUENTADEBE = " & Ref(CUENTADEBE) & ", CUENTAHABER = " & Ref(CUENTAHABER), "CODIVA = " & CODIVA & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo) Then Return False
            Return UnaPrioridad(PrioridadIva, "CODIVA <> " & CODIVA, EmpCodigo)
        End Function
        ' A rate saved as the default takes the mark from the others.
        Private Function UnaPrioridad(ByVal prioridad As Integer, ByVal otras As String, ByVal empresa As Long) As Boolean
            If prioridad = 1 Then BD.ABD.Ejecutar("UPDATE IVA SET PRIORIDAD = 0 WHERE " & otras & " AND CODEMPRESA = " & empresa)
            Return True
        End Function
    End Class
End Namespace
