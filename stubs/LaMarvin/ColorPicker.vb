' Stand-in for LaMarvin.Windows.Forms.ColorPicker (a third-party control that can't be had here).
Imports System.Drawing
Imports System.Windows.Forms

Namespace LaMarvin.Windows.Forms
    ''' <summary>
    ''' A colour swatch, with the colour's name beside it when TextDisplayed; a click opens a
    ''' ColorDialog and a new colour raises ColorChanged.
    ''' </summary>
    Public Class ColorPicker
        Inherits System.Windows.Forms.Control

        Private elColor As Color = Color.Black
        Private conTexto As Boolean = True

        Public Event ColorChanged As System.EventHandler

        Public Property Color() As Color
            Get
                Return elColor
            End Get
            Set(ByVal value As Color)
                If value = elColor Then Exit Property
                elColor = value
                Invalidate()
                RaiseEvent ColorChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property TextDisplayed() As Boolean
            Get
                Return conTexto
            End Get
            Set(ByVal value As Boolean)
                conTexto = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim muestra As New Rectangle(0, 0, Width - 1, Height - 1)
            If conTexto Then muestra.Width = Math.Min(Height, Width) - 1
            Using pincel As New SolidBrush(elColor)
                e.Graphics.FillRectangle(pincel, muestra)
            End Using
            e.Graphics.DrawRectangle(SystemPens.ControlDark, muestra)
            If conTexto Then
                Using letra As New SolidBrush(ForeColor)
                    e.Graphics.DrawString(elColor.Name, Font, letra, muestra.Right + 3, 1)
                End Using
            End If
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            Using dialogo As New ColorDialog()
                dialogo.Color = elColor
                If dialogo.ShowDialog(FindForm()) = DialogResult.OK Then Color = dialogo.Color
            End Using
        End Sub
    End Class
End Namespace
