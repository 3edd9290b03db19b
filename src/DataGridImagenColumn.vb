Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Column style that draws each row's stored bytes as a picture and writes "NO" when they can't be
''' decoded as an image.
''' </summary>
Public Class DataGridImagenColumn
    Inherits DataGridColumnStyle

    ' Variables para conversión de Foto/BMP a binario y viceversa
    ' ===========================================================
    Dim MemoryFile As System.IO.MemoryStream
    Dim datos() As Byte

    Private picture As New PictureBox
    Private isEditing As Boolean

    Public Sub New()
        picture.Visible = False
    End Sub

    Protected Overloads Overrides Sub Abort(ByVal rowNum As Integer)
        isEditing = False
        RemoveHandler picture.BackgroundImageChanged, AddressOf PictureBackgroundImageChanged
        ' Clearing the flag means a later Commit writes nothing for this cell.
        Invalidate()
    End Sub

    ''' <summary>
    ''' Always returns True, even when writing the value fails, so the grid never keeps the cell in
    ''' edit mode.
    ''' </summary>
    Protected Overloads Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        ' Remueve el control temporario del grid
        ' ------------------------------------------------
        picture.Bounds = Rectangle.Empty
        RemoveHandler picture.BackgroundImageChanged, AddressOf PictureBackgroundImageChanged
        AddHandler picture.BackgroundImageChanged, AddressOf PictureBackgroundImageChanged

        ' With no pending change, nothing is written back to the row.
        If isEditing = False Then
            Return True
        End If

        ' Actualiza el valor de la celda
        isEditing = False
        Try
            Dim file As Image
            file = picture.Image
            SetColumnValueAtRow(dataSource, rowNum, file)
        Catch
            ' Si falla la asignación del valor no se hace nada
        End Try

        ' Invalidate the area of the column
        ' when the edit has been committed so that it 
        ' may be repainted to reflect the new value
        ' -----------------------------------------------
        Invalidate()

        Return True
    End Function

    Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
        ' No need to add a control as we don't really 
        ' want the user drawing the control ... 
    End Sub

    Protected Overloads Overrides Function GetPreferredSize(ByVal g As Graphics, ByVal value As Object) As Size
        Dim size As Size
        ' Width is fixed at 100; height is the hidden control's height plus 4 pixels of padding.
        size = New Size(100, picture.Height + 4)
        Return size
    End Function

    Protected Overloads Overrides Function GetMinimumHeight() As Integer
        Return picture.Height + 4
    End Function

    Protected Overloads Overrides Function GetPreferredHeight(ByVal g As Graphics, ByVal value As Object) As Integer
        Return picture.Height + 4
    End Function

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer)
        Paint(g, bounds, source, rowNum, False)
    End Sub

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal alignToRight As Boolean)
        ' When no brushes are supplied, the background is red and the text is blue.
        Paint(g, bounds, source, rowNum, Brushes.Red, Brushes.Blue, alignToRight)
    End Sub

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        ' Get the column value of the cell we are going to Paint
        ' ------------------------------------------------------
        datos = TryCast(GetColumnValueAtRow(source, rowNum), Byte())
        ' TryCast yields Nothing for DBNull or non-byte values, so an empty array stands in and
        ' the stream can still be built.
        If datos Is Nothing Then datos = New Byte() {}
        MemoryFile = New System.IO.MemoryStream(datos)
        Dim rect As New Rectangle(bounds.X, bounds.Y, bounds.Width, bounds.Height)

        ' Give us some room to breath...
        ' --------------------------------
        g.FillRectangle(backBrush, rect)

        ' Re-dimension for our purposes
        ' -----------------------------
        rect.Offset(0, 2)
        ' Shifting down 2 and shrinking by 2 keeps the bottom edge in place, e.g. Y=10, H=40 gives
        ' Y=12, H=38, bottom still 50.
        rect.Height = rect.Height - 2

        ' handle reading a null value
        ' ---------------------------------
        Try
            Using img As Image = Image.FromStream(MemoryFile)
                g.DrawImage(img, RectangleF.FromLTRB(rect.X, rect.Y, rect.Right, rect.Bottom))
            End Using
        Catch ex As Exception
            ' Empty or undecodable bytes make Image.FromStream throw, so such rows show "NO"
            ' instead.
            g.DrawString("NO", DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.FromLTRB(rect.X, rect.Y, rect.Right, rect.Bottom))
        End Try
    End Sub

    Protected Overloads Overrides Sub SetDataGridInColumn(ByVal value As DataGrid)
        MyBase.SetDataGridInColumn(value)

        ' The control belongs to one grid at a time, so it is detached from the previous grid
        ' before joining the new one.
        If Not picture.Parent Is Nothing Then
            ' Remove from Parent if already set
            ' ----------------------------------
            picture.Parent.Controls.Remove(picture)
        End If
        If Not value Is Nothing Then
            ' Add control to the Grids collection
            ' ------------------------------------
            value.Controls.Add(picture)
        End If
    End Sub

    Private Sub PictureBackgroundImageChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Set the isEditing Flag to True and indicate 
        ' that we need to commit changes
        ' ----------------------------------------------
        Me.isEditing = True
        ' Setting the flag is what makes the next Commit write the value back.
        Me.ColumnStartedEditing(picture)
    End Sub


End Class
