<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SteppedCalcProgressForm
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
        Me.butCancel = New System.Windows.Forms.Button()
        Me.SteppedCalcProgress = New System.Windows.Forms.ProgressBar()
        Me.lblProgressText = New System.Windows.Forms.Label()
        Me.lstMessages = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(390, 144)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(124, 24)
        Me.butCancel.TabIndex = 1
        Me.butCancel.Text = "Stop Calculation"
        '
        'SteppedCalcProgress
        '
        Me.SteppedCalcProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SteppedCalcProgress.Location = New System.Drawing.Point(14, 25)
        Me.SteppedCalcProgress.Name = "SteppedCalcProgress"
        Me.SteppedCalcProgress.Size = New System.Drawing.Size(500, 20)
        Me.SteppedCalcProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.SteppedCalcProgress.TabIndex = 2
        Me.SteppedCalcProgress.Value = 50
        '
        'lblProgressText
        '
        Me.lblProgressText.AutoSize = True
        Me.lblProgressText.Location = New System.Drawing.Point(14, 9)
        Me.lblProgressText.Name = "lblProgressText"
        Me.lblProgressText.Size = New System.Drawing.Size(44, 13)
        Me.lblProgressText.TabIndex = 3
        Me.lblProgressText.Text = "Label1"
        '
        'lstMessages
        '
        Me.lstMessages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstMessages.FormattingEnabled = True
        Me.lstMessages.Location = New System.Drawing.Point(14, 51)
        Me.lstMessages.Name = "lstMessages"
        Me.lstMessages.Size = New System.Drawing.Size(500, 82)
        Me.lstMessages.TabIndex = 6
        '
        'SteppedCalcProgressForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(526, 180)
        Me.ControlBox = False
        Me.Controls.Add(Me.lstMessages)
        Me.Controls.Add(Me.lblProgressText)
        Me.Controls.Add(Me.SteppedCalcProgress)
        Me.Controls.Add(Me.butCancel)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SteppedCalcProgressForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SteppedCalcDialog"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents SteppedCalcProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProgressText As System.Windows.Forms.Label
    Friend WithEvents lstMessages As System.Windows.Forms.ListBox
End Class
