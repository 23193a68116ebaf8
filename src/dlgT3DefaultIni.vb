''' <summary>
''' Edits selected game settings in a Default.ini file in the folder of the path that FindGamePath
''' returns for My.Resources.strT3. The constructor finds the file, fills the controls from it and
''' makes a one-time .bak copy. ReadDefaultIni and WriteDefaultIni share the DefaultIniFile field
''' and the same list of keys: reading copies each known "key=value" line into a control, and
''' writing rewrites the file with those lines taken from the controls. The defaults button changes
''' only the controls and Revert rereads the file; the file changes only when OK is pressed.
''' </summary>
Public Class dlgT3DefaultIni

    ''' <summary>
    ''' Full path of Default.ini, set once in the constructor and used by every read, write and
    ''' backup.
    ''' </summary>
    Dim DefaultIniFile As String
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' The result is treated as a file path, and the next line keeps only its parent folder.
        DefaultIniFile = FindGamePath(My.Resources.strT3)

        ' Default.ini is expected beside that path. For example, a path "X\Game\app.exe" gives
        ' "X\Game\Default.ini".
        DefaultIniFile = New System.IO.FileInfo(DefaultIniFile).Directory.FullName & "\Default.ini"

        ' The controls are filled before the backup is made, so they show the file as it is on
        ' disk when the dialog opens.
        ReadDefaultIni()

        ' The copy is made only when no .bak exists, so it keeps the file as it was the first time
        ' the dialog opened, and later saves never overwrite it.
        If System.IO.File.Exists(DefaultIniFile & ".bak") = False Then
            System.IO.File.Copy(DefaultIniFile, DefaultIniFile & ".bak")
        End If

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' The file is rewritten from the current control values before the dialog closes with OK.
        WriteDefaultIni()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Closes without writing. Only the backup from the constructor may have touched the disk.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the file line by line and copies the value of each recognised key into its control.
    ''' Lines with other keys are ignored, and if a key appears twice the later value wins.
    ''' </summary>
    Private Sub ReadDefaultIni()
        Dim strIniLine As String = ""
        Dim sLine As String()
        Dim streamReader As New System.IO.StreamReader(DefaultIniFile)

        Do Until streamReader.EndOfStream

            strIniLine = streamReader.ReadLine

            ' Splits at every "=". Element 0 is the key and element 1 is the text between the
            ' first and any second "=".
            sLine = strIniLine.Split(New [Char]() {"="c})
            ' The key is compared as a whole, so spacing counts. For example, "WalkMultiplier =
            ' 0.5" gives the key "WalkMultiplier " with a trailing space, which matches no case
            ' and leaves the control unchanged.
            Select Case sLine(0)
                Case "JumpHeight__t"
                    ' Text values are shown exactly as stored and are not checked as numbers here
                    ' or when written back.
                    txtJumpHeight.Text = sLine(1)
                Case "CreepMultiplier"
                    txtCreepMult.Text = sLine(1)

                Case "WalkMultiplier"
                    txtWalkMult.Text = sLine(1)

                Case "bLowGore"
                    ' CBool accepts "True"/"False" and numeric strings. The write side stores CStr
                    ' of the checkbox, so a stored "1" comes back as "True" after saving.
                    chkLowGore.Checked = CBool(sLine(1))

                Case "bVeryLowGore"
                    chkVeryLowGore.Checked = CBool(sLine(1))

                Case "ShowIntroMovies"
                    chkShowIntroMovies.Checked = CBool(sLine(1))

                Case "bAutoResurrect__t"
                    chkAutoResurrect.Checked = CBool(sLine(1))

                Case "Difficulty_AIVisual_Mult_Easy"
                    txtDifficulty_AIVisual_Mult_Easy.Text = sLine(1)
                Case "Difficulty_AIVisual_Mult_Normal"
                    txtDifficulty_AIVisual_Mult_Normal.Text = sLine(1)
                Case "Difficulty_AIVisual_Mult_Hard"
                    txtDifficulty_AIVisual_Mult_Hard.Text = sLine(1)
                Case "Difficulty_AIVisual_Mult_Expert"
                    txtDifficulty_AIVisual_Mult_Expert.Text = sLine(1)

                Case "Difficulty_AIAudio_Mult_Easy"
                    txtDifficulty_AIAudio_Mult_Easy.Text = sLine(1)
                Case "Difficulty_AIAudio_Mult_Normal"
                    txtDifficulty_AIAudio_Mult_Normal.Text = sLine(1)
                Case "Difficulty_AIAudio_Mult_Hard"
                    txtDifficulty_AIAudio_Mult_Hard.Text = sLine(1)
                Case "Difficulty_AIAudio_Mult_Expert"
                    txtDifficulty_AIAudio_Mult_Expert.Text = sLine(1)

                Case "Difficulty_AITactile_Mult_Easy"
                    txtDifficulty_AITactile_Mult_Easy.Text = sLine(1)
                Case "Difficulty_AITactile_Mult_Normal"
                    txtDifficulty_AITactile_Mult_Normal.Text = sLine(1)
                Case "Difficulty_AITactile_Mult_Hard"
                    txtDifficulty_AITactile_Mult_Hard.Text = sLine(1)
                Case "Difficulty_AITactile_Mult_Expert"
                    txtDifficulty_AITactile_Mult_Expert.Text = sLine(1)

                Case "Difficulty_AIHitPoints_Mult_Easy"
                    txtDifficulty_AIHitPoints_Mult_Easy.Text = sLine(1)
                Case "Difficulty_AIHitPoints_Mult_Normal"
                    txtDifficulty_AIHitPoints_Mult_Normal.Text = sLine(1)
                Case "Difficulty_AIHitPoints_Mult_Hard"
                    txtDifficulty_AIHitPoints_Mult_Hard.Text = sLine(1)
                Case "Difficulty_AIHitPoints_Mult_Expert"
                    txtDifficulty_AIHitPoints_Mult_Expert.Text = sLine(1)

                Case "Difficulty_AICombatSpeed_Mult_Easy"
                    txtDifficulty_AICombatSpeed_Mult_Easy.Text = sLine(1)
                Case "Difficulty_AICombatSpeed_Mult_Normal"
                    txtDifficulty_AICombatSpeed_Mult_Normal.Text = sLine(1)
                Case "Difficulty_AICombatSpeed_Mult_Hard"
                    txtDifficulty_AICombatSpeed_Mult_Hard.Text = sLine(1)
                Case "Difficulty_AICombatSpeed_Mult_Expert"
                    txtDifficulty_AICombatSpeed_Mult_Expert.Text = sLine(1)

                Case "Difficulty_AIToPlayerDamage_Mult_Easy"
                    txtDifficulty_AIToPlayerDamage_Mult_Easy.Text = sLine(1)
                Case "Difficulty_AIToPlayerDamage_Mult_Normal"
                    txtDifficulty_AIToPlayerDamage_Mult_Normal.Text = sLine(1)
                Case "Difficulty_AIToPlayerDamage_Mult_Hard"
                    txtDifficulty_AIToPlayerDamage_Mult_Hard.Text = sLine(1)
                Case "Difficulty_AIToPlayerDamage_Mult_Expert"
                    txtDifficulty_AIToPlayerDamage_Mult_Expert.Text = sLine(1)
            End Select
        Loop

        ' The reader is closed here so the file is not held open while the dialog is shown, and
        ' WriteDefaultIni can later reopen it for writing.
        streamReader.Close()
        streamReader = Nothing

    End Sub

    ''' <summary>
    ''' Fills the controls with preset values. Nothing is written until OK, and Revert brings back
    ''' what is on disk.
    ''' </summary>
    Private Sub btnSetDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetDefaults.Click
        chkAutoResurrect.Checked = False
        chkShowIntroMovies.Checked = True
        chkLowGore.Checked = False
        chkVeryLowGore.Checked = False

        ' The multipliers are stored as text so they are written back exactly as shown, for
        ' example "0.33" stays "0.33".
        txtCreepMult.Text = "0.33"
        txtWalkMult.Text = "0.5"
        txtJumpHeight.Text = "48.0"

        txtDifficulty_AIVisual_Mult_Easy.Text = "0.9"
        txtDifficulty_AIVisual_Mult_Normal.Text = "1.0"
        txtDifficulty_AIVisual_Mult_Hard.Text = "1.15"
        txtDifficulty_AIVisual_Mult_Expert.Text = "1.2"

        txtDifficulty_AIAudio_Mult_Easy.Text = "0.8"
        txtDifficulty_AIAudio_Mult_Normal.Text = "1.0"
        txtDifficulty_AIAudio_Mult_Hard.Text = "1.03"
        txtDifficulty_AIAudio_Mult_Expert.Text = "1.13"

        txtDifficulty_AITactile_Mult_Easy.Text = "1.0"
        txtDifficulty_AITactile_Mult_Normal.Text = "1.0"
        txtDifficulty_AITactile_Mult_Hard.Text = "1.0"
        txtDifficulty_AITactile_Mult_Expert.Text = "1.0"

        txtDifficulty_AIHitPoints_Mult_Easy.Text = "0.75"
        txtDifficulty_AIHitPoints_Mult_Normal.Text = "1.0"
        txtDifficulty_AIHitPoints_Mult_Hard.Text = "1.2"
        txtDifficulty_AIHitPoints_Mult_Expert.Text = "1.3"

        txtDifficulty_AICombatSpeed_Mult_Easy.Text = "1.0"
        txtDifficulty_AICombatSpeed_Mult_Normal.Text = "1.0"
        txtDifficulty_AICombatSpeed_Mult_Hard.Text = "1.1"
        txtDifficulty_AICombatSpeed_Mult_Expert.Text = "1.2"

        txtDifficulty_AIToPlayerDamage_Mult_Easy.Text = "0.5"
        txtDifficulty_AIToPlayerDamage_Mult_Normal.Text = "1.0"
        txtDifficulty_AIToPlayerDamage_Mult_Hard.Text = "1.25"
        txtDifficulty_AIToPlayerDamage_Mult_Expert.Text = "1.5"

    End Sub

    ''' <summary>
    ''' Rereads Default.ini and drops unsaved edits. After an OK save, this shows the saved values,
    ''' not the .bak contents.
    ''' </summary>
    Private Sub btnRevert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRevert.Click
        ReadDefaultIni()
    End Sub

    ''' <summary>
    ''' Rebuilds the whole file in memory. Each line is kept as it was unless its key is one of the
    ''' recognised keys, and then it becomes "key=" plus the control's value.
    ''' </summary>
    Private Sub WriteDefaultIni()
        Dim strIniLine As String = ""
        Dim streamWriter As System.IO.StreamWriter
        Dim sLine As String() = Nothing
        ' The whole new text is collected before writing because the same file is the source being
        ' read.
        Dim newIniText As New System.Text.StringBuilder
        Dim streamReader As New System.IO.StreamReader(DefaultIniFile)

        Do Until streamReader.EndOfStream

            strIniLine = streamReader.ReadLine

            sLine = strIniLine.Split(New [Char]() {"="c})
            ' Uses the same key matching as ReadDefaultIni, so a key written with different
            ' spacing is copied through unchanged. If a key appears more than once, each copy gets
            ' the same control value.
            Select Case sLine(0)
                Case "JumpHeight__t"
                    ' Everything after the first "=" is replaced. For example,
                    ' "CreepMultiplier=0.33" with the box set to "0.4" becomes
                    ' "CreepMultiplier=0.4".
                    newIniText.AppendLine(sLine(0) + "=" + txtJumpHeight.Text)
                Case "CreepMultiplier"
                    newIniText.AppendLine(sLine(0) + "=" + txtCreepMult.Text)

                Case "WalkMultiplier"
                    newIniText.AppendLine(sLine(0) + "=" + txtWalkMult.Text)

                Case "bLowGore"
                    ' CStr of a Boolean gives "True" or "False", and ReadDefaultIni's CBool reads
                    ' these back.
                    newIniText.AppendLine(sLine(0) + "=" + CStr(chkLowGore.Checked))

                Case "bVeryLowGore"
                    newIniText.AppendLine(sLine(0) + "=" + CStr(chkVeryLowGore.Checked))

                Case "ShowIntroMovies"
                    newIniText.AppendLine(sLine(0) + "=" + CStr(chkShowIntroMovies.Checked))

                Case "bAutoResurrect__t"
                    newIniText.AppendLine(sLine(0) + "=" + CStr(chkAutoResurrect.Checked))

                Case "Difficulty_AIVisual_Mult_Easy"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIVisual_Mult_Easy.Text)
                Case "Difficulty_AIVisual_Mult_Normal"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIVisual_Mult_Normal.Text)
                Case "Difficulty_AIVisual_Mult_Hard"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIVisual_Mult_Hard.Text)
                Case "Difficulty_AIVisual_Mult_Expert"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIVisual_Mult_Expert.Text)

                Case "Difficulty_AIAudio_Mult_Easy"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIAudio_Mult_Easy.Text)
                Case "Difficulty_AIAudio_Mult_Normal"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIAudio_Mult_Normal.Text)
                Case "Difficulty_AIAudio_Mult_Hard"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIAudio_Mult_Hard.Text)
                Case "Difficulty_AIAudio_Mult_Expert"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIAudio_Mult_Expert.Text)

                Case "Difficulty_AITactile_Mult_Easy"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AITactile_Mult_Easy.Text)
                Case "Difficulty_AITactile_Mult_Normal"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AITactile_Mult_Normal.Text)
                Case "Difficulty_AITactile_Mult_Hard"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AITactile_Mult_Hard.Text)
                Case "Difficulty_AITactile_Mult_Expert"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AITactile_Mult_Expert.Text)

                Case "Difficulty_AIHitPoints_Mult_Easy"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIHitPoints_Mult_Easy.Text)
                Case "Difficulty_AIHitPoints_Mult_Normal"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIHitPoints_Mult_Normal.Text)
                Case "Difficulty_AIHitPoints_Mult_Hard"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIHitPoints_Mult_Hard.Text)
                Case "Difficulty_AIHitPoints_Mult_Expert"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIHitPoints_Mult_Expert.Text)

                Case "Difficulty_AICombatSpeed_Mult_Easy"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AICombatSpeed_Mult_Easy.Text)
                Case "Difficulty_AICombatSpeed_Mult_Normal"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AICombatSpeed_Mult_Normal.Text)
                Case "Difficulty_AICombatSpeed_Mult_Hard"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AICombatSpeed_Mult_Hard.Text)
                Case "Difficulty_AICombatSpeed_Mult_Expert"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AICombatSpeed_Mult_Expert.Text)

                Case "Difficulty_AIToPlayerDamage_Mult_Easy"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIToPlayerDamage_Mult_Easy.Text)
                Case "Difficulty_AIToPlayerDamage_Mult_Normal"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIToPlayerDamage_Mult_Normal.Text)
                Case "Difficulty_AIToPlayerDamage_Mult_Hard"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIToPlayerDamage_Mult_Hard.Text)
                Case "Difficulty_AIToPlayerDamage_Mult_Expert"
                    newIniText.AppendLine(sLine(0) + "=" + txtDifficulty_AIToPlayerDamage_Mult_Expert.Text)
                ' Unrecognised lines, including section headers, comments and blank lines, are
                ' kept word for word. AppendLine ends each one with Environment.NewLine, so every
                ' line, the last included, ends up with that line ending.
                Case Else
                    newIniText.AppendLine(strIniLine)
            End Select
        Loop

        ' The reader must be closed before the StreamWriter below opens the same path, or opening
        ' it for writing would fail while the file is still held.
        streamReader.Close()
        streamReader = Nothing

        ' write the modified ini
        streamWriter = New System.IO.StreamWriter(DefaultIniFile, False)

        ' The StreamWriter is opened with append set to False, so the file is replaced by the
        ' rebuilt text. Without an encoding argument, StreamWriter writes UTF-8.
        streamWriter.Write(newIniText.ToString)
        streamWriter.Close()

        streamWriter = Nothing

    End Sub

End Class
