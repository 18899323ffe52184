<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetCompRefStatesDialog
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.lstPhases = New System.Windows.Forms.ListBox()
        Me.radDefault = New System.Windows.Forms.RadioButton()
        Me.radUnaryInPhase = New System.Windows.Forms.RadioButton()
        Me.radFullEquilibrium = New System.Windows.Forms.RadioButton()
        Me.radEquilibriumInPhase = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lvwComponents = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(433, 381)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(78, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(88, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(78, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'lstPhases
        '
        Me.lstPhases.FormattingEnabled = True
        Me.lstPhases.IntegralHeight = False
        Me.lstPhases.Location = New System.Drawing.Point(301, 176)
        Me.lstPhases.Name = "lstPhases"
        Me.lstPhases.Size = New System.Drawing.Size(304, 190)
        Me.lstPhases.TabIndex = 10
        '
        'radDefault
        '
        Me.radDefault.AutoSize = True
        Me.radDefault.Location = New System.Drawing.Point(16, 20)
        Me.radDefault.Name = "radDefault"
        Me.radDefault.Size = New System.Drawing.Size(66, 17)
        Me.radDefault.TabIndex = 11
        Me.radDefault.TabStop = True
        Me.radDefault.Text = "Default"
        Me.radDefault.UseVisualStyleBackColor = True
        '
        'radUnaryInPhase
        '
        Me.radUnaryInPhase.AutoSize = True
        Me.radUnaryInPhase.Location = New System.Drawing.Point(16, 66)
        Me.radUnaryInPhase.Name = "radUnaryInPhase"
        Me.radUnaryInPhase.Size = New System.Drawing.Size(185, 17)
        Me.radUnaryInPhase.TabIndex = 12
        Me.radUnaryInPhase.TabStop = True
        Me.radUnaryInPhase.Text = "Unary within selected phase"
        Me.radUnaryInPhase.UseVisualStyleBackColor = True
        '
        'radFullEquilibrium
        '
        Me.radFullEquilibrium.AutoSize = True
        Me.radFullEquilibrium.Location = New System.Drawing.Point(16, 43)
        Me.radFullEquilibrium.Name = "radFullEquilibrium"
        Me.radFullEquilibrium.Size = New System.Drawing.Size(220, 17)
        Me.radFullEquilibrium.TabIndex = 13
        Me.radFullEquilibrium.TabStop = True
        Me.radFullEquilibrium.Text = "Full system equilibrium calculation"
        Me.radFullEquilibrium.UseVisualStyleBackColor = True
        '
        'radEquilibriumInPhase
        '
        Me.radEquilibriumInPhase.AutoSize = True
        Me.radEquilibriumInPhase.Location = New System.Drawing.Point(16, 89)
        Me.radEquilibriumInPhase.Name = "radEquilibriumInPhase"
        Me.radEquilibriumInPhase.Size = New System.Drawing.Size(268, 17)
        Me.radEquilibriumInPhase.TabIndex = 14
        Me.radEquilibriumInPhase.TabStop = True
        Me.radEquilibriumInPhase.Text = "Equilibrium calculation with selected phase"
        Me.radEquilibriumInPhase.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radDefault)
        Me.GroupBox1.Controls.Add(Me.radEquilibriumInPhase)
        Me.GroupBox1.Controls.Add(Me.radUnaryInPhase)
        Me.GroupBox1.Controls.Add(Me.radFullEquilibrium)
        Me.GroupBox1.Location = New System.Drawing.Point(301, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(304, 122)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Reference state for ....."
        '
        'lvwComponents
        '
        Me.lvwComponents.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvwComponents.HideSelection = False
        Me.lvwComponents.Location = New System.Drawing.Point(12, 25)
        Me.lvwComponents.Name = "lvwComponents"
        Me.lvwComponents.Size = New System.Drawing.Size(265, 341)
        Me.lvwComponents.TabIndex = 19
        Me.lvwComponents.UseCompatibleStateImageBehavior = False
        Me.lvwComponents.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Component"
        Me.ColumnHeader1.Width = 79
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Reference state"
        Me.ColumnHeader2.Width = 103
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Components"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(298, 160)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Select phase"
        '
        'SetCompRefStatesDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(617, 422)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lstPhases)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lvwComponents)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetCompRefStatesDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Component Reference States"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lstPhases As System.Windows.Forms.ListBox
    Friend WithEvents radDefault As System.Windows.Forms.RadioButton
    Friend WithEvents radUnaryInPhase As System.Windows.Forms.RadioButton
    Friend WithEvents radFullEquilibrium As System.Windows.Forms.RadioButton
    Friend WithEvents radEquilibriumInPhase As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lvwComponents As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
