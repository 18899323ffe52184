' Stand-in for Windows Script Host's WScript.Shell, which does not exist off Windows. There is
' no COM here: CreateObject("WScript.Shell") makes this class through its ProgId. It holds only
' what Options -> "Add shortcuts to SendTo menu" calls. The build compiles it into the program
' only when it is not built on Windows.
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("WScript.Shell")> _
Public Class WScriptShell

    ''' <summary>
    ''' Only "SendTo" is known: Microsoft/Windows/SendTo under the user's application-data
    ''' folder, created when missing.
    ''' </summary>
    Public ReadOnly Property SpecialFolders(ByVal name As String) As String
        Get
            If name <> "SendTo" Then Return ""
            Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Windows", "SendTo")
            Directory.CreateDirectory(folder)
            Return folder
        End Get
    End Property

    Public Function CreateShortcut(ByVal pathName As String) As WshShortcut
        Return New WshShortcut(pathName)
    End Function

End Class

''' <summary>
''' A shortcut whose Save writes its fields as text at its path.
''' </summary>
Public Class WshShortcut

    Private ReadOnly link_path As String
    Public TargetPath As String = ""

    Public Sub New(ByVal pathName As String)
        link_path = pathName
    End Sub

    Public Sub Save()
        File.WriteAllText(link_path, "TargetPath=" & TargetPath & Environment.NewLine)
    End Sub

End Class
