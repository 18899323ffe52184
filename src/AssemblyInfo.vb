Imports System.Reflection

Public NotInheritable Class AssemblyInfo

    Private Shared myType As Type
    Private Shared ass_title, ass_desc, ass_prod, ass_copy As String
    Private Shared ass_vers As Version
    Private Shared ass_name As String
    Private Shared ass_fullname As String
    Private Shared initialised As Boolean = False

    Public Shared ReadOnly Property Version() As Version
        Get
            If Not initialised Then Initialise()
            Return ass_vers
        End Get
    End Property

    Public Shared ReadOnly Property VersionString() As String
        Get
            Return MelbemexVersion.ProductVersion
        End Get
    End Property

    ' Build date should be updated when a new build is made and committed to main repository.
    ' This is to help identify whether a build is current or not.
    Public Shared ReadOnly Property BuildDate() As String
        Get
            Return MelbemexVersion.BuildDate    '- yyyy-MM-dd
        End Get
    End Property

    Public Shared ReadOnly Property BuildTime() As String
        Get
            Return MelbemexVersion.BuildTime
        End Get
    End Property

    ' BuildType should be updated to 1 in Release branch for now
    Public Shared ReadOnly Property BuildType() As Integer
        Get
            Return MelbemexVersion.BuildType
        End Get
    End Property

    Public Shared ReadOnly Property Copyright() As String
        Get
            If Not initialised Then Initialise()
            Return ass_copy
        End Get
    End Property
    Public Shared ReadOnly Property Name() As String
        Get
            If Not initialised Then Initialise()
            Return ass_title
        End Get
    End Property

    Public Shared ReadOnly Property FullName() As String
        Get
            If Not initialised Then Initialise()
            Return ass_fullname
        End Get
    End Property

    Public Shared Sub Initialise()
        Dim at As Type

        If Not initialised Then
            myType = GetType(MainForm)
            at = GetType(AssemblyTitleAttribute)
            ass_title = CType(myType.Assembly.GetCustomAttributes(at, False)(0), AssemblyTitleAttribute).Title
            at = GetType(AssemblyDescriptionAttribute)
            ass_desc = CType(myType.Assembly.GetCustomAttributes(at, False)(0), AssemblyDescriptionAttribute).Description
            at = GetType(AssemblyProductAttribute)
            ass_prod = CType(myType.Assembly.GetCustomAttributes(at, False)(0), AssemblyProductAttribute).Product
            ass_vers = myType.Assembly.GetName.Version
            at = GetType(AssemblyCopyrightAttribute)
            ass_copy = CType(myType.Assembly.GetCustomAttributes(at, False)(0), AssemblyCopyrightAttribute).Copyright
            Dim dat As Date = System.IO.File.GetLastWriteTime(Environment.GetCommandLineArgs(0))
            ass_fullname = String.Format("MELBEMEX Studio Version {0}.{1}.{2}.{3} ({4})", ass_vers.Major, ass_vers.Minor, ass_vers.Build, ass_vers.Revision, dat.ToString("yyyy-MM-dd HH:mm"))
            initialised = True
        End If
    End Sub


End Class
