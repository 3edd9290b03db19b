Imports System.ComponentModel

Namespace Global.cmdNuevo
    ''' <summary>
    ''' Image button of the detail panels (New); cmdCargar, cmdBorrar and cmdGrabar are the same.
    ''' The screens set Image, BorderStyle, BackColor and TabStop and handle Click.
    ''' </summary>
    Public Class cmdNuevo
        Inherits System.Windows.Forms.PictureBox

        ''' <summary>
        ''' Hand cursor marks the picture as clickable. StretchImage scales whatever Image a screen
        ''' assigns to the control's current size instead of clipping it.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Cursor = System.Windows.Forms.Cursors.Hand
            SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        End Sub

        ''' <summary>
        ''' Chains to the parameterless constructor first so the cursor and size mode are set, then
        ''' joins the container so it is disposed with it. A Nothing container is skipped.
        ''' </summary>
        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub
    End Class
End Namespace

Namespace Global.cmdCargar
    ''' <summary>
    ''' cmdCargar, cmdBorrar and cmdGrabar add no members. Each constructor only forwards, so any
    ''' change to cmdNuevo's constructors reaches all three.
    ''' </summary>
    Public Class cmdCargar
        Inherits Global.cmdNuevo.cmdNuevo

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub
    End Class
End Namespace

Namespace Global.cmdBorrar
    Public Class cmdBorrar
        Inherits Global.cmdNuevo.cmdNuevo

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub
    End Class
End Namespace

Namespace Global.cmdGrabar
    Public Class cmdGrabar
        Inherits Global.cmdNuevo.cmdNuevo

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub
    End Class
End Namespace
