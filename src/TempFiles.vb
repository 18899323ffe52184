Imports System.IO
''' <summary>
''' Single shared registry of temp file paths, reached through Inst. The private constructor stops
''' other instances.
''' </summary>
Public NotInheritable Class TempFiles
    Inherits Collections.CollectionBase

    Public Shared ReadOnly Inst As New TempFiles

    Private Sub New()
    End Sub


    ' Create the name of a file that will be used temporarily, e.g. "...\Temp\melbemex\000000000000.ext"
    ' The string is added to a collection of temp files.
    ' These files should be deleted manually when no longer required or when the application closes.
    Public Function CreateTempFile(ByVal Ext As String) As String
        ' Only a name is made and the folder created. No file exists until the caller writes one.
        Dim TmpFileName As String = create_temp_name(Ext)
        List.Add(TmpFileName)
        Return TmpFileName
    End Function

    Public Function CopyToTempFile(ByVal OrigFile As String, ByVal Ext As String) As String
        Dim TmpFileName As String = create_temp_name(Ext)

        ' The path is added to the list only after the copy succeeds, so a failed copy leaves
        ' nothing tracked.
        FileCopy(System.IO.Path.GetFullPath(OrigFile), TmpFileName)

        List.Add(TmpFileName)
        Return TmpFileName
    End Function
    Private Function create_temp_name(ByVal ext As String) As String
        Dim TempPath = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "melbemex")
        Directory.CreateDirectory(TempPath)
        ' Ext is appended as is, so it must include the dot, e.g. ".gph" rather than "gph".
        ' A name already handed out or on disk is not reused; the tick count is raised instead.
        Dim ticks As Long = Now.Ticks
        Dim TmpFileName As String = IO.Path.Combine(TempPath, ticks.ToString & ext)
        Do While List.Contains(TmpFileName) OrElse File.Exists(TmpFileName)
            ticks += 1
            TmpFileName = IO.Path.Combine(TempPath, ticks.ToString & ext)
        Loop
        Return TmpFileName
    End Function

    Sub Remove(ByVal index As Integer)
        ' Out-of-range indexes are ignored rather than throwing.
        If index <= Me.Count - 1 And index >= 0 Then List.RemoveAt(index)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As String
        Get
            Return CStr(List(index))
        End Get
    End Property

End Class
