' Report data for the screens of "Catálogos: personas y clasificación comercial".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function infChofer(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infCobrador(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infEjecutivoCta(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infHistoricoVendedor(ByVal Opcion1 As Double, ByVal canDecimales As Integer, ByVal tipo As Integer, ByVal CODVENDEDOR As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infLineaNegocio(ByVal tipo As Integer, ByVal err As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infResponsableCompra(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infSupervisor(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infTipoCliente(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infTipoTransporte(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infTipoVendedor(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infVendedor(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
