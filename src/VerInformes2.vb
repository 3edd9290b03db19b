Public Class VerInformes2
    Inherits System.Windows.Forms.Form
End Class
