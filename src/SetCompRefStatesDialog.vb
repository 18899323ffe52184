''' <summary>
''' Lists the owning form's phase names and component names for the user, then returns OK or Cancel
''' to the code that opened it.
''' </summary>
Public Class SetCompRefStatesDialog

    ''' <summary>
    ''' Owner must be an MPIForm before the form loads, or the casts below fail.
    ''' </summary>
    Private Sub SetCompRefStatesDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' fill list with phase names
        For Each p As Phase In CType(Owner, MPIForm).PhaseList
            lstPhases.Items.Add(p.Name)
        Next
        For Each c As Component In CType(Owner, MPIForm).CompList
            lvwComponents.Items.Add(c.Name)
        Next
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' ShowDialog returns this value to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs)

    End Sub
End Class
