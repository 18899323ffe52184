<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GPHForm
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkAbscissaReciprocal = New System.Windows.Forms.CheckBox()
        Me.txtAbscissaLimitMax = New System.Windows.Forms.TextBox()
        Me.chkAbscissaLog = New System.Windows.Forms.CheckBox()
        Me.txtAbscissaLimitMin = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkAbscissaLimitAuto = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmbAbscissaProperty = New System.Windows.Forms.ComboBox()
        Me.cmbAbscissaValue = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.chkFocusComponent = New System.Windows.Forms.CheckBox()
        Me.chkOrdinateReciprocal = New System.Windows.Forms.CheckBox()
        Me.cmbFocusComponent = New System.Windows.Forms.ComboBox()
        Me.txtOrdinateLimitMax = New System.Windows.Forms.TextBox()
        Me.chkOrdinateLog = New System.Windows.Forms.CheckBox()
        Me.txtOrdinateLimitMin = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkOrdinateLimitAuto = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.lblOrdinateComment = New System.Windows.Forms.Label()
        Me.cmbOrdinateProperty = New System.Windows.Forms.ComboBox()
        Me.cmbOrdinateValue = New System.Windows.Forms.ComboBox()
        Me.lstComponents = New System.Windows.Forms.ListBox()
        Me.butPlot = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lstSubstances = New System.Windows.Forms.ListBox()
        Me.lstPhases = New System.Windows.Forms.ListBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.chkNameLabels = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbPressureUnit = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbTempUnit = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtGraphTitle = New System.Windows.Forms.TextBox()
        Me.butTabulate = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(330, 223)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "X Axis"
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.chkAbscissaReciprocal)
        Me.GroupBox5.Controls.Add(Me.txtAbscissaLimitMax)
        Me.GroupBox5.Controls.Add(Me.chkAbscissaLog)
        Me.GroupBox5.Controls.Add(Me.txtAbscissaLimitMin)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Controls.Add(Me.chkAbscissaLimitAuto)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 116)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(318, 99)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Options"
        '
        'chkAbscissaReciprocal
        '
        Me.chkAbscissaReciprocal.AutoSize = True
        Me.chkAbscissaReciprocal.Location = New System.Drawing.Point(97, 47)
        Me.chkAbscissaReciprocal.Name = "chkAbscissaReciprocal"
        Me.chkAbscissaReciprocal.Size = New System.Drawing.Size(118, 17)
        Me.chkAbscissaReciprocal.TabIndex = 4
        Me.chkAbscissaReciprocal.Text = "Reciprocal scale"
        Me.chkAbscissaReciprocal.UseVisualStyleBackColor = True
        '
        'txtAbscissaLimitMax
        '
        Me.txtAbscissaLimitMax.Location = New System.Drawing.Point(241, 20)
        Me.txtAbscissaLimitMax.Name = "txtAbscissaLimitMax"
        Me.txtAbscissaLimitMax.Size = New System.Drawing.Size(60, 21)
        Me.txtAbscissaLimitMax.TabIndex = 2
        '
        'chkAbscissaLog
        '
        Me.chkAbscissaLog.Location = New System.Drawing.Point(12, 45)
        Me.chkAbscissaLog.Name = "chkAbscissaLog"
        Me.chkAbscissaLog.Size = New System.Drawing.Size(79, 18)
        Me.chkAbscissaLog.TabIndex = 3
        Me.chkAbscissaLog.Text = "Log scale"
        Me.chkAbscissaLog.UseVisualStyleBackColor = True
        '
        'txtAbscissaLimitMin
        '
        Me.txtAbscissaLimitMin.Location = New System.Drawing.Point(140, 20)
        Me.txtAbscissaLimitMin.Name = "txtAbscissaLimitMin"
        Me.txtAbscissaLimitMin.Size = New System.Drawing.Size(60, 21)
        Me.txtAbscissaLimitMin.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(210, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Max"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(113, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Min"
        '
        'chkAbscissaLimitAuto
        '
        Me.chkAbscissaLimitAuto.AutoSize = True
        Me.chkAbscissaLimitAuto.Location = New System.Drawing.Point(12, 22)
        Me.chkAbscissaLimitAuto.Name = "chkAbscissaLimitAuto"
        Me.chkAbscissaLimitAuto.Size = New System.Drawing.Size(86, 17)
        Me.chkAbscissaLimitAuto.TabIndex = 0
        Me.chkAbscissaLimitAuto.Text = "Auto limits"
        Me.chkAbscissaLimitAuto.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.cmbAbscissaProperty)
        Me.GroupBox3.Controls.Add(Me.cmbAbscissaValue)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(318, 94)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Property"
        '
        'cmbAbscissaProperty
        '
        Me.cmbAbscissaProperty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbAbscissaProperty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAbscissaProperty.FormattingEnabled = True
        Me.cmbAbscissaProperty.Location = New System.Drawing.Point(6, 20)
        Me.cmbAbscissaProperty.Name = "cmbAbscissaProperty"
        Me.cmbAbscissaProperty.Size = New System.Drawing.Size(306, 21)
        Me.cmbAbscissaProperty.TabIndex = 0
        '
        'cmbAbscissaValue
        '
        Me.cmbAbscissaValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbAbscissaValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAbscissaValue.Enabled = False
        Me.cmbAbscissaValue.FormattingEnabled = True
        Me.cmbAbscissaValue.Location = New System.Drawing.Point(6, 47)
        Me.cmbAbscissaValue.Name = "cmbAbscissaValue"
        Me.cmbAbscissaValue.Size = New System.Drawing.Size(306, 21)
        Me.cmbAbscissaValue.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.GroupBox7)
        Me.GroupBox2.Controls.Add(Me.GroupBox6)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(330, 223)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Y Axis"
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.chkFocusComponent)
        Me.GroupBox7.Controls.Add(Me.chkOrdinateReciprocal)
        Me.GroupBox7.Controls.Add(Me.cmbFocusComponent)
        Me.GroupBox7.Controls.Add(Me.txtOrdinateLimitMax)
        Me.GroupBox7.Controls.Add(Me.chkOrdinateLog)
        Me.GroupBox7.Controls.Add(Me.txtOrdinateLimitMin)
        Me.GroupBox7.Controls.Add(Me.Label3)
        Me.GroupBox7.Controls.Add(Me.Label4)
        Me.GroupBox7.Controls.Add(Me.chkOrdinateLimitAuto)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 116)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(318, 99)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Options"
        '
        'chkFocusComponent
        '
        Me.chkFocusComponent.AutoSize = True
        Me.chkFocusComponent.Location = New System.Drawing.Point(12, 69)
        Me.chkFocusComponent.Name = "chkFocusComponent"
        Me.chkFocusComponent.Size = New System.Drawing.Size(143, 17)
        Me.chkFocusComponent.TabIndex = 5
        Me.chkFocusComponent.Text = "Focus on component"
        Me.chkFocusComponent.UseVisualStyleBackColor = True
        '
        'chkOrdinateReciprocal
        '
        Me.chkOrdinateReciprocal.AutoSize = True
        Me.chkOrdinateReciprocal.Location = New System.Drawing.Point(108, 46)
        Me.chkOrdinateReciprocal.Name = "chkOrdinateReciprocal"
        Me.chkOrdinateReciprocal.Size = New System.Drawing.Size(118, 17)
        Me.chkOrdinateReciprocal.TabIndex = 4
        Me.chkOrdinateReciprocal.Text = "Reciprocal scale"
        Me.chkOrdinateReciprocal.UseVisualStyleBackColor = True
        '
        'cmbFocusComponent
        '
        Me.cmbFocusComponent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFocusComponent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFocusComponent.FormattingEnabled = True
        Me.cmbFocusComponent.Location = New System.Drawing.Point(161, 67)
        Me.cmbFocusComponent.Name = "cmbFocusComponent"
        Me.cmbFocusComponent.Size = New System.Drawing.Size(140, 21)
        Me.cmbFocusComponent.TabIndex = 1
        '
        'txtOrdinateLimitMax
        '
        Me.txtOrdinateLimitMax.Location = New System.Drawing.Point(241, 20)
        Me.txtOrdinateLimitMax.Name = "txtOrdinateLimitMax"
        Me.txtOrdinateLimitMax.Size = New System.Drawing.Size(60, 21)
        Me.txtOrdinateLimitMax.TabIndex = 2
        '
        'chkOrdinateLog
        '
        Me.chkOrdinateLog.Location = New System.Drawing.Point(12, 45)
        Me.chkOrdinateLog.Name = "chkOrdinateLog"
        Me.chkOrdinateLog.Size = New System.Drawing.Size(79, 18)
        Me.chkOrdinateLog.TabIndex = 3
        Me.chkOrdinateLog.Text = "Log scale"
        Me.chkOrdinateLog.UseVisualStyleBackColor = True
        '
        'txtOrdinateLimitMin
        '
        Me.txtOrdinateLimitMin.Location = New System.Drawing.Point(140, 20)
        Me.txtOrdinateLimitMin.Name = "txtOrdinateLimitMin"
        Me.txtOrdinateLimitMin.Size = New System.Drawing.Size(60, 21)
        Me.txtOrdinateLimitMin.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(210, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Max"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(113, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Min"
        '
        'chkOrdinateLimitAuto
        '
        Me.chkOrdinateLimitAuto.AutoSize = True
        Me.chkOrdinateLimitAuto.Location = New System.Drawing.Point(12, 22)
        Me.chkOrdinateLimitAuto.Name = "chkOrdinateLimitAuto"
        Me.chkOrdinateLimitAuto.Size = New System.Drawing.Size(86, 17)
        Me.chkOrdinateLimitAuto.TabIndex = 0
        Me.chkOrdinateLimitAuto.Text = "Auto limits"
        Me.chkOrdinateLimitAuto.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.lblOrdinateComment)
        Me.GroupBox6.Controls.Add(Me.cmbOrdinateProperty)
        Me.GroupBox6.Controls.Add(Me.cmbOrdinateValue)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(318, 94)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Property"
        '
        'lblOrdinateComment
        '
        Me.lblOrdinateComment.AutoSize = True
        Me.lblOrdinateComment.Location = New System.Drawing.Point(6, 71)
        Me.lblOrdinateComment.Name = "lblOrdinateComment"
        Me.lblOrdinateComment.Size = New System.Drawing.Size(44, 13)
        Me.lblOrdinateComment.TabIndex = 6
        Me.lblOrdinateComment.Text = "Label8"
        '
        'cmbOrdinateProperty
        '
        Me.cmbOrdinateProperty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbOrdinateProperty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrdinateProperty.FormattingEnabled = True
        Me.cmbOrdinateProperty.Location = New System.Drawing.Point(6, 20)
        Me.cmbOrdinateProperty.MaxDropDownItems = 16
        Me.cmbOrdinateProperty.Name = "cmbOrdinateProperty"
        Me.cmbOrdinateProperty.Size = New System.Drawing.Size(306, 21)
        Me.cmbOrdinateProperty.TabIndex = 0
        '
        'cmbOrdinateValue
        '
        Me.cmbOrdinateValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbOrdinateValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrdinateValue.FormattingEnabled = True
        Me.cmbOrdinateValue.Location = New System.Drawing.Point(6, 47)
        Me.cmbOrdinateValue.Name = "cmbOrdinateValue"
        Me.cmbOrdinateValue.Size = New System.Drawing.Size(306, 21)
        Me.cmbOrdinateValue.TabIndex = 1
        '
        'lstComponents
        '
        Me.lstComponents.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstComponents.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstComponents.IntegralHeight = False
        Me.lstComponents.ItemHeight = 14
        Me.lstComponents.Location = New System.Drawing.Point(3, 15)
        Me.lstComponents.Name = "lstComponents"
        Me.lstComponents.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstComponents.Size = New System.Drawing.Size(191, 153)
        Me.lstComponents.TabIndex = 0
        '
        'butPlot
        '
        Me.butPlot.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butPlot.Location = New System.Drawing.Point(607, 530)
        Me.butPlot.Name = "butPlot"
        Me.butPlot.Size = New System.Drawing.Size(75, 24)
        Me.butPlot.TabIndex = 3
        Me.butPlot.Text = "Plot"
        Me.butPlot.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Size = New System.Drawing.Size(694, 238)
        Me.SplitContainer1.SplitterDistance = 345
        Me.SplitContainer1.TabIndex = 0
        '
        'GroupBox9
        '
        Me.GroupBox9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox9.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox9.Location = New System.Drawing.Point(12, 327)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(670, 197)
        Me.GroupBox9.TabIndex = 2
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Graphics Key"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lstComponents, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lstSubstances, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lstPhases, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 20)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 12.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(658, 171)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'lstSubstances
        '
        Me.lstSubstances.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSubstances.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSubstances.FormattingEnabled = True
        Me.lstSubstances.IntegralHeight = False
        Me.lstSubstances.ItemHeight = 14
        Me.lstSubstances.Location = New System.Drawing.Point(200, 15)
        Me.lstSubstances.Name = "lstSubstances"
        Me.lstSubstances.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstSubstances.Size = New System.Drawing.Size(224, 153)
        Me.lstSubstances.TabIndex = 1
        '
        'lstPhases
        '
        Me.lstPhases.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPhases.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPhases.FormattingEnabled = True
        Me.lstPhases.IntegralHeight = False
        Me.lstPhases.ItemHeight = 14
        Me.lstPhases.Location = New System.Drawing.Point(430, 15)
        Me.lstPhases.Name = "lstPhases"
        Me.lstPhases.Size = New System.Drawing.Size(225, 153)
        Me.lstPhases.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 12)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Components"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(200, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 12)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Substances"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(430, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 12)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Phases"
        '
        'GroupBox10
        '
        Me.GroupBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox10.Controls.Add(Me.chkNameLabels)
        Me.GroupBox10.Controls.Add(Me.Label10)
        Me.GroupBox10.Controls.Add(Me.cmbPressureUnit)
        Me.GroupBox10.Controls.Add(Me.Label9)
        Me.GroupBox10.Controls.Add(Me.cmbTempUnit)
        Me.GroupBox10.Controls.Add(Me.Label8)
        Me.GroupBox10.Controls.Add(Me.txtGraphTitle)
        Me.GroupBox10.Location = New System.Drawing.Point(12, 244)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(670, 77)
        Me.GroupBox10.TabIndex = 1
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Options"
        '
        'chkNameLabels
        '
        Me.chkNameLabels.AutoSize = True
        Me.chkNameLabels.Location = New System.Drawing.Point(454, 49)
        Me.chkNameLabels.Name = "chkNameLabels"
        Me.chkNameLabels.Size = New System.Drawing.Size(120, 17)
        Me.chkNameLabels.TabIndex = 7
        Me.chkNameLabels.Text = "Use name labels"
        Me.chkNameLabels.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(230, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Pressure units"
        '
        'cmbPressureUnit
        '
        Me.cmbPressureUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPressureUnit.Items.AddRange(New Object() {"Pa", "atm"})
        Me.cmbPressureUnit.Location = New System.Drawing.Point(324, 47)
        Me.cmbPressureUnit.Name = "cmbPressureUnit"
        Me.cmbPressureUnit.Size = New System.Drawing.Size(56, 21)
        Me.cmbPressureUnit.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(111, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Temperature units"
        '
        'cmbTempUnit
        '
        Me.cmbTempUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTempUnit.Items.AddRange(New Object() {"K", "°C", "°F", "R"})
        Me.cmbTempUnit.Location = New System.Drawing.Point(127, 47)
        Me.cmbTempUnit.Name = "cmbTempUnit"
        Me.cmbTempUnit.Size = New System.Drawing.Size(48, 21)
        Me.cmbTempUnit.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Graph title"
        '
        'txtGraphTitle
        '
        Me.txtGraphTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGraphTitle.Location = New System.Drawing.Point(82, 20)
        Me.txtGraphTitle.Name = "txtGraphTitle"
        Me.txtGraphTitle.Size = New System.Drawing.Size(582, 21)
        Me.txtGraphTitle.TabIndex = 0
        '
        'butTabulate
        '
        Me.butTabulate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butTabulate.Location = New System.Drawing.Point(469, 530)
        Me.butTabulate.Name = "butTabulate"
        Me.butTabulate.Size = New System.Drawing.Size(132, 24)
        Me.butTabulate.TabIndex = 4
        Me.butTabulate.Text = "Tabulate to file"
        Me.butTabulate.UseVisualStyleBackColor = True
        '
        'GPHForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(694, 566)
        Me.Controls.Add(Me.butTabulate)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.butPlot)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(702, 593)
        Me.Name = "GPHForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Form1"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents butPlot As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lstComponents As System.Windows.Forms.ListBox
    Friend WithEvents cmbAbscissaValue As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAbscissaProperty As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAbscissaLog As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAbscissaReciprocal As System.Windows.Forms.CheckBox
    Friend WithEvents txtAbscissaLimitMax As System.Windows.Forms.TextBox
    Friend WithEvents txtAbscissaLimitMin As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkAbscissaLimitAuto As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents txtOrdinateLimitMax As System.Windows.Forms.TextBox
    Friend WithEvents txtOrdinateLimitMin As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkOrdinateLimitAuto As System.Windows.Forms.CheckBox
    Friend WithEvents chkOrdinateReciprocal As System.Windows.Forms.CheckBox
    Friend WithEvents chkOrdinateLog As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbOrdinateProperty As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOrdinateValue As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lstSubstances As System.Windows.Forms.ListBox
    Friend WithEvents lstPhases As System.Windows.Forms.ListBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblOrdinateComment As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtGraphTitle As System.Windows.Forms.TextBox
    Friend WithEvents cmbTempUnit As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbPressureUnit As System.Windows.Forms.ComboBox
    Friend WithEvents butTabulate As System.Windows.Forms.Button
    Friend WithEvents chkNameLabels As System.Windows.Forms.CheckBox
    Friend WithEvents chkFocusComponent As System.Windows.Forms.CheckBox
    Friend WithEvents cmbFocusComponent As System.Windows.Forms.ComboBox
End Class
