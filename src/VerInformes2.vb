''' <summary>
''' Second report viewer window (Principal.Ver2), laid out as VerInformes: a myCrystalReportViewer
''' filling the form. KeyPreview is True, so Escape closes it.
''' </summary>
Public Class VerInformes2
    Inherits System.Windows.Forms.Form
    Friend WithEvents MyCrystalReportViewer1 As myCrystalReportViewer

    Public Sub New()
        MyBase.New()
        Me.MyCrystalReportViewer1 = New myCrystalReportViewer
        ' Layout is suspended while the viewer is configured and added, so docking is calculated
        ' once at ResumeLayout rather than after each property change.
        Me.SuspendLayout()
        Me.MyCrystalReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyCrystalReportViewer1.DisplayGroupTree = True
        Me.MyCrystalReportViewer1.DisplayStatusbar = True
        Me.MyCrystalReportViewer1.DisplayToolbar = True
        Me.MyCrystalReportViewer1.Name = "MyCrystalReportViewer1"
        ' The viewer starts with no report, so the window shows nothing until a caller assigns
        ' ReportSource.
        Me.MyCrystalReportViewer1.ReportSource = Nothing
        Me.MyCrystalReportViewer1.TabIndex = 0
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(584, 446)
        Me.Controls.Add(Me.MyCrystalReportViewer1)
        Me.KeyPreview = True
        Me.Name = "VerInformes2"
        Me.Text = "Visualizador de Informes"
        Me.ResumeLayout(False)
    End Sub

    Private Sub VerInformes2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Character code 27 is the Escape key; other keys are not handled here and go on to the
        ' viewer.
        If Asc(e.KeyChar) = 27 Then Me.Close()
    End Sub
End Class
