<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiMedia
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MultiMedia))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.lstMedia = New System.Windows.Forms.ListBox
        Me.lstMediaContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopySelectedMediaToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteSelectedMediaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteAllMediaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WMP = New AxWMPLib.AxWindowsMediaPlayer
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.lstMediaContextMenuStrip.SuspendLayout()
        CType(Me.WMP, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstMedia)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.WMP)
        Me.SplitContainer1.Size = New System.Drawing.Size(567, 348)
        Me.SplitContainer1.SplitterDistance = 171
        Me.SplitContainer1.TabIndex = 0
        '
        'lstMedia
        '
        Me.lstMedia.ContextMenuStrip = Me.lstMediaContextMenuStrip
        Me.lstMedia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMedia.FormattingEnabled = True
        Me.lstMedia.Location = New System.Drawing.Point(0, 0)
        Me.lstMedia.Name = "lstMedia"
        Me.lstMedia.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstMedia.Size = New System.Drawing.Size(171, 342)
        Me.lstMedia.TabIndex = 0
        '
        'lstMediaContextMenuStrip
        '
        Me.lstMediaContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopySelectedMediaToToolStripMenuItem, Me.DeleteSelectedMediaToolStripMenuItem, Me.DeleteAllMediaToolStripMenuItem})
        Me.lstMediaContextMenuStrip.Name = "lstMediaContextMenuStrip"
        Me.lstMediaContextMenuStrip.Size = New System.Drawing.Size(213, 70)
        '
        'CopySelectedMediaToToolStripMenuItem
        '
        Me.CopySelectedMediaToToolStripMenuItem.Name = "CopySelectedMediaToToolStripMenuItem"
        Me.CopySelectedMediaToToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.CopySelectedMediaToToolStripMenuItem.Text = "Copy Selected Media To..."
        '
        'DeleteSelectedMediaToolStripMenuItem
        '
        Me.DeleteSelectedMediaToolStripMenuItem.Name = "DeleteSelectedMediaToolStripMenuItem"
        Me.DeleteSelectedMediaToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.DeleteSelectedMediaToolStripMenuItem.Text = "Delete Selected Media"
        '
        'DeleteAllMediaToolStripMenuItem
        '
        Me.DeleteAllMediaToolStripMenuItem.Name = "DeleteAllMediaToolStripMenuItem"
        Me.DeleteAllMediaToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.DeleteAllMediaToolStripMenuItem.Text = "Delete All Media"
        '
        'WMP
        '
        Me.WMP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WMP.Enabled = True
        Me.WMP.Location = New System.Drawing.Point(0, 0)
        Me.WMP.Name = "WMP"
        Me.WMP.OcxState = CType(resources.GetObject("WMP.OcxState"), System.Windows.Forms.AxHost.State)
        Me.WMP.Size = New System.Drawing.Size(392, 348)
        Me.WMP.TabIndex = 0
        '
        'MultiMedia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(567, 348)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MultiMedia"
        Me.Text = "MultiMedia"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.lstMediaContextMenuStrip.ResumeLayout(False)
        CType(Me.WMP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lstMedia As System.Windows.Forms.ListBox
    Friend WithEvents WMP As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents lstMediaContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopySelectedMediaToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteSelectedMediaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteAllMediaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
