' Wraps an embedded Crystal Reports viewer, CrystalReportViewer1, and exposes its report source
' and the visibility of its group tree, toolbar and status bar as properties of this class. Each
' property reads or writes the inner viewer directly, except the status bar, which is found by
' scanning the viewer's child controls. On load, the viewer's group tree toggle button is hidden.
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing

Partial Public Class myCrystalReportViewer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Property ReportSource() As Object
        Get
            Return Me.CrystalReportViewer1.ReportSource
        End Get
        Set(ByVal Value As Object)
            Me.CrystalReportViewer1.ReportSource = Value
        End Set
    End Property
    Public Property DisplayGroupTree() As Boolean
        Get
            Return Me.CrystalReportViewer1.DisplayGroupTree
        End Get
        Set(ByVal Value As Boolean)
            Me.CrystalReportViewer1.DisplayGroupTree = Value
        End Set
    End Property
    Public Property DisplayToolbar() As Boolean
        Get
            Return Me.CrystalReportViewer1.DisplayToolbar
        End Get
        Set(ByVal Value As Boolean)
            Me.CrystalReportViewer1.DisplayToolbar = Value
        End Set
    End Property
    Public Property DisplayStatusbar() As Boolean
        Get
            ' The getter scans the viewer's child controls for the first one whose exact runtime
            ' type is StatusBar and returns its Visible value. The temporary StatusBar exists only
            ' to supply that type, so a subclass of StatusBar would not match. If no bar is found,
            ' the getter ends without a Return and yields False.
            Dim obj As Object
            Dim barraMuestra As New StatusBar
            For Each obj In Me.CrystalReportViewer1.Controls
                If obj.GetType Is barraMuestra.GetType Then
                    Return CType(obj, StatusBar).Visible
                End If
            Next
            barraMuestra.Dispose()
            barraMuestra = Nothing
        End Get
        Set(ByVal Value As Boolean)
            Dim obj As Object
            Dim barraMuestra As New StatusBar
            ' The setter changes only the first matching bar and then stops. If the viewer holds
            ' no StatusBar, the value is ignored.
            For Each obj In Me.CrystalReportViewer1.Controls
                If obj.GetType Is barraMuestra.GetType Then
                    CType(obj, StatusBar).Visible = Value
                    Exit For
                End If
            Next
            barraMuestra = Nothing
        End Set
    End Property

    Private Sub myCrystalReportViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Removing the toggle button keeps users from switching the group tree on or off
        ' themselves, while DisplayGroupTree still sets whether it shows.
        Me.CrystalReportViewer1.ShowGroupTreeButton = False

    End Sub

    Private Sub CrystalReportViewer1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CrystalReportViewer1.MouseMove
    End Sub

    Private Sub myCrystalReportViewer_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
    End Sub


    Private Sub CrystalReportViewer1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalReportViewer1.Load

    End Sub
End Class
