<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GraphicsForm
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

    Friend WithEvents mnuContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuContextZoom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContextReload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContextCopyBitmap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GraphicsArea As System.Windows.Forms.PictureBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GraphicsArea = New System.Windows.Forms.PictureBox()
        Me.mnuContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuContextZoom = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContextReload = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContextCopyBitmap = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.GraphicsArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuContext.SuspendLayout()
        Me.SuspendLayout()
        '
        'GraphicsArea
        '
        Me.GraphicsArea.BackColor = System.Drawing.Color.White
        Me.GraphicsArea.ContextMenuStrip = Me.mnuContext
        Me.GraphicsArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GraphicsArea.Location = New System.Drawing.Point(0, 0)
        Me.GraphicsArea.Margin = New System.Windows.Forms.Padding(0)
        Me.GraphicsArea.Name = "GraphicsArea"
        Me.GraphicsArea.Size = New System.Drawing.Size(648, 516)
        Me.GraphicsArea.TabIndex = 4
        Me.GraphicsArea.TabStop = False
        '
        'mnuContext
        '
        Me.mnuContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContextZoom, Me.mnuContextReload, Me.mnuContextCopyBitmap})
        Me.mnuContext.Name = "ContextMenuStrip1"
        Me.mnuContext.ShowImageMargin = False
        Me.mnuContext.Size = New System.Drawing.Size(195, 70)
        Me.mnuContext.Text = "mnuContext"
        '
        'mnuContextZoom
        '
        Me.mnuContextZoom.Name = "mnuContextZoom"
        Me.mnuContextZoom.Size = New System.Drawing.Size(194, 22)
        Me.mnuContextZoom.Text = "Open Magnifier Window"
        '
        'mnuContextReload
        '
        Me.mnuContextReload.Name = "mnuContextReload"
        Me.mnuContextReload.Size = New System.Drawing.Size(194, 22)
        Me.mnuContextReload.Text = "Reload File"
        Me.mnuContextReload.Visible = False
        '
        'mnuContextCopyBitmap
        '
        Me.mnuContextCopyBitmap.Name = "mnuContextCopyBitmap"
        Me.mnuContextCopyBitmap.Size = New System.Drawing.Size(194, 22)
        Me.mnuContextCopyBitmap.Text = "Copy As Bitmap"
        '
        'GraphicsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(648, 516)
        Me.Controls.Add(Me.GraphicsArea)
        Me.Name = "GraphicsForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Form1"
        CType(Me.GraphicsArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuContext.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
