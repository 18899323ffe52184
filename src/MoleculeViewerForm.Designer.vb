<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MoleculeViewerForm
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
        Me.butClose = New System.Windows.Forms.Button()
        Me.webMoleculeViewer = New System.Windows.Forms.WebBrowser()
        Me.WebBrowserContainer = New System.Windows.Forms.Panel()
        Me.WebBrowserContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'butClose
        '
        Me.butClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butClose.Location = New System.Drawing.Point(631, 481)
        Me.butClose.Margin = New System.Windows.Forms.Padding(0)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(78, 23)
        Me.butClose.TabIndex = 1
        Me.butClose.Text = "Close"
        '
        'webMoleculeViewer
        '
        Me.webMoleculeViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webMoleculeViewer.IsWebBrowserContextMenuEnabled = False
        Me.webMoleculeViewer.Location = New System.Drawing.Point(0, 0)
        Me.webMoleculeViewer.Margin = New System.Windows.Forms.Padding(0, 0, 0, 9)
        Me.webMoleculeViewer.MinimumSize = New System.Drawing.Size(23, 20)
        Me.webMoleculeViewer.Name = "webMoleculeViewer"
        Me.webMoleculeViewer.ScrollBarsEnabled = False
        Me.webMoleculeViewer.Size = New System.Drawing.Size(714, 468)
        Me.webMoleculeViewer.TabIndex = 1
        '
        'WebBrowserContainer
        '
        Me.WebBrowserContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowserContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.WebBrowserContainer.Controls.Add(Me.webMoleculeViewer)
        Me.WebBrowserContainer.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowserContainer.Margin = New System.Windows.Forms.Padding(0, 0, 0, 9)
        Me.WebBrowserContainer.Name = "WebBrowserContainer"
        Me.WebBrowserContainer.Size = New System.Drawing.Size(718, 472)
        Me.WebBrowserContainer.TabIndex = 2
        '
        'MoleculeViewerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butClose
        Me.ClientSize = New System.Drawing.Size(718, 513)
        Me.Controls.Add(Me.butClose)
        Me.Controls.Add(Me.WebBrowserContainer)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimizeBox = False
        Me.Name = "MoleculeViewerForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "View Molecule"
        Me.WebBrowserContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents butClose As System.Windows.Forms.Button
    Friend WithEvents webMoleculeViewer As System.Windows.Forms.WebBrowser
    Friend WithEvents WebBrowserContainer As System.Windows.Forms.Panel
End Class
