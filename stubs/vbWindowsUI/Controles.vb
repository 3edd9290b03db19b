' Stand-in for the vbWindowsUI control library (a third-party library that can't be had here):
' its flat controls are Windows Forms' own with a flat style, and its menu painter keeps the
' menus as Windows Forms draws them.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace vbWindowsUI
    Public Class FlatCheckBox
        Inherits System.Windows.Forms.CheckBox

        Public Sub New()
            FlatStyle = FlatStyle.Flat
        End Sub
    End Class

    Public Class FlatComboBox
        Inherits System.Windows.Forms.ComboBox

        Public Sub New()
            FlatStyle = FlatStyle.Flat
        End Sub
    End Class

    Public Class FlatRadioButton
        Inherits System.Windows.Forms.RadioButton

        Public Sub New()
            FlatStyle = FlatStyle.Flat
        End Sub
    End Class

    ''' <summary>
    ''' Painted menus in the Visual Studio .NET look. Here it only records each item's image
    ''' index; the menus stay as Windows Forms draws them.
    ''' </summary>
    Public Class VSNetMenuProvider
        Inherits System.ComponentModel.Component

        Private ReadOnly indices As New Hashtable

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Sub SetImageIndex(ByVal item As MenuItem, ByVal indice As Integer)
            indices(item) = indice
        End Sub
    End Class
End Namespace
