' Lets the user type a new system's component names and choose, in order, which databases to
' search. Each change to the name, the checked databases or their order runs a search on a
' background worker, and the unary and phase lists are filled from its results. DoSystemSearch is
' the single entry point: it compares the normalised name and the search-list text with the ones
' last searched, then either starts the worker when it is idle or sets SystemSearchNeeded so the
' completion handler runs it again. UpdatingList mutes the check handler while the code itself
' changes items. Continue repeats the search synchronously, marks the phases in the absent list as
' absent, saves the initial conditions to a temporary file, opens it and shows it in a new child
' window.
Imports System.Text

Public Class NewSystemForm
    ''' <summary>
    ''' Built once on first Load; its order is the default that the reset button restores, while
    ''' lstDatabases holds the user's order, with each item's Tag pointing back to its Database.
    ''' </summary>
    Private Databases As DatabaseCollection
    ''' <summary>
    ''' Set when a search is asked for while the worker is busy; the completion handler checks it
    ''' and calls DoSystemSearch again, so the latest input is searched.
    ''' </summary>
    Private SystemSearchNeeded As Boolean = False
    ''' <summary>
    ''' Padded, comma-joined name from GetSystemName that was last searched or recorded;
    ''' GetSystemName always appends spaces, so its result never equals the starting value and the
    ''' first request is never skipped as unchanged.
    ''' </summary>
    Private CurrentSearchSystem As String = "none"
    ''' <summary>
    ''' txtSearchList text last searched or recorded, compared in DoSystemSearch the same way as the
    ''' system name.
    ''' </summary>
    Private CurrentSearchDatabases As String = "none"
    ''' <summary>
    ''' True while code changes lstDatabases items itself, so lstDatabases_ItemChecked does not
    ''' start a search for each programmatic check change.
    ''' </summary>
    Private UpdatingList As Boolean = False
    Private srtUnaries As ListViewColumnSorter
    Private srtPhasesNormal As ListViewColumnSorter
    Private srtPhasesAbsent As ListViewColumnSorter
    ''' <summary>
    ''' Indexed by phase number from 1; ReDim gives nph+1 slots, so element 0 is unused.
    ''' </summary>
    Private PhaseStatus() As Integer ' Phase status from the system search, stored for the phase lists
    ''' <summary>
    ''' These counts are filled by UpdateUnaryList and UpdatePhaseList and read by the completion
    ''' handler for the status text and to decide whether Continue is enabled.
    ''' </summary>
    Private NumUnariesTotal As Integer
    Private NumUnariesNormal As Integer
    Private NumUnariesExSystem As Integer
    Private NumUnariesAbsent As Integer
    Private NumPhasesTotal As Integer
    Private NumPhasesNormal As Integer
    Private NumPhasesExSystem As Integer

    ''' <summary>
    ''' Attached only in Shown and removed in FormClosed, so the default check that Load puts on the
    ''' first database raises no search before the form is visible.
    ''' </summary>
    Private Sub AddListViewHandlers()
        AddHandler lstDatabases.SelectedIndexChanged, AddressOf lstDatabases_SelectedIndexChanged
        AddHandler lstDatabases.ItemChecked, AddressOf lstDatabases_ItemChecked
    End Sub

    Private Sub RemoveListViewHandlers()
        RemoveHandler lstDatabases.SelectedIndexChanged, AddressOf lstDatabases_SelectedIndexChanged
        RemoveHandler lstDatabases.ItemChecked, AddressOf lstDatabases_ItemChecked
    End Sub

    Private Sub NewSystemFormLoadEvent(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles MyBase.Load

        ' The guard means the collection, list contents and sorters are built once per form
        ' instance; a later Load keeps the user's order.
        If Databases Is Nothing Then
            Databases = New DatabaseCollection
            Databases.InitialiseListFromAPI()
            If Databases.Count > 0 Then
                lstDatabases.BeginUpdate()
                lstDatabases.Items.Clear()
                UpdatingList = True
                Dim db As Database
                For Each db In Databases
                    AddDatabaseToListView(lstDatabases, db)
                Next
                AutoSizeListViewColumns(lstDatabases)
                lstDatabases.EndUpdate()
                UpdatingList = False
                lstDatabases.SelectedItems.Clear()
                ' The first database is checked and selected by default, so the first search uses
                ' only it; move-up is disabled because item 0 is already at the top.
                lstDatabases.Items(0).Checked = True
                lstDatabases.Items(0).Selected = True
                butMoveUpSearchList.Enabled = False
                butMoveDownSearchList.Enabled = True
            Else
                butMoveUpSearchList.Enabled = False
                butMoveDownSearchList.Enabled = False
                butResetDatabaseOrder.Enabled = False
                butContinue.Enabled = False
            End If
            ' Continue stays disabled until a completed search finds at least one normal phase and
            ' one normal unary.
            butContinue.Enabled = False

            ' Create a listview sorter for this listview
            Dim col() As ListViewColumnSorter.CompareType = _
              {ListViewColumnSorter.CompareType.Numeric}

            ' All three sorters share the same one-entry array; column 0 of each list holds the
            ' row number as text.
            srtUnaries = New ListViewColumnSorter(lstUnaries, col)
            srtPhasesNormal = New ListViewColumnSorter(lstPhasesNormal, col)
            srtPhasesAbsent = New ListViewColumnSorter(lstPhasesAbsent, col)
        End If
        ' The dialog always opens on the system tab.
        TabControl1.SelectedTab = tabSystem
    End Sub

    Private Sub NewSystemForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        AddListViewHandlers()
        ' With no databases, Load has already disabled the buttons, and the dialog is cancelled
        ' after the error. Otherwise the search-list text is built from the default checked item
        ' and the first search is requested; with an empty name that only records the state and
        ' clears the status.
        If Databases.Count = 0 Then
            Utils.MessageBoxError("Cannot search for a new system - there are no databases currently loaded.")
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            UpdateSearchListText()
            DoSystemSearch() ' initialise the system search
        End If
        txtNewSystemName.Focus()
    End Sub

    Private Sub NewSystemForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RemoveListViewHandlers()
    End Sub

    Private Sub lstDatabases_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        With lstDatabases
            ' The move buttons need exactly one selected item; the first item can only go down and
            ' the last only up.
            If .SelectedItems.Count = 1 Then
                If .SelectedItems(0).Index = 0 Then
                    butMoveUpSearchList.Enabled = False
                    butMoveDownSearchList.Enabled = True
                ElseIf .SelectedItems(0).Index = .Items.Count - 1 Then
                    butMoveUpSearchList.Enabled = True
                    butMoveDownSearchList.Enabled = False
                Else
                    butMoveUpSearchList.Enabled = True
                    butMoveDownSearchList.Enabled = True
                End If
            Else
                butMoveUpSearchList.Enabled = False
                butMoveDownSearchList.Enabled = False
            End If
        End With
    End Sub

    Private Sub lstDatabases_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs)
        If Not UpdatingList Then ' Makes sure changing the checkstates in the Clear Searchlist routine
            '                    ' does not cause searches to run
            e.Item.Selected = True 'because checking it brings it into view for searching
            e.Item.Focused = True
            ' The text is rebuilt before searching because DoSystemSearch compares it with
            ' CurrentSearchDatabases to decide whether anything changed.
            UpdateSearchListText()
            DoSystemSearch()
        End If
    End Sub

    Private Sub txtNewSystemName_TextChanged(sender As Object, e As EventArgs) Handles txtNewSystemName.TextChanged
        ' An empty name clears the status and disables Continue straight away, whether or not a
        ' search is running.
        If txtNewSystemName.Text = "" Then
            txtSearchStatus.Text = ""
            butContinue.Enabled = False
        End If
        ' An empty name is recorded too, or marks a running search's result as out of date.
        DoSystemSearch()
    End Sub

    ' Resize last column
    Private Sub lstDatabases_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles lstDatabases.Resize, lstUnaries.Resize, lstPhasesNormal.Resize, lstPhasesAbsent.Resize

        ' The last column is refitted to its header width whenever any of the four lists is
        ' resized.
        Dim lv As ListView = CType(sender, ListView)
        If lv.Columns.Count > 0 Then
            lv.Columns(lv.Columns.Count - 1).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
        End If
    End Sub

    Private Sub lstDatabases_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs) _
      Handles lstDatabases.ColumnWidthChanged, lstUnaries.ColumnWidthChanged, lstPhasesNormal.ColumnWidthChanged, lstPhasesAbsent.ColumnWidthChanged
        Dim lv As ListView = CType(sender, ListView)
        ' Changes to the last column itself are skipped, so refitting it does not re-enter this
        ' handler through its own width change.
        If e.ColumnIndex <> lv.Columns.Count - 1 Then
            lv.Columns(lv.Columns.Count - 1).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
        End If
    End Sub


    Private Sub butMoveInSearchList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles butMoveDownSearchList.Click, butMoveUpSearchList.Click
        With lstDatabases
            ' Relies on exactly one selected item, which the SelectedIndexChanged handler ensures
            ' by disabling both buttons otherwise.
            Dim lvi As ListViewItem = .SelectedItems(0)
            Dim ind As Integer = .SelectedIndices(0)
            If sender.Equals(butMoveUpSearchList) Then
                If ind > 0 Then
                    ind = ind - 1
                Else
                    Return
                End If
            ElseIf sender.Equals(butMoveDownSearchList) Then
                If ind < .Items.Count - 1 Then
                    ind = ind + 1
                Else
                    Return
                End If
            Else
                Debug.Assert(False)
                Return
            End If

            ' The item is removed and then reinserted at the new index: moving index 2 of 5 down
            ' removes it, leaving 4 items, and inserts it at 3, after the item that was at 3.
            .BeginUpdate()
            ' UpdatingList is held while removing and reinserting the item, in case a check event
            ' is raised then, so no search starts halfway through the move.
            UpdatingList = True
            .Items.Remove(lvi)
            .Items.Insert(ind, lvi)
            .Items(ind).Selected = True
            .Items(ind).Focused = True
            .EnsureVisible(ind)
            UpdatingList = False
            .Focus() ' so it gets the focus following any arrowing from the moveinsearch buttons
            .EndUpdate()
            ' Moving a checked item can change the search-list text, and the search then runs
            ' again for the new database order.
            UpdateSearchListText()
            DoSystemSearch()
        End With
    End Sub

    Private Sub butClearSearchList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles butClearSearchList.Click
        ' All items are unchecked under UpdatingList, so only one search request follows instead
        ' of one per item; with nothing checked, DoSystemSearch just records the state and clears
        ' the status.
        UpdatingList = True
        For Each itm As ListViewItem In lstDatabases.CheckedItems
            itm.Checked = False
        Next
        UpdatingList = False
        UpdateSearchListText()
        DoSystemSearch()
    End Sub

    ''' <summary>
    ''' Moves the selected phases between the normal and absent lists; Continue later marks each
    ''' phase left in the absent list as absent before saving.
    ''' </summary>
    Private Sub PhasesChangeListButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles butPhasesMakeNormal.Click, butPhasesMakeAbsent.Click
        Dim bt As Button = CType(sender, Button)
        Dim lv1 As ListView
        Dim lv2 As ListView

        BeginListUpdating()
        If bt.Equals(butPhasesMakeAbsent) Then
            lv1 = lstPhasesNormal
            lv2 = lstPhasesAbsent
        ElseIf bt.Equals(butPhasesMakeNormal) Then
            lv1 = lstPhasesAbsent
            lv2 = lstPhasesNormal
        Else
            Return
        End If

        ' With nothing selected, the update started above is ended before returning.
        If lv1.SelectedItems.Count = 0 Then
            EndListUpdating()
            Return
        End If
        lv1.EnsureVisible(0)
        For Each lvi As ListViewItem In lv1.SelectedItems
            lv1.Items.Remove(lvi)
            ' The item is deselected so it arrives in the target list unselected; its Tag still
            ' holds the phase number that Continue reads.
            lvi.Selected = False
            lv2.Items.Add(lvi)
        Next
        EndListUpdating()
        AutoSizeListViewColumns(lv2)
    End Sub

    ''' <summary>
    ''' Rebuilds the list in the collection's own order, dropping the user's order and checks, and
    ''' checks only the first database.
    ''' </summary>
    Private Sub butResetDatabaseOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butResetDatabaseOrder.Click
        lstDatabases.BeginUpdate()
        lstDatabases.Items.Clear()
        For Each db As Database In Databases
            AddDatabaseToListView(lstDatabases, db)
        Next
        AutoSizeListViewColumns(lstDatabases)
        lstDatabases.EndUpdate()
        lstDatabases.SelectedItems.Clear()
        lstDatabases.Items(0).Checked = True
        butMoveUpSearchList.Enabled = False
        butMoveDownSearchList.Enabled = True
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub butContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butContinue.Click
        Dim SettingsText As New StringBuilder(500)
        Dim nerrs, errpos As Integer

        ' Runs only when the worker is idle, because the worker uses the same external search
        ' call.
        If Not BackgroundWorker1.IsBusy Then
            Dim SystemName As StringBuilder = GetSystemName()
            ' The name and chosen databases are set again here so the synchronous search matches
            ' what is on screen.
            SetDatabasesToSearch()

            ' Perform the quick, inital search to find all possible unaries.
            MELBEMEX_API.MT_SEARCH_FOR_SYSTEM(SystemName, SystemName.Length, errpos, nerrs)
            ' Any non-zero error count stops here, before any temporary file is written.
            If nerrs <> 0 Then
                Utils.MessageBoxError("Error searching for system, " & nerrs & ".")
                Exit Sub
            End If

            Dim InitialMPI, ResultMPR As String
            ' The initial-conditions file and the results file are temporary files with the given
            ' extensions, both passed on to the new window.
            InitialMPI = TempFiles.Inst.CreateTempFile(".mpi")
            ResultMPR = TempFiles.Inst.CreateTempFile(".mpr")

            ' Before saving the file, we set all the phases in the absent list to absent
            For Each itm As ListViewItem In lstPhasesAbsent.Items
                ' The Tag is the phase number that UpdatePhaseList stored when it added the row.
                Dim ph As Integer = CInt(itm.Tag)
                MELBEMEX_API.SetPhaseStatus(ph, Status.Absent)
            Next
            ' Save the initial conditions
            MELBEMEX_API.MT_SAVE_MPI_FILE(InitialMPI, InitialMPI.Length, nerrs)
            If nerrs <> 0 Then
                Utils.MessageBoxError("Error saving MPI file, " & nerrs & ".")
                Exit Sub
            End If

            ' A default name in the working folder is given to the new window; nothing is written
            ' to that path here.
            Dim NewMPIName As String = IO.Path.Combine(Settings.WorkingFolder, "untitled.mpi")
            ' Opens the saved initial conditions, with results going to ResultMPR; on errors the
            ' API's own report is shown and the dialog stays open.
            nerrs = MELBEMEX_API.OpenDataFile(InitialMPI, ResultMPR)
            If nerrs <> 0 Then
                MELBEMEX_API.ReportErrors("There were errors opening the data file:")
                Exit Sub
            End If

            ' Load the new file.
            Dim MP As New MPIForm(NewMPIName, InitialMPI, ResultMPR)
            MP.MdiParent = MainForm.Instance()
            ' The window is marked unsaved, since its file so far exists only under a temporary
            ' name.
            MP.FileUnsaved = True
            MP.Show()

            ' Log That we are starting a new MPI
            MELBEMEX_API.WriteToLog("Opened New MPI file", True)

            ' Return dialog box result
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' The three menu items set a gap count of 0, 1 or 2 for each selected normal phase, both in
    ''' the API and in SubItems(2), the column after the number and the name.
    ''' </summary>
    Private Sub PhaseListNormal_MiscGapsMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPhasesNormalRemoveMisc.Click, mnuPhasesNormalSetMisc1.Click, mnuPhasesNormalSetMisc2.Click
        Dim mnuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim nMiscGaps As Integer
        If mnuItem.Equals(mnuPhasesNormalRemoveMisc) Then
            nMiscGaps = 0
        ElseIf mnuItem.Equals(mnuPhasesNormalSetMisc1) Then
            nMiscGaps = 1
        ElseIf mnuItem.Equals(mnuPhasesNormalSetMisc2) Then
            nMiscGaps = 2
        End If

        For Each lvi As ListViewItem In lstPhasesNormal.SelectedItems
            Dim ph As Integer = CInt(lvi.Tag)
            MELBEMEX_API.SetPhaseMisc(ph, nMiscGaps)
            lvi.SubItems(2).Text = nMiscGaps.ToString()
        Next
    End Sub


    ''' <summary>
    ''' Rebuilds the unary list from the last search for unaries 1 to NumUnariesAfterSearch and
    ''' counts each status; a status outside the three known ones shows as Unknown and is counted
    ''' nowhere. For example, one normal, one absent and one ex-system unary give counts of 1, 1 and
    ''' 1, with two rows greyed.
    ''' </summary>
    Private Sub UpdateUnaryList()
        Dim i As Integer
        Dim name, source As String
        Dim stat As Integer
        Dim str_stat As String
        Dim lvi As ListViewItem
        BeginListUpdating()
        lstUnaries.Items.Clear()
        NumUnariesNormal = 0
        NumUnariesAbsent = 0
        NumUnariesExSystem = 0
        For i = 1 To NumUnariesAfterSearch()
            name = UnaryName(i)
            stat = UnaryClass(i)
            source = UnarySource(i)
            UnaryTMin(i)
            UnaryTMax(i)
            If stat = Status.Normal Then
                str_stat = "Normal"
                NumUnariesNormal += 1
            ElseIf stat = Status.Absent Then
                str_stat = "Absent"
                NumUnariesAbsent += 1
            ElseIf stat = Status.ExSystem Then
                str_stat = "Ex-System"
                NumUnariesExSystem += 1
            Else
                str_stat = "Unknown"
            End If
            ' Row text is the unary number, then its name, status text and upper-cased source; the
            ' Tag is left empty.
            lvi = AddListViewRow(lstUnaries, Nothing, i.ToString(), New String() {name, str_stat, source.ToUpper()})
            If stat = Status.Absent Or stat = Status.ExSystem Then
                lvi.ForeColor = Drawing.SystemColors.GrayText
            End If
        Next
        AutoSizeListViewColumns(lstUnaries)
        ' The sort is reset to column 0 ascending while sorting is suspended, so rows settle into
        ' numeric order when EndListUpdating resumes it.
        ResetListViewSortOrder(srtUnaries)
        EndListUpdating()
    End Sub

    ''' <summary>
    ''' A phase counts as normal only if it is the phase of a normal unary and the API reports it as
    ''' normal; every other phase counts as ex-system. For example, with 5 phases, normal unaries on
    ''' phases 2 and 4, and the API calling 2 normal and 4 absent, NumPhasesNormal is 1 and
    ''' NumPhasesExSystem is 4.
    ''' </summary>
    Private Sub UpdatePhaseList()
        Dim j, nph, nunaries As Integer
        Dim name As String
        Dim lvi As ListViewItem

        ' Store the phase status of the phases from the search, in case we need them later
        nph = NumPhases(PhaseListType.Initial)
        nunaries = NumUnariesAfterSearch()

        ' ReDim gives indices 0 to nph and clears the old statuses before each search's values are
        ' written.
        ReDim PhaseStatus(nph)
        Dim iph As Integer

        ' Set all phases to ex-system to start with
        For j = 1 To nph
            PhaseStatus(j) = Status.ExSystem
        Next

        ' Record the status of the phases of the normal unaries
        For j = 1 To nunaries
            If UnaryClass(j) = Status.Normal Then
                iph = UnaryPhaseNum(j)
                PhaseStatus(iph) = MELBEMEX_API.PhaseStatus(iph)
            End If
        Next

        ' Count the normal phases, all the others are ex-system
        NumPhasesExSystem = 0
        NumPhasesNormal = 0
        For j = 1 To nph
            If (PhaseStatus(j) = Status.Normal) Then
                NumPhasesNormal += 1
            Else
                NumPhasesExSystem += 1
            End If
        Next

        BeginListUpdating()
        lstPhasesNormal.Items.Clear()
        lstPhasesAbsent.Items.Clear()

        Dim misc As Integer

        ' Every initial phase is added to the normal list with its number as Tag, and ex-system
        ' phases are greyed; the absent list starts empty after each search and is filled only by
        ' the user.
        For j = 1 To NumPhases(PhaseListType.Initial)
            name = PhaseName(j, PhaseListType.Initial)
            MELBEMEX_API.PhaseStatus(j)
            misc = PhaseMisc(j)
            lvi = AddListViewRow(lstPhasesNormal, j, j.ToString(), New String() {name, misc.ToString()})
            If PhaseStatus(j) = Status.ExSystem Then
                lvi.ForeColor = Drawing.SystemColors.GrayText
            End If
        Next

        AutoSizeListViewColumns(lstPhasesNormal)
        AutoSizeListViewColumns(lstPhasesAbsent)
        ResetListViewSortOrder(srtPhasesAbsent)
        ResetListViewSortOrder(srtPhasesNormal)
        EndListUpdating()

    End Sub

    ''' <summary>
    ''' The Tag keeps the Database, so SetDatabasesToSearch can read its Index whatever order the
    ''' user has set.
    ''' </summary>
    Private Sub AddDatabaseToListView(ByVal lst As ListView, ByVal db As Database)
        Dim lvi As New ListViewItem(db.Name)
        lvi.SubItems.Add(db.Title)
        lvi.Tag = db
        lst.Items.Add(lvi)
    End Sub

    ''' <summary>
    ''' Returns the new item so callers can grey it.
    ''' </summary>
    Private Function AddListViewRow(ByVal lst As ListView, ByVal Tag As Object, ByVal MainText As String, ByVal SubItems() As String) As ListViewItem
        Dim lvi As New ListViewItem(MainText)
        lvi.Tag = Tag
        lvi.SubItems.AddRange(SubItems)
        lst.Items.Add(lvi)
        Return lvi
    End Function

    Private Sub AutoSizeListViewColumns(ByVal lv As ListView)
        Dim col As System.Windows.Forms.ColumnHeader
        For Each col In lv.Columns
            col.AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
        Next
    End Sub

    ' Making the list of databases to search.
    Private Sub UpdateSearchListText()
        ' Updates the search list text
        Dim lvi As ListViewItem
        ' Checked item names are joined with "; " in the order CheckedItems returns them, and the
        ' trailing separator is removed: checking A and B gives "A; B".
        Dim str As New Text.StringBuilder(100)
        If lstDatabases.CheckedItems.Count > 0 Then
            str.Length = 0
            For Each lvi In lstDatabases.CheckedItems
                str.Append(lvi.Text & "; ")
            Next
            str.Length = str.Length - 2 'removes last "; "
            txtSearchList.Text = str.ToString()
        Else
            txtSearchList.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Pairs with EndListUpdating: painting and sorting of all three result lists are suspended
    ''' during bulk changes, and the sorters resume before painting does.
    ''' </summary>
    Private Sub BeginListUpdating()
        lstPhasesNormal.BeginUpdate()
        lstPhasesAbsent.BeginUpdate()
        lstUnaries.BeginUpdate()
        srtPhasesNormal.SuspendSort()
        srtPhasesAbsent.SuspendSort()
        srtUnaries.SuspendSort()
    End Sub

    Private Sub EndListUpdating()
        srtPhasesNormal.ResumeSort()
        srtPhasesAbsent.ResumeSort()
        srtUnaries.ResumeSort()
        lstPhasesNormal.EndUpdate()
        lstPhasesAbsent.EndUpdate()
        lstUnaries.EndUpdate()
    End Sub

    Private Sub ResetListViewSortOrder(ByVal srt As ListViewColumnSorter)
        srt.SortColumn = 0
        srt.Order = SortOrder.Ascending
    End Sub

    ' Returns a stringBuilder that should be used to search for a system.
    Private Function GetSystemName() As StringBuilder
        ' The text is split on spaces, commas, semicolons and colons, empty pieces are dropped,
        ' each first letter is capitalised, the pieces are joined with commas and then 20 spaces
        ' are appended. For example "fe  cr;ni" becomes "Fe,Cr,Ni" followed by the spaces, and an
        ' empty name gives only the spaces; the length passed to the API includes the padding.
        Dim newsys As New StringBuilder(250), comp() As String
        comp = txtNewSystemName.Text.Split(" ,;:".ToCharArray)
        newsys.Length = 0
        For Each s As String In comp
            ' For now, if the first character is lower case make it upper case, so that
            ' we don't need to insist that element names are capitalised properly.
            If s <> "" Then
                If Char.IsLower(s, 0) Then
                    s = UCase(s.Substring(0, 1)) & s.Substring(1)
                End If
                newsys.Append(s & ",")
            End If
        Next
        If newsys.Length > 0 Then newsys.Length = newsys.Length - 1
        newsys.Append("                    ")
        Return newsys
    End Function

    ' Sets the API to look for the specific databases in the Dbase list.
    Private Sub SetDatabasesToSearch()
        ' The API's chosen list is cleared and then each checked database's Index is added; the
        ' third output of the add call is not read.
        MT_CLEAR_CHOSEN_DBASE_LIST()
        If lstDatabases.CheckedItems.Count > 0 Then
            Dim dummy, index As Integer
            For Each lvi As ListViewItem In lstDatabases.CheckedItems
                index = CType(lvi.Tag, Database).Index
                MT_ADD_CHOSEN_DBASE_NUM(index, 0, dummy)
            Next
        End If
    End Sub

    Private Sub DoSystemSearch()
        Dim newsys As StringBuilder = GetSystemName()
        ' An empty name or no checked database means no search is run. While the worker is busy,
        ' this is deferred to the rerun after it finishes.
        If txtNewSystemName.Text = "" Or lstDatabases.CheckedItems.Count = 0 Then
            If BackgroundWorker1.IsBusy Then
                SystemSearchNeeded = True
            Else
                txtSearchStatus.Text = ""
                butContinue.Enabled = False
            End If
            ' The empty state is recorded so that retyping the same name later counts as a change
            ' and searches again.
            CurrentSearchSystem = newsys.ToString()
            CurrentSearchDatabases = txtSearchList.Text
            Return
        End If

        ' Only proceed if the system or the search list has changed
        If Not (newsys.ToString() = CurrentSearchSystem And txtSearchList.Text = CurrentSearchDatabases) Then
            ' While the worker is busy the request is only flagged and the unary list cleared; the
            ' completion handler then calls back here, and the new name or list differs from the
            ' recorded one, so a fresh search starts.
            If BackgroundWorker1.IsBusy Then
                SystemSearchNeeded = True
                lstUnaries.Items.Clear()
                txtSearchStatus.Text = "Searching... (another search pending)"
            Else
                SystemSearchNeeded = False
                ' The current state is recorded before the worker starts, so repeated events with
                ' the same input do not queue duplicate searches.
                CurrentSearchSystem = newsys.ToString()
                CurrentSearchDatabases = txtSearchList.Text
                txtSearchStatus.Text = "Searching..."
                lstUnaries.Items.Clear()
                butContinue.Enabled = False
                ' The chosen databases are set only here, never while a search is using them.
                SetDatabasesToSearch()
                BackgroundWorker1.RunWorkerAsync(newsys)
            End If
        End If
    End Sub

#Region "Background Worker"

    ''' <summary>
    ''' Runs on the worker thread and touches no controls; it returns the error count and error
    ''' position as a two-element array.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim newsys As System.Text.StringBuilder = CType(e.Argument, System.Text.StringBuilder)
        Dim nerrs, errpos As Integer
        MELBEMEX_API.MT_SEARCH_FOR_SYSTEM(newsys, newsys.Length, errpos, nerrs)
        e.Result = New Integer() {nerrs, errpos}
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Codes 1 to 3 show a message and clear the unary list; any other value, including 0,
        ' refreshes both lists from the search. After any outcome, a search flagged as pending is
        ' run again.
        Dim nerrs As Integer = CType(e.Result, Integer())(0)
        Dim errpos As Integer = CType(e.Result, Integer())(1)
        Dim str As New Text.StringBuilder
        Select Case nerrs
            Case 1
                txtSearchStatus.Text = "System name is invalid. Error at position " & errpos & "."
                lstUnaries.Items.Clear()
            Case 2
                txtSearchStatus.Text = "Stoichiometry out of range."
                lstUnaries.Items.Clear()
            Case 3
                txtSearchStatus.Text = "Components are not independent."
                lstUnaries.Items.Clear()
            Case Else
                UpdateUnaryList()
                UpdatePhaseList()

                ' Write Search Status Text
                str.Length = 0
                str.Append(NumPhasesNormal & " Phases : " & NumUnariesNormal & " Unaries")
                If NumUnariesAbsent > 0 Then
                    str.Append(" : " & NumUnariesAbsent & " Absent Unaries")
                End If
                If NumUnariesExSystem > 0 Then
                    str.Append(" : " & NumUnariesExSystem & " Ex System Unaries")
                End If
                txtSearchStatus.Text = str.ToString()

                ' Prerequisites for creating new system
                If NumPhasesNormal > 0 And NumUnariesNormal > 0 Then
                    butContinue.Enabled = True
                End If
        End Select

        ' Make sure that we don't miss any potential searches.
        If SystemSearchNeeded Then
            ' Redo the search to take account of any further changes to the
            ' search list or system name.
            DoSystemSearch()
        End If
    End Sub

#End Region


End Class
