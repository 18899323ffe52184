''' <summary>
''' Thermodynamic data files, behind the licence check: the new-system search (NewSystemForm) and
''' the MPI window (MPIForm), with the engine stand-in's own databases and .mpi files.
''' </summary>
Public Class DataTests

    <Fact>
    Public Sub SearchedSystemContinuesIntoAnMPIWindowWithItsAbsentPhases()
        Dim main As MainForm = NewMainForm()
        Dim dlg As NewSystemForm = ShowNewSystemForm()
        Search(dlg, "fe cr")
        ' For "fe cr" the search reports 4 phases, 7 unaries and 4 ex-system unaries, the same
        ' counts the opened fecr.mpi shows in the next test.
        Assert.Equal("4 Phases : 7 Unaries : 4 Ex System Unaries", FindControl(dlg, "txtSearchStatus").Text)
        CType(FindControl(dlg, "TabControl1"), TabControl).SelectedTab = FindControl(dlg, "tabPhases")
        Dim normal As ListView = FindControl(dlg, "lstPhasesNormal")
        ' The second phase in the normal list is made absent. Reopening the file later shows it is
        ' FCC.
        normal.Items(1).Selected = True
        CType(FindControl(dlg, "butPhasesMakeAbsent"), Button).PerformClick()
        normal.Items(0).Selected = True
        ' The context menu sets Misc1 on the first phase. The MPI window later shows this as "1"
        ' in that phase's third column.
        normal.ContextMenuStrip.Items("mnuPhasesNormalSetMisc1").PerformClick()
        CType(FindControl(dlg, "butContinue"), Button).PerformClick()
        ' DoEvents lets the MPI window that Continue opens come up before it is looked for.
        Application.DoEvents()
        Dim mpi As MPIForm = main.MdiChildren.OfType(Of MPIForm).Single()
        Assert.Equal(Path.Combine(Settings.WorkingFolder, "untitled.mpi"), mpi.FileName)
        Assert.Equal({"BCC", "LIQUID", "GAS"}, Names(FindControl(mpi, "lstPhasesNormal")))
        Assert.Equal("1", CType(FindControl(mpi, "lstPhasesNormal"), ListView).Items(0).SubItems(2).Text)
        ' The absent phase was saved into the data file, so it is absent again when that file reopens.
        main.LoadMPIFile(mpi.MPIName)
        Dim reopened As MPIForm = main.MdiChildren.OfType(Of MPIForm).Last()
        Assert.Equal({"FCC"}, Names(FindControl(reopened, "lstPhasesAbsent")))
        reopened.Close()
        ' Before Close the window gets a temp path and is marked as saved. The close then runs
        ' against a temporary file and an unchanged state, not untitled.mpi in the working folder.
        mpi.FileName = Path.Combine(NewTempFolder(), "untitled.mpi")
        mpi.FileUnsaved = False
        mpi.Close()
        dlg.Dispose()
        main.Dispose()
    End Sub

    <Fact>
    Public Sub OpenedMPIFileFillsTheWindowsListsAndKeepsTheResultsFileOnClose()
        Dim main As MainForm = NewMainForm()
        Dim file As String = Path.Combine(NewTempFolder(), "fecr.mpi")
        IO.File.Copy(DataFile("fecr.mpi"), file)
        main.LoadMPIFile(file)
        Dim mpi As MPIForm = main.MdiChildren.OfType(Of MPIForm).Single()
        Assert.Equal({"Fe", "Cr"}, Names(FindControl(mpi, "lstCompsNormal")))
        Assert.Equal({"BCC", "FCC", "LIQUID", "GAS"}, Names(FindControl(mpi, "lstPhasesNormal")))
        Assert.Equal(7, CType(FindControl(mpi, "lstSubstancesNormal"), ListView).Items.Count)
        Assert.Equal(7, CType(FindControl(mpi, "lstUnaries"), ListView).Items.Count)
        CType(FindControl(mpi, "TabControl"), TabControl).SelectedTab = FindControl(mpi, "tabPhases")
        Dim normal As ListView = FindControl(mpi, "lstPhasesNormal")
        ' Index 3 is GAS, the fourth of BCC, FCC, LIQUID, GAS.
        normal.Items(3).Selected = True
        CType(FindControl(mpi, "butPhasesMakeAbsent"), Button).PerformClick()
        Assert.Equal({"GAS"}, Names(FindControl(mpi, "lstPhasesAbsent")))
        ' The results file's name is read before Close, to check afterwards that it was removed.
        Dim temp As String = mpi.MPRName
        mpi.Close()
        ' On close the results are kept as an .mpr next to the .mpi.
        Assert.True(IO.File.Exists(Path.ChangeExtension(file, "mpr")))
        Assert.False(IO.File.Exists(temp))
        main.Dispose()
    End Sub

    <Fact>
    Public Sub SearchErrorsAreShownAndBlockContinue()
        NewMainForm().Dispose()
        Dim dlg As NewSystemForm = ShowNewSystemForm()
        Dim status As Control = FindControl(dlg, "txtSearchStatus")
        Search(dlg, "fe xx cr")
        ' "xx" is the second name, hence position 2.
        Assert.Equal("System name is invalid. Error at position 2.", status.Text)
        Search(dlg, "fe cr fe")
        Assert.Equal("Components are not independent.", status.Text)
        ' Thirty-three repeats of fe push the stoichiometry out of range.
        Search(dlg, String.Join(" ", Enumerable.Repeat("fe", 33)))
        Assert.Equal("Stoichiometry out of range.", status.Text)
        ' Continue stays disabled while the latest search has an error.
        Assert.False(FindControl(dlg, "butContinue").Enabled)
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub ASecondDatabaseMakesItsRepeatedUnariesAbsentInEitherOrder()
        WithSecondDatabase(
            Sub(dlg)
                Dim dbs As ListView = FindControl(dlg, "lstDatabases")
                ' Checking SECOND adds it after SAMPLE in the search list.
                dbs.Items(1).Checked = True
                Search(dlg, "fe cr")
                Assert.Equal("5 Phases : 8 Unaries : 1 Absent Unaries : 5 Ex System Unaries", FindControl(dlg, "txtSearchStatus").Text)
                ' SAMPLE comes first and already supplies Fe, so SECOND's Fe is Absent. That
                ' accounts for the single absent unary in the status.
                Assert.Equal({"Fe Absent", "Ni Ex-System", "FeCr Normal"}, Unaries(dlg, "SECOND"))
                Assert.Equal("Fe Normal", Unaries(dlg, "SAMPLE")(0))
                dbs.Items(1).Selected = True
                ' Moving SECOND above SAMPLE reverses the order. The search reruns and the absent
                ' Fe switches to SAMPLE's copy.
                CType(FindControl(dlg, "butMoveUpSearchList"), Button).PerformClick()
                WaitForSearch(dlg)
                Assert.Equal("SECOND; SAMPLE", FindControl(dlg, "txtSearchList").Text)
                Assert.Equal({"Fe Normal", "Ni Ex-System", "FeCr Normal"}, Unaries(dlg, "SECOND"))
                Assert.Equal("Fe Absent", Unaries(dlg, "SAMPLE")(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub ContinueNeedsANormalPhaseAndANormalUnary()
        WithSecondDatabase(
            Sub(dlg)
                Dim dbs As ListView = FindControl(dlg, "lstDatabases")
                Dim butContinue As Control = FindControl(dlg, "butContinue")
                Search(dlg, "cr")
                Assert.True(butContinue.Enabled)
                ' SECOND has the element Cr but no unary of Cr alone.
                dbs.Items(1).Checked = True
                dbs.Items(0).Checked = False
                WaitForSearch(dlg)
                Assert.Equal("0 Phases : 0 Unaries : 3 Ex System Unaries", FindControl(dlg, "txtSearchStatus").Text)
                Assert.False(butContinue.Enabled)
                ' Clearing the search list leaves it empty and Continue still disabled.
                CType(FindControl(dlg, "butClearSearchList"), Button).PerformClick()
                Assert.Equal("", FindControl(dlg, "txtSearchList").Text)
                Assert.False(butContinue.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub TwoSelectedPhasesMoveTogetherBothWays()
        NewMainForm().Dispose()
        Dim dlg As NewSystemForm = ShowNewSystemForm()
        Search(dlg, "fe cr")
        CType(FindControl(dlg, "TabControl1"), TabControl).SelectedTab = FindControl(dlg, "tabPhases")
        Dim normal As ListView = FindControl(dlg, "lstPhasesNormal")
        Dim absent As ListView = FindControl(dlg, "lstPhasesAbsent")
        normal.Items(0).Selected = True
        normal.Items(1).Selected = True
        CType(FindControl(dlg, "butPhasesMakeAbsent"), Button).PerformClick()
        ' Both selected phases move in one click: four normal become two normal and two absent.
        Assert.Equal({2, 2}, {normal.Items.Count, absent.Items.Count})
        absent.Items(0).Selected = True
        absent.Items(1).Selected = True
        CType(FindControl(dlg, "butPhasesMakeNormal"), Button).PerformClick()
        ' Both absent phases move back together, leaving four normal and none absent.
        Assert.Equal({4, 0}, {normal.Items.Count, absent.Items.Count})
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub ANameTypedWhileAFailingSearchRunsIsSearchedNext()
        NewMainForm().Dispose()
        Dim dlg As NewSystemForm = ShowNewSystemForm()
        ' The invalid "xx" starts a failing search, and Search types "fe" while that search may
        ' still be running.
        FindControl(dlg, "txtNewSystemName").Text = "xx"
        Search(dlg, "fe")
        Assert.Equal("4 Phases : 4 Unaries : 7 Ex System Unaries", FindControl(dlg, "txtSearchStatus").Text)
        Assert.True(FindControl(dlg, "butContinue").Enabled)
        ' Cleared and typed again, the same name is searched again.
        FindControl(dlg, "txtNewSystemName").Text = ""
        Assert.False(FindControl(dlg, "butContinue").Enabled)
        ' The same name typed again starts a new search instead of being skipped as unchanged.
        Search(dlg, "fe")
        Assert.True(FindControl(dlg, "butContinue").Enabled)
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Runs the action on a new-system dialog whose library reads the sample database and
    ''' tests/data/databases/second.tdb, then gives the library back its usual databases.
    ''' </summary>
    Private Sub WithSecondDatabase(ByVal action As Action(Of NewSystemForm))
        NewMainForm().Dispose()
        ' The temp folder holds copies of both databases. Passing it to Initialise makes the
        ' library read them in the order SAMPLE, SECOND.
        Dim folder As String = NewTempFolder()
        IO.File.Copy(Path.Combine(ProgramFolder, "databases", "sample.tdb"), Path.Combine(folder, "sample.tdb"))
        IO.File.Copy(DataFile(Path.Combine("databases", "second.tdb")), Path.Combine(folder, "second.tdb"))
        Dim logs As String = Path.Combine(ProgramFolder, "logfiles")
        MELBEMEX_API.Initialise(ProgramFolder, logs, folder)
        Dim dlg As NewSystemForm = Nothing
        Try
            dlg = ShowNewSystemForm()
            ' Database names are in column 0, not the default column 1 of Names.
            Assert.Equal({"SAMPLE", "SECOND"}, Names(FindControl(dlg, "lstDatabases"), 0))
            action(dlg)
        Finally
            If dlg IsNot Nothing Then dlg.Dispose()
            ' Finally disposes the dialog and calls Initialise again even when the action's
            ' assertions throw.
            MELBEMEX_API.Initialise(ProgramFolder, logs, "")
        End Try
    End Sub

    Private Function ShowNewSystemForm() As NewSystemForm
        Dim dlg As New NewSystemForm
        dlg.Show()
        ' DoEvents lets the dialog's load handling run before a test touches its controls.
        Application.DoEvents()
        Return dlg
    End Function

    ''' <summary>Types the name and waits for the background search to finish.</summary>
    Private Sub Search(ByVal dlg As NewSystemForm, ByVal name As String)
        ' Setting the name text is what starts the background search.
        FindControl(dlg, "txtNewSystemName").Text = name
        WaitForSearch(dlg)
    End Sub

    Private Sub WaitForSearch(ByVal dlg As NewSystemForm)
        Dim status As Control = FindControl(dlg, "txtSearchStatus")
        Dim until As Date = Now.AddSeconds(10)
        ' The loop body runs at least once, so events are pumped even before the status shows
        ' "Searching". It then waits while the status starts with "Searching", for up to 10
        ' seconds. The 10 ms sleep keeps the loop from spinning.
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While status.Text.StartsWith("Searching") AndAlso Now < until
    End Sub

    Private Function Names(ByVal lv As ListView, Optional ByVal column As Integer = 1) As String()
        ' Column 1 holds the name in these lists.
        Return lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(column).Text).ToArray()
    End Function

    ''' <summary>"name status" of the search's unaries from one database, in list order.</summary>
    Private Function Unaries(ByVal dlg As NewSystemForm, ByVal source As String) As String()
        Dim lv As ListView = FindControl(dlg, "lstUnaries")
        ' In lstUnaries, column 3 is the source database, column 1 the unary's name and column 2
        ' its status. An example entry is "Fe Absent".
        Return lv.Items.Cast(Of ListViewItem).Where(Function(i) i.SubItems(3).Text = source) _
                 .Select(Function(i) i.SubItems(1).Text & " " & i.SubItems(2).Text).ToArray()
    End Function

End Class
