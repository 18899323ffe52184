''' <summary>
''' Stepped calculations from an MPI window, the GPH window's Plot and Tabulate, and the classic
''' interface, all behind the licence check.
''' </summary>
Public Class CalculationTests

    ' The program's own main window: MPIForm, GPHForm and the progress window use MainForm's
    ' default instance (My.Forms.MainForm).
    Private Shared Function Main() As MainForm
        ' StartProgram runs before the lookups. The default instance comes from the nonpublic
        ' static Forms property of the program's My.MyProject type, so every test here shares the
        ' same main window as the MPI, GPH and progress windows.
        StartProgram()
        Dim my As Type = GetType(MainForm).Assembly.GetType("MELBEMEX.My.MyProject")
        Dim forms As Object = my.GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim f As MainForm = forms.GetType().GetProperty("MainForm").GetValue(forms)
        ' The window is shown only when it is hidden, so later calls return the same visible
        ' window without showing it again.
        If Not f.Visible Then f.Show()
        ' The program has one main window; other tests make and dispose their own before this one.
        GetType(MainForm).GetField("inst", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).SetValue(Nothing, f)
        Return f
    End Function

    ' Opens a copy of a sample .mpi in its own folder and shows the Multiphase tab.
    Private Function OpenMpi(ByVal name As String) As MPIForm
        ' Each call copies the sample into a fresh temp folder. The .gph that a run writes next to
        ' the .mpi, found by ChangeExtension on FileName, therefore belongs to this test alone.
        Dim copy As String = Path.Combine(NewTempFolder(), name)
        File.Copy(DataFile(name), copy)
        Main().LoadMPIFile(copy)
        ' Last() takes the most recently opened MPIForm, since windows from earlier calls may
        ' still be open.
        Dim mpi As MPIForm = Main().MdiChildren.OfType(Of MPIForm).Last()
        CType(FindControl(mpi, "TabControl"), TabControl).SelectedTab = FindControl(mpi, "tabMultiphaseCalc")
        ' The unit is reset to kelvin on every open. Tests that want another unit set it after
        ' OpenMpi returns.
        CType(FindControl(mpi, "cmbCalcSteppedTempUnit"), ComboBox).SelectedItem = "K"
        Return mpi
    End Function

    Private Sub SetValue(ByVal mpi As MPIForm, ByVal table As String, ByVal comp As Integer, ByVal value As String)
        ' Inside the named table control, this picks the one child called "CompValue" whose Tag
        ' converts to comp. Single throws if there is no such box or more than one.
        FindControl(mpi, table).Controls.Cast(Of Control).Single(Function(c) c.Name = "CompValue" AndAlso CInt(c.Tag) = comp).Text = value
    End Sub

    ' Clicks Calculate with the given type and steps, and pumps events until the worker is done.
    Private Function Calculate(ByVal mpi As MPIForm, ByVal type As String, ByVal steps As Integer, Optional ByVal stopAtOnce As Boolean = False) As SteppedCalcProgressForm
        ' The radio button's name chooses the calculation type, for example radCalcTypeSteppedTemp
        ' or radCalcTypeSteppedComp.
        CType(FindControl(mpi, type), RadioButton).Checked = True
        CType(FindControl(mpi, "numCalcSteppedNumSteps"), NumericUpDown).Value = steps
        CType(FindControl(mpi, "butCalculateMultiphase"), Button).PerformClick()
        ' The progress window exists only after the click, so it is read from the private
        ' SteppedCalcProgress field afterwards.
        Dim progress As SteppedCalcProgressForm = GetType(MPIForm).GetField("SteppedCalcProgress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(mpi)
        ' With stopAtOnce the same button is clicked at once while the worker runs. The wait below
        ' still lasts until its text reads "Load Result".
        If stopAtOnce Then CType(FindControl(progress, "butCancel"), Button).PerformClick()
        ' The loop polls the button text for up to 30 seconds. Application.DoEvents lets the
        ' worker's completion reach the UI thread. On timeout the window is returned anyway, and
        ' the caller's assertions then fail.
        Dim until As Date = Now.AddSeconds(30)
        Do While FindControl(progress, "butCancel").Text <> "Load Result" AndAlso Now < until
            Application.DoEvents()
        Loop
        Return progress
    End Function

    Private Function Messages(ByVal progress As SteppedCalcProgressForm) As String
        ' The items are joined with vbLf, which is the separator the exact message comparison in
        ' the first test expects.
        Return String.Join(vbLf, CType(FindControl(progress, "lstMessages"), ListBox).Items.Cast(Of String))
    End Function

    Private Function Rows(ByVal gph As String) As String()()
        ' Only lines starting with "ROW " are kept, each split on single spaces. For "ROW 1 300
        ' ..." x(0) is "ROW", x(1) is the step number and x(2) is the temperature.
        Return File.ReadAllLines(gph).Where(Function(l) l.StartsWith("ROW ")).Select(Function(l) l.Split(" "c)).ToArray()
    End Function

    ' Load Result: the progress window's button opens the .gph in a GPH window.
    Private Function LoadResult(ByVal progress As SteppedCalcProgressForm) As GPHForm
        ' After a run the cancel button's text is "Load Result", and clicking it opens the .gph.
        ' Last() picks that newest GPH window.
        CType(FindControl(progress, "butCancel"), Button).PerformClick()
        Return Main().MdiChildren.OfType(Of GPHForm).Last()
    End Function

    Private Function OrdinateChoices(ByVal gph As GPHForm) As List(Of String)
        Return CType(FindControl(gph, "cmbOrdinateProperty"), ComboBox).Items.Cast(Of String).ToList()
    End Function

    <Fact>
    Public Sub SteppedTemperatureRunStoresOneRowAStepAndLoadResultOpensTheGph()
        Dim mpi As MPIForm = OpenMpi("fecr.mpi")
        Dim gph As String = Path.ChangeExtension(mpi.FileName, ".gph")
        FindControl(mpi, "txtCalcSteppedTempLow").Text = "300"
        ' Equal low and high temperatures give a single row.
        FindControl(mpi, "txtCalcSteppedTempHigh").Text = "300"
        ' Low and high are both 300 K, so ten steps still produce exactly one row.
        Assert.Contains("no warnings or errors", Messages(Calculate(mpi, "radCalcTypeSteppedTemp", 10)))
        Assert.Single(Rows(gph))
        FindControl(mpi, "txtCalcSteppedTempHigh").Text = "2000"
        Dim progress As SteppedCalcProgressForm = Calculate(mpi, "radCalcTypeSteppedTemp", 10)
        ' The whole message list is compared: the plot file path, then the completion line, joined
        ' by vbLf.
        Assert.Equal("Plot file: " & gph & vbLf & "Calculation completed with no warnings or errors.", Messages(progress))
        ' store_plot(1) to store_plot(N + 1): one row for each of the 11 temperatures, 300 K to 2000 K.
        Dim r As String()() = Rows(gph)
        ' Ten steps from 300 K to 2000 K give 11 rows, including both ends. Their step numbers in
        ' column 1 run from 1 to 11.
        Assert.Equal(Enumerable.Range(1, 11).Select(Function(k) k.ToString), r.Select(Function(x) x(1)))
        Assert.Equal({"300", "2000"}, {r(0)(2), r(10)(2)})
        Dim window As GPHForm = LoadResult(progress)
        Assert.Equal(gph, window.FileName)
        ' Each component entry reads as its number and then its name.
        Assert.Equal({"1 Fe", "2 Cr"}, CType(FindControl(window, "lstComponents"), ListBox).Items.Cast(Of String))
        ' No volumes, viscosity, pH or user variables in the file; the temperature is not fixed.
        Dim ordinates As List(Of String) = OrdinateChoices(window)
        Assert.Contains("Temperature", ordinates)
        Assert.DoesNotContain("Volume", ordinates)
        Assert.DoesNotContain("Viscosity", ordinates)
    End Sub

    <Fact>
    Public Sub SteppedCompositionRunInMolesStepsFromStartToEndAtAFixedTemperature()
        Dim mpi As MPIForm = OpenMpi("feo.mpi")
        FindControl(mpi, "txtCalcSteppedTempLow").Text = "1000"
        ' Amounts are given in moles. The temperature is given in °C, so 1000 becomes 1273.15 K in
        ' the rows and the file records TEMPUNIT 2.
        CType(FindControl(mpi, "cmbCalcSteppedCompUnits"), ComboBox).SelectedItem = "moles"
        CType(FindControl(mpi, "cmbCalcSteppedTempUnit"), ComboBox).SelectedItem = "°C"
        ' Tables 1 and 2 hold the start and end amounts for components 1 and 2. The first
        ' component goes from 2 to 0 and the second from 0 to 2.
        SetValue(mpi, "tabCalcSteppedComp1", 1, "2") : SetValue(mpi, "tabCalcSteppedComp1", 2, "0")
        SetValue(mpi, "tabCalcSteppedComp2", 1, "0") : SetValue(mpi, "tabCalcSteppedComp2", 2, "2")
        Dim progress As SteppedCalcProgressForm = Calculate(mpi, "radCalcTypeSteppedComp", 5)
        Dim gph As String = Path.ChangeExtension(mpi.FileName, ".gph")
        Assert.Contains("TEMPUNIT 2", File.ReadAllLines(gph))
        ' Rows: k, T, P, then amount and mass of BCC, ...: Fe in BCC goes 2, 1.6, ..., 0 at 1273.15 K.
        Dim r As String()() = Rows(gph)
        ' Five steps of (0 − 2) / 5 = −0.4 give 2, 1.6, 1.2, 0.8, 0.4, 0. Rounding to nine places
        ' absorbs floating-point noise in the written values.
        Assert.Equal({2, 1.6, 1.2, 0.8, 0.4, 0}, r.Select(Function(x) Math.Round(Val(x(4)), 9)))
        Assert.All(r, Sub(x) Assert.Equal("1273.15", x(2)))
        ' A fixed temperature removes Temperature and Heat Capacity from the ordinates.
        Dim ordinates As List(Of String) = OrdinateChoices(LoadResult(progress))
        Assert.DoesNotContain("Temperature", ordinates)
        Assert.DoesNotContain("Heat Capacity", ordinates)
        Assert.Contains("Enthalpy", ordinates)
        ' In fixed-enthalpy mode the box holds an enthalpy, and a negative one is kept.
        CType(FindControl(mpi, "radCalcTypeFixedEnthalpy"), RadioButton).Checked = True
        Dim box As Control = FindControl(mpi, "txtCalcSteppedTempLow")
        box.Text = "-5000"
        ' OnValidating is protected, so it is invoked through reflection to run the box's
        ' validation as leaving it would.
        GetType(Control).GetMethod("OnValidating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {New ComponentModel.CancelEventArgs()})
        Assert.Equal("-5000", box.Text)
    End Sub

    <Fact>
    Public Sub StoppedRunKeepsTheStepsDoneAndItsFileStillLoads()
        Dim mpi As MPIForm = OpenMpi("fecr.mpi")
        ' A thousand steps with an immediate stop. The run is expected to end before all 1001
        ' temperatures are written.
        Dim progress As SteppedCalcProgressForm = Calculate(mpi, "radCalcTypeSteppedTemp", 1000, True)
        Dim done As Integer = Rows(Path.ChangeExtension(mpi.FileName, ".gph")).Length
        ' At least one row is already stored when the stop lands, and never more than the 1000
        ' checked here.
        Assert.InRange(done, 1, 1000)
        Assert.Contains("Calculation completed", Messages(progress))
        Assert.NotNull(LoadResult(progress))
    End Sub

    <Fact>
    Public Sub ComponentWithNoPhaseIsReportedInTheMessages()
        Dim mpi As MPIForm = OpenMpi("feo_o2absent.mpi")
        Dim progress As SteppedCalcProgressForm = Calculate(mpi, "radCalcTypeSteppedTemp", 5)
        Dim text As String = Messages(progress)
        Assert.Contains("Calculation completed with warnings and errors.", text)
        Assert.Contains("Component O has no unary in any normal phase", text)
    End Sub

    <Fact>
    Public Sub PlotOpensAGraphAndTabulateWritesTheTable()
        Dim mpi As MPIForm = OpenMpi("fecr.mpi")
        Dim window As GPHForm = LoadResult(Calculate(mpi, "radCalcTypeSteppedTemp", 5))
        CType(FindControl(window, "cmbOrdinateProperty"), ComboBox).SelectedItem = "Enthalpy"
        ' A Nothing result means clicking Plot raised no dialog.
        Assert.Null(WithDialogsClosed(Sub() CType(FindControl(window, "butPlot"), Button).PerformClick()))
        Dim graph As GraphicsForm = Main().MdiChildren.OfType(Of GraphicsForm).Last()
        ' The graph window is bound to an .mta file beside the .mpi.
        Assert.Equal(Path.ChangeExtension(mpi.FileName, ".mta"), graph.FileName)

        ' Tabulate: the save dialog is answered with a file name.
        Dim table As String = Path.ChangeExtension(mpi.FileName, ".csv")
        ' The save dialog's file-name combo still shows the default name "fecr". It is overwritten
        ' with the full .csv path so the table lands in the temp folder.
        Answering(Sub() CType(FindControl(window, "butTabulate"), Button).PerformClick(), "Save",
                  Sub(dlg) AllControls(dlg).OfType(Of ComboBox).First(Function(c) c.Text = "fecr").Text = table)
        Dim lines As String() = File.ReadAllLines(table)
        Assert.Equal("""Temperature / K"",""Enthalpy / J""", lines(0))
        ' One header line plus six rows: five steps give six temperatures.
        Assert.Equal(7, lines.Length)
    End Sub

    <Fact>
    Public Sub CalculateAgainWhileTheProgressWindowIsShownAfterStop()
        Dim mpi As MPIForm = OpenMpi("fecr.mpi")
        Calculate(mpi, "radCalcTypeSteppedTemp", 1000, True)
        ' The second run starts while the stopped run's progress window is still open. It must
        ' come back visible, as the active MDI child, and finish cleanly.
        Dim progress As SteppedCalcProgressForm = Calculate(mpi, "radCalcTypeSteppedTemp", 5)
        Assert.True(progress.Visible)
        Assert.Same(progress, Main().ActiveMdiChild)
        Assert.Contains("Calculation completed with no warnings or errors.", Messages(progress))
    End Sub

    <Fact>
    Public Sub RankineRunWritesItsUnitAndTheGphWindowPreselectsIt()
        Dim mpi As MPIForm = OpenMpi("fecr.mpi")
        CType(FindControl(mpi, "cmbCalcSteppedTempUnit"), ComboBox).SelectedItem = "R"
        FindControl(mpi, "txtCalcSteppedTempLow").Text = "600"
        FindControl(mpi, "txtCalcSteppedTempHigh").Text = "3600"
        Dim progress As SteppedCalcProgressForm = Calculate(mpi, "radCalcTypeSteppedTemp", 5)
        ' Rankine is written to the file as TEMPUNIT 3, and the GPH window reads it back to
        ' preselect "R".
        Assert.Contains("TEMPUNIT 3", File.ReadAllLines(Path.ChangeExtension(mpi.FileName, ".gph")))
        Assert.Equal("R", FindControl(LoadResult(progress), "cmbTempUnit").Text)
    End Sub

    ' A file of /proc/<id>/ ("" when the process has gone); for "cwd", the folder it links to.
    Private Shared Function ProcFile(ByVal id As Integer, ByVal name As String) As String
        Try
            ' Any name except "cwd" is read as text. A process that has exited makes the read
            ' throw, which the Catch turns into "".
            If name <> "cwd" Then Return File.ReadAllText("/proc/" & id & "/" & name)
            ' cwd is a symbolic link, so readlink is run with its output redirected to get the
            ' folder it points to.
            Dim p As Process = Process.Start(New ProcessStartInfo("readlink", "/proc/" & id & "/cwd") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return p.StandardOutput.ReadToEnd().Trim()
        Catch ex As Exception
            Return ""
        End Try
    End Function

    <Fact>
    Public Sub ClassicInterfaceStartsInTheWorkingFolderOrSaysItIsMissing()
        ' The private menu handler is invoked through reflection with no sender, exactly as the
        ' menu would call it.
        Dim click As Action = Sub() GetType(MainForm).GetMethod("mnuClassicInterface_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Main(), {Nothing, EventArgs.Empty})
        Dim exe As String = Path.Combine(ProgramFolder, "melbemex.exe")
        Assert.Null(WithDialogsClosed(click))
        ' The stand-in shows the folder it was started in: the program's working folder.
        Dim started As Process = Nothing
        Dim until As Date = Now.AddSeconds(10)
        ' The process list is polled for up to 10 seconds for a process whose /proc cmdline
        ' contains the exe's path.
        Do While started Is Nothing AndAlso Now < until
            started = Process.GetProcesses().FirstOrDefault(Function(p) ProcFile(p.Id, "cmdline").Contains(exe))
        Loop
        Assert.Equal(Settings.WorkingFolder, ProcFile(started.Id, "cwd"))
        ' The started process is killed so it does not outlive the test.
        started.Kill()

        ' The exe is renamed so the handler cannot find it. Finally restores it even if the
        ' assertion fails, so later tests still find the exe.
        File.Move(exe, exe & ".away")
        Try
            Assert.Equal("Could not find the MELBEMEX Classic Interface exe.", WithDialogsClosed(click))
        Finally
            File.Move(exe & ".away", exe)
        End Try
    End Sub

End Class
