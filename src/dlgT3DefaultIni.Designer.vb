<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgT3DefaultIni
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
        Me.components = New System.ComponentModel.Container
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtJumpHeight = New System.Windows.Forms.TextBox
        Me.chkShowIntroMovies = New System.Windows.Forms.CheckBox
        Me.chkLowGore = New System.Windows.Forms.CheckBox
        Me.chkVeryLowGore = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtDifficulty_AIVisual_Mult_Expert = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AIVisual_Mult_Hard = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AIVisual_Mult_Normal = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AIVisual_Mult_Easy = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtDifficulty_AIAudio_Mult_Expert = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AIAudio_Mult_Hard = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AIAudio_Mult_Normal = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AIAudio_Mult_Easy = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtDifficulty_AITactile_Mult_Expert = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AITactile_Mult_Hard = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AITactile_Mult_Normal = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AITactile_Mult_Easy = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.txtDifficulty_AIHitPoints_Mult_Expert = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AIHitPoints_Mult_Hard = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AIHitPoints_Mult_Normal = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AIHitPoints_Mult_Easy = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.txtDifficulty_AICombatSpeed_Mult_Expert = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AICombatSpeed_Mult_Hard = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AICombatSpeed_Mult_Normal = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AICombatSpeed_Mult_Easy = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.txtDifficulty_AIToPlayerDamage_Mult_Expert = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AIToPlayerDamage_Mult_Hard = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AIToPlayerDamage_Mult_Normal = New System.Windows.Forms.TextBox
        Me.txtDifficulty_AIToPlayerDamage_Mult_Easy = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.txtCreepMult = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.txtWalkMult = New System.Windows.Forms.TextBox
        Me.chkAutoResurrect = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSetDefaults = New System.Windows.Forms.Button
        Me.btnRevert = New System.Windows.Forms.Button
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(311, 402)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.OK_Button, "Saves current entered values to the Default.ini file and closes the dialog")
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.Cancel_Button, "Cancels any changes made and closes the dialog")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Jump Height:"
        Me.ToolTip1.SetToolTip(Me.Label1, "How high Garrett can jump")
        '
        'txtJumpHeight
        '
        Me.txtJumpHeight.Location = New System.Drawing.Point(87, 6)
        Me.txtJumpHeight.Name = "txtJumpHeight"
        Me.txtJumpHeight.Size = New System.Drawing.Size(50, 20)
        Me.txtJumpHeight.TabIndex = 2
        Me.txtJumpHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkShowIntroMovies
        '
        Me.chkShowIntroMovies.AutoSize = True
        Me.chkShowIntroMovies.Location = New System.Drawing.Point(12, 32)
        Me.chkShowIntroMovies.Name = "chkShowIntroMovies"
        Me.chkShowIntroMovies.Size = New System.Drawing.Size(114, 17)
        Me.chkShowIntroMovies.TabIndex = 3
        Me.chkShowIntroMovies.Text = "Show Intro Movies"
        Me.ToolTip1.SetToolTip(Me.chkShowIntroMovies, "Go straight to main menu. Do not pass go, do not show vendor movies.")
        Me.chkShowIntroMovies.UseVisualStyleBackColor = True
        '
        'chkLowGore
        '
        Me.chkLowGore.AutoSize = True
        Me.chkLowGore.Location = New System.Drawing.Point(132, 32)
        Me.chkLowGore.Name = "chkLowGore"
        Me.chkLowGore.Size = New System.Drawing.Size(72, 17)
        Me.chkLowGore.TabIndex = 4
        Me.chkLowGore.Text = "Low Gore"
        Me.chkLowGore.UseVisualStyleBackColor = True
        '
        'chkVeryLowGore
        '
        Me.chkVeryLowGore.AutoSize = True
        Me.chkVeryLowGore.Location = New System.Drawing.Point(210, 32)
        Me.chkVeryLowGore.Name = "chkVeryLowGore"
        Me.chkVeryLowGore.Size = New System.Drawing.Size(96, 17)
        Me.chkVeryLowGore.TabIndex = 5
        Me.chkVeryLowGore.Text = "Very Low Gore"
        Me.chkVeryLowGore.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtDifficulty_AIVisual_Mult_Expert)
        Me.GroupBox1.Controls.Add(Me.txtDifficulty_AIVisual_Mult_Hard)
        Me.GroupBox1.Controls.Add(Me.txtDifficulty_AIVisual_Mult_Normal)
        Me.GroupBox1.Controls.Add(Me.txtDifficulty_AIVisual_Mult_Easy)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 55)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(442, 51)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "AI visual acuity multiplier - how well AIs can see"
        '
        'txtDifficulty_AIVisual_Mult_Expert
        '
        Me.txtDifficulty_AIVisual_Mult_Expert.Location = New System.Drawing.Point(344, 19)
        Me.txtDifficulty_AIVisual_Mult_Expert.Name = "txtDifficulty_AIVisual_Mult_Expert"
        Me.txtDifficulty_AIVisual_Mult_Expert.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIVisual_Mult_Expert.TabIndex = 7
        '
        'txtDifficulty_AIVisual_Mult_Hard
        '
        Me.txtDifficulty_AIVisual_Mult_Hard.Location = New System.Drawing.Point(245, 19)
        Me.txtDifficulty_AIVisual_Mult_Hard.Name = "txtDifficulty_AIVisual_Mult_Hard"
        Me.txtDifficulty_AIVisual_Mult_Hard.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIVisual_Mult_Hard.TabIndex = 6
        '
        'txtDifficulty_AIVisual_Mult_Normal
        '
        Me.txtDifficulty_AIVisual_Mult_Normal.Location = New System.Drawing.Point(150, 19)
        Me.txtDifficulty_AIVisual_Mult_Normal.Name = "txtDifficulty_AIVisual_Mult_Normal"
        Me.txtDifficulty_AIVisual_Mult_Normal.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIVisual_Mult_Normal.TabIndex = 5
        '
        'txtDifficulty_AIVisual_Mult_Easy
        '
        Me.txtDifficulty_AIVisual_Mult_Easy.Location = New System.Drawing.Point(45, 19)
        Me.txtDifficulty_AIVisual_Mult_Easy.Name = "txtDifficulty_AIVisual_Mult_Easy"
        Me.txtDifficulty_AIVisual_Mult_Easy.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIVisual_Mult_Easy.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(301, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Expert"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(206, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Hard:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(101, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Normal:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Easy:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtDifficulty_AIAudio_Mult_Expert)
        Me.GroupBox2.Controls.Add(Me.txtDifficulty_AIAudio_Mult_Hard)
        Me.GroupBox2.Controls.Add(Me.txtDifficulty_AIAudio_Mult_Normal)
        Me.GroupBox2.Controls.Add(Me.txtDifficulty_AIAudio_Mult_Easy)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 112)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(442, 51)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "AI auditory acuity multiplier - how well AIs can hear"
        '
        'txtDifficulty_AIAudio_Mult_Expert
        '
        Me.txtDifficulty_AIAudio_Mult_Expert.Location = New System.Drawing.Point(344, 19)
        Me.txtDifficulty_AIAudio_Mult_Expert.Name = "txtDifficulty_AIAudio_Mult_Expert"
        Me.txtDifficulty_AIAudio_Mult_Expert.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIAudio_Mult_Expert.TabIndex = 7
        '
        'txtDifficulty_AIAudio_Mult_Hard
        '
        Me.txtDifficulty_AIAudio_Mult_Hard.Location = New System.Drawing.Point(245, 19)
        Me.txtDifficulty_AIAudio_Mult_Hard.Name = "txtDifficulty_AIAudio_Mult_Hard"
        Me.txtDifficulty_AIAudio_Mult_Hard.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIAudio_Mult_Hard.TabIndex = 6
        '
        'txtDifficulty_AIAudio_Mult_Normal
        '
        Me.txtDifficulty_AIAudio_Mult_Normal.Location = New System.Drawing.Point(150, 19)
        Me.txtDifficulty_AIAudio_Mult_Normal.Name = "txtDifficulty_AIAudio_Mult_Normal"
        Me.txtDifficulty_AIAudio_Mult_Normal.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIAudio_Mult_Normal.TabIndex = 5
        '
        'txtDifficulty_AIAudio_Mult_Easy
        '
        Me.txtDifficulty_AIAudio_Mult_Easy.Location = New System.Drawing.Point(45, 19)
        Me.txtDifficulty_AIAudio_Mult_Easy.Name = "txtDifficulty_AIAudio_Mult_Easy"
        Me.txtDifficulty_AIAudio_Mult_Easy.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIAudio_Mult_Easy.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(301, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Expert"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(206, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Hard:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(101, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Normal:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Easy:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtDifficulty_AITactile_Mult_Expert)
        Me.GroupBox4.Controls.Add(Me.txtDifficulty_AITactile_Mult_Hard)
        Me.GroupBox4.Controls.Add(Me.txtDifficulty_AITactile_Mult_Normal)
        Me.GroupBox4.Controls.Add(Me.txtDifficulty_AITactile_Mult_Easy)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Location = New System.Drawing.Point(13, 169)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(441, 51)
        Me.GroupBox4.TabIndex = 9
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "AI tactile acuity multiplier - how well AIs can feel"
        '
        'txtDifficulty_AITactile_Mult_Expert
        '
        Me.txtDifficulty_AITactile_Mult_Expert.Location = New System.Drawing.Point(344, 19)
        Me.txtDifficulty_AITactile_Mult_Expert.Name = "txtDifficulty_AITactile_Mult_Expert"
        Me.txtDifficulty_AITactile_Mult_Expert.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AITactile_Mult_Expert.TabIndex = 7
        '
        'txtDifficulty_AITactile_Mult_Hard
        '
        Me.txtDifficulty_AITactile_Mult_Hard.Location = New System.Drawing.Point(245, 19)
        Me.txtDifficulty_AITactile_Mult_Hard.Name = "txtDifficulty_AITactile_Mult_Hard"
        Me.txtDifficulty_AITactile_Mult_Hard.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AITactile_Mult_Hard.TabIndex = 6
        '
        'txtDifficulty_AITactile_Mult_Normal
        '
        Me.txtDifficulty_AITactile_Mult_Normal.Location = New System.Drawing.Point(150, 19)
        Me.txtDifficulty_AITactile_Mult_Normal.Name = "txtDifficulty_AITactile_Mult_Normal"
        Me.txtDifficulty_AITactile_Mult_Normal.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AITactile_Mult_Normal.TabIndex = 5
        '
        'txtDifficulty_AITactile_Mult_Easy
        '
        Me.txtDifficulty_AITactile_Mult_Easy.Location = New System.Drawing.Point(45, 19)
        Me.txtDifficulty_AITactile_Mult_Easy.Name = "txtDifficulty_AITactile_Mult_Easy"
        Me.txtDifficulty_AITactile_Mult_Easy.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AITactile_Mult_Easy.TabIndex = 4
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(301, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "Expert"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(206, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(33, 13)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "Hard:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(101, 22)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 13)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "Normal:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 22)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(33, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Easy:"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtDifficulty_AIHitPoints_Mult_Expert)
        Me.GroupBox5.Controls.Add(Me.txtDifficulty_AIHitPoints_Mult_Hard)
        Me.GroupBox5.Controls.Add(Me.txtDifficulty_AIHitPoints_Mult_Normal)
        Me.GroupBox5.Controls.Add(Me.txtDifficulty_AIHitPoints_Mult_Easy)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Location = New System.Drawing.Point(15, 226)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(442, 51)
        Me.GroupBox5.TabIndex = 10
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "AI hitpoints multiplier - all AI starting hitpoints will be scaled by this"
        '
        'txtDifficulty_AIHitPoints_Mult_Expert
        '
        Me.txtDifficulty_AIHitPoints_Mult_Expert.Location = New System.Drawing.Point(344, 19)
        Me.txtDifficulty_AIHitPoints_Mult_Expert.Name = "txtDifficulty_AIHitPoints_Mult_Expert"
        Me.txtDifficulty_AIHitPoints_Mult_Expert.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIHitPoints_Mult_Expert.TabIndex = 7
        '
        'txtDifficulty_AIHitPoints_Mult_Hard
        '
        Me.txtDifficulty_AIHitPoints_Mult_Hard.Location = New System.Drawing.Point(245, 19)
        Me.txtDifficulty_AIHitPoints_Mult_Hard.Name = "txtDifficulty_AIHitPoints_Mult_Hard"
        Me.txtDifficulty_AIHitPoints_Mult_Hard.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIHitPoints_Mult_Hard.TabIndex = 6
        '
        'txtDifficulty_AIHitPoints_Mult_Normal
        '
        Me.txtDifficulty_AIHitPoints_Mult_Normal.Location = New System.Drawing.Point(150, 19)
        Me.txtDifficulty_AIHitPoints_Mult_Normal.Name = "txtDifficulty_AIHitPoints_Mult_Normal"
        Me.txtDifficulty_AIHitPoints_Mult_Normal.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIHitPoints_Mult_Normal.TabIndex = 5
        '
        'txtDifficulty_AIHitPoints_Mult_Easy
        '
        Me.txtDifficulty_AIHitPoints_Mult_Easy.Location = New System.Drawing.Point(45, 19)
        Me.txtDifficulty_AIHitPoints_Mult_Easy.Name = "txtDifficulty_AIHitPoints_Mult_Easy"
        Me.txtDifficulty_AIHitPoints_Mult_Easy.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIHitPoints_Mult_Easy.TabIndex = 4
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(301, 22)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(37, 13)
        Me.Label18.TabIndex = 3
        Me.Label18.Text = "Expert"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(206, 22)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(33, 13)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "Hard:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(101, 22)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(43, 13)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "Normal:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 22)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(33, 13)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Easy:"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtDifficulty_AICombatSpeed_Mult_Expert)
        Me.GroupBox6.Controls.Add(Me.txtDifficulty_AICombatSpeed_Mult_Hard)
        Me.GroupBox6.Controls.Add(Me.txtDifficulty_AICombatSpeed_Mult_Normal)
        Me.GroupBox6.Controls.Add(Me.txtDifficulty_AICombatSpeed_Mult_Easy)
        Me.GroupBox6.Controls.Add(Me.Label22)
        Me.GroupBox6.Controls.Add(Me.Label23)
        Me.GroupBox6.Controls.Add(Me.Label24)
        Me.GroupBox6.Controls.Add(Me.Label25)
        Me.GroupBox6.Location = New System.Drawing.Point(13, 283)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(444, 51)
        Me.GroupBox6.TabIndex = 11
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "AI combat speed multiplier - all AI combat animations are scaled by this"
        '
        'txtDifficulty_AICombatSpeed_Mult_Expert
        '
        Me.txtDifficulty_AICombatSpeed_Mult_Expert.Location = New System.Drawing.Point(344, 19)
        Me.txtDifficulty_AICombatSpeed_Mult_Expert.Name = "txtDifficulty_AICombatSpeed_Mult_Expert"
        Me.txtDifficulty_AICombatSpeed_Mult_Expert.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AICombatSpeed_Mult_Expert.TabIndex = 7
        '
        'txtDifficulty_AICombatSpeed_Mult_Hard
        '
        Me.txtDifficulty_AICombatSpeed_Mult_Hard.Location = New System.Drawing.Point(245, 19)
        Me.txtDifficulty_AICombatSpeed_Mult_Hard.Name = "txtDifficulty_AICombatSpeed_Mult_Hard"
        Me.txtDifficulty_AICombatSpeed_Mult_Hard.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AICombatSpeed_Mult_Hard.TabIndex = 6
        '
        'txtDifficulty_AICombatSpeed_Mult_Normal
        '
        Me.txtDifficulty_AICombatSpeed_Mult_Normal.Location = New System.Drawing.Point(150, 19)
        Me.txtDifficulty_AICombatSpeed_Mult_Normal.Name = "txtDifficulty_AICombatSpeed_Mult_Normal"
        Me.txtDifficulty_AICombatSpeed_Mult_Normal.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AICombatSpeed_Mult_Normal.TabIndex = 5
        '
        'txtDifficulty_AICombatSpeed_Mult_Easy
        '
        Me.txtDifficulty_AICombatSpeed_Mult_Easy.Location = New System.Drawing.Point(45, 19)
        Me.txtDifficulty_AICombatSpeed_Mult_Easy.Name = "txtDifficulty_AICombatSpeed_Mult_Easy"
        Me.txtDifficulty_AICombatSpeed_Mult_Easy.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AICombatSpeed_Mult_Easy.TabIndex = 4
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(301, 22)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(37, 13)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = "Expert"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(206, 22)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(33, 13)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "Hard:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(101, 22)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(43, 13)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "Normal:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 22)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(33, 13)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "Easy:"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtDifficulty_AIToPlayerDamage_Mult_Expert)
        Me.GroupBox7.Controls.Add(Me.txtDifficulty_AIToPlayerDamage_Mult_Hard)
        Me.GroupBox7.Controls.Add(Me.txtDifficulty_AIToPlayerDamage_Mult_Normal)
        Me.GroupBox7.Controls.Add(Me.txtDifficulty_AIToPlayerDamage_Mult_Easy)
        Me.GroupBox7.Controls.Add(Me.Label26)
        Me.GroupBox7.Controls.Add(Me.Label27)
        Me.GroupBox7.Controls.Add(Me.Label28)
        Me.GroupBox7.Controls.Add(Me.Label29)
        Me.GroupBox7.Location = New System.Drawing.Point(15, 340)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(442, 51)
        Me.GroupBox7.TabIndex = 12
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "AI-to-player damage multiplier - all damage applied to the player by the AI is sc" & _
            "aled by this"
        '
        'txtDifficulty_AIToPlayerDamage_Mult_Expert
        '
        Me.txtDifficulty_AIToPlayerDamage_Mult_Expert.Location = New System.Drawing.Point(344, 19)
        Me.txtDifficulty_AIToPlayerDamage_Mult_Expert.Name = "txtDifficulty_AIToPlayerDamage_Mult_Expert"
        Me.txtDifficulty_AIToPlayerDamage_Mult_Expert.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIToPlayerDamage_Mult_Expert.TabIndex = 7
        '
        'txtDifficulty_AIToPlayerDamage_Mult_Hard
        '
        Me.txtDifficulty_AIToPlayerDamage_Mult_Hard.Location = New System.Drawing.Point(245, 19)
        Me.txtDifficulty_AIToPlayerDamage_Mult_Hard.Name = "txtDifficulty_AIToPlayerDamage_Mult_Hard"
        Me.txtDifficulty_AIToPlayerDamage_Mult_Hard.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIToPlayerDamage_Mult_Hard.TabIndex = 6
        '
        'txtDifficulty_AIToPlayerDamage_Mult_Normal
        '
        Me.txtDifficulty_AIToPlayerDamage_Mult_Normal.Location = New System.Drawing.Point(150, 19)
        Me.txtDifficulty_AIToPlayerDamage_Mult_Normal.Name = "txtDifficulty_AIToPlayerDamage_Mult_Normal"
        Me.txtDifficulty_AIToPlayerDamage_Mult_Normal.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIToPlayerDamage_Mult_Normal.TabIndex = 5
        '
        'txtDifficulty_AIToPlayerDamage_Mult_Easy
        '
        Me.txtDifficulty_AIToPlayerDamage_Mult_Easy.Location = New System.Drawing.Point(45, 19)
        Me.txtDifficulty_AIToPlayerDamage_Mult_Easy.Name = "txtDifficulty_AIToPlayerDamage_Mult_Easy"
        Me.txtDifficulty_AIToPlayerDamage_Mult_Easy.Size = New System.Drawing.Size(50, 20)
        Me.txtDifficulty_AIToPlayerDamage_Mult_Easy.TabIndex = 4
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(301, 22)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(37, 13)
        Me.Label26.TabIndex = 3
        Me.Label26.Text = "Expert"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(206, 22)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(33, 13)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "Hard:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(101, 22)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(43, 13)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "Normal:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 22)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(33, 13)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "Easy:"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(143, 9)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(61, 13)
        Me.Label30.TabIndex = 13
        Me.Label30.Text = "Creep Mult:"
        Me.ToolTip1.SetToolTip(Me.Label30, "Garretts speed while creeping")
        '
        'txtCreepMult
        '
        Me.txtCreepMult.Location = New System.Drawing.Point(210, 6)
        Me.txtCreepMult.Name = "txtCreepMult"
        Me.txtCreepMult.Size = New System.Drawing.Size(50, 20)
        Me.txtCreepMult.TabIndex = 14
        Me.txtCreepMult.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(266, 9)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(58, 13)
        Me.Label31.TabIndex = 15
        Me.Label31.Text = "Walk Mult:"
        Me.ToolTip1.SetToolTip(Me.Label31, "Garretts speed while walking")
        '
        'txtWalkMult
        '
        Me.txtWalkMult.Location = New System.Drawing.Point(330, 6)
        Me.txtWalkMult.Name = "txtWalkMult"
        Me.txtWalkMult.Size = New System.Drawing.Size(50, 20)
        Me.txtWalkMult.TabIndex = 16
        Me.txtWalkMult.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkAutoResurrect
        '
        Me.chkAutoResurrect.AutoSize = True
        Me.chkAutoResurrect.Location = New System.Drawing.Point(312, 32)
        Me.chkAutoResurrect.Name = "chkAutoResurrect"
        Me.chkAutoResurrect.Size = New System.Drawing.Size(97, 17)
        Me.chkAutoResurrect.TabIndex = 18
        Me.chkAutoResurrect.Text = "Auto Resurrect"
        Me.ToolTip1.SetToolTip(Me.chkAutoResurrect, "Garrett Auto-Resurrects when he dies")
        Me.chkAutoResurrect.UseVisualStyleBackColor = True
        '
        'btnSetDefaults
        '
        Me.btnSetDefaults.Location = New System.Drawing.Point(12, 405)
        Me.btnSetDefaults.Name = "btnSetDefaults"
        Me.btnSetDefaults.Size = New System.Drawing.Size(98, 23)
        Me.btnSetDefaults.TabIndex = 8
        Me.btnSetDefaults.Text = "Set Defaults"
        Me.ToolTip1.SetToolTip(Me.btnSetDefaults, "Sets values to the original installed defaults")
        Me.btnSetDefaults.UseVisualStyleBackColor = True
        '
        'btnRevert
        '
        Me.btnRevert.Location = New System.Drawing.Point(117, 405)
        Me.btnRevert.Name = "btnRevert"
        Me.btnRevert.Size = New System.Drawing.Size(98, 23)
        Me.btnRevert.TabIndex = 19
        Me.btnRevert.Text = "Revert"
        Me.ToolTip1.SetToolTip(Me.btnRevert, "Reloads values from the Default.ini file")
        Me.btnRevert.UseVisualStyleBackColor = True
        '
        'dlgT3DefaultIni
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(469, 443)
        Me.Controls.Add(Me.btnRevert)
        Me.Controls.Add(Me.btnSetDefaults)
        Me.Controls.Add(Me.chkAutoResurrect)
        Me.Controls.Add(Me.txtWalkMult)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.txtCreepMult)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkVeryLowGore)
        Me.Controls.Add(Me.chkLowGore)
        Me.Controls.Add(Me.chkShowIntroMovies)
        Me.Controls.Add(Me.txtJumpHeight)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgT3DefaultIni"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Thief 3 Default.ini Config"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtJumpHeight As System.Windows.Forms.TextBox
    Friend WithEvents chkShowIntroMovies As System.Windows.Forms.CheckBox
    Friend WithEvents chkLowGore As System.Windows.Forms.CheckBox
    Friend WithEvents chkVeryLowGore As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDifficulty_AIVisual_Mult_Expert As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AIVisual_Mult_Hard As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AIVisual_Mult_Normal As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AIVisual_Mult_Easy As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDifficulty_AIAudio_Mult_Expert As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AIAudio_Mult_Hard As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AIAudio_Mult_Normal As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AIAudio_Mult_Easy As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDifficulty_AITactile_Mult_Expert As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AITactile_Mult_Hard As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AITactile_Mult_Normal As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AITactile_Mult_Easy As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDifficulty_AIHitPoints_Mult_Expert As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AIHitPoints_Mult_Hard As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AIHitPoints_Mult_Normal As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AIHitPoints_Mult_Easy As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDifficulty_AICombatSpeed_Mult_Expert As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AICombatSpeed_Mult_Hard As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AICombatSpeed_Mult_Normal As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AICombatSpeed_Mult_Easy As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDifficulty_AIToPlayerDamage_Mult_Expert As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AIToPlayerDamage_Mult_Hard As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AIToPlayerDamage_Mult_Normal As System.Windows.Forms.TextBox
    Friend WithEvents txtDifficulty_AIToPlayerDamage_Mult_Easy As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtCreepMult As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtWalkMult As System.Windows.Forms.TextBox
    Friend WithEvents chkAutoResurrect As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnSetDefaults As System.Windows.Forms.Button
    Friend WithEvents btnRevert As System.Windows.Forms.Button

End Class
