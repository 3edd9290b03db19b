Namespace Global.WinPopup
    ''' <summary>
    ''' Message popup that Principal.Mensaje fills: a title bar and a message. Setting
    ''' WinPopupAutoShow to True shows it (unless the message is "0" or empty, the screens' "nothing
    ''' to show"); with WinPopupAutoHide it goes away after WinPopupAutoHideSpeed milliseconds,
    ''' fading first when WinPopupGosth is set, one step every WinPopupGosthSpeed milliseconds. A
    ''' click hides it at once.
    ''' </summary>
    Public Class WinPopup
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Number of fade steps; paso runs from -1 (no fade in progress) up to this value.
        ''' </summary>
        Private Const Pasos As Integer = 20
        Private WithEvents lblTitulo As New System.Windows.Forms.Label
        Private WithEvents lblMensaje As New System.Windows.Forms.Label
        Private WithEvents reloj As New System.Windows.Forms.Timer
        ''' <summary>
        ''' autoOcultar arms the hide timer in Mostrar; fantasma makes the timer fade the popup
        ''' before Ocultar.
        ''' </summary>
        Private autoMostrar, autoOcultar, fantasma As Boolean
        Private velocidadFantasma As Integer = 25
        Private velocidadOcultar As Integer = 3000
        ''' <summary>
        ''' Restaurar checks for -1 to tell whether a fade has changed the colours.
        ''' </summary>
        Private paso As Integer = -1
        ''' <summary>
        ''' Colours captured when the popup is shown. Each blend starts from them, and they are put
        ''' back afterwards.
        ''' </summary>
        Private fondo, letra As Color

        Public Sub New()
            MyBase.New()
            lblTitulo.Dock = System.Windows.Forms.DockStyle.Top
            lblTitulo.Height = 18
            lblTitulo.Font = New Font(Font, FontStyle.Bold)
            lblMensaje.Dock = System.Windows.Forms.DockStyle.Fill
            lblMensaje.TextAlign = ContentAlignment.MiddleCenter
            ' The Fill label is added before the Top one. Docking lays out the title first, then
            ' the message fills what is left.
            Controls.Add(lblMensaje)
            Controls.Add(lblTitulo)
            BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        End Sub

        Public Property WinPopupTitulo() As String
            Get
                Return lblTitulo.Text
            End Get
            Set(ByVal value As String)
                lblTitulo.Text = value
            End Set
        End Property

        Public Property WinPopupMensaje() As String
            Get
                Return lblMensaje.Text
            End Get
            Set(ByVal value As String)
                lblMensaje.Text = value
            End Set
        End Property

        Public Property WinPopupAutoShow() As Boolean
            Get
                Return autoMostrar
            End Get
            Set(ByVal value As Boolean)
                autoMostrar = value
                ' With a "0" or empty message the flag is only stored, and the popup stays as it
                ' is.
                If value AndAlso WinPopupMensaje <> "0" AndAlso WinPopupMensaje <> "" Then Mostrar()
            End Set
        End Property

        Public Property WinPopupAutoHide() As Boolean
            Get
                Return autoOcultar
            End Get
            Set(ByVal value As Boolean)
                autoOcultar = value
            End Set
        End Property

        Public Property WinPopupAutoHideSpeed() As Integer
            Get
                Return velocidadOcultar
            End Get
            Set(ByVal value As Integer)
                velocidadOcultar = value
            End Set
        End Property

        Public Property WinPopupGosth() As Boolean
            Get
                Return fantasma
            End Get
            Set(ByVal value As Boolean)
                fantasma = value
            End Set
        End Property

        Public Property WinPopupGosthSpeed() As Integer
            Get
                Return velocidadFantasma
            End Get
            Set(ByVal value As Integer)
                velocidadFantasma = value
            End Set
        End Property

        Private Sub Mostrar()
            ' Putting back the colours of an interrupted fade first means fondo and letra capture
            ' the real colours, not a half-faded blend.
            Restaurar()
            Visible = True
            BringToFront()
            fondo = BackColor
            letra = ForeColor
            ' Stopping restarts the countdown when a new message arrives. Without autoOcultar the
            ' timer stays stopped and only a click hides the popup.
            reloj.Stop()
            If autoOcultar Then
                ' Timer.Interval must be positive, so zero or negative settings become 1 ms.
                reloj.Interval = Math.Max(1, velocidadOcultar)
                reloj.Start()
            End If
        End Sub

        ''' <summary>Puts back the colours a fade changed and stops it.</summary>
        Private Sub Restaurar()
            If paso >= 0 Then
                BackColor = fondo
                ForeColor = letra
                paso = -1
            End If
        End Sub

        Private Sub reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles reloj.Tick
            ' The first tick comes after the hide delay. With fantasma each tick advances one step
            ' until paso reaches Pasos, and the next tick hides. Without it the first tick hides.
            If fantasma AndAlso paso < Pasos Then
                ' Each step blends the popup towards its parent's background.
                If paso < 0 Then reloj.Interval = Math.Max(1, velocidadFantasma)
                ' paso goes from -1 to 0 on the first tick, so the first blend shows the original
                ' colours.
                paso += 1
                Dim destino As Color = SystemColors.Control
                If Parent IsNot Nothing Then destino = Parent.BackColor
                BackColor = Mezclar(fondo, destino)
                ForeColor = Mezclar(letra, destino)
            Else
                Ocultar()
            End If
        End Sub

        Private Function Mezclar(ByVal desde As Color, ByVal hasta As Color) As Color
            ' Each channel moves paso/Pasos of the way towards the target. CInt keeps the Byte
            ' subtraction from going negative. Example: R 200 towards 100 at step 5 gives 200 +
            ' (-100 * 5) \ 20 = 175. The result is always opaque.
            Return Color.FromArgb(desde.R + (CInt(hasta.R) - desde.R) * paso \ Pasos, desde.G + (CInt(hasta.G) - desde.G) * paso \ Pasos, desde.B + (CInt(hasta.B) - desde.B) * paso \ Pasos)
        End Function

        Private Sub Ocultar()
            ' The timer stops first, so no further tick can repaint a blend after the popup is
            ' hidden.
            reloj.Stop()
            Visible = False
            Restaurar()
        End Sub

        ''' <summary>
        ''' Clicks on the labels are handled too, since the two labels cover the whole control.
        ''' </summary>
        Private Sub Clic(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click, lblTitulo.Click, lblMensaje.Click
            Ocultar()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The timer belongs to no components container, so it is disposed here.
            If disposing Then reloj.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
