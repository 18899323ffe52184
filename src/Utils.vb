Imports System.IO

Public NotInheritable Class Utils

    Private Sub New()
    End Sub

    Public Shared Function SplitParams(ByVal line As String) As String()
        ' This sub splits the string up into separate tokens. Strings are enclosed in double quotes
        Dim Params() As String
        ' For an empty or all-blank line no token is added, so the result is a one-element array
        ' holding Nothing.
        ReDim Params(0)

        Dim pos As Integer
        line = line.Trim
        Dim ptr As Integer = -1
        Dim inString As Boolean = False
        Dim inQuote As Boolean = False
        Dim quoteChar As Char
        Dim ch As String
        ' Example: a, "b c" 'd' gives {"a", "b c", "d"}. Spaces, commas and tabs inside quotes are
        ' kept.
        For pos = 0 To line.Length - 1
            ch = line.Substring(pos, 1)

            Select Case ch
                Case """", "'" ' still in a string (quoted) - _ search for opposite quotes
                    If inString Then
                        ' A quote of the other kind inside a quoted token is kept as text, and so
                        ' is any quote inside an unquoted token.
                        If (inQuote And (quoteChar = ch.Chars(0))) Then
                            ' hit the other quote so close off the string  regardless of current char
                            inString = False
                            inQuote = False
                        Else
                            'in a string so add to end, including current char if part of a string
                            Params(ptr) = Params(ptr) & ch
                        End If
                    Else ' we have found the start of a new string
                        ptr += 1
                        ' New slots from ReDim Preserve start as Nothing, so an empty pair of
                        ' quotes yields a Nothing token. An unclosed quote takes the rest of the
                        ' line.
                        ReDim Preserve Params(ptr)
                        inString = True : inQuote = True : quoteChar = ch.Chars(0)
                    End If
                Case " ", ",", vbTab ' hit a space, comma or tab
                    If inString Then
                        If inQuote Then ' it is part of a string so add it to end
                            Params(ptr) = Params(ptr) & ch
                        Else ' end of unquoted string
                            inString = False
                        End If
                    Else ' hit a space between strings
                        ' do nothing - ie ignore spaces between strings
                    End If
                Case Else ' normal character
                    If inString = True Then ' still in a string so add current char to end
                        Params(ptr) = Params(ptr) & ch
                    Else ' start of a new string
                        ptr += 1 : ReDim Preserve Params(ptr) : Params(ptr) = ch
                        inString = True
                    End If
            End Select
        Next pos
        Return Params
    End Function

    Shared Function IsUndefined(ByVal Value As Double) As Boolean
        ' -1234567 marks an undefined value. Only an exact match counts.
        If Value = MELBEMEX_API.Undefined Then Return True Else Return False
    End Function
    Shared Function IsValidNumber(ByVal NumberString As String) As Boolean
        Dim Result As Boolean = False
        ' Rejects text that IsNumeric refuses, and the undefined marker. Parsing follows the
        ' current culture.
        If IsNumeric(NumberString) AndAlso CDbl(NumberString) <> MELBEMEX_API.Undefined Then Result = True
        Return Result
    End Function

    Shared Sub MessageBoxError(ByVal message As String)
        MessageBox.Show(message, AssemblyInfo.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    Shared Sub MessageBoxWarning(ByVal message As String)
        MessageBox.Show(message, AssemblyInfo.Name, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub
    Shared Sub MessageBoxInfo(ByVal message As String)
        MessageBox.Show(message, AssemblyInfo.Name, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Shared Function MessageBoxYesNo(ByVal message As String) As DialogResult
        ' No is the default button, so pressing Enter declines.
        Return MessageBox.Show(message, AssemblyInfo.Name, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button2)
    End Function
    Shared Function CreateCaptionFromPath(ByVal PathName As String, Optional ByVal IsModified As Boolean = False) As String
        Dim FullPath As String = IO.Path.GetFullPath(PathName)
        ' Example: "C:\data\run.gph" gives "run.gph [C:\data]", or "* run.gph [C:\data]" when
        ' modified. Relative paths resolve against the current directory.
        Dim Caption As String = IO.Path.GetFileName(FullPath) & " [" & IO.Path.Combine(IO.Path.GetPathRoot(FullPath), IO.Path.GetDirectoryName(FullPath)) & "]"
        If IsModified Then Caption = "* " & Caption

        Return Caption
    End Function
    Public Shared Function ChangeFileName(ByVal FullPath As String, ByVal NewFileName As String) As String
        ' Keeps the folder and replaces the whole name: "C:\data\run.gph" with "new.txt" gives
        ' "C:\data\new.txt".
        Return IO.Path.Combine(Path.Combine(IO.Path.GetPathRoot(FullPath), System.IO.Path.GetDirectoryName(FullPath)), NewFileName)
    End Function
    Public Shared Function AddSuffixToPath(ByVal FullPath As String, ByVal Suffix As String) As String
        ' The extension is dropped: "C:\data\run.gph" with "_2" gives "C:\data\run_2".
        Return IO.Path.Combine(Path.Combine(IO.Path.GetPathRoot(FullPath), System.IO.Path.GetDirectoryName(FullPath)), System.IO.Path.GetFileNameWithoutExtension(FullPath) & Suffix)
    End Function

    Shared Sub Swap(Of t)(ByRef value1 As t, ByRef value2 As t)
        Dim tmp As t = value1
        value1 = value2
        value2 = tmp
    End Sub

End Class
