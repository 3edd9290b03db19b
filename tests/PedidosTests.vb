Imports Xunit
Imports System.Windows.Forms

''' <summary>Orders (Pedidos) made through their screen, on a customer, list and products of the test's own.</summary>
Public Class PedidosTests
    Private Shared Function Sig(ByVal tabla As String, ByVal campo As String) As Long
        Return CLng(Sesion.Consultar("SELECT ISNULL(MAX(" & campo & "), 0) + 1 FROM " & tabla))
    End Function

    Private Shared Sub Llamar(ByVal f As Object, ByVal metodo As String)
        f.GetType().GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
    End Sub

    ''' <summary>A customer, a voucher type, a price list and two products; returns their codes.</summary>
    Private Shared Function Datos() As Long()
        Dim cli = Sig("CLIENTES", "CODCLIENTE"), comp = Sig("TIPOCOMPROBANTE", "CODCOMPROBANTE"), lista = Sig("TIPOLISTA", "CODLISTA")
        BD.ABD.Ejecutar("INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, APELLIDO, NOMBRE, CODEMPRESA) VALUES (" & cli & ", 'PC" & cli & "', 'GOMEZ', 'ANA', 1)")
        BD.ABD.Ejecutar("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, CODEMPRESA) VALUES (" & comp & ", 'PE" & comp & "', 'PEDIDO', 1)")
        BD.ABD.Ejecutar("INSERT INTO TIPOLISTA (CODLISTA, NUMLISTA, DESLISTA, CODEMPRESA) VALUES (" & lista & ", 'L" & lista & "', 'LISTA PEDIDO', 1)")
        Dim p1 = Sig("PRODUCTOS", "CODPRODUCTO")
        BD.ABD.Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODEMPRESA) VALUES (" & p1 & ", 'PB" & p1 & "', 'ARROZ " & p1 & "', 1, 1)")
        BD.ABD.Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODEMPRESA) VALUES (" & p1 + 1 & ", 'PB" & p1 + 1 & "', 'FIDEO " & p1 + 1 & "', 1, 1)")
        Return New Long() {cli, comp, lista, p1, p1 + 1}
    End Function

    ''' <summary>Fills the header as the user's picks leave it.</summary>
    Private Shared Sub Cabecera(ByVal f As Stock.Pedidos, ByVal d As Long())
        f.TextBox2.Text = "PC" & d(0) : f.TextBox2.Tag = d(0)
        f.TextBox3.Text = "PE" & d(1) : f.TextBox3.Tag = d(1)
        f.TextBox4.Text = "1"
        f.TextBox6.Tag = 1
        f.TxtMoneda1.Text = "1" : f.TxtMoneda2.Text = "1"
        f.TextBox21.Text = "L" & d(2) : f.TextBox21.Tag = d(2)
    End Sub

    ''' <summary>One product line as the entry boxes leave it before it is added.</summary>
    Private Shared Sub Linea(ByVal f As Stock.Pedidos, ByVal cod As Long, ByVal cantidad As String, ByVal precio As String, ByVal lista As Long)
        f.TextBox9.Text = "PB" & cod : f.TextBox9.Tag = cod
        f.TextBox10.Text = "PRODUCTO " & cod
        f.TextBox5.Tag = lista : f.TextBox5.Text = "L" & lista
        f.TxtMoneda3.Text = cantidad : f.TxtMoneda4.Text = precio
        For Each t In New Global.TxtMoneda.TxtMoneda() {f.TxtMoneda5, f.TxtMoneda6, f.TxtMoneda18, f.TxtMoneda19, f.TxtMoneda28, f.TxtMoneda29, f.TxtMoneda30}
            t.Text = "0"
        Next
        f.TxtMoneda20.Text = "1"
        Llamar(f, "MakeDataSet")
    End Sub

    ' Job "Cargar Pedido": an order of two lines is saved, read back and shown again on the screen.
    <Fact>
    Public Sub CargarPedido_GrabaCabeceraYLineas()
        Sesion.Iniciar()
        Dim d = Datos()
        Dim f = Sesion.Abrir(Of Stock.Pedidos)()
        Cabecera(f, d)
        Linea(f, d(3), "3", "2500", d(2))
        Linea(f, d(4), "2", "1000", d(2))
        f.cmdGrabar.PerformClick()
        Sesion.Esperar()
        Dim cod = CLng(Sesion.Consultar("SELECT MAX(CODPEDIDO) FROM PEDIDO WHERE CODCLIENTE = " & d(0)))
        Assert.Equal(2, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PEDIDODETALLE WHERE CODPEDIDO = " & cod)))
        Assert.Equal(3D, CDec(Sesion.Consultar("SELECT CANTIDADPEDIDO FROM PEDIDODETALLE WHERE CODPEDIDO = " & cod & " AND CODPRODUCTO = " & d(3))))
        Assert.Equal(1000D, CDec(Sesion.Consultar("SELECT PRECIOVENTABRUTO FROM PEDIDODETALLE WHERE CODPEDIDO = " & cod & " AND LINEANUMERO = 2")))
        Assert.Equal(CLng(d(2)), CLng(Sesion.Consultar("SELECT CODLISTA FROM PEDIDO WHERE CODPEDIDO = " & cod)))
        ' Browsing to the last order shows it back with its customer and lines.
        Llamar(f, "Cancelar")
        Llamar(f, "Ultimo")
        Assert.Equal(CStr(cod), f.TextBox1.Text)
        Assert.Equal("PC" & d(0), f.TextBox2.Text.Trim)
        Assert.Equal(2, CType(f.GetType().GetField("dtDetalle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), DataTable).Rows.Count)
        f.Close()
    End Sub

    ' The checks before saving: an order without a customer is not saved.
    <Fact>
    Public Sub CargarPedido_SinClienteNoGraba()
        Sesion.Iniciar()
        Dim d = Datos()
        Dim f = Sesion.Abrir(Of Stock.Pedidos)()
        Cabecera(f, d)
        f.TextBox2.Tag = 0
        Linea(f, d(3), "1", "500", d(2))
        f.cmdGrabar.PerformClick()
        Sesion.Esperar()
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PEDIDO WHERE CODLISTA = " & d(2))))
        Assert.True(f.cmdGrabar.Enabled)
        f.Close()
    End Sub
End Class
