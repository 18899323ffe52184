' Builds and runs the editing window for one input file together with its working results file.
' The constructor stores the three file names and attaches a numeric column sorter to each list
' view; Load then creates the phase, substance, unary and component collections and fills the
' stepped and mapped calculation tabs with defaults and generated composition tables. Phases and
' substances move between their Normal and Absent lists by buttons or drag and drop. Each move
' only changes the item's Status, after which the list pair is rebuilt from the collection. On
' close the results file is closed and the working results file is moved beside the original file
' name with an .mpr extension.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Data.Common
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public NotInheritable Class MPIForm
    Inherits Form

    ''' <summary>
    ''' Fields are set before InitializeComponent, but the sorters must come after it because they
    ''' take the list views that InitializeComponent creates.
    ''' </summary>
    Public Sub New(OrigMPIName As String, MPIName As String, MPRName As String)
        FileUnsaved = False
        melbemex_cmd = New Process()
        Calculating = False
        AddPointTolerance = 0.1
        SteppedCalcProgress = New SteppedCalcProgressForm()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = My.Resources.melbemex_icon
        ' orig_mpi_name drives both the caption and the destination of the results file on close;
        ' mpr_name is the working results file that gets moved there.
        orig_mpi_name = OrigMPIName
        mpi_name = MPIName
        mpr_name = MPRName

        'Sort by the numbers stored in the tag
        Dim ColumnTypes() As ListViewColumnSorter.CompareType = {ListViewColumnSorter.CompareType.Numeric}
        ' The same one-element array is handed to every sorter, so each list sorts its first
        ' column numerically.
        srtPhasesNormal = New ListViewColumnSorter(lstPhasesNormal, ColumnTypes)
        srtPhasesAbsent = New ListViewColumnSorter(lstPhasesAbsent, ColumnTypes)
        srtSubstancesNormal = New ListViewColumnSorter(lstSubstancesNormal, ColumnTypes)
        srtSubstancesAbsent = New ListViewColumnSorter(lstSubstancesAbsent, ColumnTypes)
        srtCompsNormal = New ListViewColumnSorter(lstCompsNormal, ColumnTypes)
        srtUnaries = New ListViewColumnSorter(lstUnaries, ColumnTypes)

    End Sub

    ''' <summary>
    ''' Setting this also changes where FormClosed moves the results file, and the caption only
    ''' shows the new name after SetCaption is called.
    ''' </summary>
    Public Property FileName As String
        Get
            Return orig_mpi_name
        End Get
        Set(value As String)
            orig_mpi_name = value
        End Set
    End Property

    Public ReadOnly Property MPIName() As String
        Get
            Return mpi_name
        End Get
    End Property

    Public ReadOnly Property MPRName() As String
        Get
            Return mpr_name
        End Get
    End Property

    ''' <summary>
    ''' Load creates the collection returned here.
    ''' </summary>
    Public ReadOnly Property PhaseList() As PhaseCollection
        Get
            Return _phaselist
        End Get
    End Property

    Public ReadOnly Property CompList() As ComponentCollection
        Get
            Return _complist
        End Get
    End Property

    Private Sub MPIForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Start off by setting up the phase list
        'This creates the correct number of components, and also (importantly) the
        '   phase list which determines what phases are available
        _phaselist = New PhaseCollection()
        ' The phase list is built first because the component collection at the next step is
        ' constructed from it, and the composition tables built below need the components.
        SubstanceList = New SubstanceCollection()
        UnaryList = New UnaryCollection()
        _complist = New ComponentCollection(_phaselist)

        'set caption
        SetCaption()

        'Now update controls on the calculation form
        radCalcTypeSingle.Enabled = False

        'Setup the stepped and mapped calculations
        SteppedCalcProgress.MdiParent = My.Forms.MainForm
        'Initialize the Stepped calculation options
        'Start with setting the composition
        txtCalcSteppedTempLow.Text = "300"
        txtCalcSteppedTempHigh.Text = "2000"
        txtCalcSteppedPressure.Text = "101325"
        radCalcSteppedPressure.Enabled = True
        radCalcSteppedPressure.Checked = True
        txtCalcSteppedVolume.Text = "1"
        radCalcSteppedVolume.Text = "Volume"
        radCalcSteppedVolume.Enabled = False
        txtCalcSteppedVolume.Enabled = False
        labCalcSteppedVolumeUnit.Enabled = False
        ' A stored value of -1 is shown as "None" rather than as a number.
        If Settings.SystemResize = -1 Then
            txtCalcSteppedSystemResize.Text = "None"
        Else
            txtCalcSteppedSystemResize.Text = Settings.SystemResize.ToString
        End If

        ' A balance index of 0 makes the Total row the balance: its box is greyed out and every
        ' component box stays editable.
        CreateCompositionTable(tabCalcSteppedComp1, 0)
        CreateCompositionTable(tabCalcSteppedComp2, 0)
        radCalcTypeSteppedTemp.Checked = True

        'set the starting composition(s)
        For i As Integer = 0 To tabCalcSteppedComp1.Controls.Count - 1
            ' All generated value boxes share the name COMP_VALUE, so they are found by scanning
            ' Controls and comparing names; the Total box is SYS_SIZE_VALUE and keeps its "100".
            If tabCalcSteppedComp1.Controls(i).Name = COMP_VALUE Then
                CType(tabCalcSteppedComp1.Controls(i), TextBox).Text = "1"
            End If
        Next
        UpdateAllCompositions(tabCalcSteppedComp1)
        grpMultiphaseEndComp.Enabled = False
        For i As Integer = 0 To tabCalcSteppedComp2.Controls.Count - 1
            If tabCalcSteppedComp2.Controls(i).Name = COMP_VALUE Then
                CType(tabCalcSteppedComp2.Controls(i), TextBox).Text = "1"
            End If
        Next
        UpdateAllCompositions(tabCalcSteppedComp2)

        'initialize combo boxes
        cmbCalcSteppedTempUnit.SelectedIndex = CInt(Settings.TempUnitDefault)    'Default to current setting
        cmbCalcSteppedPressureUnit.SelectedIndex = 0    'Default to Pa
        cmbCalcSteppedCompUnits.SelectedIndex = 0   'DEfault to mole fraction
        numCalcSteppedNumSteps.Value = 100      'Default to 100
        cmbCalcSteppedStages.SelectedIndex = 0
        cmbCalcSteppedInitPoint.SelectedIndex = 0
        txtCalcSteppedComp1Name.Text = "Comp1"
        txtCalcSteppedComp2Name.Text = "Comp2"
        txtCalcSteppedComp1Name.Enabled = False

        'set the first column in the multiphase conditions table to the width of the names
        Dim w As Integer = tblMultiphaseConditions.GetColumnWidths()(0)
        tblMultiphaseConditions.ColumnStyles(0).SizeType = SizeType.Absolute
        tblMultiphaseConditions.ColumnStyles(0).Width = w

        ' numCalcSteppedNumSteps.Value was set before its ValueChanged handler is attached below,
        ' so the initial step has to be computed here explicitly.
        UpdateTemperatureStep()

        'Now initialize the mapped calc form
        If _complist.InitNumber > 1 Then
            txtCalcMappedTempLow.Text = "300"
            txtCalcMappedTempHigh.Text = "2000"
            txtCalcMappedPressure.Text = "101325"
            CreateCompositionTable(tabCalcMappedComp1, 0)
            CreateCompositionTable(tabCalcMappedComp2, 0)

            'set the starting composition(s)
            For Each q As Control In tabCalcMappedComp1.Controls
                If q.Name = COMP_VALUE Or q.Name = SYS_SIZE_VALUE Then
                    ' Tags are 0 for the Total box and the component's InitNumber for component
                    ' boxes. With components numbered 1, 2 and 3, the start composition becomes
                    ' Total 1, then 1, 0, 0, and the end composition below becomes Total 1, then
                    ' 0, 1, 0.
                    If CInt(q.Tag) = 0 Or CInt(q.Tag) = 1 Then
                        CType(q, TextBox).Text = "1"
                    Else
                        CType(q, TextBox).Text = "0"
                    End If
                End If
            Next
            UpdateAllCompositions(tabCalcMappedComp1)
            For Each q As Control In tabCalcMappedComp2.Controls
                If q.Name = COMP_VALUE Or q.Name = SYS_SIZE_VALUE Then
                    If CInt(q.Tag) = 0 Or CInt(q.Tag) = 2 Then
                        CType(q, TextBox).Text = "1"
                    Else
                        CType(q, TextBox).Text = "0"
                    End If
                End If
            Next
            UpdateAllCompositions(tabCalcMappedComp2)

            'set up control defaults
            cmbCalcMappedTempUnit.SelectedIndex = CInt(Settings.TempUnitDefault)
            cmbCalcMappedPressureUnit.SelectedIndex = 0
            cmbCalcMappedDiagType.SelectedIndex = 0
            cmbCalcMappedCompUnits.SelectedIndex = 0
            txtCalcMappedNumSteps.Text = "100"
            chkCalcMappedRefineNodes.Checked = True
            ' With exactly two components the ends are named after them; any other count uses
            ' generic Start and End labels.
            If _complist.InitNumber = 2 Then
                txtCalcMappedComp1Name.Text = _complist(0).Name
                txtCalcMappedComp2Name.Text = _complist(1).Name
            Else
                txtCalcMappedComp1Name.Text = "Start"
                txtCalcMappedComp2Name.Text = "End"
            End If

            'Set the title
            Dim s As New Text.StringBuilder(_complist(0).Name)
            For i As Integer = 1 To _complist.Count - 1
                s.Append("-" + _complist(i).Name)
            Next
            If _complist.InitNumber = 2 Then
                txtCalcMappedTitle.Text = "Binary System " & s.ToString
            Else
                txtCalcMappedTitle.Text = "Isopleth in System " & s.ToString
            End If
        Else
            'No components, remove the option for mapped calcs
            TabControl.TabPages.Remove(tabMappedCalc)
        End If

        'Fill in information for the components/phases/etc
        txtNumComps.Text = String.Format("Total number of components : {0}", _complist.InitNumber)
        txtNumPhases.Text = String.Format("Total number of phases : {0}", _phaselist.InitNumber)
        txtNumSubstances.Text = String.Format("Total number of substances : {0}", SubstanceList.InitNumber)
        txtNumUnaries.Text = String.Format("Total number of unaries : {0}", UnaryList.InitNumber)

        'Set up the phase lists
        UpdateCompLists()
        UpdateUnaryList()
        UpdateSubstanceLists()
        UpdatePhaseLists()

        'Need to know when validation fails, so we can reset the temperature step size
        AddHandler txtCalcSteppedTempHigh.Validating, AddressOf TemperatureTextBox_Validating
        AddHandler txtCalcSteppedTempLow.Validating, AddressOf TemperatureTextBox_Validating

        'Need to know when the validation has completed before updating the step
        AddHandler txtCalcSteppedTempHigh.Validated, AddressOf SteppedTemp_Temp_ValueChanged
        AddHandler txtCalcSteppedTempLow.Validated, AddressOf SteppedTemp_Temp_ValueChanged
        AddHandler numCalcSteppedNumSteps.ValueChanged, AddressOf SteppedTemp_Temp_ValueChanged

        AddHandler txtCalcMappedTempHigh.Validating, AddressOf TemperatureTextBox_Validating

        AddHandler txtCalcMappedTempLow.Validating, AddressOf TemperatureTextBox_Validating
        AddHandler txtCalcSteppedPressure.Validating, AddressOf PressureTextBox_Validating
        AddHandler txtCalcMappedPressure.Validating, AddressOf PressureTextBox_Validating
    End Sub

    ''' <summary>
    ''' The caption depends on both orig_mpi_name and FileUnsaved, so call this again after either
    ''' one changes.
    ''' </summary>
    Public Sub SetCaption()
        Text = Utils.CreateCaptionFromPath(orig_mpi_name, FileUnsaved)
    End Sub

    ''' <summary>
    ''' Builds the grid row by row: row 0 is the Total row and row h+1 holds component h, each row
    ''' with a label, a value box and a balance radio button. bal_comp selects the balance row, 0
    ''' for Total and k for the k-th component; that row's box is disabled and its radio is checked.
    ''' With 3 components the value boxes get TabIndex 0 to 3 and the radios 1 and 4 to 6.
    ''' </summary>
    Private Sub CreateCompositionTable(table As TableLayoutPanel, bal_comp As Integer)

        'Suppress redrawing until finished
        table.SuspendLayout()

        'Set 3 columns
        '1. Component name
        '2. Composition value
        '3. Balance radio button
        table.ColumnCount = 3

        'Set the first column with size type to autosize
        'Existing column styles must be cleared for this to work
        table.ColumnStyles.Clear()
        table.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        table.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        table.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))

        'One row for the total, then one row per component
        table.RowCount = _complist.Count + 1
        table.RowStyles.Clear()
        table.RowStyles.Add(New RowStyle(SizeType.AutoSize))

        For h As Integer = 0 To _complist.Count - 1
            table.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        Next
        'Now add a label for the total in the top left corner
        AddCompLabel(table, "Total", 0, 0, COMP_LABEL, 0)
        ' The Total box gets a vertical margin of 5, while component boxes use the default of 0.
        Dim b = AddCompTextBox(table, "100", 1, 0, SYS_SIZE_VALUE, 0, 0, 5)
        Dim r = AddCompRadioButton(table, "Balance", 2, 0, COMP_BALANCE, 0, 1)
        If bal_comp = 0 Then
            b.Enabled = False
            r.Checked = True
        Else
            b.Enabled = True
            r.Checked = False
        End If

        'Now add the components
        For h As Integer = 0 To _complist.Count - 1
            Dim c As Component = _complist(h)
            AddCompLabel(table, c.Name, 0, 1 + h, COMP_LABEL, c.InitNumber)
            Dim t = AddCompTextBox(table, "1", 1, 1 + h, COMP_VALUE, c.InitNumber, h + 1)
            Dim r1 = AddCompRadioButton(table, "", 2, 1 + h, COMP_BALANCE, c.InitNumber, _complist.Count + h + 1)

            'Set so the balance composition has a greyed out value
            If h + 1 = bal_comp Then
                t.Enabled = False
                r1.Checked = True
            Else
                t.Enabled = True
                r1.Checked = False
            End If
        Next h
        'Revert to redrawing control
        table.ResumeLayout()
        UpdateAllCompositions(table)
    End Sub

    'Create a label for the given component, place it in the table and return
    Private Function AddCompLabel(table As TableLayoutPanel, Text As String,
                                  column As Integer, row As Integer, name As String, tag As Object) As Label
        Dim l As New Label
        l.Text = Text
        ' Many generated controls share the same Name, and the Tag, either 0 or the component's
        ' InitNumber, is what tells the rows apart.
        l.Name = name
        l.Tag = tag
        l.Anchor = AnchorStyles.Left
        l.AutoSize = True
        table.Controls.Add(l, column, row)
        Return l
    End Function

    'Create a text box for the given component, place it in the table and return
    Private Function AddCompTextBox(table As TableLayoutPanel, text As String,
                                    column As Integer, row As Integer, name As String,
                                    tag As Object, tabIndex As Integer, Optional vertical_margin As Integer = 0) As TextBox
        Dim t As New TextBox
        t.Text = text
        t.Width = 120
        t.Height = 20
        t.Name = name
        t.Tag = tag
        t.TabIndex = tabIndex
        t.TextAlign = HorizontalAlignment.Right
        ' Multiline is enabled so the explicit Height and margins take effect, since a single-line
        ' TextBox sizes its height from its font; WordWrap is off so values stay on one line.
        t.Multiline = True
        t.WordWrap = False
        t.Margin = New Padding(3, vertical_margin, 3, vertical_margin)
        table.Controls.Add(t, column, row)
        'Handle validating events
        AddHandler t.Validating, AddressOf Composition_Validating
        Return t
    End Function


    'Create a radio butten for the given Component, place in it the table and return
    Private Function AddCompRadioButton(table As TableLayoutPanel, text As String,
                                        column As Integer, row As Integer, name As String,
                                        tag As Object, tabIndex As Integer) As RadioButton
        ' All balance radios in one table share the table as container, so WinForms auto-check
        ' keeps only one of them checked at a time.
        Dim r As New RadioButton
        r.Text = text
        r.AutoSize = True
        r.Anchor = AnchorStyles.Left
        r.Name = name
        r.Tag = tag
        r.TabIndex = tabIndex
        ' Tab navigation skips the radio buttons and moves only through the value boxes.
        r.TabStop = False
        table.Controls.Add(r, column, row)
        AddHandler r.Click, AddressOf BalanceButton_Click
        Return r
    End Function

    Private Sub MPIForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' During a calculation, answering Yes lets the window close and sets StopCalculation; No
        ' cancels the close. When no calculation is running, only an unsaved file prompts.
        If Calculating Then
            If Utils.MessageBoxYesNo("There is a calculation still running, do you really want to close this window?") = DialogResult.Yes Then
                StopCalculation = True
            Else
                e.Cancel = True
            End If
        Else
            If FileUnsaved Then
                If Utils.MessageBoxYesNo("This file has not been saved, do you really want to close this window?") = DialogResult.No Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    Private Sub MPIForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        'close the mpr file (so it is not still in use later)
        MELBEMEX_API.CloseResultsFile()
        ' For an input named run1.mpi the destination is run1.mpr. Any existing file there is
        ' deleted first, because File.Move throws if the destination exists; File.Delete does
        ' nothing when the file is missing.
        Dim mpr_file As String = Path.ChangeExtension(orig_mpi_name, "mpr")
        File.Delete(mpr_file)
        File.Move(mpr_name, mpr_file)
    End Sub

    Private Sub TabControl_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles TabControl.Selecting
        ' Volume options are recomputed on every visit to the multiphase tab from the phases whose
        ' Status is Normal; absent phases are ignored.
        If e.TabPage.Equals(tabMultiphaseCalc) Then
            AllPhasesHavePressure = True

            HaveIdealGas = False
            HaveRealGas = False
            For Each p As Phase In _phaselist
                If p.Status = Status.Normal Then
                    If Not p.HasPressure Then
                        AllPhasesHavePressure = False
                    End If
                    If p.ModelNumber = 2 Then
                        HaveIdealGas = True
                    End If
                    If p.ModelNumber = 20 Then
                        HaveRealGas = True
                    End If
                End If
            Next
            ' System volume needs every Normal phase to have pressure and at least one phase with
            ' model number 20. Otherwise any phase with model number 2 gives Gas, so a model-20
            ' phase plus a phase without pressure still yields Gas if a model-2 phase exists. With
            ' no Normal phases the result is None.
            If AllPhasesHavePressure And HaveRealGas Then
                VolumeCalc = VolumeType.System
            ElseIf HaveIdealGas Then
                VolumeCalc = VolumeType.Gas
            Else
                VolumeCalc = VolumeType.None
            End If

            If VolumeCalc = VolumeType.Gas Or VolumeCalc = VolumeType.System Then
                radCalcSteppedVolume.Enabled = True
                txtCalcSteppedVolume.Enabled = True
                labCalcSteppedVolumeUnit.Enabled = True
            Else
                radCalcSteppedVolume.Enabled = False
                txtCalcSteppedVolume.Enabled = False
                labCalcSteppedVolumeUnit.Enabled = False
                'reset to pressure if selected
                If radCalcSteppedVolume.Checked Then
                    radCalcSteppedPressure.Checked = True
                End If
            End If
            If VolumeCalc = VolumeType.System Then
                radCalcSteppedVolume.Text = "Volume (System)"
            ElseIf VolumeCalc = VolumeType.Gas Then
                radCalcSteppedVolume.Text = "Volume (Ideal Gas)"
            Else
                radCalcSteppedVolume.Text = "Volume"
            End If
        End If
    End Sub

    Private Sub ListsContextMenu_SelectAll(sender As Object, e As EventArgs) Handles mnuPhasesNormalSelectAll.Click,
        mnuPhasesAbsentSelectAll.Click,
        mnuSubstancesNormalSelectAll.Click,
        mnuSubstancesAbsentSelectAll.Click

        ' The menu item's parent is the context menu, and its SourceControl is the list view the
        ' menu was opened on.
        Dim l As ListView = CType(CType(CType(sender, MenuItem).Parent, ContextMenu).SourceControl, ListView)
        ' BeginUpdate and EndUpdate avoid a redraw for each item that is selected.
        l.BeginUpdate()
        For Each i As ListViewItem In l.Items
            i.Selected = True
        Next
        l.EndUpdate()
    End Sub

    Private Sub PhaseListNormal_MiscGaps(sender As Object, e As EventArgs) Handles mnuPhasesNormalMiscNone.Click,
        mnuPhasesNormalMisc1.Click,
        mnuPhasesNormalMisc2.Click

        Dim m As MenuItem = CType(sender, MenuItem)
        ' Only these three menu items are wired to this handler, so misc is always assigned one of
        ' 0, 1 or 2.
        Dim misc As Integer
        If m.Equals(mnuPhasesNormalMiscNone) Then
            misc = 0
        ElseIf m.Equals(mnuPhasesNormalMisc1) Then
            misc = 1
        ElseIf m.Equals(mnuPhasesNormalMisc2) Then
            misc = 2
        End If

        ' The new value is applied to every selected Normal phase, and the rebuild then shows the
        ' change.
        For Each l As ListViewItem In lstPhasesNormal.SelectedItems
            CType(l.Tag, Phase).MiscGaps = misc
        Next

        UpdatePhaseLists()
    End Sub


    Private Sub Lists_KeyDownEvent(sender As Object, e As KeyEventArgs) Handles _
        lstPhasesNormal.KeyDown,
        lstPhasesAbsent.KeyDown,
        lstSubstancesNormal.KeyDown,
        lstSubstancesAbsent.KeyDown

        Dim l As ListView = CType(sender, ListView)

        'Check for control-A
        If e.KeyCode = Keys.A And e.Control Then
            l.BeginUpdate()
            For Each i As ListViewItem In l.Items
                i.Selected = True
            Next
            l.EndUpdate()
        End If
    End Sub

    Private Sub Lists_ChangeButtonClickEvent(sender As Object, e As EventArgs) Handles _
            butPhasesMakeAbsent.Click,
            butPhasesMakeNormal.Click,
            butSubstancesMakeNormal.Click,
            butSubstancesMakeAbsent.Click

        Dim selected_index As Integer
        Dim b As Button = CType(sender, Button)
        If b.Equals(butPhasesMakeAbsent) Then
            If Not lstPhasesNormal.SelectedItems.Count = 0 Then
                ' The index of the first selected item is saved before the move. After the
                ' rebuild, the item that slid into that slot is selected. For example, moving the
                ' last of 5 items selects the new last item, index 3, because SelectItem clamps
                ' the index.
                selected_index = lstPhasesNormal.SelectedItems(0).Index
                ChangeList(lstPhasesNormal.SelectedItems, Status.Absent)
                UpdatePhaseLists()
                SelectItem(lstPhasesNormal, selected_index, True)
            End If
        ElseIf b.Equals(butPhasesMakeNormal) Then
            If Not lstPhasesAbsent.SelectedItems.Count = 0 Then
                selected_index = lstPhasesAbsent.SelectedItems(0).Index
                ChangeList(lstPhasesAbsent.SelectedItems, Status.Normal)
                UpdatePhaseLists()
                SelectItem(lstPhasesAbsent, selected_index, True)
            End If
        ElseIf b.Equals(butSubstancesMakeAbsent) Then
            If Not lstSubstancesNormal.SelectedItems.Count = 0 Then
                selected_index = lstSubstancesNormal.SelectedItems(0).Index
                ChangeList(lstSubstancesNormal.SelectedItems, Status.Absent)
                UpdateSubstanceLists()
                SelectItem(lstSubstancesNormal, selected_index, True)
            End If
        ElseIf b.Equals(butSubstancesMakeNormal) Then
            If Not lstSubstancesAbsent.SelectedItems.Count = 0 Then
                selected_index = lstSubstancesAbsent.SelectedItems(0).Index
                ChangeList(lstSubstancesAbsent.SelectedItems, Status.Normal)
                UpdateSubstanceLists()
                SelectItem(lstSubstancesAbsent, selected_index, True)
            End If
        End If
    End Sub

    'Move all items in SelectedList to ChangeTo
    Private Sub ChangeList(SelectedList As ListView.SelectedListViewItemCollection, ChangeTo As Status)
        ' Only the Status is changed here; the items leave their list when the caller rebuilds it.
        ' Tags that are neither Phase nor Substance are left as they are.
        For Each l As ListViewItem In SelectedList
            If TypeOf l.Tag Is Phase Then
                CType(l.Tag, Phase).Status = ChangeTo
            ElseIf TypeOf l.Tag Is Substance Then
                CType(l.Tag, Substance).Status = ChangeTo
            End If
        Next
    End Sub

    'Possibly give list focus, select item number Item.
    'If that item is past the end of the list, then select the last item
    Private Sub SelectItem(List As ListView, Item As Integer, GiveListFocus As Boolean)
        If GiveListFocus Then
            List.Focus()
        End If
        ' An empty list gets focus but no selection.
        If List.Items.Count > 0 Then
            If Item > List.Items.Count - 1 Then
                Item = List.Items.Count - 1
            End If
            List.Items(Item).Selected = True
        End If
    End Sub

    'Start a drag/drop operation in which selected elements are moved between the two lists
    Private Sub Lists_ItemDragEvent(sender As Object, e As ItemDragEventArgs) Handles _
            lstPhasesNormal.ItemDrag,
            lstPhasesAbsent.ItemDrag,
            lstSubstancesNormal.ItemDrag,
            lstSubstancesAbsent.ItemDrag

        Dim l As ListView = CType(sender, ListView)
        ' Each list can only drag into its partner, Normal to Absent and back, for both phases and
        ' substances.
        If l.Equals(lstPhasesNormal) Then
            Lists_StartDrag(lstPhasesNormal, lstPhasesAbsent)
        ElseIf l.Equals(lstPhasesAbsent) Then
            Lists_StartDrag(lstPhasesAbsent, lstPhasesNormal)
        ElseIf l.Equals(lstSubstancesNormal) Then
            Lists_StartDrag(lstSubstancesNormal, lstSubstancesAbsent)
        ElseIf l.Equals(lstSubstancesAbsent) Then
            Lists_StartDrag(lstSubstancesAbsent, lstSubstancesNormal)
        End If
    End Sub
    Private Sub Lists_StartDrag(DragFrom As ListView, DragTo As ListView)
        ' Drop is enabled on the target for the duration of the drag, and the DragDrop handler
        ' turns it off again. DoDragDrop returns only after the drag ends.
        DragTo.AllowDrop = True
        DragFrom.DoDragDrop(DragFrom.SelectedItems, DragDropEffects.Move)
    End Sub

    'Indicate that dragging is OK
    Private Sub Lists_DragEnterEvent(sender As Object, e As DragEventArgs) Handles _
            lstPhasesNormal.DragEnter,
            lstPhasesAbsent.DragEnter,
            lstSubstancesNormal.DragEnter,
            lstSubstancesAbsent.DragEnter
        ' Only a payload of selected list view items is accepted; anything else shows the no-drop
        ' cursor.
        If e.Data.GetDataPresent(GetType(ListView.SelectedListViewItemCollection)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    'Drop in on a list
    Private Sub Lists_DragDropEvent(sender As Object, e As DragEventArgs) Handles _
            lstPhasesNormal.DragDrop,
            lstPhasesAbsent.DragDrop,
            lstSubstancesNormal.DragDrop,
            lstSubstancesAbsent.DragDrop
        Dim l As ListView.SelectedListViewItemCollection = CType(e.Data.GetData(GetType(ListView.SelectedListViewItemCollection)), ListView.SelectedListViewItemCollection)
        Dim dest As ListView = CType(sender, ListView)

        ' The new status depends only on the list being dropped on, then the matching pair of
        ' lists is rebuilt.
        If dest.Equals(lstPhasesNormal) Then
            ChangeList(l, Status.Normal)
            UpdatePhaseLists()
        ElseIf dest.Equals(lstPhasesAbsent) Then
            ChangeList(l, Status.Absent)
            UpdatePhaseLists()
        ElseIf dest.Equals(lstSubstancesNormal) Then
            ChangeList(l, Status.Normal)
            UpdateSubstanceLists()
        ElseIf dest.Equals(lstSubstancesAbsent) Then
            ChangeList(l, Status.Absent)
            UpdateSubstanceLists()
        End If
        CType(sender, ListView).AllowDrop = False
    End Sub

    'Update the list of components with the information from _complist
    Private Sub UpdateCompLists()

        ' BeginUpdate and SuspendSort keep the list from redrawing or re-sorting on each added
        ' row, and both are resumed only after all rows are added.
        lstCompsNormal.BeginUpdate()
        lstCompsNormal.Items.Clear()
        srtCompsNormal.SuspendSort()

        For Each c As Component In _complist
            ' The component's InitNumber string is passed as the first value, and that is the
            ' column the numeric sorter orders by.
            AddListViewRow(lstCompsNormal, c,
                           c.InitNumber.ToString,
                           {c.Name, c.ReferenceName, ""})
        Next
        For Each c As ColumnHeader In lstCompsNormal.Columns
            ' A width of -2 makes each column size itself to fit both its header and its contents.
            c.Width = -2
        Next

        srtCompsNormal.ResumeSort()
        lstCompsNormal.EndUpdate()
    End Sub

    'Update the screen with the unary information from UnaryList
    Private Sub UpdateUnaryList()
        ' Rebuilt with the same suspend-fill-resume order as the component list, one row per
        ' unary.
        lstUnaries.BeginUpdate()
        lstUnaries.Items.Clear()
        srtUnaries.SuspendSort()

        For Each t As Unary In UnaryList
            AddListViewRow(lstUnaries,
                           t,
                           t.InitNumber.ToString,
                           {t.Name,
                            t.SourceDatabase,
                            t.TempMin.ToString,
                            t.TempMax.ToString,
                            ""})
        Next
        For Each c As ColumnHeader In lstUnaries.Columns
            c.Width = -2
        Next

        srtUnaries.ResumeSort()
        lstUnaries.EndUpdate()
    End Sub


End Class
