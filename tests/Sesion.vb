Imports System.Windows.Forms

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: Cierre>

''' <summary>
''' Around every test: names the running test in bin/actual.txt (tests/run tells it if the runner dies), and
''' afterwards disposes the windows the test left open (without their closing events, which may ask), ends the Notepad stand-ins it started, and
''' lets Mono's finalizers run while no window works.
''' </summary>
Public Class CierreAttribute
    Inherits Xunit.Sdk.BeforeAfterTestAttribute

    Public Overrides Sub Before(ByVal metodo As Reflection.MethodInfo)
        IO.File.WriteAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "actual.txt"), metodo.DeclaringType.Name & "." & metodo.Name)
    End Sub

    Public Overrides Sub After(ByVal metodo As Reflection.MethodInfo)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
            If f IsNot Stock.Principal.MDI Then f.Dispose()
        Next
        Dim yo As String = Process.GetCurrentProcess().Id.ToString()
        For Each p As String In IO.Directory.GetDirectories("/proc")
            Try
                If IO.File.ReadAllText(p & "/cmdline").Contains("Notepad.exe") AndAlso IO.File.ReadAllText(p & "/stat").Split(")"c)(1).Split(" "c)(2) = yo Then
                    Process.GetProcessById(CInt(IO.Path.GetFileName(p))).Kill()
                End If
            Catch ex As Exception
            End Try
        Next
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
End Class

''' <summary>
''' What the tests share: the session that Principal.Main leaves after a login, and an answer to
''' every message box a screen raises, so that a modal box does not stop the run.
''' </summary>
Public Module Sesion
    Private iniciada As Boolean
    ''' <summary>The text of every message box shown since the last Responder.</summary>
    Public Mensajes As New List(Of String)
    Private respuesta As DialogResult = DialogResult.OK
    Private WithEvents reloj As Timer

    ''' <summary>Company 1, branch 1, the seeded administrator, settings loaded, main window built.</summary>
    Public Sub Iniciar()
        If Not iniciada Then
            Stock.Principal.EmpCodigo = 1
            Stock.Principal.SucCodigo = 1
            Stock.Principal.UsuCodigo = 1
            Stock.Principal.UsuNivel = 1
            Stock.Principal.NumSistemas = Stock.sistemas.Stock
            Stock.Principal.funcion = New Funcion.Funcion
            Stock.Principal.Configuraciones()
            Stock.Principal.CargarConfiguraciones()
            Stock.Principal.CargarVentasConfig()
            Stock.Principal.CargarParametrosContables()
            Stock.Principal.informe = New SentInformes.Informes
            Stock.Principal.informe.empCodigo = 1
            Stock.Principal.MDI = New Stock.MDIStock
            iniciada = True
        End If
        Responder(DialogResult.OK)
    End Sub

    ''' <summary>From now on every message box is answered with this result.</summary>
    Public Sub Responder(ByVal resultado As DialogResult)
        respuesta = resultado
        Mensajes.Clear()
        If reloj Is Nothing Then
            reloj = New Timer With {.Interval = 50}
            reloj.Start()
        End If
    End Sub

    Private ReadOnly acciones As New Dictionary(Of String, Action(Of Form))

    ''' <summary>When a window of this class shows (e.g. a modal search), runs the action on it once.</summary>
    Public Sub AlAbrir(ByVal clase As String, ByVal accion As Action(Of Form))
        Responder(respuesta)
        acciones(clase) = accion
    End Sub

    Private Sub reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles reloj.Tick
        For Each f As Form In Application.OpenForms
            If f.Visible AndAlso acciones.ContainsKey(f.GetType().Name) Then
                Dim accion As Action(Of Form) = acciones(f.GetType().Name)
                acciones.Remove(f.GetType().Name)
                reloj.Stop()
                Try
                    accion(f)
                Finally
                    reloj.Start()
                End Try
                Exit Sub
            End If
        Next
        For Each f As Form In Application.OpenForms
            ' The program's own question box: Sí for Yes or OK, No otherwise.
            If f.Visible AndAlso f.Modal AndAlso TypeOf f Is Stock.frmMensaje Then
                Dim m = CType(f, Stock.frmMensaje)
                Mensajes.Add(m.Text)
                If respuesta = DialogResult.Yes OrElse respuesta = DialogResult.OK Then m.cmdSi.PerformClick() Else m.cmdNo.PerformClick()
                Exit Sub
            End If
        Next
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Dim campo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Mensajes.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                f.DialogResult = respuesta
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Lets the screen handle what is pending (loads, timers, focus).</summary>
    Public Sub Esperar(Optional ByVal ms As Integer = 100)
        Dim fin As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < fin
    End Sub

    ''' <summary>Opens a screen as the main window's menu opens it.</summary>
    Public Function Abrir(Of T As {Form, New})() As T
        Iniciar()
        Dim f As New T
        f.Show()
        Esperar()
        Return f
    End Function

    ''' <summary>The first value of a query, run on the program's own connection.</summary>
    Public Function Consultar(ByVal sql As String) As Object
        Return BD.ABD.Consulta(sql).Tables(0).Rows(0)(0)
    End Function

    ''' <summary>The next free code of a table: MAX(campo) + 1.</summary>
    Public Function Cod(ByVal tabla As String, ByVal campo As String) As Long
        Return CLng(Consultar("SELECT ISNULL(MAX(" & campo & "), 0) + 1 FROM " & tabla))
    End Function

    ''' <summary>Runs statements on the program's own connection.</summary>
    Public Sub Sql(ByVal ParamArray sentencias() As String)
        For Each s As String In sentencias
            BD.ABD.Ejecutar(s)
        Next
    End Sub

    ''' <summary>How many rows a query's FROM part ("TABLA WHERE …") gives.</summary>
    Public Function Contar(ByVal donde As String) As Integer
        Return CInt(Consultar("SELECT COUNT(*) FROM " & donde))
    End Function

    ''' <summary>The first value of a query, as a number.</summary>
    Public Function Valor(ByVal sql As String) As Decimal
        Return CDec(Consultar(sql))
    End Function

    ''' <summary>Calls a private member of a screen; an event handler called with no arguments gets (f, EventArgs.Empty).</summary>
    Public Function Llamar(ByVal f As Object, ByVal metodo As String, ByVal ParamArray args() As Object) As Object
        Dim m = f.GetType().GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
        If args.Length = 0 AndAlso m.GetParameters().Length = 2 Then args = New Object() {f, EventArgs.Empty}
        Return m.Invoke(f, args)
    End Function
End Module
