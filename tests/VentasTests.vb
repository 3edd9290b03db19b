Imports Xunit
Imports System.Windows.Forms
Imports System.Reflection

''' <summary>
''' What the sale tests share: the data a sale needs (made here, with codes of their own), the
''' screen's private handlers called as the keys and focus changes call them, the texts of the
''' screens' pop-up messages, and the answers to the program's own modal dialogs (frmMensaje,
''' the print dialog, ClienteGirosR) so that they do not stop the run.
''' </summary>
Public Module Venta
    Public Popups As New List(Of String)
    ''' <summary>The answer frmMensaje gets (Yes prints, No does not).</summary>
    Public Imprimir As DialogResult = DialogResult.No
    Private WithEvents reloj As Timer

    Public Function Cod(ByVal tabla As String, ByVal campo As String) As Long
        Return CLng(Sesion.Consultar("SELECT ISNULL(MAX(" & campo & "), 0) + 1 FROM " & tabla))
    End Function

    Public Sub Sql(ByVal sql As String)
        BD.ABD.Ejecutar(sql)
    End Sub

    ''' <summary>A unique short text for the numbers users type.</summary>
    Public Function Nuevo(ByVal prefijo As String) As String
        Return prefijo & (Cod("VENTAS", "CODVENTA") Mod 100).ToString & Guid.NewGuid.ToString("N").Substring(0, 4).ToUpper
    End Function

    ''' <summary>Calls a private member of a screen.</summary>
    Public Function Llamar(ByVal f As Object, ByVal metodo As String, ParamArray args() As Object) As Object
        Dim m As MethodInfo = f.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
        Return m.Invoke(f, args)
    End Function

    Public Sub Validar(ByVal f As Object, ByVal caja As String)
        Llamar(f, caja & "_Validated", Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>Collects every text shown in a WinPopup of the form (and of the main window).</summary>
    Public Sub Escuchar(ByVal f As Form)
        Popups.Clear()
        For Each w As Object In New Object() {f.GetType().GetField("_WinPopup1", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f), Stock.Principal.MDI.WinPopup1}
            If w Is Nothing Then Continue For
            Dim l As Label = CType(w.GetType().GetField("_lblMensaje", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(w), Label)
            AddHandler l.TextChanged, Sub(s, e) If l.Text <> "" Then Popups.Add(l.Text & If(l.Text.StartsWith("La cot") Or l.Text.StartsWith("Ingrese una cot"), Environment.StackTrace, ""))
        Next
        If reloj Is Nothing Then
            reloj = New Timer With {.Interval = 50}
            reloj.Start()
        End If
    End Sub

    Private Sub reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles reloj.Tick
        For Each f As Form In Application.OpenForms
            If Not f.Visible OrElse Not f.Modal Then Continue For
            Select Case f.GetType().Name
                Case "frmMensaje"
                    f.DialogResult = Imprimir
                Case "ClienteGirosR", "ClienteGiros"
                    f.DialogResult = DialogResult.OK
                Case "MessageBoxForm"
                Case Else
                    If f.GetType().FullName.Contains("Dialog") Then f.DialogResult = DialogResult.OK
            End Select
            Exit For
        Next
    End Sub

    ''' <summary>
    ''' The data of one sale: a voucher type with the seller's range, a seller of branch 1, a
    ''' customer with its price list and two products with price and stock in branch 1.
    ''' </summary>
    Public Class Datos
        Public Comprobante, Vendedor, Cliente, Lista As String
        Public CodComprobante, CodVendedor, CodCliente, CodLista As Long
        Public Productos As New List(Of String), CodProductos As New List(Of Long)

        Public Sub New(Optional ByVal precios() As Decimal = Nothing, Optional ByVal stock As Decimal = 10, Optional ByVal limite As Decimal = 0)
            Sesion.Iniciar()
            If precios Is Nothing Then precios = New Decimal() {10000, 5000}
            If CLng(Sesion.Consultar("SELECT COUNT(*) FROM IVA WHERE PRIORIDAD = 1 AND CODEMPRESA = 1")) = 0 Then
                Sql("INSERT INTO IVA (CODIVA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD, CODEMPRESA) VALUES (" & Cod("IVA", "CODIVA") & ", '" & Nuevo("I") & "', 'IVA 10', 10, 1.1, 1, 1)")
            End If
            If CLng(Sesion.Consultar("SELECT COUNT(*) FROM PRECIOPRIORIDAD WHERE CODEMPRESA = 1")) = 0 Then
                Sql("INSERT INTO PRECIOPRIORIDAD (CODPRIORIDAD, NUMPRIORIDAD, DESPRIORIDAD, ORDEN, CODEMPRESA) VALUES (" & Cod("PRECIOPRIORIDAD", "CODPRIORIDAD") & ", '1', 'NORMAL', 1, 1)")
            End If
            Sql("INSERT INTO COTIZACION (CODCOTIZACION, CODMONEDA, FECHAMOVIMIENTO, VENTA, COBRO, CODEMPRESA) VALUES (" & Cod("COTIZACION", "CODCOTIZACION") & ", 2, CONVERT(DATETIME, '01/01/2020', 103), 7000, 6900, 1)")
            Dim codIva As Long = CLng(Sesion.Consultar("SELECT MAX(CODIVA) FROM IVA WHERE PRIORIDAD = 1 AND CODEMPRESA = 1"))
            CodComprobante = Cod("TIPOCOMPROBANTE", "CODCOMPROBANTE") : Comprobante = Nuevo("T")
            Sql("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, VENTAS, CONTROLTIMBRADO, CODEMPRESA) VALUES (" & CodComprobante & ", '" & Comprobante & "', 'FACTURA PRUEBA', 1, 1, 1)")
            CodVendedor = Cod("VENDEDOR", "CODVENDEDOR") : Vendedor = Nuevo("V")
            Sql("INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, CODSUCURSALPERTENECE, CODSUCURSALPRODUCTO, CODEMPRESA) VALUES (" & CodVendedor & ", '" & Vendedor & "', 'VENDEDOR " & Vendedor & "', 1, 1, 1)")
            Sql("INSERT INTO RANGOVENDEDOR (CODVENDEDOR, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, PUNTOEXPEDISION, NROTIMBRADO, FECHAINICIOVALIDEZ, FECHAVALIDEZ, CODSUCURSAL, CODEMPRESA) VALUES (" & _
                CodVendedor & ", " & CodComprobante & ", 1, 9999, 0, '2', '12345678', CONVERT(DATETIME, '01/01/2020', 103), CONVERT(DATETIME, '31/12/2030', 103), 1, 1)")
            CodLista = Cod("TIPOLISTA", "CODLISTA") : Lista = Nuevo("L")
            Sql("INSERT INTO TIPOLISTA (CODLISTA, NUMLISTA, DESLISTA, CODMONEDA, CODEMPRESA) VALUES (" & CodLista & ", '" & Lista & "', 'LISTA " & Lista & "', 1, 1)")
            CodCliente = Cod("CLIENTES", "CODCLIENTE") : Cliente = Nuevo("C")
            Sql("INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, APELLIDO, NOMBRE, RUC, CODLISTA, LIMCREDITO, DIASVENCIMIENTO, CODEMPRESA) VALUES (" & CodCliente & ", '" & Cliente & "', 'PEREZ', 'JUAN', '1234567-8', " & CodLista & ", " & limite & ", 30, 1)")
            For i As Integer = 0 To precios.Length - 1
                Dim cp As Long = Cod("PRODUCTOS", "CODPRODUCTO"), cb As String = Nuevo("P")
                Sql("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODLINEA, CODIVA, CODMONEDA, PRODUCTOACTIVO, ULTIMOCOSTO, COSTOPROMEDIO, ACTUALIZARSTOCK, CODEMPRESA) VALUES (" & _
                    cp & ", '" & cb & "', 'PRODUCTO " & cb & "', 9999, " & codIva & ", 1, 1, 100, 100, 1, 1)")
                Sql("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, CODEMPRESA) VALUES (" & cp & ", 1, " & stock & ", 1)")
                Sql("INSERT INTO PRECIO (CODPRECIO, CODPRODUCTO, CODLISTA, CODMONEDA, CODPRIORIDAD, CODSUCURSAL, PRECIOVENTA, CODEMPRESA) VALUES (" & Cod("PRECIO", "CODPRECIO") & ", " & cp & ", " & CodLista & ", 1, " & _
                    "(SELECT MIN(CODPRIORIDAD) FROM PRECIOPRIORIDAD WHERE CODEMPRESA = 1), 1, " & precios(i).ToString(Globalization.CultureInfo.InvariantCulture) & ", 1)")
                Productos.Add(cb) : CodProductos.Add(cp)
            Next
        End Sub
    End Class

    ''' <summary>Starts a sale on Ventas: new, voucher type, seller and customer.</summary>
    Public Function Empezar(ByVal d As Datos, Optional ByVal credito As Boolean = False) As Stock.Ventas
        Dim f = Sesion.Abrir(Of Stock.Ventas)()
        Escuchar(f)
        f.cmdNuevo.PerformClick()
        If credito Then f.RadioButton2.Checked = True
        f.TextBox3.Text = d.Comprobante : Validar(f, "TextBox3")
        f.TextBox7.Text = d.Vendedor : Validar(f, "TextBox7")
        f.TextBox2.Text = d.Cliente : Validar(f, "TextBox2")
        If Val(f.TxtMoneda2.Text) = 0 Then f.TxtMoneda2.Text = "1"
        Return f
    End Function

    ''' <summary>One line: the product's code, then the quantity, as typed.</summary>
    Public Sub Linea(ByVal f As Stock.Ventas, ByVal producto As String, ByVal cantidad As Decimal)
        f.TextBox9.Text = producto : Validar(f, "TextBox9")
        f.TxtMoneda3.Text = cantidad.ToString : Validar(f, "TxtMoneda3")
        f.txtFocus.Text = "linea"
        Llamar(f, "txtFocus_GotFocus", Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>Pays the whole sale in cash (the forms of payment panel) and saves it.</summary>
    Public Function Cobrar(ByVal f As Stock.Ventas) As Long
        Llamar(f, "cmdCobro_Click", Nothing, EventArgs.Empty)
        f.TextBox23.Text = "EFE" : Validar(f, "TextBox23")
        f.TextBox24.Text = "1" : Validar(f, "TextBox24")
        If Val(f.TxtMoneda29.Text) = 0 Then f.TxtMoneda29.Text = "1"
        Console.WriteLine("COBRO: " & f.TxtMoneda30.Text & "/" & f.TxtMoneda29.Text & "/" & f.TxtMoneda28.Text & " " & f.TextBox23.Tag & " " & f.TextBox24.Tag)
        Llamar(f, "cmdAceptaFormaCobro_Click", Nothing, EventArgs.Empty)
        Llamar(f, "cmdSalirFormaCobro_Click", Nothing, EventArgs.Empty)
        Console.WriteLine("GRABAR: " & f.TxtMoneda1.Text & "/" & f.TxtMoneda2.Text & " " & f.TxtMoneda25.Text)
        f.cmdGrabar.PerformClick()
        Sesion.Esperar()
        Return CLng(Val(f.TextBox1.Text))
    End Function
End Module

Public Class VentasTests
    <Fact>
    Public Sub Venta_ContadoDosProductosGrabaDescuentaStockYCobra()
        Dim d As New Venta.Datos
        Dim f = Venta.Empezar(d)
        Venta.Linea(f, d.Productos(0), 2)
        Venta.Linea(f, d.Productos(1), 1)
        Console.WriteLine("POPUPS: " & String.Join(" | ", Venta.Popups) & " cot1=" & f.TxtMoneda1.Text & " cot2=" & f.TxtMoneda2.Text & " num=" & f.TextBox4.Text & " tot=" & f.TxtMoneda12.Text & " lines=" & f.dgDetalle.DataSource?.Rows.Count)
        Dim cod = Venta.Cobrar(f)
        Console.WriteLine("POPUPS: " & String.Join(" | ", Venta.Popups) & " MSG: " & String.Join(" | ", Sesion.Mensajes))
        Assert.True(cod > 0)
        Assert.Equal(2L, CLng(Sesion.Consultar("SELECT COUNT(*) FROM VENTASDETALLE WHERE CODVENTA = " & cod)))
        Assert.Equal(27500D, CDec(Sesion.Consultar("SELECT TOTALVENTA FROM VENTAS WHERE CODVENTA = " & cod)))
        Assert.Equal(8D, CDec(Sesion.Consultar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & d.CodProductos(0))))
        Assert.Equal(27500D, CDec(Sesion.Consultar("SELECT SUM(F.IMPORTE) FROM CAJAFORMACOBRO F, CAJAFACTURASCOBRADAS C WHERE F.CODINGRESO = C.CODINGRESO AND C.CODVENTA = " & cod)))
        f.Close()
    End Sub
End Class
