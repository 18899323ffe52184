''' <summary>
''' Names of the operating system and the framework, for the log's version report.
''' </summary>
Public NotInheritable Class SysInfo

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Both stay empty until Initialise runs; the properties return these strings as stored.
    ''' </summary>
    Private Shared os_fullname As String = ""
    Private Shared fw_fullname As String = ""

    Public Shared Sub Initialise()
        ' Joins the friendly OS name with the OS version string, and the framework description
        ' with the CLR version in parentheses.
        os_fullname = My.Computer.Info.OSFullName & " " & Environment.OSVersion.VersionString
        fw_fullname = Runtime.InteropServices.RuntimeInformation.FrameworkDescription & " (CLR " & Environment.Version.ToString & ")"
    End Sub

    Public Shared ReadOnly Property OSFullName() As String
        Get
            Return os_fullname
        End Get
    End Property

    Public Shared ReadOnly Property FrameworkFullName() As String
        Get
            Return fw_fullname
        End Get
    End Property

End Class
