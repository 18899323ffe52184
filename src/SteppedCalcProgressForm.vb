''' <summary>
''' The Cancel button has two roles: while CalcThread is busy it requests cancellation, and once the
''' calculation has stopped it hides the form and loads GPH_File into the main form.
''' </summary>
Public Class SteppedCalcProgressForm

    Public CalcThread As System.ComponentModel.BackgroundWorker
    Public CalcInProgress As Boolean
    Public GPH_File As String

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butCancel.Click
        If CalcThread.IsBusy Then
            CalcThread.CancelAsync()
        Else
            Me.Hide()
            My.Forms.MainForm.LoadGPHFile(GPH_File)
        End If
    End Sub
End Class
