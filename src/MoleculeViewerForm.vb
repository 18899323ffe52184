Imports System.IO

Public Class MoleculeViewerForm
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = My.Resources.melbemex_icon

    End Sub

    Private Sub MoleculeViewerForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The page is resolved from the jmol folder next to the executable, not from the current
        ' directory.
        Dim fname = Path.Combine(New System.IO.FileInfo(Application.ExecutablePath).DirectoryName, "jmol\statmech_jmol.html")
        webMoleculeViewer.Navigate(fname)
    End Sub
End Class
