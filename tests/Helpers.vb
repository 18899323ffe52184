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

    ''' <summary>
    ''' A new main window that is also MainForm.Instance, as the program's only main window is;
    ''' the main window of an earlier test may be disposed by now.
    ''' </summary>
    Public Function NewMainForm() As MainForm
        StartProgram()
        Dim f As New MainForm
        GetType(MainForm).GetField("inst", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, f)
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
    ''' opens, and returns the text of the first one (Mono draws a message box's text, so it is
    ''' read from the box's own field).
    ''' </summary>
    Public Function WithDialogsClosed(ByVal action As Action, Optional ByVal keep As Form = Nothing) As String
        Dim text As String = Nothing
        WhileDialogsOpen(action, keep, Sub(f)
                                           If text Is Nothing Then
                                               Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                               text = If(field IsNot Nothing, CStr(field.GetValue(f)), f.Text)
                                           End If
                                           f.Close()
                                       End Sub)
        Return text
    End Function

    ''' <summary>
    ''' Runs the action while a timer answers each dialog that opens by clicking its button with
    ''' the given text (its accept button when none is given), after letting seen look at it.
    ''' </summary>
    Public Sub Answering(ByVal action As Action, Optional ByVal button As String = Nothing, Optional ByVal seen As Action(Of Form) = Nothing)
        WhileDialogsOpen(action, Nothing, Sub(f)
                                              Dim b As IButtonControl = If(button Is Nothing, f.AcceptButton, AllControls(f).OfType(Of Button).FirstOrDefault(Function(c) c.Text.Replace("&", "") = button))
                                              If b Is Nothing Then Return
                                              If seen IsNot Nothing Then seen(f)
                                              b.PerformClick()
                                          End Sub)
    End Sub

    Private Sub WhileDialogsOpen(ByVal action As Action, ByVal keep As Form, ByVal handle As Action(Of Form))
        Dim known As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not known.Contains(f) AndAlso f IsNot keep AndAlso f.Modal Then
                                       known.Add(f)
                                       handle(f)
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
    End Sub

    Public Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(AllControls(k)))
    End Function

End Module
