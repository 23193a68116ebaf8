' Launches the game in the selected row of DataGridView3 and, while it runs, temporarily swaps
' files in that game's folder. A chosen patch replaces dark.gam, shock2.gam or res\strings.crf,
' with the real file kept as *.orig. A generated user.cfg stands in for the real one, which is
' kept as user.cfg.bak. The form hides, waits for the game to exit, then moves every *.orig back
' and copies user.cfg.bak over user.cfg. A snapshot pair records the path and write time of each
' file under a game folder in fiArrayList and later lists the ones whose time changed. The
' remaining handlers turn search text into a row filter and route tool menus to per-game helpers
' by the sender's control name.
Imports System.IO
Imports Microsoft.Win32
Imports System.Media
Imports System.Diagnostics
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Start Game
    ''' </summary>
    ''' <param name="MissionIndex"></param>
    ''' <remarks></remarks>
    Private Sub PlayMission(Optional ByVal MissionIndex As Integer = 0)
        Dim sGamePath As String
        Dim sGameVersion As String
        Dim objTimesPlayed As Object

        ' Path and version come from the first selected row, so at least one row must be selected
        ' before this is called.
        sGamePath = DataGridView3.SelectedRows(0).Cells("colGamePath").Value
        sGameVersion = DataGridView3.SelectedRows(0).Cells("colGame").Value

        If itmDebugLoggingEnabled.Checked Then
            WriteLog("Playing mission: " & sGamePath)
        End If

        'the following write/restore of .gam files is a test feature
        If cboPatch.Visible Then
            ' Matching is on the lowercased item text, so an item with no Case here leaves every
            ' game file as it is.
            Select Case cboPatch.SelectedItem.ToString.ToLower
                Case "normal"
                    If itmDebugLoggingEnabled.Checked Then
                        WriteLog("Default patch")
                    End If
                    'restore any games that may be patched
                    If System.IO.File.Exists(sGamePath & "\dark.gam.orig") Then
                        If System.IO.File.Exists(sGamePath & "\dark.gam") Then IO.File.Delete(sGamePath & "\dark.gam")
                        System.IO.File.Move(sGamePath & "\dark.gam.orig", sGamePath & "\dark.gam")
                    End If

                    If System.IO.File.Exists(sGamePath & "\shock2.gam.orig") Then
                        If System.IO.File.Exists(sGamePath & "\shock2.gam") Then IO.File.Delete(sGamePath & "\shock2.gam")
                        System.IO.File.Move(sGamePath & "\shock2.gam.orig", sGamePath & "\shock2.gam")
                    End If

                    If System.IO.File.Exists(sGamePath & "\res\strings.crf.orig") Then
                        If System.IO.File.Exists(sGamePath & "\res\strings.crf") Then IO.File.Delete(sGamePath & "\res\strings.crf")
                        System.IO.File.Move(sGamePath & "\res\strings.crf.orig", sGamePath & "\res\strings.crf")
                    End If

                Case "ultimate difficulty"
                    If itmDebugLoggingEnabled.Checked Then
                        WriteLog("Ultimate difficulty patch")
                    End If
                    ' The backup is made only the first time. If a .orig already exists, the
                    ' current dark.gam is a patched copy, so it is discarded and the saved
                    ' original is not overwritten.
                    If Not System.IO.File.Exists(sGamePath & "\dark.gam.orig") Then System.IO.File.Move(sGamePath & "\dark.gam", sGamePath & "\dark.gam.orig")
                    ' File.Copy without the overwrite flag fails on an existing target, so the
                    ' live file must be gone before the patch is copied in.
                    If System.IO.File.Exists(sGamePath & "\dark.gam") Then IO.File.Delete(sGamePath & "\dark.gam")
                    ' The source file is picked by version: strT1 and strT2 each have their own
                    ' Ultimate Difficulty dark.gam.
                    Select Case sGameVersion
                        Case My.Resources.strT1
                            System.IO.File.Copy(My.Application.Info.DirectoryPath & "\Patches\T1_UltimateDifficulty_dark.gam", sGamePath & "\dark.gam")
                        Case My.Resources.strT2
                            System.IO.File.Copy(My.Application.Info.DirectoryPath & "\Patches\T2_UltimateDifficulty_dark.gam", sGamePath & "\dark.gam")
                    End Select
                Case "zombie mode"
                    If itmDebugLoggingEnabled.Checked Then
                        WriteLog("Zombie mode patch")
                    End If
                    If Not System.IO.File.Exists(sGamePath & "\dark.gam.orig") Then System.IO.File.Move(sGamePath & "\dark.gam", sGamePath & "\dark.gam.orig")
                    If System.IO.File.Exists(sGamePath & "\dark.gam") Then IO.File.Delete(sGamePath & "\dark.gam")
                    ' This case copies the T1 zombie file whatever the selected version is.
                    System.IO.File.Copy(My.Application.Info.DirectoryPath & "\Patches\T1_Zombie_dark.gam", sGamePath & "\dark.gam")

                Case "anisotropic"
                    If itmDebugLoggingEnabled.Checked Then
                        WriteLog("Anisotropic patch")
                    End If
                    ' This patch replaces two files. Each gets its own .orig, so the restore after
                    ' the game exits puts back both shock2.gam and res\strings.crf.
                    If Not System.IO.File.Exists(sGamePath & "\shock2.gam.orig") Then System.IO.File.Move(sGamePath & "\shock2.gam", sGamePath & "\shock2.gam.orig")
                    If System.IO.File.Exists(sGamePath & "\shock2.gam") Then IO.File.Delete(sGamePath & "\shock2.gam")
                    System.IO.File.Copy(My.Application.Info.DirectoryPath & "\Patches\SS2_anisotropic_shock2.gam", sGamePath & "\shock2.gam")

                    If Not System.IO.File.Exists(sGamePath & "\res\strings.crf.orig") Then System.IO.File.Move(sGamePath & "\res\strings.crf", sGamePath & "\res\strings.crf.orig")
                    If System.IO.File.Exists(sGamePath & "\res\strings.crf") Then IO.File.Delete(sGamePath & "\res\strings.crf")
                    System.IO.File.Copy(My.Application.Info.DirectoryPath & "\Patches\SS2_anisotropic_strings.crf", sGamePath & "\res\strings.crf")

                Case "crion"
                    If itmDebugLoggingEnabled.Checked Then
                        WriteLog("crion patch")
                    End If
                    ' The remaining shock2 patches follow the same back-up-once, delete, copy
                    ' pattern; only the source file under Patches differs.
                    If Not System.IO.File.Exists(sGamePath & "\shock2.gam.orig") Then System.IO.File.Move(sGamePath & "\shock2.gam", sGamePath & "\shock2.gam.orig")
                    If System.IO.File.Exists(sGamePath & "\shock2.gam") Then IO.File.Delete(sGamePath & "\shock2.gam")
                    System.IO.File.Copy(My.Application.Info.DirectoryPath & "\Patches\SS2_crion_shock2.gam", sGamePath & "\shock2.gam")

                Case "earthquakedamage"
                    If itmDebugLoggingEnabled.Checked Then
                        WriteLog("earthquakedamage patch")
                    End If
                    If Not System.IO.File.Exists(sGamePath & "\shock2.gam.orig") Then System.IO.File.Move(sGamePath & "\shock2.gam", sGamePath & "\shock2.gam.orig")
                    If System.IO.File.Exists(sGamePath & "\shock2.gam") Then IO.File.Delete(sGamePath & "\shock2.gam")
                    System.IO.File.Copy(My.Application.Info.DirectoryPath & "\Patches\SS2_earthquakedamage_shock2.gam", sGamePath & "\shock2.gam")

                Case "garboshnik"
                    If itmDebugLoggingEnabled.Checked Then
                        WriteLog("Garboshnik patch")
                    End If
                    If Not System.IO.File.Exists(sGamePath & "\shock2.gam.orig") Then System.IO.File.Move(sGamePath & "\shock2.gam", sGamePath & "\shock2.gam.orig")
                    If System.IO.File.Exists(sGamePath & "\shock2.gam") Then IO.File.Delete(sGamePath & "\shock2.gam")
                    System.IO.File.Copy(My.Application.Info.DirectoryPath & "\Patches\SS2_garboshnik_shock2.gam", sGamePath & "\shock2.gam")

                Case "goit"
                    If itmDebugLoggingEnabled.Checked Then
                        WriteLog("Goit patch")
                    End If
                    If Not System.IO.File.Exists(sGamePath & "\shock2.gam.orig") Then System.IO.File.Move(sGamePath & "\shock2.gam", sGamePath & "\shock2.gam.orig")
                    If System.IO.File.Exists(sGamePath & "\shock2.gam") Then IO.File.Delete(sGamePath & "\shock2.gam")
                    System.IO.File.Copy(My.Application.Info.DirectoryPath & "\Patches\SS2_goit_shock2.gam", sGamePath & "\shock2.gam")

            End Select
        End If

        'if user selected to start at a specific mission, edit user.cfg accordingly
        'edit user.cfg (use TFMM version since it may be different then older versions)
        Dim sTFMMUserConfig As String = ""
        ' The user.cfg text is built in memory first. For example, MissionIndex 3 on T1 with max
        ' cash unchecked gives "starting_mission 3", "cash_bonus 1500" and the mission_map line,
        ' on three CRLF-separated lines. The T2 cash line has no trailing CRLF.
        If MissionIndex > 0 Then
            sTFMMUserConfig = "starting_mission " & MissionIndex & vbCrLf
            'set cash if needed
            If sGameVersion = My.Resources.strT1 Then
                If itmMaxCashT1.Checked Then
                    sTFMMUserConfig &= "cash_bonus 99999" & vbCrLf
                Else
                    sTFMMUserConfig &= "cash_bonus 1500" & vbCrLf
                End If
                'mission_map ensures that T1 will save on missions >= 15
                sTFMMUserConfig &= "mission_map 1,2,3,4,5,15,6,7,16,9,17,10,11,12,13,14,18"
            End If
            'set cash if needed
            If sGameVersion = My.Resources.strT2 Then
                If itmMaxCashT2.Checked Then
                    sTFMMUserConfig &= "cash_bonus 99999"
                Else
                    sTFMMUserConfig &= "cash_bonus 1500"
                End If
            End If
        Else
            'set cash if needed
            If sGameVersion = My.Resources.strT1 Then
                ' With no start mission, text is produced only when max cash is checked. Otherwise
                ' the string stays empty, and the real user.cfg is restored from the .bak below.
                If itmMaxCashT1.Checked Then
                    sTFMMUserConfig = "cash_bonus 99999" & vbCrLf

                    'mission_map ensures that T1 will save on missions >= 15
                    sTFMMUserConfig &= "mission_map 1,2,3,4,5,15,6,7,16,9,17,10,11,12,13,14,18"
                End If
            End If
            'set cash if needed
            If sGameVersion = My.Resources.strT2 Then
                If itmMaxCashT2.Checked Then
                    sTFMMUserConfig = "cash_bonus 99999"
                End If
            End If
        End If

        ' Only T1 and T2 get their user.cfg swapped; the other versions launch with their folder's
        ' user.cfg untouched.
        If sGameVersion = My.Resources.strT1 Or sGameVersion = My.Resources.strT2 Then

            ' user.cfg.bak is made once and then kept for good, so it always holds the user's own
            ' config and is the source for every restore.
            If Not System.IO.File.Exists(sGamePath & "\user.cfg.bak") Then
                System.IO.File.Move(sGamePath & "\user.cfg", sGamePath & "\user.cfg.bak")
            End If
            ' The live user.cfg is replaced as a whole by the generated text; its other settings
            ' are not merged in.
            If System.IO.File.Exists(sGamePath & "\user.cfg") Then IO.File.Delete(sGamePath & "\user.cfg")

            'write the new ones

            If sTFMMUserConfig <> "" Then
                If itmDebugLoggingEnabled.Checked Then
                    WriteLog("user.cfg = " & sTFMMUserConfig)
                End If
                ' False means the file is overwritten rather than appended to.
                Dim swUserConfig As New IO.StreamWriter(sGamePath & "\user.cfg", False)
                swUserConfig.Write(sTFMMUserConfig)
                swUserConfig.Close()
                swUserConfig = Nothing

            Else
                'restore user.cfg
                System.IO.File.Copy(sGamePath & "\user.cfg.bak", sGamePath & "\user.cfg", True)
            End If
        End If

        Dim objThief As New System.Diagnostics.Process

        objThief.StartInfo.WorkingDirectory = sGamePath
        ' With UseShellExecute on, WorkingDirectory is where the executable is looked for, so
        ' FileName can stay relative to the game folder.
        objThief.StartInfo.UseShellExecute = True
        ' If the version matches no Case, FileName stays empty. Start then throws, and the outer
        ' Catch shows the message.
        Select Case sGameVersion
            Case My.Resources.strT1 : objThief.StartInfo.FileName = "thief.exe"
            Case My.Resources.strT2, "T2X" : objThief.StartInfo.FileName = "thief2.exe"
            Case My.Resources.strT3 : objThief.StartInfo.FileName = "System\T3.exe"
            Case My.Resources.strSS2 : objThief.StartInfo.FileName = "shock2.exe"
        End Select

        'increment times played
        objTimesPlayed = DataGridView3.SelectedRows(0).Cells("colTimesPlayed").Value
        ' An empty or non-numeric cell starts the count at 1; otherwise the late-bound Object is
        ' incremented.
        If IsNumeric(objTimesPlayed) Then
            objTimesPlayed += 1
        Else
            objTimesPlayed = 1
        End If
        DataGridView3.SelectedRows(0).Cells("colTimesPlayed").Value = objTimesPlayed

        ' The cell-edit handler is called with no sender or event args, so whatever it does after
        ' a user edit also runs for this change.
        DataGridView3_CellEndEdit(Nothing, Nothing)

        If itmDebugLoggingEnabled.Checked Then
            WriteLog("Hiding TFMM")
        End If
        ' The form stays hidden until after the restore steps below. It is shown again even when
        ' launching fails, because the Catch does not rethrow.
        Me.Hide()

        Try
            If itmDebugLoggingEnabled.Checked Then
                WriteLog("Launching " & objThief.StartInfo.WorkingDirectory & "\" & objThief.StartInfo.FileName)
            End If
            objThief.Start()

            'the following code is a hack created in an attempt to fix the 2560x1600 issue
            'this issue happens when a game is not changing its cooperative level in windows XP
            'To combat this the EXEs are being set to use the first processor via the affinity property
            'This does two things:
            '    1. It fixes the zoom issue by messing with the way threads schedule
            '    2. It solves an issue on hyperthreaded Intel processors where TDM locks up at startup
            Try
                ' Affinity errors are swallowed here so they cannot skip the wait for exit or the
                ' file restore.
                Select Case sGameVersion
                    Case My.Resources.strSS2, My.Resources.strT1, My.Resources.strT2, "T2X"
                        '1 = 1, 2 = 2, 4 = 3, 8 = 4, 16 = 5, 32 = 6, 64 = 7, 128 = 8
                        'multicore CPUs give an affinity value of 255/1/0, 255 = all cores, 1-128 = core to use, 0 = default
                        If itmDebugLoggingEnabled.Checked Then
                            WriteLog("Setting processor affinity = 1")
                        End If
                        objThief.ProcessorAffinity = 1

                    Case My.Resources.strT3
                        ' T3 gets the single-processor mask only when the T3ProcessorAffinity flag
                        ' is set.
                        If T3ProcessorAffinity Then
                            If itmDebugLoggingEnabled.Checked Then
                                WriteLog("Setting processor affinity = 1")
                            End If
                            objThief.ProcessorAffinity = 1
                        End If
                End Select

            Catch

            End Try

            If itmDebugLoggingEnabled.Checked Then
                WriteLog("Waiting for game to exit...")
            End If
            ' This blocks the UI thread until the game process ends; the hidden form cannot be
            ' used meanwhile.
            objThief.WaitForExit()
            If itmDebugLoggingEnabled.Checked Then
                WriteLog("Game has exited.")
            End If
        Catch ex As Exception
            If itmDebugLoggingEnabled.Checked Then
                WriteLog(ex.Message & vbCrLf & vbCrLf & "Filename: " & objThief.StartInfo.FileName & vbCrLf & vbCrLf & "WorkingDirectory: " & objThief.StartInfo.WorkingDirectory)
            End If
            MsgBox(ex.Message & vbCrLf & vbCrLf & "Filename: " & objThief.StartInfo.FileName & vbCrLf & vbCrLf & "WorkingDirectory: " & objThief.StartInfo.WorkingDirectory)

        End Try

        ' restore normal .gam files to be nice to other programs.
        If itmDebugLoggingEnabled.Checked Then
            WriteLog("Restoring normal .gam file")
        End If
        ' The restore runs whichever patch was chosen: any .orig still present is moved back over
        ' the patched file.
        If System.IO.File.Exists(sGamePath & "\dark.gam.orig") Then
            If System.IO.File.Exists(sGamePath & "\dark.gam") Then IO.File.Delete(sGamePath & "\dark.gam")
            System.IO.File.Move(sGamePath & "\dark.gam.orig", sGamePath & "\dark.gam")
        End If

        If System.IO.File.Exists(sGamePath & "\shock2.gam.orig") Then
            If System.IO.File.Exists(sGamePath & "\shock2.gam") Then IO.File.Delete(sGamePath & "\shock2.gam")
            System.IO.File.Move(sGamePath & "\shock2.gam.orig", sGamePath & "\shock2.gam")
        End If

        If System.IO.File.Exists(sGamePath & "\res\strings.crf.orig") Then
            If System.IO.File.Exists(sGamePath & "\res\strings.crf") Then IO.File.Delete(sGamePath & "\res\strings.crf")
            System.IO.File.Move(sGamePath & "\res\strings.crf.orig", sGamePath & "\res\strings.crf")
        End If

        ' The file is copied rather than moved, so user.cfg.bak stays in place. That keeps the
        ' back-up-once check above from ever replacing it with a generated config.
        If System.IO.File.Exists(sGamePath & "\user.cfg.bak") Then
            If System.IO.File.Exists(sGamePath & "\user.cfg") Then IO.File.Delete(sGamePath & "\user.cfg")
            System.IO.File.Copy(sGamePath & "\user.cfg.bak", sGamePath & "\user.cfg")
        End If

        If itmDebugLoggingEnabled.Checked Then
            WriteLog("Un-hiding TFMM")
        End If
        Me.Show()

    End Sub

    Public Sub TakeGameSnapshot(ByVal GameVersion As String)
        ' The snapshot starts from the parent folder of the path FindGamePath returns. The list is
        ' cleared first so entries from earlier snapshots don't mix in.
        fiArrayList.Clear()
        Dim objGameDir As New FileInfo(FindGamePath((GameVersion)))
        TakeGameSnapshot(objGameDir.Directory)

    End Sub

    Public Sub TakeGameSnapshot(ByVal di As System.IO.DirectoryInfo)
        Dim o As System.IO.DirectoryInfo
        ' The walk is depth-first: each subfolder's files are added before the files of the folder
        ' itself.
        For Each o In di.GetDirectories
            TakeGameSnapshot(o)
        Next

        Dim fi As IO.FileInfo
        For Each fi In di.GetFiles
            ' Entries are "full path,FILETIME" with 100-ns ticks since 1601 UTC.
            ' CompareGameSnapshot takes the path as the text before the last comma, so a path may
            ' hold commas.
            fiArrayList.Add(fi.FullName & "," & fi.LastWriteTime.ToFileTime)
        Next

    End Sub

    Private Sub CompareGameSnapshot()

        ' Names are lowercased before the lookup, so these entries must stay lowercase to match.
        Dim arrFilesInDirToIgnore() As String = {"startmis.sav", "cam.cfg", "tffm_info.fmi"}


        Dim strFileInfo As String
        Dim sReturn As String = ""
        For Each strFileInfo In fiArrayList
            ' The path is cut at the last comma, which leaves commas inside the path intact.
            Dim fiTemp As New FileInfo(strFileInfo.Substring(0, strFileInfo.LastIndexOf(",")))
            If Array.IndexOf(arrFilesInDirToIgnore, fiTemp.Name.ToLower) < 0 Then
                ' The stored FILETIME is text and is compared with the current Long through VB's
                ' implicit conversion. Files created after the snapshot are not in the list, so
                ' they are never reported.
                If fiTemp.LastWriteTime.ToFileTime <> strFileInfo.Substring(strFileInfo.LastIndexOf(",") + 1) Then
                    sReturn &= "The file: """ & fiTemp.FullName & """ has been modified." & vbCrLf
                End If
            End If
        Next

        ' The message appears only when at least one file differs.
        If sReturn <> "" Then MsgBox(sReturn, MsgBoxStyle.Information)

        ' Clearing the list means a later compare without a new snapshot reports nothing.
        fiArrayList.Clear()

    End Sub

    Private Sub txtFilter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilter.TextChanged
        ' The Execute button and the install item are turned off here; UpdateExecuteButton decides
        ' afterward whether they come back.
        btnExecute.Visible = False
        InstallMissionToolStripMenuItem.Enabled = False
        ' Splitting on single spaces turns doubled spaces into empty terms, which become LIKE '%%'
        ' and match every row.
        Dim strSearchValue() As String = txtFilter.Text.Split(" ")

        Dim sValue As String = ""
        For Each s As String In strSearchValue
            Dim sEscaped As String = ""
            For Each ch As Char In s
                ' Wrapping [, ], * and % in brackets makes them literal in a DataView LIKE
                ' pattern. For example, "50%" becomes "50[%]".
                If "[]*%".IndexOf(ch) >= 0 Then sEscaped &= "[" & ch & "]" Else sEscaped &= ch
            Next
            ' Single quotes are doubled so the term cannot end the string literal in the filter
            ' expression.
            sEscaped = sEscaped.Replace("'", "''")
            ' Each term must appear in the Filename or the Mission Name column, and all terms must
            ' match. For example, "dark bow" yields two parenthesised OR groups joined by AND.
            sValue &= "([Filename] LIKE '%" & sEscaped & "%' OR [Mission Name] LIKE '%" & sEscaped & "%') AND "
        Next
        ' TrimEnd strips trailing spaces, A, N and D characters. It stops at the closing
        ' parenthesis, so only the final " AND " is removed.
        sValue = sValue.TrimEnd(" ", "A", "N", "D")
        FMDV.RowFilter = sValue
        UpdateExecuteButton()
    End Sub

    Private Sub UninstallMissionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UninstallMissionToolStripMenuItem.Click
        ' Exactly one row must be selected, since the uninstall works on a single game path.
        If DataGridView3.SelectedRows.Count <> 1 Then
            MsgBox("Select a mission and try again.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Rows whose name ends in "(Original)" are refused, so the shipped missions can't be
        ' removed.
        If DataGridView3.SelectedRows(0).Cells("colName").Value.ToString.EndsWith("(Original)") Then
            MsgBox("Cannot unintall original missions.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim rtrn As MsgBoxResult = MsgBox("Are you sure you want to uninstall this mission?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)

        If rtrn <> MsgBoxResult.Yes Then
            Exit Sub
        Else
            ' Saves are archived and everything else is deleted. The tab handler then runs with no
            ' args to refresh the lists.
            UninstallGame(DataGridView3.SelectedRows(0).Cells("colGamePath").Value, UninstallModes.ArchiveSavesAndDeleteAllOther)
            TabControl1_SelectedIndexChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub itmT3SetGameResolution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmT3SetGameResolution.Click
        ' The resolution dialog edits t3main.exe under the application's T3Files folder, so that
        ' file must exist first.
        If Not IO.File.Exists(My.Application.Info.DirectoryPath & "\T3Files\t3main.exe") Then
            MsgBox("Cannot set T3 resolutions until game has been patched. Patch the game by removing T3.exe in the settings dialog and re-add it.", MsgBoxStyle.Exclamation)
            Return
        End If
        Dim objT3 As New dlgT3Resolution(My.Application.Info.DirectoryPath & "\T3Files\t3main.exe")
        objT3.Show(Me)
    End Sub

    Private Sub itmInstallDDFix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSS2InstallDdfix.Click, itmT1InstallDDFix.Click, itmT2InstallDDFix.Click
        ' One handler serves all three games. It dispatches on the late-bound control name, and an
        ' unknown name does nothing.
        Select Case sender.name
            Case "itmSS2InstallDdfix"
                DownloadDDFix(My.Resources.strSS2)
            Case "itmT1InstallDDFix"
                DownloadDDFix(My.Resources.strT1)
            Case "itmT2InstallDDFix"
                DownloadDDFix(My.Resources.strT2)
        End Select
    End Sub

    Private Sub itmGameScreenResolution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSS2GameScreenResolution.Click, itmT1GameScreenResolution.Click, itmT2GameScreenResolution.Click
        Select Case sender.name
            Case "itmSS2GameScreenResolution"
                SetGameResolution(My.Resources.strSS2)
            Case "itmT1GameScreenResolution"
                SetGameResolution(My.Resources.strT1)
            Case "itmT2GameScreenResolution"
                SetGameResolution(My.Resources.strT2)
        End Select
    End Sub

    Private Sub itmFullScreenMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSS2FullScreenMenu.Click, itmT1FullScreenMenu.Click, itmT2FullScreenMenu.Click
        Select Case sender.name
            Case "itmSS2FullScreenMenu"
                SetFullScreenMenu(My.Resources.strSS2)
            Case "itmT1FullScreenMenu"
                SetFullScreenMenu(My.Resources.strT1)
            Case "itmT2FullScreenMenu"
                SetFullScreenMenu(My.Resources.strT2)
        End Select
    End Sub

    Private Sub itmT3EditGameSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmT3EditGameSettings.Click
        ' Concatenating Nothing turns a null result into an empty string, and comparing a string
        ' with Nothing treats Nothing as empty. Either a null or an empty path therefore counts as
        ' not configured.
        If FindGamePath(My.Resources.strT3) & Nothing = Nothing Then
            MsgBox("Thief 3 is not configured", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        dlgT3DefaultIni.ShowDialog()
    End Sub
End Class
