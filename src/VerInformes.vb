''' <summary>
''' A form that receives a DataSet and a report name through write-only properties and keeps them in
''' private fields. It closes itself when the Escape character reaches its KeyPress handler, which
''' is attached at Load rather than declared with Handles.
''' </summary>
Public Class VerInformes

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub
    Private mvarDataSetInforme As DataSet  'copia local
    Private NombreDelInforme As String


#Region " PROPIEDADES DE ESCRITURA "
    ''' <summary>
    ''' Only the reference is stored, so later changes to the caller's DataSet show through this
    ''' field.
    ''' </summary>
    Friend WriteOnly Property DataSetInforme() As DataSet
        Set(ByVal Valor As DataSet)
            mvarDataSetInforme = Valor
        End Set
    End Property

    Friend WriteOnly Property NombreInforme() As String
        Set(ByVal Valor As String)
            NombreDelInforme = Valor
        End Set
    End Property
#End Region


    Private Sub VerInformes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Because the handler is attached on every Load, the form's KeyPress runs Salir once for
        ' each time Load has fired.
        AddHandler Me.KeyPress, New KeyPressEventHandler(AddressOf Salir)

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Asc gives the character code, so 27 matches Escape; any other key leaves the form open.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub MyCrystalReportViewer1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyCrystalReportViewer1.Load

    End Sub
End Class
