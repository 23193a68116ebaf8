<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSetup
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
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.lstFMDirs = New System.Windows.Forms.ListBox()
        Me.btnAddDir = New System.Windows.Forms.Button()
        Me.btnRemoveDir = New System.Windows.Forms.Button()
        Me.grpSettings = New System.Windows.Forms.GroupBox()
        Me.btnMultiAdd = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnRemoveGameExe = New System.Windows.Forms.Button()
        Me.lstGameExes = New System.Windows.Forms.ListBox()
        Me.btnLocateGameExe = New System.Windows.Forms.Button()
        Me.chkSS2 = New System.Windows.Forms.CheckBox()
        Me.chkT3 = New System.Windows.Forms.CheckBox()
        Me.chkT2 = New System.Windows.Forms.CheckBox()
        Me.chkT1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnSetGameDir = New System.Windows.Forms.Button()
        Me.lblTargetGameDir = New System.Windows.Forms.Label()
        Me.btnClearAllSettings = New System.Windows.Forms.Button()
        Me.btnCompactAndRepair = New System.Windows.Forms.Button()
        Me.chkT3Affinity = New System.Windows.Forms.CheckBox()
        Me.grpSettings.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.OK_Button.Location = New System.Drawing.Point(356, 366)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'lstFMDirs
        '
        Me.lstFMDirs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFMDirs.FormattingEnabled = True
        Me.lstFMDirs.Location = New System.Drawing.Point(6, 19)
        Me.lstFMDirs.Name = "lstFMDirs"
        Me.lstFMDirs.Size = New System.Drawing.Size(399, 69)
        Me.lstFMDirs.TabIndex = 1
        '
        'btnAddDir
        '
        Me.btnAddDir.Location = New System.Drawing.Point(6, 94)
        Me.btnAddDir.Name = "btnAddDir"
        Me.btnAddDir.Size = New System.Drawing.Size(98, 23)
        Me.btnAddDir.TabIndex = 2
        Me.btnAddDir.Text = "Add Directory"
        Me.btnAddDir.UseVisualStyleBackColor = True
        '
        'btnRemoveDir
        '
        Me.btnRemoveDir.Location = New System.Drawing.Point(291, 94)
        Me.btnRemoveDir.Name = "btnRemoveDir"
        Me.btnRemoveDir.Size = New System.Drawing.Size(114, 23)
        Me.btnRemoveDir.TabIndex = 3
        Me.btnRemoveDir.Text = "Remove Directory"
        Me.btnRemoveDir.UseVisualStyleBackColor = True
        '
        'grpSettings
        '
        Me.grpSettings.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.grpSettings.Controls.Add(Me.btnMultiAdd)
        Me.grpSettings.Controls.Add(Me.lstFMDirs)
        Me.grpSettings.Controls.Add(Me.btnAddDir)
        Me.grpSettings.Controls.Add(Me.btnRemoveDir)
        Me.grpSettings.Location = New System.Drawing.Point(12, 235)
        Me.grpSettings.Name = "grpSettings"
        Me.grpSettings.Size = New System.Drawing.Size(411, 125)
        Me.grpSettings.TabIndex = 5
        Me.grpSettings.TabStop = False
        Me.grpSettings.Text = "Fan Mission Directory Setup"
        '
        'btnMultiAdd
        '
        Me.btnMultiAdd.Location = New System.Drawing.Point(136, 94)
        Me.btnMultiAdd.Name = "btnMultiAdd"
        Me.btnMultiAdd.Size = New System.Drawing.Size(130, 23)
        Me.btnMultiAdd.TabIndex = 4
        Me.btnMultiAdd.Text = "Add Multiple Directories"
        Me.btnMultiAdd.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnRemoveGameExe)
        Me.GroupBox1.Controls.Add(Me.lstGameExes)
        Me.GroupBox1.Controls.Add(Me.btnLocateGameExe)
        Me.GroupBox1.Controls.Add(Me.chkSS2)
        Me.GroupBox1.Controls.Add(Me.chkT3)
        Me.GroupBox1.Controls.Add(Me.chkT2)
        Me.GroupBox1.Controls.Add(Me.chkT1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(411, 148)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Source Game Directory Setup"
        '
        'btnRemoveGameExe
        '
        Me.btnRemoveGameExe.Location = New System.Drawing.Point(245, 117)
        Me.btnRemoveGameExe.Name = "btnRemoveGameExe"
        Me.btnRemoveGameExe.Size = New System.Drawing.Size(160, 23)
        Me.btnRemoveGameExe.TabIndex = 6
        Me.btnRemoveGameExe.Text = "Remove Game Executable"
        Me.btnRemoveGameExe.UseVisualStyleBackColor = True
        '
        'lstGameExes
        '
        Me.lstGameExes.FormattingEnabled = True
        Me.lstGameExes.Location = New System.Drawing.Point(6, 42)
        Me.lstGameExes.Name = "lstGameExes"
        Me.lstGameExes.Size = New System.Drawing.Size(399, 69)
        Me.lstGameExes.TabIndex = 5
        '
        'btnLocateGameExe
        '
        Me.btnLocateGameExe.Location = New System.Drawing.Point(6, 117)
        Me.btnLocateGameExe.Name = "btnLocateGameExe"
        Me.btnLocateGameExe.Size = New System.Drawing.Size(160, 23)
        Me.btnLocateGameExe.TabIndex = 4
        Me.btnLocateGameExe.Text = "Locate Game Executable"
        Me.btnLocateGameExe.UseVisualStyleBackColor = True
        '
        'chkSS2
        '
        Me.chkSS2.AutoCheck = False
        Me.chkSS2.AutoSize = True
        Me.chkSS2.Location = New System.Drawing.Point(201, 19)
        Me.chkSS2.Name = "chkSS2"
        Me.chkSS2.Size = New System.Drawing.Size(103, 17)
        Me.chkSS2.TabIndex = 3
        Me.chkSS2.Text = "System Shock 2"
        Me.chkSS2.UseVisualStyleBackColor = True
        '
        'chkT3
        '
        Me.chkT3.AutoCheck = False
        Me.chkT3.AutoSize = True
        Me.chkT3.Location = New System.Drawing.Point(136, 19)
        Me.chkT3.Name = "chkT3"
        Me.chkT3.Size = New System.Drawing.Size(59, 17)
        Me.chkT3.TabIndex = 2
        Me.chkT3.Text = "Thief 3"
        Me.chkT3.UseVisualStyleBackColor = True
        '
        'chkT2
        '
        Me.chkT2.AutoCheck = False
        Me.chkT2.AutoSize = True
        Me.chkT2.Location = New System.Drawing.Point(71, 19)
        Me.chkT2.Name = "chkT2"
        Me.chkT2.Size = New System.Drawing.Size(59, 17)
        Me.chkT2.TabIndex = 1
        Me.chkT2.Text = "Thief 2"
        Me.chkT2.UseVisualStyleBackColor = True
        '
        'chkT1
        '
        Me.chkT1.AutoCheck = False
        Me.chkT1.AutoSize = True
        Me.chkT1.Location = New System.Drawing.Point(6, 19)
        Me.chkT1.Name = "chkT1"
        Me.chkT1.Size = New System.Drawing.Size(59, 17)
        Me.chkT1.TabIndex = 0
        Me.chkT1.Text = "Thief 1"
        Me.chkT1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnSetGameDir)
        Me.GroupBox2.Controls.Add(Me.lblTargetGameDir)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 166)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(405, 63)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Target Game Directory"
        '
        'btnSetGameDir
        '
        Me.btnSetGameDir.Location = New System.Drawing.Point(324, 16)
        Me.btnSetGameDir.Name = "btnSetGameDir"
        Me.btnSetGameDir.Size = New System.Drawing.Size(75, 34)
        Me.btnSetGameDir.TabIndex = 1
        Me.btnSetGameDir.Text = "Set Game Directory"
        Me.btnSetGameDir.UseVisualStyleBackColor = True
        '
        'lblTargetGameDir
        '
        Me.lblTargetGameDir.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTargetGameDir.Location = New System.Drawing.Point(6, 16)
        Me.lblTargetGameDir.Name = "lblTargetGameDir"
        Me.lblTargetGameDir.Size = New System.Drawing.Size(312, 34)
        Me.lblTargetGameDir.TabIndex = 0
        Me.lblTargetGameDir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClearAllSettings
        '
        Me.btnClearAllSettings.Location = New System.Drawing.Point(12, 366)
        Me.btnClearAllSettings.Name = "btnClearAllSettings"
        Me.btnClearAllSettings.Size = New System.Drawing.Size(104, 23)
        Me.btnClearAllSettings.TabIndex = 8
        Me.btnClearAllSettings.Text = "Clear All Settings"
        Me.btnClearAllSettings.UseVisualStyleBackColor = True
        '
        'btnCompactAndRepair
        '
        Me.btnCompactAndRepair.Location = New System.Drawing.Point(12, 395)
        Me.btnCompactAndRepair.Name = "btnCompactAndRepair"
        Me.btnCompactAndRepair.Size = New System.Drawing.Size(160, 23)
        Me.btnCompactAndRepair.TabIndex = 11
        Me.btnCompactAndRepair.Text = "Compact and Repair Database"
        Me.btnCompactAndRepair.UseVisualStyleBackColor = True
        '
        'chkT3Affinity
        '
        Me.chkT3Affinity.AutoSize = True
        Me.chkT3Affinity.Location = New System.Drawing.Point(148, 370)
        Me.chkT3Affinity.Name = "chkT3Affinity"
        Me.chkT3Affinity.Size = New System.Drawing.Size(160, 17)
        Me.chkT3Affinity.TabIndex = 9
        Me.chkT3Affinity.Text = "Use Processor Affinity for T3"
        Me.chkT3Affinity.UseVisualStyleBackColor = True
        '
        'dlgSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 430)
        Me.Controls.Add(Me.btnCompactAndRepair)
        Me.Controls.Add(Me.chkT3Affinity)
        Me.Controls.Add(Me.btnClearAllSettings)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpSettings)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Thief Fan Mission Manager Setup"
        Me.grpSettings.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents lstFMDirs As System.Windows.Forms.ListBox
    Friend WithEvents btnAddDir As System.Windows.Forms.Button
    Friend WithEvents btnRemoveDir As System.Windows.Forms.Button
    Friend WithEvents grpSettings As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstGameExes As System.Windows.Forms.ListBox
    Friend WithEvents btnLocateGameExe As System.Windows.Forms.Button
    Friend WithEvents chkSS2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkT3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkT2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkT1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSetGameDir As System.Windows.Forms.Button
    Friend WithEvents lblTargetGameDir As System.Windows.Forms.Label
    Friend WithEvents btnClearAllSettings As System.Windows.Forms.Button
    Friend WithEvents btnCompactAndRepair As System.Windows.Forms.Button
    Friend WithEvents btnMultiAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemoveGameExe As System.Windows.Forms.Button
    Friend WithEvents chkT3Affinity As System.Windows.Forms.CheckBox


End Class
