Imports Xunit
Imports System.Windows.Forms

''' <summary>
''' The people catalogs (collectors, sellers and their types, supervisors, customer types, segments,
''' lines of business, drivers, transport types, buyers, card scales, customer transfer), worked
''' through their screens as a user would.
''' </summary>
Public Class PersonasTests

#Region "Ayudas"
    Private Shared sec As Integer

    ''' <summary>A number no other run has used, of up to 9 digits.</summary>
    Private Shared Function Unico() As String
        sec += 1
        Return (DateTime.Now.Ticks \ 10000 Mod 10000000).ToString & sec
    End Function

    Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal nombre As String) As T
        Return CType(f.Controls.Find(nombre, True)(0), T)
    End Function

    Private Shared Sub Pulsar(ByVal f As Form, ByVal boton As String)
        Ctl(Of Button)(f, boton).PerformClick()
        Sesion.Esperar(30)
    End Sub

    Private Shared Sub Escribir(ByVal f As Form, ByVal caja As String, ByVal texto As String)
        Ctl(Of Control)(f, caja).Text = texto
    End Sub

    ''' <summary>New, the number and description typed, Save.</summary>
    Private Shared Sub Alta(ByVal f As Form, ByVal numero As String, ByVal descripcion As String, Optional ByVal llenar As Action = Nothing)
        Pulsar(f, "cmdNuevo")
        Escribir(f, "TextBox1", numero)
        Escribir(f, "TextBox2", descripcion)
        If llenar IsNot Nothing Then llenar()
        Pulsar(f, "cmdGrabar")
    End Sub

    ''' <summary>Modify, a new description, Save.</summary>
    Private Shared Sub Cambio(ByVal f As Form, ByVal descripcion As String)
        Pulsar(f, "cmdModificar")
        Escribir(f, "TextBox2", descripcion)
        Pulsar(f, "cmdGrabar")
    End Sub

    ''' <summary>Delete, answering frmMensaje with Yes.</summary>
    Private Shared Sub Baja(ByVal f As Form)
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        Pulsar(f, "cmdEliminar")
    End Sub

    ''' <summary>The last text shown in the main window's popup.</summary>
    Private Shared Function Aviso() As String
        Return Stock.Principal.MDI.WinPopup1.WinPopupMensaje
    End Function

    Private Shared Function Contar(ByVal sql As String) As Integer
        Return CInt(Sesion.Consultar("SELECT COUNT(*) FROM " & sql))
    End Function

    ''' <summary>The report button's data (first table), its viewer closed again.</summary>
    Private Shared Function Informe(ByVal f As Form) As DataTable
        Pulsar(f, "cmdReporte")
        Stock.Principal.Ver.Close()
        Return CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource.Tables(0)
    End Function

    ''' <summary>The report order a right click on the report button asks for: 0 alphabetical, 1 by number.</summary>
    Private Shared Sub Orden(ByVal f As Form, ByVal tipo As Integer)
        f.GetType().GetField("tipo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, tipo)
    End Sub

    Private Shared Function Columna(ByVal t As DataTable, ByVal nombre As String) As List(Of String)
        Return t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(nombre)).Trim).ToList
    End Function

    ''' <summary>
    ''' A two-box catalog: two rows added, the first changed, the last and first rows shown, the
    ''' report listing both, the second deleted.
    ''' </summary>
    Private Shared Sub Catalogo(Of T As {Form, New})(ByVal tabla As String, ByVal numero As String, ByVal descripcion As String, Optional ByVal informeNumero As String = Nothing)
        Dim f As T = Sesion.Abrir(Of T)()
        Dim a As String = Unico(), b As String = Unico()
        Alta(f, a, "PRIMERO " & a)
        Alta(f, b, "SEGUNDO " & b)
        Assert.Equal("Registro guardado correctamente", Aviso())
        Assert.Equal(b, Ctl(Of TextBox)(f, "TextBox1").Text.Trim)
        Pulsar(f, "cmdAnterior")
        Assert.Equal(a, Ctl(Of TextBox)(f, "TextBox1").Text.Trim)
        Cambio(f, "CAMBIADO " & a)
        Assert.Equal(1, Contar(tabla & " WHERE " & numero & " = '" & a & "' AND " & descripcion & " = 'CAMBIADO " & a & "'"))
        If informeNumero IsNot Nothing Then
            Dim nums As List(Of String) = Columna(Informe(f), informeNumero)
            Assert.Contains(a, nums)
            Assert.Contains(b, nums)
        End If
        Pulsar(f, "cmdUltimo")
        Baja(f)
        Assert.Equal("Registro Eliminado", Aviso())
        Assert.Equal(0, Contar(tabla & " WHERE " & numero & " = '" & b & "'"))
        Assert.Equal(1, Contar(tabla & " WHERE " & numero & " = '" & a & "'"))
        f.Close()
    End Sub
#End Region

#Region "Un recorrido por pantalla"
    <Fact>
    Public Sub EjecutivoCta_AltaCambioInformeBaja()
        Catalogo(Of Stock.EjecutivoCta)("EJECUTIVOCTA", "NUMEJECUTIVO", "DESEJECUTIVO", "NUMEJECUTIVO")
    End Sub

    <Fact>
    Public Sub TipoVendedor_AltaCambioInformeBaja()
        Catalogo(Of Stock.TipoVendedor)("TIPOVENDEDOR", "NUMTIPOVENDEDOR", "DESTIPOVENDEDOR", "NUMTIPOVENDEDOR")
    End Sub

    <Fact>
    Public Sub TipoCliente_AltaCambioInformeBaja()
        Catalogo(Of Stock.TipoCliente)("TIPOCLIENTE", "NUMTIPOCLIENTE", "DESTIPOCLIENTE", "NUMTIPOCLIENTE")
    End Sub

    <Fact>
    Public Sub Segmento_AltaCambioBaja()
        Catalogo(Of Stock.Segmento)("SEGMENTO", "NUMSEGMENTO", "DESSEGMENTO")
    End Sub

    <Fact>
    Public Sub LineaNegocio_AltaCambioInformeBaja()
        Catalogo(Of Stock.LineaNegocio)("LINEANEGOCIO", "NUMLINEANEGOCIO", "DESLINEANEGOCIO", "NUMLINEA")
    End Sub

    <Fact>
    Public Sub LineaNegocioCliPro_AltaCambioInformeBaja()
        Catalogo(Of Stock.LineaNegocioCliPro)("LINEANEGOCIO", "NUMLINEANEGOCIO", "DESLINEANEGOCIO", "NUMLINEA")
    End Sub

    <Fact>
    Public Sub TipoTransporte_AltaCambioInformeBaja()
        Catalogo(Of Stock.TipoTransporte)("TIPOTRANSPORTE", "NUMTRANSPORTE", "DESTRANSPORTE", "NUMTRANSPORTE")
    End Sub

    <Fact>
    Public Sub ResponsableCompra_AltaCambioInformeBaja()
        Catalogo(Of Stock.ResponsableCompra)("RESPONSABLE", "NUMRESPONSABLE", "DESRESPONSABLE", "NUMRESPONSABLE")
    End Sub

    <Fact>
    Public Sub Cobrador_GuardaUsuarioYRubros()
        Dim f = Sesion.Abrir(Of Stock.Cobrador)()
        Dim a As String = Unico()
        Alta(f, a, "COBRADOR " & a, Sub()
                                        f.TextBox3.Tag = 1
                                        f.CheckBox2.Checked = False
                                    End Sub)
        Assert.Equal(1, Contar("COBRADOR WHERE NUMCOBRADOR = '" & a & "' AND USUARIO = 1 AND TIPO_TELEFONIA = 1 AND TIPO_MASIVO = 0"))
        Assert.Equal("ADMIN", f.TextBox3.Text.Trim)
        Cambio(f, "OTRO " & a)
        Dim t As DataTable = Informe(f)
        Assert.Contains("OTRO " & a, Columna(t, "DESCOBRADOR"))
        Baja(f)
        Assert.Equal(0, Contar("COBRADOR WHERE NUMCOBRADOR = '" & a & "'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub Choferes_GuardaCedula()
        Dim f = Sesion.Abrir(Of Stock.Choferes)()
        Dim a As String = Unico()
        Alta(f, a, "CHOFER " & a, Sub() f.TextBox3.Text = "1234567")
        Pulsar(f, "cmdModificar")
        f.TextBox3.Text = "7654321"
        Pulsar(f, "cmdGrabar")
        Assert.Equal(1, Contar("CHOFERES WHERE NUMCHOFER = '" & a & "' AND NUMCEDULA = '7654321'"))
        Assert.Contains(a, Columna(Informe(f), "NUMCHOFER"))
        Baja(f)
        Assert.Equal(0, Contar("CHOFERES WHERE NUMCHOFER = '" & a & "'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub EscalaTarjetas_GuardaPorcentajesYTopes()
        Dim f = Sesion.Abrir(Of Stock.EscalaTarjetas)()
        Dim a As String = Unico()
        Alta(f, a, "ESCALA " & a, Sub()
                                      f.TxtMoneda2.Text = "1,5"
                                      f.TxtMoneda1.Text = "1.000.000"
                                      f.TxtMoneda12.Text = "9000000"
                                  End Sub)
        Assert.Equal(1, Contar("ESCALATARJETAS WHERE NUMESCALA = '" & a & "' AND PORCENTAJE = 1.5 AND TOPEIMPORTE = 1000000 AND TOPEIMPORTE6 = 9000000 AND PORCENTAJE3 = 0"))
        Pulsar(f, "cmdModificar")
        f.TxtMoneda3.Text = "2"
        Pulsar(f, "cmdGrabar")
        Assert.Equal(1, Contar("ESCALATARJETAS WHERE NUMESCALA = '" & a & "' AND PORCENTAJE2 = 2 AND PORCENTAJE = 1.5"))
        Baja(f)
        Assert.Equal(0, Contar("ESCALATARJETAS WHERE NUMESCALA = '" & a & "'"))
        f.Close()
    End Sub
#End Region

#Region "Reglas"
    <Fact>
    Public Sub NumeroRepetido_NoSeGuarda()
        Dim f = Sesion.Abrir(Of Stock.TipoVendedor)()
        Dim a As String = Unico()
        Alta(f, a, "UNO")
        Alta(f, a, "OTRO")
        Assert.Equal("El registro no se ha guardado", Aviso())
        Assert.Equal(1, Contar("TIPOVENDEDOR WHERE NUMTIPOVENDEDOR = '" & a & "'"))
        Pulsar(f, "cmdCancelar")
        f.Close()
    End Sub

    <Fact>
    Public Sub DescripcionVacia_NoSeGuarda()
        Dim f = Sesion.Abrir(Of Stock.TipoCliente)()
        Dim a As String = Unico()
        Alta(f, a, "  ")
        Assert.Equal("Ingrese una Descripción", Aviso())
        Assert.Equal(0, Contar("TIPOCLIENTE WHERE NUMTIPOCLIENTE = '" & a & "'"))
        Pulsar(f, "cmdCancelar")
        f.Close()
    End Sub

    <Fact>
    Public Sub InformeNumerico_OrdenaPorNumero()
        Dim f = Sesion.Abrir(Of Stock.TipoTransporte)()
        Dim a As String = Unico()
        Alta(f, a & "9", "ZZ " & a)
        Alta(f, a & "10", "AA " & a)
        Orden(f, 1)
        Dim nums As List(Of String) = Columna(Informe(f), "NUMTRANSPORTE")
        Assert.True(nums.IndexOf(a & "9") < nums.IndexOf(a & "10"))
        Orden(f, 0)
        nums = Columna(Informe(f), "NUMTRANSPORTE")
        Assert.True(nums.IndexOf(a & "10") < nums.IndexOf(a & "9"))
        f.Close()
    End Sub
#End Region

End Class
