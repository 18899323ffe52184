<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewSystemForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewSystemForm))
        Me.butContinue = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabSystem = New System.Windows.Forms.TabPage()
        Me.butResetDatabaseOrder = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSearchStatus = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lstDatabases = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.butMoveDownSearchList = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.butMoveUpSearchList = New System.Windows.Forms.Button()
        Me.txtSearchList = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNewSystemName = New System.Windows.Forms.TextBox()
        Me.butClearSearchList = New System.Windows.Forms.Button()
        Me.tabUnaries = New System.Windows.Forms.TabPage()
        Me.lstUnaries = New System.Windows.Forms.ListView()
        Me.colUnariesNum = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colUnariesName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colUnariesStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colUnariesSource = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tabPhases = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.butPhasesMakeNormal = New System.Windows.Forms.Button()
        Me.butPhasesMakeAbsent = New System.Windows.Forms.Button()
        Me.lstPhasesNormal = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.mnuPhasesNormal = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPhasesNormalRemoveMisc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPhasesNormalSetMisc1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPhasesNormalSetMisc2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.lstPhasesAbsent = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.TabControl1.SuspendLayout()
        Me.tabSystem.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tabUnaries.SuspendLayout()
        Me.tabPhases.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.mnuPhasesNormal.SuspendLayout()
        Me.SuspendLayout()
        '
        'butContinue
        '
        Me.butContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butContinue.Location = New System.Drawing.Point(424, 421)
        Me.butContinue.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.butContinue.Name = "butContinue"
        Me.butContinue.Size = New System.Drawing.Size(107, 24)
        Me.butContinue.TabIndex = 1
        Me.butContinue.Text = "Continue"
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(537, 421)
        Me.butCancel.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(78, 24)
        Me.butCancel.TabIndex = 2
        Me.butCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(55, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Components"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tabSystem)
        Me.TabControl1.Controls.Add(Me.tabUnaries)
        Me.TabControl1.Controls.Add(Me.tabPhases)
        Me.TabControl1.Location = New System.Drawing.Point(9, 9)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(606, 406)
        Me.TabControl1.TabIndex = 0
        '
        'tabSystem
        '
        Me.tabSystem.Controls.Add(Me.butResetDatabaseOrder)
        Me.tabSystem.Controls.Add(Me.Label4)
        Me.tabSystem.Controls.Add(Me.txtSearchStatus)
        Me.tabSystem.Controls.Add(Me.Panel1)
        Me.tabSystem.Controls.Add(Me.txtSearchList)
        Me.tabSystem.Controls.Add(Me.Label2)
        Me.tabSystem.Controls.Add(Me.txtNewSystemName)
        Me.tabSystem.Controls.Add(Me.butClearSearchList)
        Me.tabSystem.Controls.Add(Me.Label1)
        Me.tabSystem.Location = New System.Drawing.Point(4, 22)
        Me.tabSystem.Name = "tabSystem"
        Me.tabSystem.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSystem.Size = New System.Drawing.Size(598, 380)
        Me.tabSystem.TabIndex = 0
        Me.tabSystem.Text = "Select System and Databases"
        Me.tabSystem.UseVisualStyleBackColor = True
        '
        'butResetDatabaseOrder
        '
        Me.butResetDatabaseOrder.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.butResetDatabaseOrder.Location = New System.Drawing.Point(134, 350)
        Me.butResetDatabaseOrder.Name = "butResetDatabaseOrder"
        Me.butResetDatabaseOrder.Size = New System.Drawing.Size(159, 24)
        Me.butResetDatabaseOrder.TabIndex = 3
        Me.butResetDatabaseOrder.Text = "Reset Database Order"
        Me.butResetDatabaseOrder.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(47, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Search Status"
        '
        'txtSearchStatus
        '
        Me.txtSearchStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchStatus.BackColor = System.Drawing.SystemColors.Window
        Me.txtSearchStatus.Enabled = False
        Me.txtSearchStatus.ForeColor = System.Drawing.SystemColors.GrayText
        Me.txtSearchStatus.Location = New System.Drawing.Point(140, 60)
        Me.txtSearchStatus.Name = "txtSearchStatus"
        Me.txtSearchStatus.ReadOnly = True
        Me.txtSearchStatus.Size = New System.Drawing.Size(452, 21)
        Me.txtSearchStatus.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.lstDatabases)
        Me.Panel1.Controls.Add(Me.butMoveDownSearchList)
        Me.Panel1.Controls.Add(Me.butMoveUpSearchList)
        Me.Panel1.Location = New System.Drawing.Point(3, 87)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(592, 257)
        Me.Panel1.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(141, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "All Available Databases"
        '
        'lstDatabases
        '
        Me.lstDatabases.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstDatabases.CheckBoxes = True
        Me.lstDatabases.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lstDatabases.FullRowSelect = True
        Me.lstDatabases.HideSelection = False
        Me.lstDatabases.Location = New System.Drawing.Point(3, 16)
        Me.lstDatabases.MultiSelect = False
        Me.lstDatabases.Name = "lstDatabases"
        Me.lstDatabases.Size = New System.Drawing.Size(550, 241)
        Me.lstDatabases.TabIndex = 0
        Me.lstDatabases.UseCompatibleStateImageBehavior = False
        Me.lstDatabases.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Title"
        '
        'butMoveDownSearchList
        '
        Me.butMoveDownSearchList.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.butMoveDownSearchList.BackColor = System.Drawing.SystemColors.Control
        Me.butMoveDownSearchList.ImageIndex = 1
        Me.butMoveDownSearchList.ImageList = Me.ImageList1
        Me.butMoveDownSearchList.Location = New System.Drawing.Point(559, 138)
        Me.butMoveDownSearchList.Name = "butMoveDownSearchList"
        Me.butMoveDownSearchList.Size = New System.Drawing.Size(30, 26)
        Me.butMoveDownSearchList.TabIndex = 2
        Me.butMoveDownSearchList.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "BuilderDialog_moveup.bmp")
        Me.ImageList1.Images.SetKeyName(1, "BuilderDialog_movedown.bmp")
        Me.ImageList1.Images.SetKeyName(2, "BuilderDialog_RemoveAll.bmp")
        Me.ImageList1.Images.SetKeyName(3, "BuilderDialog_add.bmp")
        Me.ImageList1.Images.SetKeyName(4, "BuilderDialog_AddAll.bmp")
        Me.ImageList1.Images.SetKeyName(5, "BuilderDialog_remove.bmp")
        '
        'butMoveUpSearchList
        '
        Me.butMoveUpSearchList.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.butMoveUpSearchList.ImageIndex = 0
        Me.butMoveUpSearchList.ImageList = Me.ImageList1
        Me.butMoveUpSearchList.Location = New System.Drawing.Point(559, 106)
        Me.butMoveUpSearchList.Name = "butMoveUpSearchList"
        Me.butMoveUpSearchList.Size = New System.Drawing.Size(30, 26)
        Me.butMoveUpSearchList.TabIndex = 1
        Me.butMoveUpSearchList.UseVisualStyleBackColor = True
        '
        'txtSearchList
        '
        Me.txtSearchList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchList.BackColor = System.Drawing.SystemColors.Window
        Me.txtSearchList.Enabled = False
        Me.txtSearchList.ForeColor = System.Drawing.SystemColors.GrayText
        Me.txtSearchList.Location = New System.Drawing.Point(140, 33)
        Me.txtSearchList.Name = "txtSearchList"
        Me.txtSearchList.ReadOnly = True
        Me.txtSearchList.Size = New System.Drawing.Size(452, 21)
        Me.txtSearchList.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Database Search List"
        '
        'txtNewSystemName
        '
        Me.txtNewSystemName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewSystemName.Location = New System.Drawing.Point(140, 6)
        Me.txtNewSystemName.Name = "txtNewSystemName"
        Me.txtNewSystemName.Size = New System.Drawing.Size(452, 21)
        Me.txtNewSystemName.TabIndex = 0
        '
        'butClearSearchList
        '
        Me.butClearSearchList.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.butClearSearchList.Location = New System.Drawing.Point(299, 350)
        Me.butClearSearchList.Name = "butClearSearchList"
        Me.butClearSearchList.Size = New System.Drawing.Size(126, 24)
        Me.butClearSearchList.TabIndex = 4
        Me.butClearSearchList.Text = "Clear Search List"
        Me.butClearSearchList.UseVisualStyleBackColor = True
        '
        'tabUnaries
        '
        Me.tabUnaries.Controls.Add(Me.lstUnaries)
        Me.tabUnaries.Location = New System.Drawing.Point(4, 22)
        Me.tabUnaries.Name = "tabUnaries"
        Me.tabUnaries.Padding = New System.Windows.Forms.Padding(3)
        Me.tabUnaries.Size = New System.Drawing.Size(598, 380)
        Me.tabUnaries.TabIndex = 1
        Me.tabUnaries.Text = "Unaries"
        Me.tabUnaries.UseVisualStyleBackColor = True
        '
        'lstUnaries
        '
        Me.lstUnaries.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstUnaries.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colUnariesNum, Me.colUnariesName, Me.colUnariesStatus, Me.colUnariesSource})
        Me.lstUnaries.FullRowSelect = True
        Me.lstUnaries.HideSelection = False
        Me.lstUnaries.Location = New System.Drawing.Point(6, 6)
        Me.lstUnaries.MultiSelect = False
        Me.lstUnaries.Name = "lstUnaries"
        Me.lstUnaries.Size = New System.Drawing.Size(586, 368)
        Me.lstUnaries.TabIndex = 16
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
        'colUnariesStatus
        '
        Me.colUnariesStatus.Text = "Status"
        '
        'colUnariesSource
        '
        Me.colUnariesSource.Text = "Source Database"
        Me.colUnariesSource.Width = 120
        '
        'tabPhases
        '
        Me.tabPhases.Controls.Add(Me.TableLayoutPanel1)
        Me.tabPhases.Location = New System.Drawing.Point(4, 22)
        Me.tabPhases.Name = "tabPhases"
        Me.tabPhases.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPhases.Size = New System.Drawing.Size(598, 380)
        Me.tabPhases.TabIndex = 2
        Me.tabPhases.Text = "Phases"
        Me.tabPhases.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.butPhasesMakeNormal, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.butPhasesMakeAbsent, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lstPhasesNormal, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lstPhasesAbsent, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(592, 374)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'butPhasesMakeNormal
        '
        Me.butPhasesMakeNormal.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.butPhasesMakeNormal.ImageIndex = 5
        Me.butPhasesMakeNormal.ImageList = Me.ImageList1
        Me.butPhasesMakeNormal.Location = New System.Drawing.Point(281, 196)
        Me.butPhasesMakeNormal.Name = "butPhasesMakeNormal"
        Me.butPhasesMakeNormal.Size = New System.Drawing.Size(30, 26)
        Me.butPhasesMakeNormal.TabIndex = 1
        Me.butPhasesMakeNormal.UseVisualStyleBackColor = True
        '
        'butPhasesMakeAbsent
        '
        Me.butPhasesMakeAbsent.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.butPhasesMakeAbsent.ImageIndex = 3
        Me.butPhasesMakeAbsent.ImageList = Me.ImageList1
        Me.butPhasesMakeAbsent.Location = New System.Drawing.Point(281, 164)
        Me.butPhasesMakeAbsent.Name = "butPhasesMakeAbsent"
        Me.butPhasesMakeAbsent.Size = New System.Drawing.Size(30, 26)
        Me.butPhasesMakeAbsent.TabIndex = 0
        Me.butPhasesMakeAbsent.UseVisualStyleBackColor = True
        '
        'lstPhasesNormal
        '
        Me.lstPhasesNormal.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lstPhasesNormal.ContextMenuStrip = Me.mnuPhasesNormal
        Me.lstPhasesNormal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPhasesNormal.FullRowSelect = True
        Me.lstPhasesNormal.HideSelection = False
        Me.lstPhasesNormal.Location = New System.Drawing.Point(3, 16)
        Me.lstPhasesNormal.Name = "lstPhasesNormal"
        Me.TableLayoutPanel1.SetRowSpan(Me.lstPhasesNormal, 2)
        Me.lstPhasesNormal.Size = New System.Drawing.Size(272, 355)
        Me.lstPhasesNormal.TabIndex = 0
        Me.lstPhasesNormal.UseCompatibleStateImageBehavior = False
        Me.lstPhasesNormal.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Num"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Name"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "M-G"
        '
        'mnuPhasesNormal
        '
        Me.mnuPhasesNormal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPhasesNormalRemoveMisc, Me.mnuPhasesNormalSetMisc1, Me.mnuPhasesNormalSetMisc2})
        Me.mnuPhasesNormal.Name = "mnuPhasesNormal"
        Me.mnuPhasesNormal.ShowImageMargin = False
        Me.mnuPhasesNormal.Size = New System.Drawing.Size(194, 70)
        '
        'mnuPhasesNormalRemoveMisc
        '
        Me.mnuPhasesNormalRemoveMisc.Name = "mnuPhasesNormalRemoveMisc"
        Me.mnuPhasesNormalRemoveMisc.Size = New System.Drawing.Size(193, 22)
        Me.mnuPhasesNormalRemoveMisc.Text = "Remove Miscibility Gaps"
        '
        'mnuPhasesNormalSetMisc1
        '
        Me.mnuPhasesNormalSetMisc1.Name = "mnuPhasesNormalSetMisc1"
        Me.mnuPhasesNormalSetMisc1.Size = New System.Drawing.Size(193, 22)
        Me.mnuPhasesNormalSetMisc1.Text = "Set 1 Miscibility Gap"
        '
        'mnuPhasesNormalSetMisc2
        '
        Me.mnuPhasesNormalSetMisc2.Name = "mnuPhasesNormalSetMisc2"
        Me.mnuPhasesNormalSetMisc2.Size = New System.Drawing.Size(193, 22)
        Me.mnuPhasesNormalSetMisc2.Text = "Set 2 Miscibility Gaps"
        '
        'lstPhasesAbsent
        '
        Me.lstPhasesAbsent.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.lstPhasesAbsent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPhasesAbsent.FullRowSelect = True
        Me.lstPhasesAbsent.HideSelection = False
        Me.lstPhasesAbsent.Location = New System.Drawing.Point(317, 16)
        Me.lstPhasesAbsent.Name = "lstPhasesAbsent"
        Me.TableLayoutPanel1.SetRowSpan(Me.lstPhasesAbsent, 2)
        Me.lstPhasesAbsent.Size = New System.Drawing.Size(272, 355)
        Me.lstPhasesAbsent.TabIndex = 3
        Me.lstPhasesAbsent.UseCompatibleStateImageBehavior = False
        Me.lstPhasesAbsent.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Num"
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Name"
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "M-G"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Normal Phases"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(317, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Absent Phases"
        '
        'BackgroundWorker1
        '
        '
        'NewSystemForm
        '
        Me.AcceptButton = Me.butContinue
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(624, 454)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butContinue)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(640, 490)
        Me.Name = "NewSystemForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New System Search"
        Me.TabControl1.ResumeLayout(False)
        Me.tabSystem.ResumeLayout(False)
        Me.tabSystem.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tabUnaries.ResumeLayout(False)
        Me.tabPhases.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.mnuPhasesNormal.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents butContinue As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabSystem As System.Windows.Forms.TabPage
    Friend WithEvents tabUnaries As System.Windows.Forms.TabPage
    Friend WithEvents tabPhases As System.Windows.Forms.TabPage
    Friend WithEvents lstDatabases As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents butClearSearchList As System.Windows.Forms.Button
    Friend WithEvents txtNewSystemName As System.Windows.Forms.TextBox
    Friend WithEvents butMoveUpSearchList As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents butMoveDownSearchList As System.Windows.Forms.Button
    Friend WithEvents txtSearchList As System.Windows.Forms.TextBox
    Friend WithEvents txtSearchStatus As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents lstUnaries As System.Windows.Forms.ListView
    Friend WithEvents colUnariesNum As System.Windows.Forms.ColumnHeader
    Friend WithEvents colUnariesName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colUnariesSource As System.Windows.Forms.ColumnHeader
    Friend WithEvents colUnariesStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lstPhasesNormal As System.Windows.Forms.ListView
    Friend WithEvents butPhasesMakeAbsent As System.Windows.Forms.Button
    Friend WithEvents butPhasesMakeNormal As System.Windows.Forms.Button
    Friend WithEvents lstPhasesAbsent As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents butResetDatabaseOrder As System.Windows.Forms.Button
    Friend WithEvents mnuPhasesNormal As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPhasesNormalRemoveMisc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPhasesNormalSetMisc1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPhasesNormalSetMisc2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
