''' <summary>
''' What the tests share: the program started as its start-up code starts it, controls found by
''' name, and modal boxes closed as soon as they show.
''' </summary>
Module Helpers

    Private started As Boolean = False
    Public StartResult As Integer

    Public ReadOnly Property ProgramFolder As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property

    Public Function DataFile(ByVal name As String) As String
        Return Path.Combine(ProgramFolder, "data", name)
    End Function

    Public Function NewTempFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "melbemex-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' The start-up sequence of MyApp_Startup: settings, then the library.
    ''' </summary>
    Public Sub StartProgram()
        If Not started Then
            Settings.Load()
            StartResult = MELBEMEX_API.Initialise(ProgramFolder, Path.Combine(ProgramFolder, "logfiles"), "")
            started = True
        End If
    End Sub

    Public Function NewMainForm() As MainForm
        StartProgram()
        Dim f As New MainForm
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public Function FindMenuItem(ByVal items As ToolStripItemCollection, ByVal name As String) As ToolStripItem
        For Each item As ToolStripItem In items
            If item.Name = name Then Return item
            If TypeOf item Is ToolStripMenuItem Then
                Dim found As ToolStripItem = FindMenuItem(CType(item, ToolStripMenuItem).DropDownItems, name)
                If found IsNot Nothing Then Return found
            End If
        Next
        Return Nothing
    End Function

    Public Function FindControl(ByVal parent As Control, ByVal name As String) As Control
        Return parent.Controls.Find(name, True)(0)
    End Function

    ''' <summary>
    ''' Runs the action while a timer on this thread closes every message box or dialog that
    ''' opens, and returns the text of the first one.
    ''' </summary>
    Public Function WithDialogsClosed(ByVal action As Action, Optional ByVal keep As Form = Nothing) As String
        Dim text As String = Nothing
        Dim known As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not known.Contains(f) AndAlso f IsNot keep AndAlso f.Modal Then
                                       If text Is Nothing Then text = String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)) & " " & f.Text
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return text
    End Function

End Module
