''' <summary>
''' Help -> About: the program's and the library's versions and the copyright.
''' </summary>
Public Class AboutForm

    Private Sub AboutForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = My.Resources.melbemex_icon
        picHelp.Image = My.Resources.Help
        lblProgram.Text = AssemblyInfo.FullName
        lblCopyright.Text = AssemblyInfo.Copyright
        lblLibrary.Text = MELBEMEX_API.Version.FullName & vbNewLine & MELBEMEX_API.DLLFileName
    End Sub

End Class
