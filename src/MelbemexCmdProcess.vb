' Runs the external melbemex_cmd.exe on commands queued by the caller, inside one fixed temporary
' folder. The expected order is construct, which creates the folder, then set Datafile, call
' AddCommand, and call Run. Run writes the commands to a start macro, launches the program with
' that folder as its working directory and blocks until it exits. Any diagram.mta left in
' TempFolder afterwards comes from that run. ClearUp then removes the folder's files and the
' folder.
Option Explicit On
Option Strict On

Imports System.IO

Public Class MelbemexCmdProcess
    ''' <summary>
    ''' Run deletes this file before launching, so a stale result is never read.
    ''' </summary>
    Public ReadOnly Property OutputFilename As String = "diagram.mta"
    Public property Datafile() as String
    public property TempFolder() as String

    Dim commands As new List(Of String)
    Dim melbemex_cmd As Process = New Process
    const start_macro As string = "start.mac"

    Sub New()
        ' Create a temp subfolder
        TempFolder = Path.Combine(Path.GetTempPath(), "melbemex\ternary")
        ' The call succeeds if the folder already exists, so every instance shares the same
        ' folder.
        Directory.CreateDirectory(TempFolder)
    End Sub
    
    Public Sub AddCommand(Command As String)
        commands.Add(Command)
    End Sub

    Dim Shared _melbemex_cmd_filename As String

    ''' <summary>
    ''' The path is computed once, from the running executable's path, and cached in a shared field
    ''' for all instances.
    ''' </summary>
    Public shared Function MelbemexCmdFilename() As String
        If IsNothing(_melbemex_cmd_filename) Then
            ' melbemex_cmd.exe is in same folder as MELBEMEX Studio
            _melbemex_cmd_filename = Utils.ChangeFileName(System.Environment.GetCommandLineArgs(0), "melbemex_cmd.exe")
        End If
        Return _melbemex_cmd_filename
    End Function

    Sub Run()
        ' Copy the data file into the output folder
        ' (so that any include files will be found there)
        If Datafile IsNot Nothing Then
            ' The copy overwrites any earlier copy of the same name.
            File.Copy(Datafile, Path.Combine(TempFolder, Path.GetFileName(Datafile)), True)
        End If

        ' delete output file
        File.Delete(Path.Combine(TempFolder, OutputFilename))

        ' Save commands to start_macro file
        using sw as new StreamWriter(Path.Combine(TempFolder, start_macro))
            ' Commands are written one per line, in the order they were added. The list is never
            ' cleared, so a second Run writes them again.
            For Each command As String In commands
                sw.WriteLine(command)
            Next
            sw.Close()
        End using

        melbemex_cmd.StartInfo.FileName = MelbemexCmdFilename()
        ' The relative macro name resolves against the working directory, TempFolder.
        melbemex_cmd.StartInfo.Arguments = start_macro
        melbemex_cmd.StartInfo.WorkingDirectory = TempFolder
        melbemex_cmd.StartInfo.CreateNoWindow = True
        melbemex_cmd.StartInfo.UseShellExecute = False
        melbemex_cmd.StartInfo.RedirectStandardOutput = False
        melbemex_cmd.StartInfo.RedirectStandardError = False 
        Try
            melbemex_cmd.Start()
            ' The caller blocks here, and the exit code is not examined.
            melbemex_cmd.WaitForExit()        ' Waits here for the process to exit.
            melbemex_cmd.Close()
        Catch ex As System.ComponentModel.Win32Exception
            Const FileNotFound as Integer = 2
            ' Windows reports error 2 when the executable is missing.
            If ex.NativeErrorCode = FileNotFound Then
                Utils.MessageBoxError("Could not find melbemex_cmd.exe.")
            Else
                Utils.MessageBoxError("Error running melbemex_cmd.exe." + vbCrLf + ex.Message)
            End If
        Catch ex As Exception
            Utils.MessageBoxError(ex.Message + vbCrLf + ex.ToString)
            Utils.MessageBoxError("Error running melbemex_cmd.exe or loading metafile." + vbCrLf + ex.Message)
        End Try
    End Sub

    Sub ClearUp()
        For Each s In Directory.GetFiles(TempFolder)
            File.Delete(s)
        Next
        ' Only top-level files are deleted beforehand, so a subfolder left in TempFolder makes
        ' this call fail.
        Directory.Delete(TempFolder)
    End Sub
End Class
