' Drives application start-up and single-instance handling. Startup shows a splash form, loads
' settings, and initialises MELBEMEX_API with the executable's folder and its "logfiles"
' subfolder. It then reports the result code, writes a version report to the log, and keeps the
' splash visible until two seconds after start-up began. A second launch does not open a new
' window: its command-line arguments go to the running instance's MainForm.LoadFiles and that
' instance is brought forward. OnInitialize sets the framework's own splash minimum to zero, so
' the two-second wait in Startup controls how long the splash stays up.
Imports System.IO

Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApp_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

            Dim start_time As Double

            ' Taken before any work so the two-second minimum counts the whole start-up sequence,
            ' not just the time after initialisation.
            start_time = DateAndTime.Timer

            'force the use of the invariant (English) culture
            My.Application.ChangeCulture("")

            'show the splash form
            Dim splash_form As New SplashForm
            splash_form.Show()
            ' Refresh paints the splash now, because the following steps run on this same thread
            ' and would otherwise leave it blank until they finish.
            splash_form.Refresh()

            'load the settings (required soon in the start-up sequence, but not before the splash form is displayed)
            Settings.Load()

            'make other initialisations ..
            Dim md, rf, pf As String
            ' md is the folder of the running executable, rf is the "logfiles" folder beneath it,
            ' and pf is passed as an empty string.
            md = New System.IO.FileInfo(System.Windows.Forms.Application.ExecutablePath).DirectoryName
            rf = Path.Combine(md, "logfiles")
            pf = ""
            ' Zero means success. Only -1 and -6 stop the application. -2 to -5 and any other
            ' value let start-up continue with reduced functions.
            Dim res As Integer = MELBEMEX_API.Initialise(md, rf, pf)
            If res <> 0 Then
                Select Case res
                    Case -1
                        MessageBoxError("Unknown Error Initialising MELBEMEX (-1)")
                        ' Exit Sub is needed as well as Application.Exit, so that SysInfo, the
                        ' version report and the splash wait are skipped.
                        System.Windows.Forms.Application.Exit()
                        Exit Sub
                    Case -2
                        MessageBoxInfo("MELBEMEX Permit File Could Not Be Found - Some Functions Will Be Disabled")
                        'no need to abort the application
                    Case -3
                        MessageBoxInfo("MELBEMEX Permit File Has Not Been Authorised - Some Functions Will Be Disabled")
                        'no need to abort the application
                    Case -4
                        MessageBoxInfo("Error While Reading MELBEMEX Permit File - Some Functions Will Be Disabled")
                        'no need to abort the application
                    Case -5
                        MessageBoxInfo("Too Many Databases Authorised In Permit File - Some Functions Will Be Disabled")
                        'no need to abort the application
                    Case -6
                        MessageBoxError("Attempt to Initialise MELBEMEX with an Invalid Code")
                        System.Windows.Forms.Application.Exit()
                        Exit Sub
                    Case Else
                        Dim msg As String
                        msg = ""
                        ' Any other result is read as a set of bit flags, and each set bit adds
                        ' one reason line. For example, res = &H201 (513) sets bits 1 and &H200,
                        ' and produces "Not Authorised For This Computer" and "Permit Has
                        ' Expired".
                        If (res And 1) = 1 Then
                            msg = msg & vbNewLine & "Not Authorised For This Computer"
                        End If
                        If (res And 2) = 2 Then
                            msg = msg & vbNewLine & "Not Authorised For This Type Of Computer"
                        End If
                        If (res And 4) = 4 Then
                            msg = msg & vbNewLine & "Not For The Current User"
                        End If
                        If (res And 8) = 8 Then
                            msg = msg & vbNewLine & "Not Installed On An Authorised Server"
                        End If
                        If (res And &H10) = &H10 Then
                            msg = msg & vbNewLine & "Contract Number Missing In Unrestricted Permit"
                        End If
                        If (res And &H20) = &H20 Then
                            msg = msg & vbNewLine & "Permit Must Not Contain An Application Record"
                        End If
                        If (res And &H40) = &H40 Then
                            msg = msg & vbNewLine & "Not Valid For Developing Applications"
                        End If
                        If (res And &H80) = &H80 Then
                            msg = msg & vbNewLine & "Does Not Contain A Valid Application Record"
                        End If
                        If (res And &H100) = &H100 Then
                            msg = msg & vbNewLine & "Current Version Not Authorised"
                        End If
                        If (res And &H200) = &H200 Then
                            msg = msg & vbNewLine & "Permit Has Expired"
                        End If
                        If (res And &H400) = &H400 Then
                            msg = msg & vbNewLine & "Too Many Authorised Databases"
                        End If
                        MessageBoxInfo("MELBEMEX Permit Is Invalid - Some Functions Will Be Disabled" & vbNewLine & msg)
                        'do not exit because it is possible to use some functionality,
                        'e.g. open binary databases
                End Select
            End If

            ' Runs whatever the permit result was, so the OS and framework names are ready for the
            ' report below.
            SysInfo.Initialise()

            ' The version report is written only if the API says it was initialised, which depends
            ' on that property rather than on res.
            If MELBEMEX_API.Initialised Then
                MELBEMEX_API.WriteToLog("", False)
                MELBEMEX_API.WriteToLog("Version Report:", False)
                MELBEMEX_API.WriteToLog(AssemblyInfo.FullName & "  " & System.Windows.Forms.Application.ExecutablePath, False)
                MELBEMEX_API.WriteToLog(MELBEMEX_API.Version.FullName & "  " & MELBEMEX_API.DLLFileName, False)
                MELBEMEX_API.WriteToLog(SysInfo.OSFullName, False)
                MELBEMEX_API.WriteToLog(SysInfo.FrameworkFullName, False)
                MELBEMEX_API.WriteToLog("", False)
            End If

            'wait for two seconds after the timer was started
            Do
            Loop While DateAndTime.Timer < start_time + 2

            'close the splash screen
            splash_form.Close()
            splash_form.Dispose()

        End Sub

        Private Sub MyApp_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance

            ' Files are forwarded only when arguments were given, but the running instance is
            ' still brought forward below either way.
            If e.CommandLine.Count > 0 Then

                ' Starts as an empty array and is resized to exactly the argument count, because
                ' LoadFiles takes a String array.
                Dim ss(-1) As String
                Dim i As Integer

                Array.Resize(ss, e.CommandLine.Count)
                For i = 0 To e.CommandLine.Count - 1
                    ss(i) = e.CommandLine.Item(i)
                Next

                'forward the file information to the first instance of the application
                My.Forms.MainForm.LoadFiles(ss)

            End If

            'bring the original instance of MELBEMEX to the foreground
            e.BringToForeground = True

        End Sub

        Protected Overrides Sub OnCreateMainForm()
            ' Makes the designer's MainForm instance the form the application framework opens
            ' after Startup.
            Me.MainForm = Global.MELBEMEX.MainForm
        End Sub

        Protected Overrides Function OnInitialize(ByVal commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Boolean
            ' Zero turns off the framework's own splash timing, because the Startup handler shows
            ' and times its splash form itself.
            Me.MinimumSplashScreenDisplayTime = 0
            Return MyBase.OnInitialize(commandLineArgs)
        End Function

    End Class

End Namespace
