Partial Class Ventas
    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "

    Friend WithEvents cmdAceptarNumero As System.Windows.Forms.Button
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox40 As System.Windows.Forms.TextBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents cmdAceptarGrabacion As System.Windows.Forms.Button
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents CmdImprimir As System.Windows.Forms.Button
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents cmdimpgiros As System.Windows.Forms.Button
    Friend WithEvents TextBox42 As System.Windows.Forms.TextBox
    Friend WithEvents Label87 As System.Windows.Forms.Label

#End Region

End Class
