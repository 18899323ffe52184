<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsForm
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

    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents tabOptions As TabControl
    Friend WithEvents pageGeneral As TabPage
    Friend WithEvents pageFolders As TabPage
    Friend WithEvents pageGraphics As TabPage
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents optMagnifierOnTop As CheckBox
    Friend WithEvents txtDefaultOpenFileFolder As TextBox
    Friend WithEvents grpSystemFolders As GroupBox
    Friend WithEvents txtConfigFilesFolder As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtLogFilesFolder As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDatabasesFolder As TextBox
    Friend WithEvents ToolTips As ToolTip
    Friend WithEvents txtGraphicsDefaultWidth As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents grpGraphicsWindow As GroupBox
    Friend WithEvents pageCalculation As TabPage
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents txtSystemResize As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cmbDefTempUnit As ComboBox
    Friend WithEvents cmbDefPresUnit As ComboBox
    Friend WithEvents lblDefPresUnit As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents cmbLineWidth As ComboBox
    Friend WithEvents txtGraphicsBitmapWidth As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents grpLineStyles As GroupBox
    Friend WithEvents cmbLineStyle As ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.tabOptions = New System.Windows.Forms.TabControl()
        Me.pageGeneral = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.butAddShortcutToSendTo = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optMagnifierOnTop = New System.Windows.Forms.CheckBox()
        Me.pageFolders = New System.Windows.Forms.TabPage()
        Me.grpSystemFolders = New System.Windows.Forms.GroupBox()
        Me.txtDatabasesFolder = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLogFilesFolder = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtConfigFilesFolder = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkUseShortcutStartInFolder = New System.Windows.Forms.CheckBox()
        Me.butBrowseOpenFileFolder = New System.Windows.Forms.Button()
        Me.txtDefaultOpenFileFolder = New System.Windows.Forms.TextBox()
        Me.pageGraphics = New System.Windows.Forms.TabPage()
        Me.grpLineStyles = New System.Windows.Forms.GroupBox()
        Me.cmbLineWidth = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbLineStyle = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.grpGraphicsWindow = New System.Windows.Forms.GroupBox()
        Me.txtGraphicsDefaultWidth = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtGraphicsBitmapWidth = New System.Windows.Forms.TextBox()
        Me.pageCalculation = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.cmbDefPresUnit = New System.Windows.Forms.ComboBox()
        Me.lblDefPresUnit = New System.Windows.Forms.Label()
        Me.cmbDefTempUnit = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSystemResize = New System.Windows.Forms.TextBox()
        Me.ToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabOptions.SuspendLayout()
        Me.pageGeneral.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pageFolders.SuspendLayout()
        Me.grpSystemFolders.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pageGraphics.SuspendLayout()
        Me.grpLineStyles.SuspendLayout()
        Me.grpGraphicsWindow.SuspendLayout()
        Me.pageCalculation.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butOK.Location = New System.Drawing.Point(253, 382)
        Me.butOK.Margin = New System.Windows.Forms.Padding(0)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(82, 24)
        Me.butOK.TabIndex = 1
        Me.butOK.Text = "OK"
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butCancel.Location = New System.Drawing.Point(341, 382)
        Me.butCancel.Margin = New System.Windows.Forms.Padding(0)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(82, 24)
        Me.butCancel.TabIndex = 2
        Me.butCancel.Text = "Cancel"
        '
        'tabOptions
        '
        Me.tabOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabOptions.Controls.Add(Me.pageGeneral)
        Me.tabOptions.Controls.Add(Me.pageFolders)
        Me.tabOptions.Controls.Add(Me.pageGraphics)
        Me.tabOptions.Controls.Add(Me.pageCalculation)
        Me.tabOptions.Location = New System.Drawing.Point(9, 9)
        Me.tabOptions.Margin = New System.Windows.Forms.Padding(0, 0, 0, 9)
        Me.tabOptions.Multiline = True
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.SelectedIndex = 0
        Me.tabOptions.Size = New System.Drawing.Size(414, 364)
        Me.tabOptions.TabIndex = 0
        '
        'pageGeneral
        '
        Me.pageGeneral.Controls.Add(Me.GroupBox3)
        Me.pageGeneral.Controls.Add(Me.GroupBox2)
        Me.pageGeneral.Location = New System.Drawing.Point(4, 22)
        Me.pageGeneral.Name = "pageGeneral"
        Me.pageGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.pageGeneral.Size = New System.Drawing.Size(406, 338)
        Me.pageGeneral.TabIndex = 0
        Me.pageGeneral.Text = "General"
        Me.pageGeneral.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.butAddShortcutToSendTo)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 67)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(9, 3, 9, 3)
        Me.GroupBox3.Size = New System.Drawing.Size(394, 56)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Shortcuts on SendTo Menu"
        '
        'butAddShortcutToSendTo
        '
        Me.butAddShortcutToSendTo.Location = New System.Drawing.Point(12, 20)
        Me.butAddShortcutToSendTo.Name = "butAddShortcutToSendTo"
        Me.butAddShortcutToSendTo.Size = New System.Drawing.Size(217, 23)
        Me.butAddShortcutToSendTo.TabIndex = 3
        Me.butAddShortcutToSendTo.Text = "Add shortcuts to SendTo menu"
        Me.butAddShortcutToSendTo.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.optMagnifierOnTop)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(9, 3, 9, 3)
        Me.GroupBox2.Size = New System.Drawing.Size(394, 55)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Magnifier Window"
        '
        'optMagnifierOnTop
        '
        Me.optMagnifierOnTop.Location = New System.Drawing.Point(12, 20)
        Me.optMagnifierOnTop.Name = "optMagnifierOnTop"
        Me.optMagnifierOnTop.Size = New System.Drawing.Size(200, 18)
        Me.optMagnifierOnTop.TabIndex = 0
        Me.optMagnifierOnTop.Text = "Show on top of all applications"
        '
        'pageFolders
        '
        Me.pageFolders.Controls.Add(Me.grpSystemFolders)
        Me.pageFolders.Controls.Add(Me.GroupBox1)
        Me.pageFolders.Location = New System.Drawing.Point(4, 22)
        Me.pageFolders.Name = "pageFolders"
        Me.pageFolders.Padding = New System.Windows.Forms.Padding(3)
        Me.pageFolders.Size = New System.Drawing.Size(406, 338)
        Me.pageFolders.TabIndex = 2
        Me.pageFolders.Text = "Folders"
        Me.pageFolders.UseVisualStyleBackColor = True
        '
        'grpSystemFolders
        '
        Me.grpSystemFolders.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSystemFolders.Controls.Add(Me.txtDatabasesFolder)
        Me.grpSystemFolders.Controls.Add(Me.Label3)
        Me.grpSystemFolders.Controls.Add(Me.txtLogFilesFolder)
        Me.grpSystemFolders.Controls.Add(Me.Label2)
        Me.grpSystemFolders.Controls.Add(Me.txtConfigFilesFolder)
        Me.grpSystemFolders.Controls.Add(Me.Label1)
        Me.grpSystemFolders.Location = New System.Drawing.Point(6, 90)
        Me.grpSystemFolders.Name = "grpSystemFolders"
        Me.grpSystemFolders.Padding = New System.Windows.Forms.Padding(9, 3, 9, 3)
        Me.grpSystemFolders.Size = New System.Drawing.Size(394, 174)
        Me.grpSystemFolders.TabIndex = 1
        Me.grpSystemFolders.TabStop = False
        Me.grpSystemFolders.Text = "System Folders"
        '
        'txtDatabasesFolder
        '
        Me.txtDatabasesFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatabasesFolder.Location = New System.Drawing.Point(12, 133)
        Me.txtDatabasesFolder.Name = "txtDatabasesFolder"
        Me.txtDatabasesFolder.ReadOnly = True
        Me.txtDatabasesFolder.Size = New System.Drawing.Size(370, 21)
        Me.txtDatabasesFolder.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 117)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Central Databases"
        '
        'txtLogFilesFolder
        '
        Me.txtLogFilesFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLogFilesFolder.Location = New System.Drawing.Point(12, 83)
        Me.txtLogFilesFolder.Name = "txtLogFilesFolder"
        Me.txtLogFilesFolder.ReadOnly = True
        Me.txtLogFilesFolder.Size = New System.Drawing.Size(370, 21)
        Me.txtLogFilesFolder.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Log Files"
        '
        'txtConfigFilesFolder
        '
        Me.txtConfigFilesFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConfigFilesFolder.Location = New System.Drawing.Point(12, 33)
        Me.txtConfigFilesFolder.Name = "txtConfigFilesFolder"
        Me.txtConfigFilesFolder.ReadOnly = True
        Me.txtConfigFilesFolder.Size = New System.Drawing.Size(370, 21)
        Me.txtConfigFilesFolder.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Config Files"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chkUseShortcutStartInFolder)
        Me.GroupBox1.Controls.Add(Me.butBrowseOpenFileFolder)
        Me.GroupBox1.Controls.Add(Me.txtDefaultOpenFileFolder)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(9, 3, 9, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(394, 78)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Initial Working Folder"
        '
        'chkUseShortcutStartInFolder
        '
        Me.chkUseShortcutStartInFolder.AutoSize = True
        Me.chkUseShortcutStartInFolder.Location = New System.Drawing.Point(12, 47)
        Me.chkUseShortcutStartInFolder.Name = "chkUseShortcutStartInFolder"
        Me.chkUseShortcutStartInFolder.Size = New System.Drawing.Size(205, 17)
        Me.chkUseShortcutStartInFolder.TabIndex = 3
        Me.chkUseShortcutStartInFolder.Text = "Use ""Start in"" folder of shortcut"
        Me.chkUseShortcutStartInFolder.UseVisualStyleBackColor = True
        '
        'butBrowseOpenFileFolder
        '
        Me.butBrowseOpenFileFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butBrowseOpenFileFolder.Location = New System.Drawing.Point(307, 19)
        Me.butBrowseOpenFileFolder.Name = "butBrowseOpenFileFolder"
        Me.butBrowseOpenFileFolder.Size = New System.Drawing.Size(75, 21)
        Me.butBrowseOpenFileFolder.TabIndex = 2
        Me.butBrowseOpenFileFolder.Text = "Browse..."
        Me.butBrowseOpenFileFolder.UseVisualStyleBackColor = True
        '
        'txtDefaultOpenFileFolder
        '
        Me.txtDefaultOpenFileFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultOpenFileFolder.Location = New System.Drawing.Point(12, 20)
        Me.txtDefaultOpenFileFolder.Name = "txtDefaultOpenFileFolder"
        Me.txtDefaultOpenFileFolder.ReadOnly = True
        Me.txtDefaultOpenFileFolder.Size = New System.Drawing.Size(289, 21)
        Me.txtDefaultOpenFileFolder.TabIndex = 0
        Me.txtDefaultOpenFileFolder.Text = "TextBox1"
        '
        'pageGraphics
        '
        Me.pageGraphics.Controls.Add(Me.grpLineStyles)
        Me.pageGraphics.Controls.Add(Me.grpGraphicsWindow)
        Me.pageGraphics.Location = New System.Drawing.Point(4, 22)
        Me.pageGraphics.Name = "pageGraphics"
        Me.pageGraphics.Padding = New System.Windows.Forms.Padding(3)
        Me.pageGraphics.Size = New System.Drawing.Size(406, 338)
        Me.pageGraphics.TabIndex = 1
        Me.pageGraphics.Text = "Graphics"
        Me.pageGraphics.UseVisualStyleBackColor = True
        '
        'grpLineStyles
        '
        Me.grpLineStyles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLineStyles.Controls.Add(Me.cmbLineWidth)
        Me.grpLineStyles.Controls.Add(Me.Label9)
        Me.grpLineStyles.Controls.Add(Me.cmbLineStyle)
        Me.grpLineStyles.Controls.Add(Me.Label8)
        Me.grpLineStyles.Location = New System.Drawing.Point(6, 6)
        Me.grpLineStyles.Name = "grpLineStyles"
        Me.grpLineStyles.Size = New System.Drawing.Size(394, 82)
        Me.grpLineStyles.TabIndex = 9
        Me.grpLineStyles.TabStop = False
        Me.grpLineStyles.Text = "Lines"
        '
        'cmbLineWidth
        '
        Me.cmbLineWidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLineWidth.FormattingEnabled = True
        Me.cmbLineWidth.Items.AddRange(New Object() {"Thin", "Thick"})
        Me.cmbLineWidth.Location = New System.Drawing.Point(76, 47)
        Me.cmbLineWidth.Name = "cmbLineWidth"
        Me.cmbLineWidth.Size = New System.Drawing.Size(121, 21)
        Me.cmbLineWidth.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 13)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Line width"
        '
        'cmbLineStyle
        '
        Me.cmbLineStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLineStyle.FormattingEnabled = True
        Me.cmbLineStyle.Items.AddRange(New Object() {"Dashed (B&W)", "Coloured"})
        Me.cmbLineStyle.Location = New System.Drawing.Point(76, 20)
        Me.cmbLineStyle.Name = "cmbLineStyle"
        Me.cmbLineStyle.Size = New System.Drawing.Size(121, 21)
        Me.cmbLineStyle.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Line style"
        '
        'grpGraphicsWindow
        '
        Me.grpGraphicsWindow.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpGraphicsWindow.Controls.Add(Me.txtGraphicsDefaultWidth)
        Me.grpGraphicsWindow.Controls.Add(Me.Label4)
        Me.grpGraphicsWindow.Controls.Add(Me.Label10)
        Me.grpGraphicsWindow.Controls.Add(Me.txtGraphicsBitmapWidth)
        Me.grpGraphicsWindow.Location = New System.Drawing.Point(6, 94)
        Me.grpGraphicsWindow.Name = "grpGraphicsWindow"
        Me.grpGraphicsWindow.Size = New System.Drawing.Size(394, 90)
        Me.grpGraphicsWindow.TabIndex = 1
        Me.grpGraphicsWindow.TabStop = False
        Me.grpGraphicsWindow.Text = "Defaults"
        '
        'txtGraphicsDefaultWidth
        '
        Me.txtGraphicsDefaultWidth.Location = New System.Drawing.Point(149, 20)
        Me.txtGraphicsDefaultWidth.Name = "txtGraphicsDefaultWidth"
        Me.txtGraphicsDefaultWidth.Size = New System.Drawing.Size(72, 21)
        Me.txtGraphicsDefaultWidth.TabIndex = 0
        Me.txtGraphicsDefaultWidth.Text = "1000"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Graphics window width"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(135, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Exported bitmap width"
        '
        'txtGraphicsBitmapWidth
        '
        Me.txtGraphicsBitmapWidth.Location = New System.Drawing.Point(149, 47)
        Me.txtGraphicsBitmapWidth.Name = "txtGraphicsBitmapWidth"
        Me.txtGraphicsBitmapWidth.Size = New System.Drawing.Size(72, 21)
        Me.txtGraphicsBitmapWidth.TabIndex = 1
        '
        'pageCalculation
        '
        Me.pageCalculation.Controls.Add(Me.GroupBox6)
        Me.pageCalculation.Controls.Add(Me.GroupBox5)
        Me.pageCalculation.Location = New System.Drawing.Point(4, 22)
        Me.pageCalculation.Name = "pageCalculation"
        Me.pageCalculation.Padding = New System.Windows.Forms.Padding(3)
        Me.pageCalculation.Size = New System.Drawing.Size(406, 338)
        Me.pageCalculation.TabIndex = 3
        Me.pageCalculation.Text = "Calculation"
        Me.pageCalculation.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.cmbDefPresUnit)
        Me.GroupBox6.Controls.Add(Me.lblDefPresUnit)
        Me.GroupBox6.Controls.Add(Me.cmbDefTempUnit)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 74)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(394, 102)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Default Units"
        '
        'cmbDefPresUnit
        '
        Me.cmbDefPresUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDefPresUnit.FormattingEnabled = True
        Me.cmbDefPresUnit.Items.AddRange(New Object() {"Pascals", "Atmospheres", "Bar", "Torr"})
        Me.cmbDefPresUnit.Location = New System.Drawing.Point(93, 47)
        Me.cmbDefPresUnit.Name = "cmbDefPresUnit"
        Me.cmbDefPresUnit.Size = New System.Drawing.Size(104, 21)
        Me.cmbDefPresUnit.TabIndex = 3
        '
        'lblDefPresUnit
        '
        Me.lblDefPresUnit.AutoSize = True
        Me.lblDefPresUnit.Location = New System.Drawing.Point(30, 50)
        Me.lblDefPresUnit.Name = "lblDefPresUnit"
        Me.lblDefPresUnit.Size = New System.Drawing.Size(57, 13)
        Me.lblDefPresUnit.TabIndex = 2
        Me.lblDefPresUnit.Text = "Pressure"
        '
        'cmbDefTempUnit
        '
        Me.cmbDefTempUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDefTempUnit.Items.AddRange(New Object() {"Kelvin", "Celsius", "Fahrenheit", "Rankine"})
        Me.cmbDefTempUnit.Location = New System.Drawing.Point(93, 20)
        Me.cmbDefTempUnit.Name = "cmbDefTempUnit"
        Me.cmbDefTempUnit.Size = New System.Drawing.Size(104, 21)
        Me.cmbDefTempUnit.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Temperature"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.txtSystemResize)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(9, 3, 9, 3)
        Me.GroupBox5.Size = New System.Drawing.Size(394, 62)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "System Resize"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(127, 23)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "moles"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSystemResize
        '
        Me.txtSystemResize.Location = New System.Drawing.Point(12, 20)
        Me.txtSystemResize.Name = "txtSystemResize"
        Me.txtSystemResize.Size = New System.Drawing.Size(112, 21)
        Me.txtSystemResize.TabIndex = 0
        Me.txtSystemResize.Text = "TextBox1"
        Me.txtSystemResize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'OptionsForm
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(432, 415)
        Me.Controls.Add(Me.tabOptions)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(438, 440)
        Me.Name = "OptionsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MELBEMEX for Windows Options..."
        Me.tabOptions.ResumeLayout(False)
        Me.pageGeneral.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.pageFolders.ResumeLayout(False)
        Me.grpSystemFolders.ResumeLayout(False)
        Me.grpSystemFolders.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pageGraphics.ResumeLayout(False)
        Me.grpLineStyles.ResumeLayout(False)
        Me.grpLineStyles.PerformLayout()
        Me.grpGraphicsWindow.ResumeLayout(False)
        Me.grpGraphicsWindow.PerformLayout()
        Me.pageCalculation.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents butBrowseOpenFileFolder As Button
    Friend WithEvents chkUseShortcutStartInFolder As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents butAddShortcutToSendTo As Button

End Class
