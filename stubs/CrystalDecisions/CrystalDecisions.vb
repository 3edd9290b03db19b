' Stand-in for the Crystal Reports runtime (a report renderer that can't be had here).
Namespace CrystalDecisions.CrystalReports.Engine
    Public Class ReportDocument
        Inherits System.ComponentModel.Component
    End Class
    Public Class ReportClass
        Inherits ReportDocument
    End Class
End Namespace
Namespace CrystalDecisions.Shared
    Public Class PageMargins
    End Class
End Namespace
Namespace CrystalDecisions.Windows.Forms
    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.UserControl
    End Class
End Namespace
