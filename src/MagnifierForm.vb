''' <summary>
''' A single shared window shows an enlarged drawing of a GraphicsForm, centred on a point given as
''' fractions of the drawing's size. ShowRegion stores the source form and the point, then shows and
''' repaints. Paint turns that point into a drawing offset. MouseMove reverses the same offset to
''' report fractional coordinates to the source form's status bar. Zoom keys and the wheel double or
''' halve the drawing size. Closing, double-clicking or the context menu only hide the window, so
''' the same instance is reused.
''' </summary>
Public NotInheritable Class MagnifierForm
    Inherits System.Windows.Forms.Form
    Private _currentForm As GraphicsForm
    Private Shared ReadOnly _instance As MagnifierForm = New MagnifierForm
    ''' <summary>
    ''' Position of the centre point as fractions of the drawing size. Y counts up from the bottom.
    ''' </summary>
    Private CurrentMouseX As Double, CurrentMouseY As Double
    ''' <summary>
    ''' Pixel offsets of the drawing, set in each paint and read back by MouseMove, so both use the
    ''' same mapping.
    ''' </summary>
    Private CurrentOrigX As Integer, CurrentOrigY As Integer
    ''' <summary>
    ''' Drawing size in pixels. y_size alone is the scale for both axes.
    ''' </summary>
    Private x_size As Integer = 2600, y_size As Integer = 2000

    Public Shared ReadOnly Property Instance() As MagnifierForm
        Get
            Return _instance
        End Get
    End Property

    Public ReadOnly Property CurrentForm() As GraphicsForm
        Get
            Return _currentForm
        End Get
    End Property

    Private Sub PaintEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim gr As Drawing.Graphics = e.Graphics
        ' Places the point at the client centre. With a fraction of 0.5, y_size 2000 and a width
        ' of 400, the result is -(1000-200) = -800.
        CurrentOrigX = -(CurrentMouseX * y_size - Me.ClientSize.Width / 2)
        ' The Y fraction is flipped so that it counts from the bottom. With 0.25, 2000 and a
        ' height of 300, the result is -(2000-(500+150)) = -1350.
        CurrentOrigY = -(y_size - (CurrentMouseY * y_size + Me.ClientSize.Height / 2))
        _currentForm.DrawGraphics(gr, CurrentOrigX, CurrentOrigY, x_size, y_size, False)
    End Sub

    Private Sub ResizeEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    Private Sub DoubleClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        Me.Hide()
    End Sub

    Private Sub LoadEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' _currentForm must already be set, which ShowRegion does before calling Show.
        Me.Text = String.Format("{0} - {1} x {2}", System.IO.Path.GetFileName(_currentForm.FileName), x_size, y_size)
    End Sub

    Public Sub ShowRegion(ByVal wind As GraphicsForm, ByVal mousex As Single, ByVal mousey As Single)
        _currentForm = wind
        CurrentMouseX = mousex
        CurrentMouseY = mousey
        Me.Text = String.Format("{0} - {1} x {2}", System.IO.Path.GetFileName(_currentForm.FileName), x_size, y_size)
        Me.Show()
        Me.Refresh()
    End Sub

    Private Sub KeyUpEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = System.Windows.Forms.Keys.Down Then
            MagnificationDown()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Up Then
            MagnificationUp()
            e.Handled = True
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub MagnifierForm_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        ' A standard wheel notch is 120, so each notch steps the zoom once.
        If e.Delta > 100 Then
            MagnificationUp()
        ElseIf e.Delta < -100 Then
            MagnificationDown()
        End If
    End Sub

    Private Sub MagnificationUp()
        ' The height starts at 2000, so zooming in stops after 4000.
        If y_size < 4000 Then
            Me.x_size *= 2
            Me.y_size *= 2
            Me.Text = String.Format("{0} - {1} x {2}", System.IO.Path.GetFileName(_currentForm.FileName), x_size, y_size)
            Me.Refresh()
        End If
    End Sub

    Private Sub MagnificationDown()
        ' Halving stops at a height of 500, for example 2000 to 1000 to 500.
        If y_size > 500 Then
            Me.x_size /= 2
            Me.y_size /= 2
            Me.Text = String.Format("{0} - {1} x {2}", System.IO.Path.GetFileName(_currentForm.FileName), x_size, y_size)
            Me.Refresh()
        End If
    End Sub

    Private Sub MagnifierForm_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        ' Focus lets the Up and Down keys reach KeyUpEvent without a click.
        Me.Focus()
    End Sub

    Private Sub MagnifierForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' Inverse of the paint mapping. With an offset of -800, e.X 200 and y_size 2000, the
        ' result is (800+200)/2000 = 0.5.
        Dim pt As PointD = New PointD((0 - Me.CurrentOrigX + e.X) / y_size,
            (y_size - (0 - Me.CurrentOrigY + e.Y)) / y_size)
        _currentForm.UpdateStatusBarCoords(pt)
    End Sub

    Private Sub MagnifierForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancelling keeps the shared instance from being disposed. An exit or shutdown is not
        ' cancelled.
        If e.CloseReason = CloseReason.UserClosing Then
            Me.Hide()
            e.Cancel = True
        End If
    End Sub

    Private Sub mnuContextClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContextClose.Click
        Me.Hide()
    End Sub
End Class
