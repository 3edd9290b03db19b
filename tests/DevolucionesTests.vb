Imports Xunit
Imports System.Windows.Forms

Public Class DevolucionesTests
    Private Shared ReadOnly azar As New Random

    Private Shared Sub Sql(ByVal s As String)
        BD.ABD.Ejecutar(s)
    End Sub

    ' Voiding a return marks it voided and takes its returned units out of the branch's stock.
    <Fact>
    Public Sub AnularDevolucion_MarcaAnuladaYDescuentaStock()
        Sesion.Iniciar()
        Dim n As Integer = azar.Next(10000, 99999) * 10
        Sql("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, CODEMPRESA) VALUES (" & n & ", 'NC" & n & "', 'NOTA CREDITO', 1)")
        Sql("INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, APELLIDO, FECHAINGRESO, CODEMPRESA) VALUES (" & n & ", '" & n & "', 'CLIENTE', GETDATE(), 1)")
        For p As Integer = 1 To 2
            Sql("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, FECHAINGRESO, CODEMPRESA) VALUES (" & n + p & ", 'D" & n + p & "', 'PRODUCTO " & p & "', GETDATE(), 1)")
            Sql("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, CODEMPRESA) VALUES (" & n + p & ", 1, 10, 1)")
            Sql("INSERT INTO DEVOLUCIONDETALLE (CODDEVOLUCION, LINEA, CODPRODUCTO, CODSUCURSAL, CANTIDADDEVOLUCION, CODEMPRESA) VALUES (" & n & ", " & p & ", " & n + p & ", 1, " & p + 1 & ", 1)")
        Next
        Sql("INSERT INTO DEVOLUCION (CODDEVOLUCION, NUMDEVOLUCION, CODCOMPROBANTE, CODSUCURSAL, CODCLIENTE, CODMONEDA, FECHADEVOLUCION, TOTALDEVOLUCION, CODEMPRESA) VALUES (" & _
            n & ", 'NC-" & n & "', " & n & ", 1, " & n & ", 1, GETDATE(), 5000, 1)")
        Dim f = Sesion.Abrir(Of Stock.AnularDevolucionVenta)()
        f.TextBox3.Text = "NC" & n
        f.GetType().GetMethod("TextBox3_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {f, EventArgs.Empty})
        f.TextBox4.Text = "NC-" & n
        f.GetType().GetMethod("TextBox4_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {f, EventArgs.Empty})
        f.cmdAnular.PerformClick()
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT ESTADO FROM DEVOLUCION WHERE CODDEVOLUCION = " & n)))
        Assert.Equal(8D, CDec(Sesion.Consultar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & n + 1)))
        Assert.Equal(7D, CDec(Sesion.Consultar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & n + 2)))
        f.Close()
    End Sub
End Class
