Imports System.IO

''' <summary>
''' A StatMech input file (.statmech or .inp) as text for editing. A new window is named
''' untitled.statmech in the working folder until it is saved.
''' </summary>
Public Class StatMechForm

    Private m_FileName As String

    Public Sub New()
        InitializeComponent()
        Icon = My.Resources.melbemex_icon
        butViewMolecule.Image = My.Resources.Molecule
        m_FileName = Path.Combine(Settings.WorkingFolder, "untitled.statmech")
        Text = CreateCaptionFromPath(m_FileName)
    End Sub

    Public ReadOnly Property FileName() As String
        Get
            Return m_FileName
        End Get
    End Property

    Public Sub OpenFile(ByVal FileName As String)
        txtStatMech.Text = File.ReadAllText(FileName)
        m_FileName = Path.GetFullPath(FileName)
        Text = CreateCaptionFromPath(m_FileName)
    End Sub

    Public Sub SaveFile(ByVal FileName As String)
        File.WriteAllText(FileName, txtStatMech.Text)
        m_FileName = Path.GetFullPath(FileName)
        Text = CreateCaptionFromPath(m_FileName)
    End Sub

    Private Sub butViewMolecule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butViewMolecule.Click
        Dim f As New MoleculeViewerForm
        f.ShowDialog(Me)
        f.Dispose()
    End Sub

End Class
