' Stand-in for the vbWindowsUI control library (a third-party library that can't be had here).
Namespace vbWindowsUI
    Public Class FlatCheckBox
        Inherits System.Windows.Forms.CheckBox
    End Class
    Public Class FlatComboBox
        Inherits System.Windows.Forms.ComboBox
    End Class
    Public Class FlatRadioButton
        Inherits System.Windows.Forms.RadioButton
    End Class
    Public Class VSNetMenuProvider
        Inherits System.ComponentModel.Component
    End Class
End Namespace
