Imports System.IO

''' <summary>
''' The program's own settings, shared by every window. Load runs at start-up, before the
''' library is initialised, and Save when the main window closes. They are kept as Name=Value
''' lines in a plain text file under the user's application-data folder.
''' </summary>
Public NotInheritable Class Settings

    Private Sub New()
    End Sub

    ''' <summary>
    ''' These are the defaults for a missing file; Load overwrites only the fields whose names it
    ''' finds.
    ''' </summary>
    Public Shared ShowMainToolbar As Boolean = True
    Public Shared DefaultOpenFileFilter As Integer = 1
    Public Shared WorkingFolder As String = ""
    Public Shared DefaultWorkingFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
    Public Shared UseShortcutWorkingFolder As Boolean = False
    Public Shared MagnifierOnTop As Boolean = False
    Public Shared UseColouredLines As Boolean = True
    Public Shared LinesThin As Boolean = True
    Public Shared GraphicsDefaultWidth As Integer = 1000
    Public Shared BitmapWidth As Integer = 1300
    Public Shared SystemResize As Integer = 100
    Public Shared TempUnitDefault As Units.Temperature.Unit = Units.Temperature.Unit.Kelvin
    ' Most recent first; an empty slot is "".
    Public Shared RecentFiles(20) As String

    ''' <summary>
    ''' The path is built anew on each read: a MELBEMEX folder under the application-data folder,
    ''' holding settings.txt.
    ''' </summary>
    Public Shared ReadOnly Property FileName() As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "MELBEMEX", "settings.txt")
        End Get
    End Property

    ''' <summary>
    ''' A missing file or an unreadable value leaves the default in place.
    ''' </summary>
    Public Shared Sub Load()
        ' All 21 slots are reset to "" first, so a file with fewer RecentFile lines, or none at
        ' all, leaves empty strings rather than stale or unset entries.
        For i As Integer = 0 To 20
            RecentFiles(i) = ""
        Next
        If File.Exists(FileName) Then
            For Each line As String In File.ReadAllLines(FileName)
                ' Only the first "=" splits, so a value such as a folder may itself contain "=";
                ' lines with no name before it are skipped.
                Dim pos As Integer = line.IndexOf("="c)
                If pos > 0 Then
                    ' A value that CBool, CInt or CType cannot convert is dropped and the default
                    ' stays; other exceptions still leave Load.
                    Try
                        SetValue(line.Substring(0, pos), line.Substring(pos + 1))
                    Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException OrElse TypeOf ex Is InvalidCastException
                    End Try
                End If
            Next
        End If
        ' WorkingFolder is never read from the file: it is chosen after loading, so the loaded
        ' UseShortcutWorkingFolder and DefaultWorkingFolder decide it.
        If UseShortcutWorkingFolder Then
            WorkingFolder = Directory.GetCurrentDirectory()
        Else
            WorkingFolder = DefaultWorkingFolder
        End If
    End Sub

    Private Shared Sub SetValue(ByVal name As String, ByVal value As String)
        ' Names match exactly and case-sensitively as Save writes them; unknown names fall to Case
        ' Else and are ignored unless they start with RecentFile.
        Select Case name
            Case "ShowMainToolbar" : ShowMainToolbar = CBool(value)
            Case "DefaultOpenFileFilter" : DefaultOpenFileFilter = CInt(value)
            Case "DefaultWorkingFolder" : DefaultWorkingFolder = value
            Case "UseShortcutWorkingFolder" : UseShortcutWorkingFolder = CBool(value)
            Case "MagnifierOnTop" : MagnifierOnTop = CBool(value)
            Case "UseColouredLines" : UseColouredLines = CBool(value)
            Case "LinesThin" : LinesThin = CBool(value)
            Case "GraphicsDefaultWidth" : GraphicsDefaultWidth = CInt(value)
            Case "BitmapWidth" : BitmapWidth = CInt(value)
            Case "SystemResize" : SystemResize = CInt(value)
            Case "TempUnitDefault" : TempUnitDefault = CType(CInt(value), Units.Temperature.Unit)
            Case Else
                If name.StartsWith("RecentFile") Then
                    ' For "RecentFile7" the text after the ten-letter prefix is "7", so slot 7;
                    ' indexes outside 0-20 are ignored, and a non-numeric suffix throws
                    ' InvalidCastException, which Load catches.
                    Dim i As Integer = CInt(name.Substring(10))
                    If i >= 0 And i <= 20 Then RecentFiles(i) = value
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Writes every setting and all 21 recent-file slots, empty ones too, in the Name=Value form
    ''' Load reads; booleans come out as True or False, which CBool reads back.
    ''' </summary>
    Public Shared Sub Save()
        Dim lines As New List(Of String)
        lines.Add("ShowMainToolbar=" & ShowMainToolbar)
        lines.Add("DefaultOpenFileFilter=" & DefaultOpenFileFilter)
        lines.Add("DefaultWorkingFolder=" & DefaultWorkingFolder)
        lines.Add("UseShortcutWorkingFolder=" & UseShortcutWorkingFolder)
        lines.Add("MagnifierOnTop=" & MagnifierOnTop)
        lines.Add("UseColouredLines=" & UseColouredLines)
        lines.Add("LinesThin=" & LinesThin)
        lines.Add("GraphicsDefaultWidth=" & GraphicsDefaultWidth)
        lines.Add("BitmapWidth=" & BitmapWidth)
        lines.Add("SystemResize=" & SystemResize)
        lines.Add("TempUnitDefault=" & CInt(TempUnitDefault))
        For i As Integer = 0 To 20
            lines.Add("RecentFile" & i & "=" & RecentFiles(i))
        Next
        ' The folder must exist before WriteAllLines, which replaces any earlier file.
        Directory.CreateDirectory(Path.GetDirectoryName(FileName))
        File.WriteAllLines(FileName, lines)
    End Sub

End Class
