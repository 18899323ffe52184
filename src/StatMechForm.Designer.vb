<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StatMechForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtStatMech = New System.Windows.Forms.TextBox()
        Me.butViewMolecule = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtStatMech
        '
        Me.txtStatMech.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStatMech.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.txtStatMech.Location = New System.Drawing.Point(0, 0)
        Me.txtStatMech.Multiline = True
        Me.txtStatMech.Name = "txtStatMech"
        Me.txtStatMech.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtStatMech.Size = New System.Drawing.Size(600, 370)
        Me.txtStatMech.TabIndex = 0
        Me.txtStatMech.WordWrap = False
        '
        'butViewMolecule
        '
        Me.butViewMolecule.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butViewMolecule.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.butViewMolecule.Location = New System.Drawing.Point(472, 376)
        Me.butViewMolecule.Name = "butViewMolecule"
        Me.butViewMolecule.Size = New System.Drawing.Size(120, 26)
        Me.butViewMolecule.TabIndex = 1
        Me.butViewMolecule.Text = "View Molecule"
        Me.butViewMolecule.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatMechForm
        '
        Me.ClientSize = New System.Drawing.Size(600, 410)
        Me.Controls.Add(Me.txtStatMech)
        Me.Controls.Add(Me.butViewMolecule)
        Me.Name = "StatMechForm"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtStatMech As System.Windows.Forms.TextBox
    Friend WithEvents butViewMolecule As System.Windows.Forms.Button
End Class
