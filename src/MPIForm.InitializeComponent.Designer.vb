Partial Class MPIForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MPIForm))
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.tabComponents = New System.Windows.Forms.TabPage
        Me.tblComponentsTab = New System.Windows.Forms.TableLayoutPanel
        Me.txtNumComps = New System.Windows.Forms.TextBox
        Me.lstCompsNormal = New System.Windows.Forms.ListView
        Me.colCompsNormalNum = New System.Windows.Forms.ColumnHeader
        Me.colCompsNormalName = New System.Windows.Forms.ColumnHeader
        Me.colCompsNormalRefState = New System.Windows.Forms.ColumnHeader
        Me.colCompsNormalBlankEnd = New System.Windows.Forms.ColumnHeader
        Me.butSetRefStates = New System.Windows.Forms.Button
        Me.tabPhases = New System.Windows.Forms.TabPage
        Me.tblPhasesTab = New System.Windows.Forms.TableLayoutPanel
        Me.txtNumPhases = New System.Windows.Forms.TextBox
        Me.butPhasesMakeNormal = New System.Windows.Forms.Button
        Me.ImageList_Icons = New System.Windows.Forms.ImageList(Me.components)
        Me.lblPhasesNormal = New System.Windows.Forms.Label
        Me.butPhasesMakeAbsent = New System.Windows.Forms.Button
        Me.lblPhasesAbsent = New System.Windows.Forms.Label
        Me.lstPhasesAbsent = New System.Windows.Forms.ListView
        Me.colPhasesAbsentNum = New System.Windows.Forms.ColumnHeader
        Me.colPhasesAbsentName = New System.Windows.Forms.ColumnHeader
        Me.colPhasesAbsentMiscGaps = New System.Windows.Forms.ColumnHeader
        Me.colPhasesAbsentModel = New System.Windows.Forms.ColumnHeader
        Me.colPhasesAbsentBlankEnd = New System.Windows.Forms.ColumnHeader
        Me.mnuPhasesAbsent = New System.Windows.Forms.ContextMenu
        Me.mnuPhasesAbsentSelectAll = New System.Windows.Forms.MenuItem
        Me.lstPhasesNormal = New System.Windows.Forms.ListView
        Me.colPhasesNormalNum = New System.Windows.Forms.ColumnHeader
        Me.colPhasesNormalName = New System.Windows.Forms.ColumnHeader
        Me.colPhasesNormalMiscGaps = New System.Windows.Forms.ColumnHeader
        Me.colPhasesNormalModel = New System.Windows.Forms.ColumnHeader
        Me.colPhasesNormalBlankEnd = New System.Windows.Forms.ColumnHeader
        Me.mnuPhasesNormal = New System.Windows.Forms.ContextMenu
        Me.mnuPhasesNormalSelectAll = New System.Windows.Forms.MenuItem
        Me.mnuContext = New System.Windows.Forms.MenuItem
        Me.mnuPhasesNormalMiscNone = New System.Windows.Forms.MenuItem
        Me.mnuPhasesNormalMisc1 = New System.Windows.Forms.MenuItem
        Me.mnuPhasesNormalMisc2 = New System.Windows.Forms.MenuItem
        Me.tabSubstances = New System.Windows.Forms.TabPage
        Me.tblSubstancesTab = New System.Windows.Forms.TableLayoutPanel
        Me.butSubstancesMakeAbsent = New System.Windows.Forms.Button
        Me.lstSubstancesAbsent = New System.Windows.Forms.ListView
        Me.colSubstancesAbsentNum = New System.Windows.Forms.ColumnHeader
        Me.colSubstancesAbsentName = New System.Windows.Forms.ColumnHeader
        Me.colSubstancesAbsentBlankEnd = New System.Windows.Forms.ColumnHeader
        Me.mnuSubstancesAbsent = New System.Windows.Forms.ContextMenu
        Me.mnuSubstancesAbsentSelectAll = New System.Windows.Forms.MenuItem
        Me.txtNumSubstances = New System.Windows.Forms.TextBox
        Me.lstSubstancesNormal = New System.Windows.Forms.ListView
        Me.colSubstancesNormalNum = New System.Windows.Forms.ColumnHeader
        Me.colSubstancesNormalName = New System.Windows.Forms.ColumnHeader
        Me.colSubstancesNormalBlankEnd = New System.Windows.Forms.ColumnHeader
        Me.mnuSubstancesNormal = New System.Windows.Forms.ContextMenu
        Me.mnuSubstancesNormalSelectAll = New System.Windows.Forms.MenuItem
        Me.butSubstancesMakeNormal = New System.Windows.Forms.Button
        Me.lblSubstancesAbsent = New System.Windows.Forms.Label
        Me.lblSubstancesNormal = New System.Windows.Forms.Label
        Me.tabUnaries = New System.Windows.Forms.TabPage
        Me.tblUnariesTab = New System.Windows.Forms.TableLayoutPanel
        Me.txtNumUnaries = New System.Windows.Forms.TextBox
        Me.lstUnaries = New System.Windows.Forms.ListView
        Me.colUnariesNum = New System.Windows.Forms.ColumnHeader
        Me.colUnariesName = New System.Windows.Forms.ColumnHeader
        Me.colUnariesSource = New System.Windows.Forms.ColumnHeader
        Me.colUnariesTMin = New System.Windows.Forms.ColumnHeader
        Me.colUnariesTMax = New System.Windows.Forms.ColumnHeader
        Me.colUnariesBlankEnd = New System.Windows.Forms.ColumnHeader
        Me.tabMultiphaseCalc = New System.Windows.Forms.TabPage
        Me.grpMultiphaseOptions = New System.Windows.Forms.GroupBox
        Me.tblMultiphaseOptions = New System.Windows.Forms.TableLayoutPanel
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtCalcSteppedSystemResize = New System.Windows.Forms.TextBox
        Me.cmbCalcSteppedCompUnits = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblCalcSteppedStep = New System.Windows.Forms.Label
        Me.cmbCalcSteppedInitPoint = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblCalcSteppedTempStep = New System.Windows.Forms.Label
        Me.cmbCalcSteppedStages = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtCalcSteppedTempStep = New System.Windows.Forms.TextBox
        Me.numCalcSteppedNumSteps = New System.Windows.Forms.NumericUpDown
        Me.tblMultiphaseComps = New System.Windows.Forms.TableLayoutPanel
        Me.grpMultiphaseEndComp = New System.Windows.Forms.GroupBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtCalcSteppedComp2Name = New System.Windows.Forms.TextBox
        Me.panCalcSteppedComp2 = New System.Windows.Forms.Panel
        Me.tabCalcSteppedComp2 = New System.Windows.Forms.TableLayoutPanel
        Me.grpMultiphaseStartComp = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtCalcSteppedComp1Name = New System.Windows.Forms.TextBox
        Me.panCalcSteppedComp1 = New System.Windows.Forms.Panel
        Me.tabCalcSteppedComp1 = New System.Windows.Forms.TableLayoutPanel
        Me.grpMultiphaseConditions = New System.Windows.Forms.GroupBox
        Me.tblMultiphaseConditions = New System.Windows.Forms.TableLayoutPanel
        Me.lblCalcSteppedTempLow = New System.Windows.Forms.Label
        Me.radCalcSteppedPressure = New System.Windows.Forms.RadioButton
        Me.radCalcSteppedVolume = New System.Windows.Forms.RadioButton
        Me.txtCalcSteppedVolume = New System.Windows.Forms.TextBox
        Me.lblCalcSteppedTempHigh = New System.Windows.Forms.Label
        Me.txtCalcSteppedPressure = New System.Windows.Forms.TextBox
        Me.labCalcSteppedVolumeUnit = New System.Windows.Forms.Label
        Me.txtCalcSteppedTempLow = New System.Windows.Forms.TextBox
        Me.txtCalcSteppedTempHigh = New System.Windows.Forms.TextBox
        Me.cmbCalcSteppedTempUnit = New System.Windows.Forms.ComboBox
        Me.cmbCalcSteppedPressureUnit = New System.Windows.Forms.ComboBox
        Me.lblEnthalpyUnit = New System.Windows.Forms.Label
        Me.grpMultiphaseCalcType = New System.Windows.Forms.GroupBox
        Me.tblMultiphaseCalcType = New System.Windows.Forms.TableLayoutPanel
        Me.radCalcTypeSteppedComp = New System.Windows.Forms.RadioButton
        Me.radCalcTypeSteppedTemp = New System.Windows.Forms.RadioButton
        Me.radCalcTypeSingle = New System.Windows.Forms.RadioButton
        Me.radCalcTypeFixedEnthalpy = New System.Windows.Forms.RadioButton
        Me.butCalculateMultiphase = New System.Windows.Forms.Button
        Me.tabMappedCalc = New System.Windows.Forms.TabPage
        Me.butCalculateMapped = New System.Windows.Forms.Button
        Me.tblMappedComps = New System.Windows.Forms.TableLayoutPanel
        Me.grpMappedStartComp = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtCalcMappedComp1Name = New System.Windows.Forms.TextBox
        Me.panCalcMappedComp1 = New System.Windows.Forms.Panel
        Me.tabCalcMappedComp1 = New System.Windows.Forms.TableLayoutPanel
        Me.grpMappedEndComp = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtCalcMappedComp2Name = New System.Windows.Forms.TextBox
        Me.panCalcMappedComp2 = New System.Windows.Forms.Panel
        Me.tabCalcMappedComp2 = New System.Windows.Forms.TableLayoutPanel
        Me.grpMappedOptions = New System.Windows.Forms.GroupBox
        Me.tblMappedOptions = New System.Windows.Forms.TableLayoutPanel
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbCalcMappedCompUnits = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbCalcMappedDiagType = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtCalcMappedTitle = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtCalcMappedNumSteps = New System.Windows.Forms.TextBox
        Me.chkCalcMappedRefineNodes = New System.Windows.Forms.CheckBox
        Me.grpMappedConditions = New System.Windows.Forms.GroupBox
        Me.tblMappedConditions = New System.Windows.Forms.TableLayoutPanel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtCalcMappedTempLow = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtCalcMappedTempHigh = New System.Windows.Forms.TextBox
        Me.txtCalcMappedPressure = New System.Windows.Forms.TextBox
        Me.cmbCalcMappedPressureUnit = New System.Windows.Forms.ComboBox
        Me.cmbCalcMappedTempUnit = New System.Windows.Forms.ComboBox
        Me.MappedCalcThread = New System.ComponentModel.BackgroundWorker
        Me.SteppedTempThread = New System.ComponentModel.BackgroundWorker
        Me.SteppedCompThread = New System.ComponentModel.BackgroundWorker
        Me.TabControl.SuspendLayout()
        Me.tabComponents.SuspendLayout()
        Me.tblComponentsTab.SuspendLayout()
        Me.tabPhases.SuspendLayout()
        Me.tblPhasesTab.SuspendLayout()
        Me.tabSubstances.SuspendLayout()
        Me.tblSubstancesTab.SuspendLayout()
        Me.tabUnaries.SuspendLayout()
        Me.tblUnariesTab.SuspendLayout()
        Me.tabMultiphaseCalc.SuspendLayout()
        Me.grpMultiphaseOptions.SuspendLayout()
        Me.tblMultiphaseOptions.SuspendLayout()
        CType(Me.numCalcSteppedNumSteps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tblMultiphaseComps.SuspendLayout()
        Me.grpMultiphaseEndComp.SuspendLayout()
        Me.panCalcSteppedComp2.SuspendLayout()
        Me.grpMultiphaseStartComp.SuspendLayout()
        Me.panCalcSteppedComp1.SuspendLayout()
        Me.grpMultiphaseConditions.SuspendLayout()
        Me.tblMultiphaseConditions.SuspendLayout()
        Me.grpMultiphaseCalcType.SuspendLayout()
        Me.tblMultiphaseCalcType.SuspendLayout()
        Me.tabMappedCalc.SuspendLayout()
        Me.tblMappedComps.SuspendLayout()
        Me.grpMappedStartComp.SuspendLayout()
        Me.panCalcMappedComp1.SuspendLayout()
        Me.grpMappedEndComp.SuspendLayout()
        Me.panCalcMappedComp2.SuspendLayout()
        Me.grpMappedOptions.SuspendLayout()
        Me.tblMappedOptions.SuspendLayout()
        Me.grpMappedConditions.SuspendLayout()
        Me.tblMappedConditions.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl
        '
        Me.TabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl.Controls.Add(Me.tabComponents)
        Me.TabControl.Controls.Add(Me.tabPhases)
        Me.TabControl.Controls.Add(Me.tabSubstances)
        Me.TabControl.Controls.Add(Me.tabUnaries)
        Me.TabControl.Controls.Add(Me.tabMultiphaseCalc)
        Me.TabControl.Controls.Add(Me.tabMappedCalc)
        Me.TabControl.HotTrack = True
        Me.TabControl.Location = New System.Drawing.Point(12, 12)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(681, 521)
        Me.TabControl.TabIndex = 0
        '
        'tabComponents
        '
        Me.tabComponents.AutoScroll = True
        Me.tabComponents.BackColor = System.Drawing.SystemColors.Window
        Me.tabComponents.Controls.Add(Me.tblComponentsTab)
        Me.tabComponents.Location = New System.Drawing.Point(4, 22)
        Me.tabComponents.Name = "tabComponents"
        Me.tabComponents.Padding = New System.Windows.Forms.Padding(3)
        Me.tabComponents.Size = New System.Drawing.Size(673, 495)
        Me.tabComponents.TabIndex = 3
        Me.tabComponents.Text = "Components"
        '
        'tblComponentsTab
        '
        Me.tblComponentsTab.ColumnCount = 1
        Me.tblComponentsTab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblComponentsTab.Controls.Add(Me.txtNumComps, 0, 0)
        Me.tblComponentsTab.Controls.Add(Me.lstCompsNormal, 0, 1)
        Me.tblComponentsTab.Controls.Add(Me.butSetRefStates, 0, 2)
        Me.tblComponentsTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblComponentsTab.Location = New System.Drawing.Point(3, 3)
        Me.tblComponentsTab.Name = "tblComponentsTab"
        Me.tblComponentsTab.RowCount = 3
        Me.tblComponentsTab.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblComponentsTab.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblComponentsTab.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblComponentsTab.Size = New System.Drawing.Size(667, 489)
        Me.tblComponentsTab.TabIndex = 15
        '
        'txtNumComps
        '
        Me.txtNumComps.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumComps.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumComps.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNumComps.Location = New System.Drawing.Point(264, 3)
        Me.txtNumComps.Name = "txtNumComps"
        Me.txtNumComps.ReadOnly = True
        Me.txtNumComps.Size = New System.Drawing.Size(400, 14)
        Me.txtNumComps.TabIndex = 13
        Me.txtNumComps.TabStop = False
        Me.txtNumComps.Text = "txtNumComps - text box for info about number of components"
        Me.txtNumComps.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lstCompsNormal
        '
        Me.lstCompsNormal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstCompsNormal.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCompsNormalNum, Me.colCompsNormalName, Me.colCompsNormalRefState, Me.colCompsNormalBlankEnd})
        Me.lstCompsNormal.FullRowSelect = True
        Me.lstCompsNormal.HideSelection = False
        Me.lstCompsNormal.Location = New System.Drawing.Point(3, 23)
        Me.lstCompsNormal.Name = "lstCompsNormal"
        Me.lstCompsNormal.Size = New System.Drawing.Size(661, 433)
        Me.lstCompsNormal.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstCompsNormal.TabIndex = 14
        Me.lstCompsNormal.UseCompatibleStateImageBehavior = False
        Me.lstCompsNormal.View = System.Windows.Forms.View.Details
        '
        'colCompsNormalNum
        '
        Me.colCompsNormalNum.Text = "Num"
        Me.colCompsNormalNum.Width = 45
        '
        'colCompsNormalName
        '
        Me.colCompsNormalName.Text = "Name"
        Me.colCompsNormalName.Width = 150
        '
        'colCompsNormalRefState
        '
        Me.colCompsNormalRefState.Text = "Reference State"
        Me.colCompsNormalRefState.Width = 200
        '
        'colCompsNormalBlankEnd
        '
        Me.colCompsNormalBlankEnd.Text = ""
        '
        'butSetRefStates
        '
        Me.butSetRefStates.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.butSetRefStates.Location = New System.Drawing.Point(201, 462)
        Me.butSetRefStates.Name = "butSetRefStates"
        Me.butSetRefStates.Size = New System.Drawing.Size(264, 24)
        Me.butSetRefStates.TabIndex = 15
        Me.butSetRefStates.Text = "Set component reference states"
        Me.butSetRefStates.UseVisualStyleBackColor = True
        Me.butSetRefStates.Visible = False
        '
        'tabPhases
        '
        Me.tabPhases.BackColor = System.Drawing.SystemColors.Window
        Me.tabPhases.Controls.Add(Me.tblPhasesTab)
        Me.tabPhases.Location = New System.Drawing.Point(4, 22)
        Me.tabPhases.Name = "tabPhases"
        Me.tabPhases.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPhases.Size = New System.Drawing.Size(673, 495)
        Me.tabPhases.TabIndex = 1
        Me.tabPhases.Text = "Phases"
        '
        'tblPhasesTab
        '
        Me.tblPhasesTab.ColumnCount = 3
        Me.tblPhasesTab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPhasesTab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblPhasesTab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPhasesTab.Controls.Add(Me.txtNumPhases, 0, 0)
        Me.tblPhasesTab.Controls.Add(Me.butPhasesMakeNormal, 1, 3)
        Me.tblPhasesTab.Controls.Add(Me.lblPhasesNormal, 0, 1)
        Me.tblPhasesTab.Controls.Add(Me.butPhasesMakeAbsent, 1, 2)
        Me.tblPhasesTab.Controls.Add(Me.lblPhasesAbsent, 2, 1)
        Me.tblPhasesTab.Controls.Add(Me.lstPhasesAbsent, 2, 2)
        Me.tblPhasesTab.Controls.Add(Me.lstPhasesNormal, 0, 2)
        Me.tblPhasesTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblPhasesTab.Location = New System.Drawing.Point(3, 3)
        Me.tblPhasesTab.Name = "tblPhasesTab"
        Me.tblPhasesTab.RowCount = 4
        Me.tblPhasesTab.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblPhasesTab.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblPhasesTab.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPhasesTab.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPhasesTab.Size = New System.Drawing.Size(667, 489)
        Me.tblPhasesTab.TabIndex = 12
        '
        'txtNumPhases
        '
        Me.txtNumPhases.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumPhases.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumPhases.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tblPhasesTab.SetColumnSpan(Me.txtNumPhases, 3)
        Me.txtNumPhases.Location = New System.Drawing.Point(264, 3)
        Me.txtNumPhases.Name = "txtNumPhases"
        Me.txtNumPhases.ReadOnly = True
        Me.txtNumPhases.Size = New System.Drawing.Size(400, 14)
        Me.txtNumPhases.TabIndex = 0
        Me.txtNumPhases.TabStop = False
        Me.txtNumPhases.Text = "txtNumPhases - text box for info about number of phases"
        Me.txtNumPhases.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'butPhasesMakeNormal
        '
        Me.butPhasesMakeNormal.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.butPhasesMakeNormal.BackColor = System.Drawing.SystemColors.Control
        Me.butPhasesMakeNormal.ImageIndex = 5
        Me.butPhasesMakeNormal.ImageList = Me.ImageList_Icons
        Me.butPhasesMakeNormal.Location = New System.Drawing.Point(318, 264)
        Me.butPhasesMakeNormal.Name = "butPhasesMakeNormal"
        Me.butPhasesMakeNormal.Size = New System.Drawing.Size(30, 26)
        Me.butPhasesMakeNormal.TabIndex = 3
        Me.butPhasesMakeNormal.UseVisualStyleBackColor = True
        '
        'ImageList_Icons
        '
        Me.ImageList_Icons.ImageStream = CType(resources.GetObject("ImageList_Icons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_Icons.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList_Icons.Images.SetKeyName(0, "BuilderDialog_moveup.bmp")
        Me.ImageList_Icons.Images.SetKeyName(1, "BuilderDialog_movedown.bmp")
        Me.ImageList_Icons.Images.SetKeyName(2, "BuilderDialog_RemoveAll.bmp")
        Me.ImageList_Icons.Images.SetKeyName(3, "BuilderDialog_add.bmp")
        Me.ImageList_Icons.Images.SetKeyName(4, "BuilderDialog_AddAll.bmp")
        Me.ImageList_Icons.Images.SetKeyName(5, "BuilderDialog_remove.bmp")
        '
        'lblPhasesNormal
        '
        Me.lblPhasesNormal.AutoSize = True
        Me.lblPhasesNormal.Location = New System.Drawing.Point(3, 20)
        Me.lblPhasesNormal.Name = "lblPhasesNormal"
        Me.lblPhasesNormal.Size = New System.Drawing.Size(92, 13)
        Me.lblPhasesNormal.TabIndex = 11
        Me.lblPhasesNormal.Text = "Normal Phases"
        '
        'butPhasesMakeAbsent
        '
        Me.butPhasesMakeAbsent.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.butPhasesMakeAbsent.BackColor = System.Drawing.SystemColors.Control
        Me.butPhasesMakeAbsent.ImageIndex = 3
        Me.butPhasesMakeAbsent.ImageList = Me.ImageList_Icons
        Me.butPhasesMakeAbsent.Location = New System.Drawing.Point(318, 232)
        Me.butPhasesMakeAbsent.Name = "butPhasesMakeAbsent"
        Me.butPhasesMakeAbsent.Size = New System.Drawing.Size(30, 26)
        Me.butPhasesMakeAbsent.TabIndex = 1
        Me.butPhasesMakeAbsent.UseVisualStyleBackColor = True
        '
        'lblPhasesAbsent
        '
        Me.lblPhasesAbsent.AutoSize = True
        Me.lblPhasesAbsent.Location = New System.Drawing.Point(354, 20)
        Me.lblPhasesAbsent.Name = "lblPhasesAbsent"
        Me.lblPhasesAbsent.Size = New System.Drawing.Size(90, 13)
        Me.lblPhasesAbsent.TabIndex = 10
        Me.lblPhasesAbsent.Text = "Absent Phases"
        '
        'lstPhasesAbsent
        '
        Me.lstPhasesAbsent.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colPhasesAbsentNum, Me.colPhasesAbsentName, Me.colPhasesAbsentMiscGaps, Me.colPhasesAbsentModel, Me.colPhasesAbsentBlankEnd})
        Me.lstPhasesAbsent.ContextMenu = Me.mnuPhasesAbsent
        Me.lstPhasesAbsent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPhasesAbsent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPhasesAbsent.FullRowSelect = True
        Me.lstPhasesAbsent.HideSelection = False
        Me.lstPhasesAbsent.Location = New System.Drawing.Point(354, 36)
        Me.lstPhasesAbsent.Name = "lstPhasesAbsent"
        Me.tblPhasesTab.SetRowSpan(Me.lstPhasesAbsent, 2)
        Me.lstPhasesAbsent.Size = New System.Drawing.Size(310, 450)
        Me.lstPhasesAbsent.TabIndex = 2
        Me.lstPhasesAbsent.UseCompatibleStateImageBehavior = False
        Me.lstPhasesAbsent.View = System.Windows.Forms.View.Details
        '
        'colPhasesAbsentNum
        '
        Me.colPhasesAbsentNum.Text = "Num"
        Me.colPhasesAbsentNum.Width = 30
        '
        'colPhasesAbsentName
        '
        Me.colPhasesAbsentName.Text = "Name"
        Me.colPhasesAbsentName.Width = 100
        '
        'colPhasesAbsentMiscGaps
        '
        Me.colPhasesAbsentMiscGaps.Text = "MG"
        Me.colPhasesAbsentMiscGaps.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colPhasesAbsentMiscGaps.Width = 35
        '
        'colPhasesAbsentModel
        '
        Me.colPhasesAbsentModel.Text = "Model"
        Me.colPhasesAbsentModel.Width = 91
        '
        'colPhasesAbsentBlankEnd
        '
        Me.colPhasesAbsentBlankEnd.Text = ""
        '
        'mnuPhasesAbsent
        '
        Me.mnuPhasesAbsent.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPhasesAbsentSelectAll})
        '
        'mnuPhasesAbsentSelectAll
        '
        Me.mnuPhasesAbsentSelectAll.Index = 0
        Me.mnuPhasesAbsentSelectAll.Text = "Select All"
        '
        'lstPhasesNormal
        '
        Me.lstPhasesNormal.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colPhasesNormalNum, Me.colPhasesNormalName, Me.colPhasesNormalMiscGaps, Me.colPhasesNormalModel, Me.colPhasesNormalBlankEnd})
        Me.lstPhasesNormal.ContextMenu = Me.mnuPhasesNormal
        Me.lstPhasesNormal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPhasesNormal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPhasesNormal.FullRowSelect = True
        Me.lstPhasesNormal.HideSelection = False
        Me.lstPhasesNormal.Location = New System.Drawing.Point(3, 36)
        Me.lstPhasesNormal.Name = "lstPhasesNormal"
        Me.tblPhasesTab.SetRowSpan(Me.lstPhasesNormal, 2)
        Me.lstPhasesNormal.Size = New System.Drawing.Size(309, 450)
        Me.lstPhasesNormal.TabIndex = 0
        Me.lstPhasesNormal.UseCompatibleStateImageBehavior = False
        Me.lstPhasesNormal.View = System.Windows.Forms.View.Details
        '
        'colPhasesNormalNum
        '
        Me.colPhasesNormalNum.Text = "Num"
        Me.colPhasesNormalNum.Width = 30
        '
        'colPhasesNormalName
        '
        Me.colPhasesNormalName.Text = "Name"
        Me.colPhasesNormalName.Width = 45
        '
        'colPhasesNormalMiscGaps
        '
        Me.colPhasesNormalMiscGaps.Text = "MG"
        Me.colPhasesNormalMiscGaps.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colPhasesNormalMiscGaps.Width = 35
        '
        'colPhasesNormalModel
        '
        Me.colPhasesNormalModel.Text = "Model"
        Me.colPhasesNormalModel.Width = 225
        '
        'colPhasesNormalBlankEnd
        '
        Me.colPhasesNormalBlankEnd.Text = ""
        '
        'mnuPhasesNormal
        '
        Me.mnuPhasesNormal.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPhasesNormalSelectAll, Me.mnuContext, Me.mnuPhasesNormalMiscNone, Me.mnuPhasesNormalMisc1, Me.mnuPhasesNormalMisc2})
        '
        'mnuPhasesNormalSelectAll
        '
        Me.mnuPhasesNormalSelectAll.Index = 0
        Me.mnuPhasesNormalSelectAll.Text = "Select All"
        '
        'mnuContext
        '
        Me.mnuContext.Index = 1
        Me.mnuContext.Text = "-"
        '
        'mnuPhasesNormalMiscNone
        '
        Me.mnuPhasesNormalMiscNone.Index = 2
        Me.mnuPhasesNormalMiscNone.Text = "Remove Miscibility Gaps"
        '
        'mnuPhasesNormalMisc1
        '
        Me.mnuPhasesNormalMisc1.Index = 3
        Me.mnuPhasesNormalMisc1.Text = "Set 1 Miscibility Gap"
        '
        'mnuPhasesNormalMisc2
        '
        Me.mnuPhasesNormalMisc2.Index = 4
        Me.mnuPhasesNormalMisc2.Text = "Set 2 Miscibility Gaps"
        '
        'tabSubstances
        '
        Me.tabSubstances.BackColor = System.Drawing.SystemColors.Window
        Me.tabSubstances.Controls.Add(Me.tblSubstancesTab)
        Me.tabSubstances.Location = New System.Drawing.Point(4, 22)
        Me.tabSubstances.Name = "tabSubstances"
        Me.tabSubstances.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSubstances.Size = New System.Drawing.Size(673, 495)
        Me.tabSubstances.TabIndex = 2
        Me.tabSubstances.Text = "Substances"
        '
        'tblSubstancesTab
        '
        Me.tblSubstancesTab.ColumnCount = 3
        Me.tblSubstancesTab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblSubstancesTab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblSubstancesTab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblSubstancesTab.Controls.Add(Me.butSubstancesMakeAbsent, 1, 2)
        Me.tblSubstancesTab.Controls.Add(Me.lstSubstancesAbsent, 2, 2)
        Me.tblSubstancesTab.Controls.Add(Me.txtNumSubstances, 0, 0)
        Me.tblSubstancesTab.Controls.Add(Me.lstSubstancesNormal, 0, 2)
        Me.tblSubstancesTab.Controls.Add(Me.butSubstancesMakeNormal, 1, 3)
        Me.tblSubstancesTab.Controls.Add(Me.lblSubstancesAbsent, 2, 1)
        Me.tblSubstancesTab.Controls.Add(Me.lblSubstancesNormal, 0, 1)
        Me.tblSubstancesTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblSubstancesTab.Location = New System.Drawing.Point(3, 3)
        Me.tblSubstancesTab.Name = "tblSubstancesTab"
        Me.tblSubstancesTab.RowCount = 4
        Me.tblSubstancesTab.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblSubstancesTab.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblSubstancesTab.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblSubstancesTab.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblSubstancesTab.Size = New System.Drawing.Size(667, 489)
        Me.tblSubstancesTab.TabIndex = 18
        '
        'butSubstancesMakeAbsent
        '
        Me.butSubstancesMakeAbsent.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.butSubstancesMakeAbsent.BackColor = System.Drawing.SystemColors.Control
        Me.butSubstancesMakeAbsent.ImageIndex = 3
        Me.butSubstancesMakeAbsent.ImageList = Me.ImageList_Icons
        Me.butSubstancesMakeAbsent.Location = New System.Drawing.Point(318, 232)
        Me.butSubstancesMakeAbsent.Name = "butSubstancesMakeAbsent"
        Me.butSubstancesMakeAbsent.Size = New System.Drawing.Size(30, 26)
        Me.butSubstancesMakeAbsent.TabIndex = 1
        Me.butSubstancesMakeAbsent.UseVisualStyleBackColor = True
        '
        'lstSubstancesAbsent
        '
        Me.lstSubstancesAbsent.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSubstancesAbsentNum, Me.colSubstancesAbsentName, Me.colSubstancesAbsentBlankEnd})
        Me.lstSubstancesAbsent.ContextMenu = Me.mnuSubstancesAbsent
        Me.lstSubstancesAbsent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSubstancesAbsent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSubstancesAbsent.FullRowSelect = True
        Me.lstSubstancesAbsent.HideSelection = False
        Me.lstSubstancesAbsent.Location = New System.Drawing.Point(354, 36)
        Me.lstSubstancesAbsent.Name = "lstSubstancesAbsent"
        Me.tblSubstancesTab.SetRowSpan(Me.lstSubstancesAbsent, 2)
        Me.lstSubstancesAbsent.Size = New System.Drawing.Size(310, 450)
        Me.lstSubstancesAbsent.TabIndex = 2
        Me.lstSubstancesAbsent.UseCompatibleStateImageBehavior = False
        Me.lstSubstancesAbsent.View = System.Windows.Forms.View.Details
        '
        'colSubstancesAbsentNum
        '
        Me.colSubstancesAbsentNum.Text = "Num"
        Me.colSubstancesAbsentNum.Width = 45
        '
        'colSubstancesAbsentName
        '
        Me.colSubstancesAbsentName.Text = "Name"
        Me.colSubstancesAbsentName.Width = 200
        '
        'colSubstancesAbsentBlankEnd
        '
        Me.colSubstancesAbsentBlankEnd.Text = ""
        '
        'mnuSubstancesAbsent
        '
        Me.mnuSubstancesAbsent.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSubstancesAbsentSelectAll})
        '
        'mnuSubstancesAbsentSelectAll
        '
        Me.mnuSubstancesAbsentSelectAll.Index = 0
        Me.mnuSubstancesAbsentSelectAll.Text = "Select All"
        '
        'txtNumSubstances
        '
        Me.txtNumSubstances.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumSubstances.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumSubstances.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tblSubstancesTab.SetColumnSpan(Me.txtNumSubstances, 3)
        Me.txtNumSubstances.Location = New System.Drawing.Point(264, 3)
        Me.txtNumSubstances.Name = "txtNumSubstances"
        Me.txtNumSubstances.Size = New System.Drawing.Size(400, 14)
        Me.txtNumSubstances.TabIndex = 0
        Me.txtNumSubstances.TabStop = False
        Me.txtNumSubstances.Text = "txtNumSubstances - text box for info about number of phases"
        Me.txtNumSubstances.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lstSubstancesNormal
        '
        Me.lstSubstancesNormal.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSubstancesNormalNum, Me.colSubstancesNormalName, Me.colSubstancesNormalBlankEnd})
        Me.lstSubstancesNormal.ContextMenu = Me.mnuSubstancesNormal
        Me.lstSubstancesNormal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSubstancesNormal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSubstancesNormal.FullRowSelect = True
        Me.lstSubstancesNormal.HideSelection = False
        Me.lstSubstancesNormal.Location = New System.Drawing.Point(3, 36)
        Me.lstSubstancesNormal.Name = "lstSubstancesNormal"
        Me.tblSubstancesTab.SetRowSpan(Me.lstSubstancesNormal, 2)
        Me.lstSubstancesNormal.Size = New System.Drawing.Size(309, 450)
        Me.lstSubstancesNormal.TabIndex = 0
        Me.lstSubstancesNormal.UseCompatibleStateImageBehavior = False
        Me.lstSubstancesNormal.View = System.Windows.Forms.View.Details
        '
        'colSubstancesNormalNum
        '
        Me.colSubstancesNormalNum.Text = "Num"
        Me.colSubstancesNormalNum.Width = 45
        '
        'colSubstancesNormalName
        '
        Me.colSubstancesNormalName.Text = "Name"
        Me.colSubstancesNormalName.Width = 200
        '
        'colSubstancesNormalBlankEnd
        '
        Me.colSubstancesNormalBlankEnd.Text = ""
        '
        'mnuSubstancesNormal
        '
        Me.mnuSubstancesNormal.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSubstancesNormalSelectAll})
        '
        'mnuSubstancesNormalSelectAll
        '
        Me.mnuSubstancesNormalSelectAll.Index = 0
        Me.mnuSubstancesNormalSelectAll.Text = "Select All"
        '
        'butSubstancesMakeNormal
        '
        Me.butSubstancesMakeNormal.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.butSubstancesMakeNormal.BackColor = System.Drawing.SystemColors.Control
        Me.butSubstancesMakeNormal.ImageIndex = 5
        Me.butSubstancesMakeNormal.ImageList = Me.ImageList_Icons
        Me.butSubstancesMakeNormal.Location = New System.Drawing.Point(318, 264)
        Me.butSubstancesMakeNormal.Name = "butSubstancesMakeNormal"
        Me.butSubstancesMakeNormal.Size = New System.Drawing.Size(30, 26)
        Me.butSubstancesMakeNormal.TabIndex = 3
        Me.butSubstancesMakeNormal.UseVisualStyleBackColor = True
        '
        'lblSubstancesAbsent
        '
        Me.lblSubstancesAbsent.AutoSize = True
        Me.lblSubstancesAbsent.Location = New System.Drawing.Point(354, 20)
        Me.lblSubstancesAbsent.Name = "lblSubstancesAbsent"
        Me.lblSubstancesAbsent.Size = New System.Drawing.Size(115, 13)
        Me.lblSubstancesAbsent.TabIndex = 16
        Me.lblSubstancesAbsent.Text = "Absent Substances"
        '
        'lblSubstancesNormal
        '
        Me.lblSubstancesNormal.AutoSize = True
        Me.lblSubstancesNormal.Location = New System.Drawing.Point(3, 20)
        Me.lblSubstancesNormal.Name = "lblSubstancesNormal"
        Me.lblSubstancesNormal.Size = New System.Drawing.Size(117, 13)
        Me.lblSubstancesNormal.TabIndex = 17
        Me.lblSubstancesNormal.Text = "Normal Substances"
        '
        'tabUnaries
        '
        Me.tabUnaries.BackColor = System.Drawing.SystemColors.Window
        Me.tabUnaries.Controls.Add(Me.tblUnariesTab)
        Me.tabUnaries.Location = New System.Drawing.Point(4, 22)
        Me.tabUnaries.Name = "tabUnaries"
        Me.tabUnaries.Padding = New System.Windows.Forms.Padding(3)
        Me.tabUnaries.Size = New System.Drawing.Size(673, 495)
        Me.tabUnaries.TabIndex = 5
        Me.tabUnaries.Text = "Unaries"
        '
        'tblUnariesTab
        '
        Me.tblUnariesTab.ColumnCount = 1
        Me.tblUnariesTab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblUnariesTab.Controls.Add(Me.txtNumUnaries, 0, 0)
        Me.tblUnariesTab.Controls.Add(Me.lstUnaries, 0, 1)
        Me.tblUnariesTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblUnariesTab.Location = New System.Drawing.Point(3, 3)
        Me.tblUnariesTab.Name = "tblUnariesTab"
        Me.tblUnariesTab.RowCount = 2
        Me.tblUnariesTab.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblUnariesTab.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblUnariesTab.Size = New System.Drawing.Size(667, 489)
        Me.tblUnariesTab.TabIndex = 16
        '
        'txtNumUnaries
        '
        Me.txtNumUnaries.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumUnaries.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumUnaries.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNumUnaries.Location = New System.Drawing.Point(264, 3)
        Me.txtNumUnaries.Name = "txtNumUnaries"
        Me.txtNumUnaries.Size = New System.Drawing.Size(400, 14)
        Me.txtNumUnaries.TabIndex = 14
        Me.txtNumUnaries.TabStop = False
        Me.txtNumUnaries.Text = "txtNumUnaries - text box for info about number of unaries"
        Me.txtNumUnaries.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lstUnaries
        '
        Me.lstUnaries.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colUnariesNum, Me.colUnariesName, Me.colUnariesSource, Me.colUnariesTMin, Me.colUnariesTMax, Me.colUnariesBlankEnd})
        Me.lstUnaries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUnaries.FullRowSelect = True
        Me.lstUnaries.HideSelection = False
        Me.lstUnaries.LabelEdit = True
        Me.lstUnaries.Location = New System.Drawing.Point(3, 23)
        Me.lstUnaries.Name = "lstUnaries"
        Me.lstUnaries.Size = New System.Drawing.Size(661, 463)
        Me.lstUnaries.TabIndex = 15
        Me.lstUnaries.UseCompatibleStateImageBehavior = False
        Me.lstUnaries.View = System.Windows.Forms.View.Details
        '
        'colUnariesNum
        '
        Me.colUnariesNum.Text = "Num"
        Me.colUnariesNum.Width = 45
        '
        'colUnariesName
        '
        Me.colUnariesName.Text = "Name"
        Me.colUnariesName.Width = 180
        '
        'colUnariesSource
        '
        Me.colUnariesSource.Text = "Source Database"
        Me.colUnariesSource.Width = 120
        '
        'colUnariesTMin
        '
        Me.colUnariesTMin.Text = "Min Temp / K"
        Me.colUnariesTMin.Width = 90
        '
        'colUnariesTMax
        '
        Me.colUnariesTMax.Text = "Max Temp / K"
        Me.colUnariesTMax.Width = 103
        '
        'colUnariesBlankEnd
        '
        Me.colUnariesBlankEnd.Text = ""
        '
        'tabMultiphaseCalc
        '
        Me.tabMultiphaseCalc.BackColor = System.Drawing.SystemColors.Window
        Me.tabMultiphaseCalc.Controls.Add(Me.grpMultiphaseOptions)
        Me.tabMultiphaseCalc.Controls.Add(Me.tblMultiphaseComps)
        Me.tabMultiphaseCalc.Controls.Add(Me.grpMultiphaseConditions)
        Me.tabMultiphaseCalc.Controls.Add(Me.grpMultiphaseCalcType)
        Me.tabMultiphaseCalc.Controls.Add(Me.butCalculateMultiphase)
        Me.tabMultiphaseCalc.Location = New System.Drawing.Point(4, 22)
        Me.tabMultiphaseCalc.Name = "tabMultiphaseCalc"
        Me.tabMultiphaseCalc.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMultiphaseCalc.Size = New System.Drawing.Size(673, 495)
        Me.tabMultiphaseCalc.TabIndex = 4
        Me.tabMultiphaseCalc.Text = "Multiphase Calculation"
        Me.tabMultiphaseCalc.UseVisualStyleBackColor = True
        '
        'grpMultiphaseOptions
        '
        Me.grpMultiphaseOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMultiphaseOptions.Controls.Add(Me.tblMultiphaseOptions)
        Me.grpMultiphaseOptions.Location = New System.Drawing.Point(6, 353)
        Me.grpMultiphaseOptions.Name = "grpMultiphaseOptions"
        Me.grpMultiphaseOptions.Size = New System.Drawing.Size(661, 106)
        Me.grpMultiphaseOptions.TabIndex = 4
        Me.grpMultiphaseOptions.TabStop = False
        Me.grpMultiphaseOptions.Text = "Options"
        '
        'tblMultiphaseOptions
        '
        Me.tblMultiphaseOptions.ColumnCount = 6
        Me.tblMultiphaseOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMultiphaseOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMultiphaseOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblMultiphaseOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMultiphaseOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMultiphaseOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 205.0!))
        Me.tblMultiphaseOptions.Controls.Add(Me.Label19, 0, 0)
        Me.tblMultiphaseOptions.Controls.Add(Me.txtCalcSteppedSystemResize, 4, 2)
        Me.tblMultiphaseOptions.Controls.Add(Me.cmbCalcSteppedCompUnits, 1, 0)
        Me.tblMultiphaseOptions.Controls.Add(Me.Label12, 3, 2)
        Me.tblMultiphaseOptions.Controls.Add(Me.lblCalcSteppedStep, 0, 1)
        Me.tblMultiphaseOptions.Controls.Add(Me.cmbCalcSteppedInitPoint, 4, 1)
        Me.tblMultiphaseOptions.Controls.Add(Me.Label17, 3, 1)
        Me.tblMultiphaseOptions.Controls.Add(Me.lblCalcSteppedTempStep, 0, 2)
        Me.tblMultiphaseOptions.Controls.Add(Me.cmbCalcSteppedStages, 4, 0)
        Me.tblMultiphaseOptions.Controls.Add(Me.Label10, 3, 0)
        Me.tblMultiphaseOptions.Controls.Add(Me.txtCalcSteppedTempStep, 1, 2)
        Me.tblMultiphaseOptions.Controls.Add(Me.numCalcSteppedNumSteps, 1, 1)
        Me.tblMultiphaseOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblMultiphaseOptions.Location = New System.Drawing.Point(3, 17)
        Me.tblMultiphaseOptions.Name = "tblMultiphaseOptions"
        Me.tblMultiphaseOptions.RowCount = 4
        Me.tblMultiphaseOptions.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblMultiphaseOptions.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblMultiphaseOptions.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblMultiphaseOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblMultiphaseOptions.Size = New System.Drawing.Size(655, 86)
        Me.tblMultiphaseOptions.TabIndex = 18
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(3, 7)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(109, 13)
        Me.Label19.TabIndex = 5
        Me.Label19.Text = "Composition units"
        '
        'txtCalcSteppedSystemResize
        '
        Me.txtCalcSteppedSystemResize.Location = New System.Drawing.Point(329, 57)
        Me.txtCalcSteppedSystemResize.Name = "txtCalcSteppedSystemResize"
        Me.txtCalcSteppedSystemResize.Size = New System.Drawing.Size(100, 21)
        Me.txtCalcSteppedSystemResize.TabIndex = 17
        Me.txtCalcSteppedSystemResize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbCalcSteppedCompUnits
        '
        Me.cmbCalcSteppedCompUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcSteppedCompUnits.Items.AddRange(New Object() {"kg", "moles"})
        Me.cmbCalcSteppedCompUnits.Location = New System.Drawing.Point(118, 3)
        Me.cmbCalcSteppedCompUnits.Name = "cmbCalcSteppedCompUnits"
        Me.cmbCalcSteppedCompUnits.Size = New System.Drawing.Size(69, 21)
        Me.cmbCalcSteppedCompUnits.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(235, 61)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "System resize"
        '
        'lblCalcSteppedStep
        '
        Me.lblCalcSteppedStep.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblCalcSteppedStep.AutoSize = True
        Me.lblCalcSteppedStep.Location = New System.Drawing.Point(11, 34)
        Me.lblCalcSteppedStep.Name = "lblCalcSteppedStep"
        Me.lblCalcSteppedStep.Size = New System.Drawing.Size(101, 13)
        Me.lblCalcSteppedStep.TabIndex = 7
        Me.lblCalcSteppedStep.Text = "Number of steps"
        '
        'cmbCalcSteppedInitPoint
        '
        Me.cmbCalcSteppedInitPoint.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcSteppedInitPoint.FormattingEnabled = True
        Me.cmbCalcSteppedInitPoint.Items.AddRange(New Object() {"Automatic", "Previous solution", "Lower bounds"})
        Me.cmbCalcSteppedInitPoint.Location = New System.Drawing.Point(329, 30)
        Me.cmbCalcSteppedInitPoint.Name = "cmbCalcSteppedInitPoint"
        Me.cmbCalcSteppedInitPoint.Size = New System.Drawing.Size(128, 21)
        Me.cmbCalcSteppedInitPoint.TabIndex = 3
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(213, 34)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(110, 13)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Initial point option"
        '
        'lblCalcSteppedTempStep
        '
        Me.lblCalcSteppedTempStep.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblCalcSteppedTempStep.AutoSize = True
        Me.lblCalcSteppedTempStep.Location = New System.Drawing.Point(46, 61)
        Me.lblCalcSteppedTempStep.Name = "lblCalcSteppedTempStep"
        Me.lblCalcSteppedTempStep.Size = New System.Drawing.Size(66, 13)
        Me.lblCalcSteppedTempStep.TabIndex = 14
        Me.lblCalcSteppedTempStep.Text = "Temp step"
        '
        'cmbCalcSteppedStages
        '
        Me.cmbCalcSteppedStages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcSteppedStages.FormattingEnabled = True
        Me.cmbCalcSteppedStages.Items.AddRange(New Object() {"One only", "Two only", "Both small", "Robust two", "One plus"})
        Me.cmbCalcSteppedStages.Location = New System.Drawing.Point(329, 3)
        Me.cmbCalcSteppedStages.Name = "cmbCalcSteppedStages"
        Me.cmbCalcSteppedStages.Size = New System.Drawing.Size(100, 21)
        Me.cmbCalcSteppedStages.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(221, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(102, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Multiphase stage"
        '
        'txtCalcSteppedTempStep
        '
        Me.txtCalcSteppedTempStep.BackColor = System.Drawing.SystemColors.Window
        Me.txtCalcSteppedTempStep.Enabled = False
        Me.txtCalcSteppedTempStep.Location = New System.Drawing.Point(118, 57)
        Me.txtCalcSteppedTempStep.Name = "txtCalcSteppedTempStep"
        Me.txtCalcSteppedTempStep.ReadOnly = True
        Me.txtCalcSteppedTempStep.Size = New System.Drawing.Size(53, 21)
        Me.txtCalcSteppedTempStep.TabIndex = 13
        Me.txtCalcSteppedTempStep.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'numCalcSteppedNumSteps
        '
        Me.numCalcSteppedNumSteps.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numCalcSteppedNumSteps.Location = New System.Drawing.Point(118, 30)
        Me.numCalcSteppedNumSteps.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numCalcSteppedNumSteps.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numCalcSteppedNumSteps.Name = "numCalcSteppedNumSteps"
        Me.numCalcSteppedNumSteps.Size = New System.Drawing.Size(69, 21)
        Me.numCalcSteppedNumSteps.TabIndex = 18
        Me.numCalcSteppedNumSteps.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numCalcSteppedNumSteps.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'tblMultiphaseComps
        '
        Me.tblMultiphaseComps.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tblMultiphaseComps.ColumnCount = 2
        Me.tblMultiphaseComps.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblMultiphaseComps.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblMultiphaseComps.Controls.Add(Me.grpMultiphaseEndComp, 1, 0)
        Me.tblMultiphaseComps.Controls.Add(Me.grpMultiphaseStartComp, 0, 0)
        Me.tblMultiphaseComps.Location = New System.Drawing.Point(3, 144)
        Me.tblMultiphaseComps.Name = "tblMultiphaseComps"
        Me.tblMultiphaseComps.RowCount = 1
        Me.tblMultiphaseComps.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblMultiphaseComps.Size = New System.Drawing.Size(667, 203)
        Me.tblMultiphaseComps.TabIndex = 2
        '
        'grpMultiphaseEndComp
        '
        Me.grpMultiphaseEndComp.Controls.Add(Me.Label18)
        Me.grpMultiphaseEndComp.Controls.Add(Me.txtCalcSteppedComp2Name)
        Me.grpMultiphaseEndComp.Controls.Add(Me.panCalcSteppedComp2)
        Me.grpMultiphaseEndComp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMultiphaseEndComp.Location = New System.Drawing.Point(336, 3)
        Me.grpMultiphaseEndComp.Name = "grpMultiphaseEndComp"
        Me.grpMultiphaseEndComp.Size = New System.Drawing.Size(328, 197)
        Me.grpMultiphaseEndComp.TabIndex = 3
        Me.grpMultiphaseEndComp.TabStop = False
        Me.grpMultiphaseEndComp.Text = "End Composition"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 23)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 13)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "Name"
        '
        'txtCalcSteppedComp2Name
        '
        Me.txtCalcSteppedComp2Name.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCalcSteppedComp2Name.Location = New System.Drawing.Point(52, 20)
        Me.txtCalcSteppedComp2Name.Name = "txtCalcSteppedComp2Name"
        Me.txtCalcSteppedComp2Name.Size = New System.Drawing.Size(270, 21)
        Me.txtCalcSteppedComp2Name.TabIndex = 0
        Me.txtCalcSteppedComp2Name.Text = "TextBox1"
        '
        'panCalcSteppedComp2
        '
        Me.panCalcSteppedComp2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panCalcSteppedComp2.AutoScroll = True
        Me.panCalcSteppedComp2.AutoScrollMargin = New System.Drawing.Size(5, 5)
        Me.panCalcSteppedComp2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panCalcSteppedComp2.Controls.Add(Me.tabCalcSteppedComp2)
        Me.panCalcSteppedComp2.Location = New System.Drawing.Point(6, 47)
        Me.panCalcSteppedComp2.Name = "panCalcSteppedComp2"
        Me.panCalcSteppedComp2.Size = New System.Drawing.Size(316, 144)
        Me.panCalcSteppedComp2.TabIndex = 1
        '
        'tabCalcSteppedComp2
        '
        Me.tabCalcSteppedComp2.AutoSize = True
        Me.tabCalcSteppedComp2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tabCalcSteppedComp2.ColumnCount = 2
        Me.tabCalcSteppedComp2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcSteppedComp2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcSteppedComp2.Location = New System.Drawing.Point(0, 0)
        Me.tabCalcSteppedComp2.Name = "tabCalcSteppedComp2"
        Me.tabCalcSteppedComp2.RowCount = 2
        Me.tabCalcSteppedComp2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcSteppedComp2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcSteppedComp2.Size = New System.Drawing.Size(40, 40)
        Me.tabCalcSteppedComp2.TabIndex = 1
        '
        'grpMultiphaseStartComp
        '
        Me.grpMultiphaseStartComp.Controls.Add(Me.Label16)
        Me.grpMultiphaseStartComp.Controls.Add(Me.txtCalcSteppedComp1Name)
        Me.grpMultiphaseStartComp.Controls.Add(Me.panCalcSteppedComp1)
        Me.grpMultiphaseStartComp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMultiphaseStartComp.Location = New System.Drawing.Point(3, 3)
        Me.grpMultiphaseStartComp.Name = "grpMultiphaseStartComp"
        Me.grpMultiphaseStartComp.Size = New System.Drawing.Size(327, 197)
        Me.grpMultiphaseStartComp.TabIndex = 2
        Me.grpMultiphaseStartComp.TabStop = False
        Me.grpMultiphaseStartComp.Text = "Start Composition"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 23)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 13)
        Me.Label16.TabIndex = 5
        Me.Label16.Text = "Name"
        '
        'txtCalcSteppedComp1Name
        '
        Me.txtCalcSteppedComp1Name.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCalcSteppedComp1Name.Location = New System.Drawing.Point(52, 20)
        Me.txtCalcSteppedComp1Name.Name = "txtCalcSteppedComp1Name"
        Me.txtCalcSteppedComp1Name.Size = New System.Drawing.Size(269, 21)
        Me.txtCalcSteppedComp1Name.TabIndex = 0
        Me.txtCalcSteppedComp1Name.Text = "TextBox1"
        '
        'panCalcSteppedComp1
        '
        Me.panCalcSteppedComp1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panCalcSteppedComp1.AutoScroll = True
        Me.panCalcSteppedComp1.AutoScrollMargin = New System.Drawing.Size(5, 5)
        Me.panCalcSteppedComp1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panCalcSteppedComp1.Controls.Add(Me.tabCalcSteppedComp1)
        Me.panCalcSteppedComp1.Location = New System.Drawing.Point(6, 47)
        Me.panCalcSteppedComp1.Name = "panCalcSteppedComp1"
        Me.panCalcSteppedComp1.Size = New System.Drawing.Size(315, 144)
        Me.panCalcSteppedComp1.TabIndex = 1
        '
        'tabCalcSteppedComp1
        '
        Me.tabCalcSteppedComp1.AutoSize = True
        Me.tabCalcSteppedComp1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tabCalcSteppedComp1.ColumnCount = 2
        Me.tabCalcSteppedComp1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcSteppedComp1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcSteppedComp1.Location = New System.Drawing.Point(0, 0)
        Me.tabCalcSteppedComp1.Name = "tabCalcSteppedComp1"
        Me.tabCalcSteppedComp1.RowCount = 2
        Me.tabCalcSteppedComp1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcSteppedComp1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcSteppedComp1.Size = New System.Drawing.Size(40, 40)
        Me.tabCalcSteppedComp1.TabIndex = 0
        '
        'grpMultiphaseConditions
        '
        Me.grpMultiphaseConditions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMultiphaseConditions.Controls.Add(Me.tblMultiphaseConditions)
        Me.grpMultiphaseConditions.Location = New System.Drawing.Point(6, 59)
        Me.grpMultiphaseConditions.Name = "grpMultiphaseConditions"
        Me.grpMultiphaseConditions.Size = New System.Drawing.Size(661, 79)
        Me.grpMultiphaseConditions.TabIndex = 1
        Me.grpMultiphaseConditions.TabStop = False
        Me.grpMultiphaseConditions.Text = "Conditions"
        '
        'tblMultiphaseConditions
        '
        Me.tblMultiphaseConditions.ColumnCount = 7
        Me.tblMultiphaseConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMultiphaseConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMultiphaseConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMultiphaseConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblMultiphaseConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMultiphaseConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMultiphaseConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMultiphaseConditions.Controls.Add(Me.lblCalcSteppedTempLow, 0, 0)
        Me.tblMultiphaseConditions.Controls.Add(Me.radCalcSteppedPressure, 4, 0)
        Me.tblMultiphaseConditions.Controls.Add(Me.radCalcSteppedVolume, 4, 1)
        Me.tblMultiphaseConditions.Controls.Add(Me.txtCalcSteppedVolume, 5, 1)
        Me.tblMultiphaseConditions.Controls.Add(Me.lblCalcSteppedTempHigh, 0, 1)
        Me.tblMultiphaseConditions.Controls.Add(Me.txtCalcSteppedPressure, 5, 0)
        Me.tblMultiphaseConditions.Controls.Add(Me.labCalcSteppedVolumeUnit, 6, 1)
        Me.tblMultiphaseConditions.Controls.Add(Me.txtCalcSteppedTempLow, 1, 0)
        Me.tblMultiphaseConditions.Controls.Add(Me.txtCalcSteppedTempHigh, 1, 1)
        Me.tblMultiphaseConditions.Controls.Add(Me.cmbCalcSteppedTempUnit, 2, 0)
        Me.tblMultiphaseConditions.Controls.Add(Me.cmbCalcSteppedPressureUnit, 6, 0)
        Me.tblMultiphaseConditions.Controls.Add(Me.lblEnthalpyUnit, 3, 0)
        Me.tblMultiphaseConditions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblMultiphaseConditions.Location = New System.Drawing.Point(3, 17)
        Me.tblMultiphaseConditions.Name = "tblMultiphaseConditions"
        Me.tblMultiphaseConditions.RowCount = 3
        Me.tblMultiphaseConditions.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblMultiphaseConditions.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblMultiphaseConditions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblMultiphaseConditions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblMultiphaseConditions.Size = New System.Drawing.Size(655, 59)
        Me.tblMultiphaseConditions.TabIndex = 27
        '
        'lblCalcSteppedTempLow
        '
        Me.lblCalcSteppedTempLow.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblCalcSteppedTempLow.AutoSize = True
        Me.lblCalcSteppedTempLow.Location = New System.Drawing.Point(8, 7)
        Me.lblCalcSteppedTempLow.Name = "lblCalcSteppedTempLow"
        Me.lblCalcSteppedTempLow.Size = New System.Drawing.Size(103, 13)
        Me.lblCalcSteppedTempLow.TabIndex = 22
        Me.lblCalcSteppedTempLow.Text = "Temperature low"
        '
        'radCalcSteppedPressure
        '
        Me.radCalcSteppedPressure.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.radCalcSteppedPressure.AutoSize = True
        Me.radCalcSteppedPressure.Location = New System.Drawing.Point(287, 5)
        Me.radCalcSteppedPressure.Name = "radCalcSteppedPressure"
        Me.radCalcSteppedPressure.Size = New System.Drawing.Size(75, 17)
        Me.radCalcSteppedPressure.TabIndex = 25
        Me.radCalcSteppedPressure.TabStop = True
        Me.radCalcSteppedPressure.Text = "Pressure"
        Me.radCalcSteppedPressure.UseVisualStyleBackColor = True
        '
        'radCalcSteppedVolume
        '
        Me.radCalcSteppedVolume.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.radCalcSteppedVolume.AutoSize = True
        Me.radCalcSteppedVolume.Location = New System.Drawing.Point(287, 32)
        Me.radCalcSteppedVolume.Name = "radCalcSteppedVolume"
        Me.radCalcSteppedVolume.Size = New System.Drawing.Size(136, 17)
        Me.radCalcSteppedVolume.TabIndex = 25
        Me.radCalcSteppedVolume.TabStop = True
        Me.radCalcSteppedVolume.Text = "Volume (Ideal Gas)"
        Me.radCalcSteppedVolume.UseVisualStyleBackColor = True
        '
        'txtCalcSteppedVolume
        '
        Me.txtCalcSteppedVolume.Location = New System.Drawing.Point(429, 30)
        Me.txtCalcSteppedVolume.Name = "txtCalcSteppedVolume"
        Me.txtCalcSteppedVolume.Size = New System.Drawing.Size(90, 21)
        Me.txtCalcSteppedVolume.TabIndex = 3
        Me.txtCalcSteppedVolume.Text = "TextBox1"
        Me.txtCalcSteppedVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCalcSteppedTempHigh
        '
        Me.lblCalcSteppedTempHigh.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblCalcSteppedTempHigh.AutoSize = True
        Me.lblCalcSteppedTempHigh.Location = New System.Drawing.Point(3, 34)
        Me.lblCalcSteppedTempHigh.Name = "lblCalcSteppedTempHigh"
        Me.lblCalcSteppedTempHigh.Size = New System.Drawing.Size(108, 13)
        Me.lblCalcSteppedTempHigh.TabIndex = 24
        Me.lblCalcSteppedTempHigh.Text = "Temperature high"
        '
        'txtCalcSteppedPressure
        '
        Me.txtCalcSteppedPressure.Location = New System.Drawing.Point(429, 3)
        Me.txtCalcSteppedPressure.Name = "txtCalcSteppedPressure"
        Me.txtCalcSteppedPressure.Size = New System.Drawing.Size(90, 21)
        Me.txtCalcSteppedPressure.TabIndex = 3
        Me.txtCalcSteppedPressure.Text = "TextBox1"
        Me.txtCalcSteppedPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labCalcSteppedVolumeUnit
        '
        Me.labCalcSteppedVolumeUnit.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labCalcSteppedVolumeUnit.AutoSize = True
        Me.labCalcSteppedVolumeUnit.Location = New System.Drawing.Point(525, 34)
        Me.labCalcSteppedVolumeUnit.Name = "labCalcSteppedVolumeUnit"
        Me.labCalcSteppedVolumeUnit.Size = New System.Drawing.Size(24, 13)
        Me.labCalcSteppedVolumeUnit.TabIndex = 26
        Me.labCalcSteppedVolumeUnit.Text = "m³"
        '
        'txtCalcSteppedTempLow
        '
        Me.txtCalcSteppedTempLow.Location = New System.Drawing.Point(117, 3)
        Me.txtCalcSteppedTempLow.Name = "txtCalcSteppedTempLow"
        Me.txtCalcSteppedTempLow.Size = New System.Drawing.Size(90, 21)
        Me.txtCalcSteppedTempLow.TabIndex = 0
        Me.txtCalcSteppedTempLow.Text = "TextBox1"
        Me.txtCalcSteppedTempLow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCalcSteppedTempHigh
        '
        Me.txtCalcSteppedTempHigh.Location = New System.Drawing.Point(117, 30)
        Me.txtCalcSteppedTempHigh.Name = "txtCalcSteppedTempHigh"
        Me.txtCalcSteppedTempHigh.Size = New System.Drawing.Size(90, 21)
        Me.txtCalcSteppedTempHigh.TabIndex = 1
        Me.txtCalcSteppedTempHigh.Text = "TextBox1"
        Me.txtCalcSteppedTempHigh.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbCalcSteppedTempUnit
        '
        Me.cmbCalcSteppedTempUnit.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbCalcSteppedTempUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcSteppedTempUnit.Items.AddRange(New Object() {"K", "°C", "°F", "R"})
        Me.cmbCalcSteppedTempUnit.Location = New System.Drawing.Point(213, 16)
        Me.cmbCalcSteppedTempUnit.Name = "cmbCalcSteppedTempUnit"
        Me.tblMultiphaseConditions.SetRowSpan(Me.cmbCalcSteppedTempUnit, 2)
        Me.cmbCalcSteppedTempUnit.Size = New System.Drawing.Size(48, 21)
        Me.cmbCalcSteppedTempUnit.TabIndex = 2
        '
        'cmbCalcSteppedPressureUnit
        '
        Me.cmbCalcSteppedPressureUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcSteppedPressureUnit.Items.AddRange(New Object() {"Pa", "bar", "atm"})
        Me.cmbCalcSteppedPressureUnit.Location = New System.Drawing.Point(525, 3)
        Me.cmbCalcSteppedPressureUnit.Name = "cmbCalcSteppedPressureUnit"
        Me.cmbCalcSteppedPressureUnit.Size = New System.Drawing.Size(56, 21)
        Me.cmbCalcSteppedPressureUnit.TabIndex = 4
        '
        'lblEnthalpyUnit
        '
        Me.lblEnthalpyUnit.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblEnthalpyUnit.AutoSize = True
        Me.lblEnthalpyUnit.Location = New System.Drawing.Point(267, 7)
        Me.lblEnthalpyUnit.Name = "lblEnthalpyUnit"
        Me.lblEnthalpyUnit.Size = New System.Drawing.Size(12, 13)
        Me.lblEnthalpyUnit.TabIndex = 27
        Me.lblEnthalpyUnit.Text = "J"
        '
        'grpMultiphaseCalcType
        '
        Me.grpMultiphaseCalcType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMultiphaseCalcType.Controls.Add(Me.tblMultiphaseCalcType)
        Me.grpMultiphaseCalcType.Location = New System.Drawing.Point(6, 6)
        Me.grpMultiphaseCalcType.Name = "grpMultiphaseCalcType"
        Me.grpMultiphaseCalcType.Size = New System.Drawing.Size(661, 47)
        Me.grpMultiphaseCalcType.TabIndex = 0
        Me.grpMultiphaseCalcType.TabStop = False
        Me.grpMultiphaseCalcType.Text = "Calculation Type"
        '
        'tblMultiphaseCalcType
        '
        Me.tblMultiphaseCalcType.ColumnCount = 4
        Me.tblMultiphaseCalcType.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMultiphaseCalcType.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMultiphaseCalcType.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMultiphaseCalcType.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblMultiphaseCalcType.Controls.Add(Me.radCalcTypeSteppedComp, 2, 0)
        Me.tblMultiphaseCalcType.Controls.Add(Me.radCalcTypeSteppedTemp, 1, 0)
        Me.tblMultiphaseCalcType.Controls.Add(Me.radCalcTypeSingle, 0, 0)
        Me.tblMultiphaseCalcType.Controls.Add(Me.radCalcTypeFixedEnthalpy, 3, 0)
        Me.tblMultiphaseCalcType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblMultiphaseCalcType.Location = New System.Drawing.Point(3, 17)
        Me.tblMultiphaseCalcType.Name = "tblMultiphaseCalcType"
        Me.tblMultiphaseCalcType.RowCount = 2
        Me.tblMultiphaseCalcType.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblMultiphaseCalcType.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblMultiphaseCalcType.Size = New System.Drawing.Size(655, 27)
        Me.tblMultiphaseCalcType.TabIndex = 2
        '
        'radCalcTypeSteppedComp
        '
        Me.radCalcTypeSteppedComp.AutoSize = True
        Me.radCalcTypeSteppedComp.Location = New System.Drawing.Point(286, 3)
        Me.radCalcTypeSteppedComp.Name = "radCalcTypeSteppedComp"
        Me.radCalcTypeSteppedComp.Size = New System.Drawing.Size(144, 17)
        Me.radCalcTypeSteppedComp.TabIndex = 1
        Me.radCalcTypeSteppedComp.TabStop = True
        Me.radCalcTypeSteppedComp.Text = "Stepped composition"
        Me.radCalcTypeSteppedComp.UseVisualStyleBackColor = True
        '
        'radCalcTypeSteppedTemp
        '
        Me.radCalcTypeSteppedTemp.AutoSize = True
        Me.radCalcTypeSteppedTemp.Location = New System.Drawing.Point(133, 3)
        Me.radCalcTypeSteppedTemp.Name = "radCalcTypeSteppedTemp"
        Me.radCalcTypeSteppedTemp.Size = New System.Drawing.Size(147, 17)
        Me.radCalcTypeSteppedTemp.TabIndex = 0
        Me.radCalcTypeSteppedTemp.TabStop = True
        Me.radCalcTypeSteppedTemp.Text = "Stepped temperature"
        Me.radCalcTypeSteppedTemp.UseVisualStyleBackColor = True
        '
        'radCalcTypeSingle
        '
        Me.radCalcTypeSingle.AutoSize = True
        Me.radCalcTypeSingle.Location = New System.Drawing.Point(3, 3)
        Me.radCalcTypeSingle.Name = "radCalcTypeSingle"
        Me.radCalcTypeSingle.Size = New System.Drawing.Size(124, 17)
        Me.radCalcTypeSingle.TabIndex = 2
        Me.radCalcTypeSingle.TabStop = True
        Me.radCalcTypeSingle.Text = "Single calculation"
        Me.radCalcTypeSingle.UseVisualStyleBackColor = True
        '
        'radCalcTypeFixedEnthalpy
        '
        Me.radCalcTypeFixedEnthalpy.AutoSize = True
        Me.radCalcTypeFixedEnthalpy.Location = New System.Drawing.Point(436, 3)
        Me.radCalcTypeFixedEnthalpy.Name = "radCalcTypeFixedEnthalpy"
        Me.radCalcTypeFixedEnthalpy.Size = New System.Drawing.Size(108, 17)
        Me.radCalcTypeFixedEnthalpy.TabIndex = 1
        Me.radCalcTypeFixedEnthalpy.TabStop = True
        Me.radCalcTypeFixedEnthalpy.Text = "Fixed Enthalpy"
        Me.radCalcTypeFixedEnthalpy.UseVisualStyleBackColor = True
        '
        'butCalculateMultiphase
        '
        Me.butCalculateMultiphase.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCalculateMultiphase.BackColor = System.Drawing.SystemColors.Control
        Me.butCalculateMultiphase.Location = New System.Drawing.Point(563, 465)
        Me.butCalculateMultiphase.Name = "butCalculateMultiphase"
        Me.butCalculateMultiphase.Size = New System.Drawing.Size(104, 24)
        Me.butCalculateMultiphase.TabIndex = 1
        Me.butCalculateMultiphase.Text = "Calculate"
        Me.butCalculateMultiphase.UseVisualStyleBackColor = True
        '
        'tabMappedCalc
        '
        Me.tabMappedCalc.BackColor = System.Drawing.SystemColors.Window
        Me.tabMappedCalc.Controls.Add(Me.butCalculateMapped)
        Me.tabMappedCalc.Controls.Add(Me.tblMappedComps)
        Me.tabMappedCalc.Controls.Add(Me.grpMappedOptions)
        Me.tabMappedCalc.Controls.Add(Me.grpMappedConditions)
        Me.tabMappedCalc.Location = New System.Drawing.Point(4, 22)
        Me.tabMappedCalc.Name = "tabMappedCalc"
        Me.tabMappedCalc.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMappedCalc.Size = New System.Drawing.Size(673, 495)
        Me.tabMappedCalc.TabIndex = 7
        Me.tabMappedCalc.Text = "Mapped Calculation"
        Me.tabMappedCalc.UseVisualStyleBackColor = True
        Me.tabMappedCalc.Visible = False
        '
        'butCalculateMapped
        '
        Me.butCalculateMapped.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCalculateMapped.Location = New System.Drawing.Point(563, 465)
        Me.butCalculateMapped.Name = "butCalculateMapped"
        Me.butCalculateMapped.Size = New System.Drawing.Size(104, 24)
        Me.butCalculateMapped.TabIndex = 5
        Me.butCalculateMapped.Text = "Calculate"
        Me.butCalculateMapped.UseVisualStyleBackColor = True
        '
        'tblMappedComps
        '
        Me.tblMappedComps.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tblMappedComps.ColumnCount = 2
        Me.tblMappedComps.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblMappedComps.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblMappedComps.Controls.Add(Me.grpMappedStartComp, 0, 0)
        Me.tblMappedComps.Controls.Add(Me.grpMappedEndComp, 1, 0)
        Me.tblMappedComps.Location = New System.Drawing.Point(3, 93)
        Me.tblMappedComps.Name = "tblMappedComps"
        Me.tblMappedComps.RowCount = 1
        Me.tblMappedComps.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblMappedComps.Size = New System.Drawing.Size(667, 231)
        Me.tblMappedComps.TabIndex = 4
        '
        'grpMappedStartComp
        '
        Me.grpMappedStartComp.Controls.Add(Me.Label7)
        Me.grpMappedStartComp.Controls.Add(Me.txtCalcMappedComp1Name)
        Me.grpMappedStartComp.Controls.Add(Me.panCalcMappedComp1)
        Me.grpMappedStartComp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMappedStartComp.Location = New System.Drawing.Point(3, 3)
        Me.grpMappedStartComp.Name = "grpMappedStartComp"
        Me.grpMappedStartComp.Size = New System.Drawing.Size(327, 225)
        Me.grpMappedStartComp.TabIndex = 1
        Me.grpMappedStartComp.TabStop = False
        Me.grpMappedStartComp.Text = "Start Composition"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Name"
        '
        'txtCalcMappedComp1Name
        '
        Me.txtCalcMappedComp1Name.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCalcMappedComp1Name.Location = New System.Drawing.Point(52, 20)
        Me.txtCalcMappedComp1Name.Name = "txtCalcMappedComp1Name"
        Me.txtCalcMappedComp1Name.Size = New System.Drawing.Size(269, 21)
        Me.txtCalcMappedComp1Name.TabIndex = 0
        Me.txtCalcMappedComp1Name.Text = "TextBox1"
        '
        'panCalcMappedComp1
        '
        Me.panCalcMappedComp1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panCalcMappedComp1.AutoScroll = True
        Me.panCalcMappedComp1.AutoScrollMargin = New System.Drawing.Size(5, 5)
        Me.panCalcMappedComp1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panCalcMappedComp1.Controls.Add(Me.tabCalcMappedComp1)
        Me.panCalcMappedComp1.Location = New System.Drawing.Point(6, 47)
        Me.panCalcMappedComp1.Name = "panCalcMappedComp1"
        Me.panCalcMappedComp1.Size = New System.Drawing.Size(315, 172)
        Me.panCalcMappedComp1.TabIndex = 1
        '
        'tabCalcMappedComp1
        '
        Me.tabCalcMappedComp1.AutoSize = True
        Me.tabCalcMappedComp1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tabCalcMappedComp1.ColumnCount = 2
        Me.tabCalcMappedComp1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcMappedComp1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcMappedComp1.Location = New System.Drawing.Point(0, 0)
        Me.tabCalcMappedComp1.Name = "tabCalcMappedComp1"
        Me.tabCalcMappedComp1.RowCount = 2
        Me.tabCalcMappedComp1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcMappedComp1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcMappedComp1.Size = New System.Drawing.Size(40, 40)
        Me.tabCalcMappedComp1.TabIndex = 0
        '
        'grpMappedEndComp
        '
        Me.grpMappedEndComp.Controls.Add(Me.Label9)
        Me.grpMappedEndComp.Controls.Add(Me.txtCalcMappedComp2Name)
        Me.grpMappedEndComp.Controls.Add(Me.panCalcMappedComp2)
        Me.grpMappedEndComp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMappedEndComp.Location = New System.Drawing.Point(336, 3)
        Me.grpMappedEndComp.Name = "grpMappedEndComp"
        Me.grpMappedEndComp.Size = New System.Drawing.Size(328, 225)
        Me.grpMappedEndComp.TabIndex = 2
        Me.grpMappedEndComp.TabStop = False
        Me.grpMappedEndComp.Text = "End Composition"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Name"
        '
        'txtCalcMappedComp2Name
        '
        Me.txtCalcMappedComp2Name.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCalcMappedComp2Name.Location = New System.Drawing.Point(52, 20)
        Me.txtCalcMappedComp2Name.Name = "txtCalcMappedComp2Name"
        Me.txtCalcMappedComp2Name.Size = New System.Drawing.Size(270, 21)
        Me.txtCalcMappedComp2Name.TabIndex = 0
        Me.txtCalcMappedComp2Name.Text = "TextBox2"
        '
        'panCalcMappedComp2
        '
        Me.panCalcMappedComp2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panCalcMappedComp2.AutoScroll = True
        Me.panCalcMappedComp2.AutoScrollMargin = New System.Drawing.Size(5, 5)
        Me.panCalcMappedComp2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panCalcMappedComp2.Controls.Add(Me.tabCalcMappedComp2)
        Me.panCalcMappedComp2.Location = New System.Drawing.Point(6, 47)
        Me.panCalcMappedComp2.Name = "panCalcMappedComp2"
        Me.panCalcMappedComp2.Size = New System.Drawing.Size(316, 172)
        Me.panCalcMappedComp2.TabIndex = 1
        '
        'tabCalcMappedComp2
        '
        Me.tabCalcMappedComp2.AutoSize = True
        Me.tabCalcMappedComp2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tabCalcMappedComp2.ColumnCount = 2
        Me.tabCalcMappedComp2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcMappedComp2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcMappedComp2.Location = New System.Drawing.Point(0, 0)
        Me.tabCalcMappedComp2.Name = "tabCalcMappedComp2"
        Me.tabCalcMappedComp2.RowCount = 2
        Me.tabCalcMappedComp2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcMappedComp2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCalcMappedComp2.Size = New System.Drawing.Size(40, 40)
        Me.tabCalcMappedComp2.TabIndex = 0
        '
        'grpMappedOptions
        '
        Me.grpMappedOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMappedOptions.Controls.Add(Me.tblMappedOptions)
        Me.grpMappedOptions.Location = New System.Drawing.Point(6, 330)
        Me.grpMappedOptions.Name = "grpMappedOptions"
        Me.grpMappedOptions.Size = New System.Drawing.Size(664, 129)
        Me.grpMappedOptions.TabIndex = 3
        Me.grpMappedOptions.TabStop = False
        Me.grpMappedOptions.Text = "Options"
        '
        'tblMappedOptions
        '
        Me.tblMappedOptions.ColumnCount = 6
        Me.tblMappedOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMappedOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMappedOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblMappedOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMappedOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMappedOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblMappedOptions.Controls.Add(Me.Label6, 0, 1)
        Me.tblMappedOptions.Controls.Add(Me.cmbCalcMappedCompUnits, 4, 1)
        Me.tblMappedOptions.Controls.Add(Me.Label8, 3, 1)
        Me.tblMappedOptions.Controls.Add(Me.cmbCalcMappedDiagType, 1, 1)
        Me.tblMappedOptions.Controls.Add(Me.Label13, 0, 0)
        Me.tblMappedOptions.Controls.Add(Me.txtCalcMappedTitle, 1, 0)
        Me.tblMappedOptions.Controls.Add(Me.Label14, 0, 2)
        Me.tblMappedOptions.Controls.Add(Me.txtCalcMappedNumSteps, 1, 2)
        Me.tblMappedOptions.Controls.Add(Me.chkCalcMappedRefineNodes, 1, 3)
        Me.tblMappedOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblMappedOptions.Location = New System.Drawing.Point(3, 17)
        Me.tblMappedOptions.Name = "tblMappedOptions"
        Me.tblMappedOptions.RowCount = 5
        Me.tblMappedOptions.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblMappedOptions.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblMappedOptions.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblMappedOptions.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblMappedOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblMappedOptions.Size = New System.Drawing.Size(658, 109)
        Me.tblMappedOptions.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 38)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Diagram type"
        '
        'cmbCalcMappedCompUnits
        '
        Me.cmbCalcMappedCompUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcMappedCompUnits.Items.AddRange(New Object() {"kg", "moles"})
        Me.cmbCalcMappedCompUnits.Location = New System.Drawing.Point(351, 34)
        Me.cmbCalcMappedCompUnits.Name = "cmbCalcMappedCompUnits"
        Me.cmbCalcMappedCompUnits.Size = New System.Drawing.Size(72, 21)
        Me.cmbCalcMappedCompUnits.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(236, 38)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(109, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Composition units"
        '
        'cmbCalcMappedDiagType
        '
        Me.cmbCalcMappedDiagType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcMappedDiagType.Items.AddRange(New Object() {"mass", "amount"})
        Me.cmbCalcMappedDiagType.Location = New System.Drawing.Point(110, 34)
        Me.cmbCalcMappedDiagType.Name = "cmbCalcMappedDiagType"
        Me.cmbCalcMappedDiagType.Size = New System.Drawing.Size(98, 21)
        Me.cmbCalcMappedDiagType.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(21, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(83, 17)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Diagram title"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCalcMappedTitle
        '
        Me.txtCalcMappedTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tblMappedOptions.SetColumnSpan(Me.txtCalcMappedTitle, 5)
        Me.txtCalcMappedTitle.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCalcMappedTitle.Location = New System.Drawing.Point(110, 3)
        Me.txtCalcMappedTitle.Name = "txtCalcMappedTitle"
        Me.txtCalcMappedTitle.Size = New System.Drawing.Size(545, 25)
        Me.txtCalcMappedTitle.TabIndex = 5
        Me.txtCalcMappedTitle.Text = "TextBox3"
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 65)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(101, 13)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "Number of steps"
        '
        'txtCalcMappedNumSteps
        '
        Me.txtCalcMappedNumSteps.Location = New System.Drawing.Point(110, 61)
        Me.txtCalcMappedNumSteps.Name = "txtCalcMappedNumSteps"
        Me.txtCalcMappedNumSteps.Size = New System.Drawing.Size(75, 21)
        Me.txtCalcMappedNumSteps.TabIndex = 2
        Me.txtCalcMappedNumSteps.Text = "50"
        Me.txtCalcMappedNumSteps.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkCalcMappedRefineNodes
        '
        Me.chkCalcMappedRefineNodes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkCalcMappedRefineNodes.AutoSize = True
        Me.chkCalcMappedRefineNodes.Location = New System.Drawing.Point(110, 88)
        Me.chkCalcMappedRefineNodes.Name = "chkCalcMappedRefineNodes"
        Me.chkCalcMappedRefineNodes.Size = New System.Drawing.Size(100, 17)
        Me.chkCalcMappedRefineNodes.TabIndex = 3
        Me.chkCalcMappedRefineNodes.Text = "Refine nodes"
        Me.chkCalcMappedRefineNodes.UseVisualStyleBackColor = True
        '
        'grpMappedConditions
        '
        Me.grpMappedConditions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMappedConditions.Controls.Add(Me.tblMappedConditions)
        Me.grpMappedConditions.Location = New System.Drawing.Point(6, 6)
        Me.grpMappedConditions.Name = "grpMappedConditions"
        Me.grpMappedConditions.Size = New System.Drawing.Size(661, 81)
        Me.grpMappedConditions.TabIndex = 0
        Me.grpMappedConditions.TabStop = False
        Me.grpMappedConditions.Text = "Conditions"
        '
        'tblMappedConditions
        '
        Me.tblMappedConditions.ColumnCount = 8
        Me.tblMappedConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMappedConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMappedConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMappedConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblMappedConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMappedConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMappedConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblMappedConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblMappedConditions.Controls.Add(Me.Label3, 0, 0)
        Me.tblMappedConditions.Controls.Add(Me.Label11, 4, 0)
        Me.tblMappedConditions.Controls.Add(Me.txtCalcMappedTempLow, 1, 0)
        Me.tblMappedConditions.Controls.Add(Me.Label5, 0, 1)
        Me.tblMappedConditions.Controls.Add(Me.txtCalcMappedTempHigh, 1, 1)
        Me.tblMappedConditions.Controls.Add(Me.txtCalcMappedPressure, 5, 0)
        Me.tblMappedConditions.Controls.Add(Me.cmbCalcMappedPressureUnit, 6, 0)
        Me.tblMappedConditions.Controls.Add(Me.cmbCalcMappedTempUnit, 2, 0)
        Me.tblMappedConditions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblMappedConditions.Location = New System.Drawing.Point(3, 17)
        Me.tblMappedConditions.Name = "tblMappedConditions"
        Me.tblMappedConditions.RowCount = 3
        Me.tblMappedConditions.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblMappedConditions.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tblMappedConditions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblMappedConditions.Size = New System.Drawing.Size(655, 61)
        Me.tblMappedConditions.TabIndex = 25
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Temperature low"
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(287, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(57, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Pressure"
        '
        'txtCalcMappedTempLow
        '
        Me.txtCalcMappedTempLow.Location = New System.Drawing.Point(117, 3)
        Me.txtCalcMappedTempLow.Name = "txtCalcMappedTempLow"
        Me.txtCalcMappedTempLow.Size = New System.Drawing.Size(90, 21)
        Me.txtCalcMappedTempLow.TabIndex = 0
        Me.txtCalcMappedTempLow.Text = "TextBox1"
        Me.txtCalcMappedTempLow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(108, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Temperature high"
        '
        'txtCalcMappedTempHigh
        '
        Me.txtCalcMappedTempHigh.Location = New System.Drawing.Point(117, 30)
        Me.txtCalcMappedTempHigh.Name = "txtCalcMappedTempHigh"
        Me.txtCalcMappedTempHigh.Size = New System.Drawing.Size(90, 21)
        Me.txtCalcMappedTempHigh.TabIndex = 1
        Me.txtCalcMappedTempHigh.Text = "TextBox1"
        Me.txtCalcMappedTempHigh.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCalcMappedPressure
        '
        Me.txtCalcMappedPressure.Location = New System.Drawing.Point(350, 3)
        Me.txtCalcMappedPressure.Name = "txtCalcMappedPressure"
        Me.txtCalcMappedPressure.Size = New System.Drawing.Size(90, 21)
        Me.txtCalcMappedPressure.TabIndex = 3
        Me.txtCalcMappedPressure.Text = "TextBox1"
        Me.txtCalcMappedPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbCalcMappedPressureUnit
        '
        Me.cmbCalcMappedPressureUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcMappedPressureUnit.Items.AddRange(New Object() {"Pa", "bar", "atm"})
        Me.cmbCalcMappedPressureUnit.Location = New System.Drawing.Point(446, 3)
        Me.cmbCalcMappedPressureUnit.Name = "cmbCalcMappedPressureUnit"
        Me.cmbCalcMappedPressureUnit.Size = New System.Drawing.Size(56, 21)
        Me.cmbCalcMappedPressureUnit.TabIndex = 4
        '
        'cmbCalcMappedTempUnit
        '
        Me.cmbCalcMappedTempUnit.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbCalcMappedTempUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcMappedTempUnit.Items.AddRange(New Object() {"K", "°C", "°F", "R"})
        Me.cmbCalcMappedTempUnit.Location = New System.Drawing.Point(213, 16)
        Me.cmbCalcMappedTempUnit.Name = "cmbCalcMappedTempUnit"
        Me.tblMappedConditions.SetRowSpan(Me.cmbCalcMappedTempUnit, 2)
        Me.cmbCalcMappedTempUnit.Size = New System.Drawing.Size(48, 21)
        Me.cmbCalcMappedTempUnit.TabIndex = 2
        '
        'SteppedTempThread
        '
        Me.SteppedTempThread.WorkerReportsProgress = True
        Me.SteppedTempThread.WorkerSupportsCancellation = True
        '
        'SteppedCompThread
        '
        Me.SteppedCompThread.WorkerReportsProgress = True
        Me.SteppedCompThread.WorkerSupportsCancellation = True
        '
        'MPIForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(707, 549)
        Me.Controls.Add(Me.TabControl)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(723, 588)
        Me.Name = "MPIForm"
        Me.Text = "mpiform"
        Me.TabControl.ResumeLayout(False)
        Me.tabComponents.ResumeLayout(False)
        Me.tblComponentsTab.ResumeLayout(False)
        Me.tblComponentsTab.PerformLayout()
        Me.tabPhases.ResumeLayout(False)
        Me.tblPhasesTab.ResumeLayout(False)
        Me.tblPhasesTab.PerformLayout()
        Me.tabSubstances.ResumeLayout(False)
        Me.tblSubstancesTab.ResumeLayout(False)
        Me.tblSubstancesTab.PerformLayout()
        Me.tabUnaries.ResumeLayout(False)
        Me.tblUnariesTab.ResumeLayout(False)
        Me.tblUnariesTab.PerformLayout()
        Me.tabMultiphaseCalc.ResumeLayout(False)
        Me.grpMultiphaseOptions.ResumeLayout(False)
        Me.tblMultiphaseOptions.ResumeLayout(False)
        Me.tblMultiphaseOptions.PerformLayout()
        CType(Me.numCalcSteppedNumSteps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tblMultiphaseComps.ResumeLayout(False)
        Me.grpMultiphaseEndComp.ResumeLayout(False)
        Me.grpMultiphaseEndComp.PerformLayout()
        Me.panCalcSteppedComp2.ResumeLayout(False)
        Me.panCalcSteppedComp2.PerformLayout()
        Me.grpMultiphaseStartComp.ResumeLayout(False)
        Me.grpMultiphaseStartComp.PerformLayout()
        Me.panCalcSteppedComp1.ResumeLayout(False)
        Me.panCalcSteppedComp1.PerformLayout()
        Me.grpMultiphaseConditions.ResumeLayout(False)
        Me.tblMultiphaseConditions.ResumeLayout(False)
        Me.tblMultiphaseConditions.PerformLayout()
        Me.grpMultiphaseCalcType.ResumeLayout(False)
        Me.tblMultiphaseCalcType.ResumeLayout(False)
        Me.tblMultiphaseCalcType.PerformLayout()
        Me.tabMappedCalc.ResumeLayout(False)
        Me.tblMappedComps.ResumeLayout(False)
        Me.grpMappedStartComp.ResumeLayout(False)
        Me.grpMappedStartComp.PerformLayout()
        Me.panCalcMappedComp1.ResumeLayout(False)
        Me.panCalcMappedComp1.PerformLayout()
        Me.grpMappedEndComp.ResumeLayout(False)
        Me.grpMappedEndComp.PerformLayout()
        Me.panCalcMappedComp2.ResumeLayout(False)
        Me.panCalcMappedComp2.PerformLayout()
        Me.grpMappedOptions.ResumeLayout(False)
        Me.tblMappedOptions.ResumeLayout(False)
        Me.tblMappedOptions.PerformLayout()
        Me.grpMappedConditions.ResumeLayout(False)
        Me.tblMappedConditions.ResumeLayout(False)
        Me.tblMappedConditions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
