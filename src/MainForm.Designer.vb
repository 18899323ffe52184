<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents MainPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents FileNamePanel As System.Windows.Forms.StatusBarPanel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.MainPanel = New System.Windows.Forms.StatusBarPanel()
        Me.FileNamePanel = New System.Windows.Forms.StatusBarPanel()
        Me.MenuStripMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNewMpiFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNewStatMech = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFilePrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilePrintAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileRecent = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditCopyBitmap = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClassicInterface = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPermitInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowToolbar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowCascade = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowVertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowHorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowCloseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripPanel1 = New System.Windows.Forms.ToolStripPanel()
        Me.ToolStripMain = New System.Windows.Forms.ToolStrip()
        Me.tlbrNewMpiFile = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbrOpen = New System.Windows.Forms.ToolStripButton()
        Me.tlbrSaveAs = New System.Windows.Forms.ToolStripButton()
        Me.tlbrPrint = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbrCopyBitmap = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbrClassicInterface = New System.Windows.Forms.ToolStripButton()
        CType(Me.MainPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FileNamePanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStripMain.SuspendLayout()
        Me.ToolStripPanel1.SuspendLayout()
        Me.ToolStripMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusBar1
        '
        Me.StatusBar1.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusBar1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Location = New System.Drawing.Point(0, 613)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.MainPanel, Me.FileNamePanel})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(864, 16)
        Me.StatusBar1.TabIndex = 3
        '
        'MainPanel
        '
        Me.MainPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Width = 423
        '
        'FileNamePanel
        '
        Me.FileNamePanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.FileNamePanel.Name = "FileNamePanel"
        Me.FileNamePanel.Width = 423
        '
        'MenuStripMain
        '
        Me.MenuStripMain.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuTools, Me.mnuWindow, Me.mnuHelp})
        Me.MenuStripMain.Location = New System.Drawing.Point(0, 0)
        Me.MenuStripMain.MdiWindowListItem = Me.mnuWindow
        Me.MenuStripMain.Name = "MenuStripMain"
        Me.MenuStripMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStripMain.Size = New System.Drawing.Size(864, 25)
        Me.MenuStripMain.TabIndex = 5
        Me.MenuStripMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNewMpiFile, Me.mnuFileNewStatMech, Me.mnuFileOpen, Me.mnuFileClose, Me.mnuFileSaveAs, Me.ToolStripMenuItem1, Me.mnuFilePrint, Me.mnuFilePrintAll, Me.ToolStripMenuItem2, Me.mnuFileRecent, Me.ToolStripSeparator3, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(39, 21)
        Me.mnuFile.Text = "&File"
        '
        'mnuFileNewMpiFile
        '
        Me.mnuFileNewMpiFile.Image = My.Resources.Resources.melbemex_file_new
        Me.mnuFileNewMpiFile.Name = "mnuFileNewMpiFile"
        Me.mnuFileNewMpiFile.Size = New System.Drawing.Size(262, 22)
        Me.mnuFileNewMpiFile.Text = "New Thermodynamic Data File..."
        '
        'mnuFileNewStatMech
        '
        Me.mnuFileNewStatMech.Image = My.Resources.Resources.statmech_file_new
        Me.mnuFileNewStatMech.Name = "mnuFileNewStatMech"
        Me.mnuFileNewStatMech.Size = New System.Drawing.Size(262, 22)
        Me.mnuFileNewStatMech.Text = "New &Statmech File..."
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Image = My.Resources.Resources.openHS
        Me.mnuFileOpen.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileOpen.Size = New System.Drawing.Size(262, 22)
        Me.mnuFileOpen.Text = "&Open..."
        '
        'mnuFileClose
        '
        Me.mnuFileClose.Image = My.Resources.Resources.DeleteFolderHS
        Me.mnuFileClose.Name = "mnuFileClose"
        Me.mnuFileClose.Size = New System.Drawing.Size(262, 22)
        Me.mnuFileClose.Text = "&Close"
        '
        'mnuFileSaveAs
        '
        Me.mnuFileSaveAs.Image = My.Resources.Resources.saveHS
        Me.mnuFileSaveAs.Name = "mnuFileSaveAs"
        Me.mnuFileSaveAs.Size = New System.Drawing.Size(262, 22)
        Me.mnuFileSaveAs.Text = "Save &As..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(259, 6)
        '
        'mnuFilePrint
        '
        Me.mnuFilePrint.Image = My.Resources.Resources.PrintHS
        Me.mnuFilePrint.Name = "mnuFilePrint"
        Me.mnuFilePrint.Size = New System.Drawing.Size(262, 22)
        Me.mnuFilePrint.Text = "&Print..."
        '
        'mnuFilePrintAll
        '
        Me.mnuFilePrintAll.Name = "mnuFilePrintAll"
        Me.mnuFilePrintAll.Size = New System.Drawing.Size(262, 22)
        Me.mnuFilePrintAll.Text = "Print All..."
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(259, 6)
        '
        'mnuFileRecent
        '
        Me.mnuFileRecent.Name = "mnuFileRecent"
        Me.mnuFileRecent.Size = New System.Drawing.Size(262, 22)
        Me.mnuFileRecent.Text = "Recent &Files"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(259, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Image = My.Resources.Resources.DeleteHS
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(262, 22)
        Me.mnuFileExit.Text = "E&xit"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditCopyBitmap})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(42, 21)
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuEditCopyBitmap
        '
        Me.mnuEditCopyBitmap.Image = My.Resources.Resources.CopyHS
        Me.mnuEditCopyBitmap.Name = "mnuEditCopyBitmap"
        Me.mnuEditCopyBitmap.Size = New System.Drawing.Size(167, 22)
        Me.mnuEditCopyBitmap.Text = "Copy as &Bitmap"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClassicInterface, Me.mnuPermitInfo, Me.ToolStripMenuItem3, Me.mnuOptions, Me.mnuShowToolbar})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(51, 21)
        Me.mnuTools.Text = "&Tools"
        '
        'mnuClassicInterface
        '
        Me.mnuClassicInterface.Image = My.Resources.Resources.FullScreenHS
        Me.mnuClassicInterface.Name = "mnuClassicInterface"
        Me.mnuClassicInterface.Size = New System.Drawing.Size(178, 22)
        Me.mnuClassicInterface.Text = "&Classic Interface..."
        '
        'mnuPermitInfo
        '
        Me.mnuPermitInfo.Image = My.Resources.Resources.CalculatorHS
        Me.mnuPermitInfo.Name = "mnuPermitInfo"
        Me.mnuPermitInfo.Size = New System.Drawing.Size(178, 22)
        Me.mnuPermitInfo.Text = "&Permit Info..."
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(175, 6)
        '
        'mnuOptions
        '
        Me.mnuOptions.Image = My.Resources.Resources.OptionsHS
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(178, 22)
        Me.mnuOptions.Text = "&Options..."
        '
        'mnuShowToolbar
        '
        Me.mnuShowToolbar.Checked = True
        Me.mnuShowToolbar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowToolbar.Name = "mnuShowToolbar"
        Me.mnuShowToolbar.Size = New System.Drawing.Size(178, 22)
        Me.mnuShowToolbar.Text = "Show Toolbar"
        '
        'mnuWindow
        '
        Me.mnuWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWindowCascade, Me.mnuWindowVertical, Me.mnuWindowHorizontal, Me.mnuWindowCloseAll})
        Me.mnuWindow.Name = "mnuWindow"
        Me.mnuWindow.Size = New System.Drawing.Size(67, 21)
        Me.mnuWindow.Text = "&Window"
        '
        'mnuWindowCascade
        '
        Me.mnuWindowCascade.Image = My.Resources.Resources.CascadeWindowsHS
        Me.mnuWindowCascade.Name = "mnuWindowCascade"
        Me.mnuWindowCascade.Size = New System.Drawing.Size(169, 22)
        Me.mnuWindowCascade.Text = "Cascade"
        '
        'mnuWindowVertical
        '
        Me.mnuWindowVertical.Image = My.Resources.Resources.ArrangeSideBySideHS
        Me.mnuWindowVertical.Name = "mnuWindowVertical"
        Me.mnuWindowVertical.Size = New System.Drawing.Size(169, 22)
        Me.mnuWindowVertical.Text = "Tile Vertically"
        '
        'mnuWindowHorizontal
        '
        Me.mnuWindowHorizontal.Image = My.Resources.Resources.TileWindowsHorizontallyHS
        Me.mnuWindowHorizontal.Name = "mnuWindowHorizontal"
        Me.mnuWindowHorizontal.Size = New System.Drawing.Size(169, 22)
        Me.mnuWindowHorizontal.Text = "Tile Horizontally"
        '
        'mnuWindowCloseAll
        '
        Me.mnuWindowCloseAll.Name = "mnuWindowCloseAll"
        Me.mnuWindowCloseAll.Size = New System.Drawing.Size(169, 22)
        Me.mnuWindowCloseAll.Text = "Close All"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(47, 21)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(120, 22)
        Me.mnuHelpAbout.Text = "&About..."
        '
        'ToolStripPanel1
        '
        Me.ToolStripPanel1.Controls.Add(Me.MenuStripMain)
        Me.ToolStripPanel1.Controls.Add(Me.ToolStripMain)
        ' Mono sizes an auto-sized panel to its first row only, which would hide the toolbar.
        Me.ToolStripPanel1.AutoSize = False
        Me.ToolStripPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolStripPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripPanel1.Name = "ToolStripPanel1"
        Me.ToolStripPanel1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.ToolStripPanel1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStripPanel1.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.ToolStripPanel1.Size = New System.Drawing.Size(864, 50)
        '
        'ToolStripMain
        '
        Me.ToolStripMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolStripMain.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbrNewMpiFile, Me.ToolStripSeparator2, Me.tlbrOpen, Me.tlbrSaveAs, Me.tlbrPrint, Me.toolStripSeparator, Me.tlbrCopyBitmap, Me.toolStripSeparator1, Me.tlbrClassicInterface})
        Me.ToolStripMain.Location = New System.Drawing.Point(26, 25)
        Me.ToolStripMain.Name = "ToolStripMain"
        Me.ToolStripMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStripMain.Size = New System.Drawing.Size(257, 25)
        Me.ToolStripMain.TabIndex = 6
        '
        'tlbrNewMpiFile
        '
        Me.tlbrNewMpiFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbrNewMpiFile.Image = My.Resources.Resources.melbemex_file_new
        Me.tlbrNewMpiFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbrNewMpiFile.Name = "tlbrNewMpiFile"
        Me.tlbrNewMpiFile.Size = New System.Drawing.Size(23, 22)
        Me.tlbrNewMpiFile.Text = "ToolStripButton1"
        Me.tlbrNewMpiFile.ToolTipText = "New Thermodynamic Data File"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tlbrOpen
        '
        Me.tlbrOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbrOpen.Image = My.Resources.Resources.openHS
        Me.tlbrOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbrOpen.Name = "tlbrOpen"
        Me.tlbrOpen.Size = New System.Drawing.Size(23, 22)
        Me.tlbrOpen.Text = "&Open"
        '
        'tlbrSaveAs
        '
        Me.tlbrSaveAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbrSaveAs.Image = My.Resources.Resources.saveHS
        Me.tlbrSaveAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbrSaveAs.Name = "tlbrSaveAs"
        Me.tlbrSaveAs.Size = New System.Drawing.Size(23, 22)
        Me.tlbrSaveAs.Text = "&Save As"
        Me.tlbrSaveAs.ToolTipText = "Save As"
        '
        'tlbrPrint
        '
        Me.tlbrPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbrPrint.Image = My.Resources.Resources.PrintHS
        Me.tlbrPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbrPrint.Name = "tlbrPrint"
        Me.tlbrPrint.Size = New System.Drawing.Size(23, 22)
        Me.tlbrPrint.Text = "&Print"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'tlbrCopyBitmap
        '
        Me.tlbrCopyBitmap.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbrCopyBitmap.Image = My.Resources.Resources.CopyHS
        Me.tlbrCopyBitmap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbrCopyBitmap.Name = "tlbrCopyBitmap"
        Me.tlbrCopyBitmap.Size = New System.Drawing.Size(23, 22)
        Me.tlbrCopyBitmap.Text = "&Copy"
        Me.tlbrCopyBitmap.ToolTipText = "Copy as Bitmap"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tlbrClassicInterface
        '
        Me.tlbrClassicInterface.Image = My.Resources.Resources.FullScreenHS
        Me.tlbrClassicInterface.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbrClassicInterface.Name = "tlbrClassicInterface"
        Me.tlbrClassicInterface.Size = New System.Drawing.Size(121, 22)
        Me.tlbrClassicInterface.Text = "Classic Interface"
        Me.tlbrClassicInterface.ToolTipText = "Start MELBEMEX Classic Interface"
        '
        'MainForm
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(864, 629)
        Me.Controls.Add(Me.ToolStripPanel1)
        Me.Controls.Add(Me.StatusBar1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStripMain
        Me.Name = "MainForm"
        Me.Text = "MELBEMEX"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.MainPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FileNamePanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStripMain.ResumeLayout(False)
        Me.MenuStripMain.PerformLayout()
        Me.ToolStripPanel1.ResumeLayout(False)
        Me.ToolStripPanel1.PerformLayout()
        Me.ToolStripMain.ResumeLayout(False)
        Me.ToolStripMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStripMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileNewMpiFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileNewStatMech As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClassicInterface As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFilePrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileRecent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCopyBitmap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPermitInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowCascade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowVertical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowHorizontal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowCloseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripPanel1 As System.Windows.Forms.ToolStripPanel
    Friend WithEvents ToolStripMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tlbrOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbrSaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbrPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbrClassicInterface As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShowToolbar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbrNewMpiFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbrCopyBitmap As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFilePrintAll As System.Windows.Forms.ToolStripMenuItem

End Class
