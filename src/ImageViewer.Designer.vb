<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageViewer))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.lstImages = New System.Windows.Forms.ListBox
        Me.lstImagesContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopySelectedImagesToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteSelectedImagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteAllImagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.lstImagesContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstImages)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.FlowLayoutPanel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(604, 418)
        Me.SplitContainer1.SplitterDistance = 201
        Me.SplitContainer1.TabIndex = 4
        '
        'lstImages
        '
        Me.lstImages.ContextMenuStrip = Me.lstImagesContextMenuStrip1
        Me.lstImages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstImages.FormattingEnabled = True
        Me.lstImages.Location = New System.Drawing.Point(0, 0)
        Me.lstImages.Name = "lstImages"
        Me.lstImages.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstImages.Size = New System.Drawing.Size(201, 407)
        Me.lstImages.TabIndex = 0
        '
        'lstImagesContextMenuStrip1
        '
        Me.lstImagesContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopySelectedImagesToToolStripMenuItem, Me.DeleteSelectedImagesToolStripMenuItem, Me.DeleteAllImagesToolStripMenuItem})
        Me.lstImagesContextMenuStrip1.Name = "lstImagesContextMenuStrip1"
        Me.lstImagesContextMenuStrip1.Size = New System.Drawing.Size(220, 70)
        '
        'CopySelectedImagesToToolStripMenuItem
        '
        Me.CopySelectedImagesToToolStripMenuItem.Name = "CopySelectedImagesToToolStripMenuItem"
        Me.CopySelectedImagesToToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.CopySelectedImagesToToolStripMenuItem.Text = "Copy Selected Images To..."
        '
        'DeleteSelectedImagesToolStripMenuItem
        '
        Me.DeleteSelectedImagesToolStripMenuItem.Name = "DeleteSelectedImagesToolStripMenuItem"
        Me.DeleteSelectedImagesToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.DeleteSelectedImagesToolStripMenuItem.Text = "Delete Selected Images"
        '
        'DeleteAllImagesToolStripMenuItem
        '
        Me.DeleteAllImagesToolStripMenuItem.Name = "DeleteAllImagesToolStripMenuItem"
        Me.DeleteAllImagesToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.DeleteAllImagesToolStripMenuItem.Text = "Delete All Images"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(399, 418)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'ImageViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(604, 418)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ImageViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ImageViewer"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.lstImagesContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lstImages As System.Windows.Forms.ListBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lstImagesContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopySelectedImagesToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteSelectedImagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteAllImagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
