Partial Public Class DigCompra_Ultimo

    ''' <summary>
    ''' Remembers where the drag started; PictureBox1_MouseMove scrolls Panel1 from this point.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        m_PanStartPoint = New Point(e.X, e.Y)
    End Sub

End Class
