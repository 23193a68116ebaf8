' Handles the main form's commands for mission archive files: rerunning setup, reconciling stored
' mission directories with the disk, moving, deleting, opening and inspecting selected archives,
' filtering the links list, exporting the visible grid and installing one mission. Most commands
' read the directory and file name cells of the selected DataGridView1 rows and join them with a
' backslash. They then either act on that file directly or hand a list of paths to a
' frmLongRunningProcess kept in LongRunProc. File changes are mirrored into the FMFiles and
' TFMMSetup tables through MDBNonquery, using SQL built from strings in which single quotes are
' doubled. After changing data or filters, many handlers call TabControl1_SelectedIndexChanged
' with Nothing arguments to refresh the current tab, and they share form state such as FMDIRS,
' FMDT, DLDT, DLDV, DBResetFlag and LongRunProc.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "Variables..."
#End Region

    ''' <summary>
    ''' Reruns setup in config mode, then refreshes menus, the file grid and the current tab.
    ''' </summary>
    Private Sub SetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupToolStripMenuItem.Click

        If LoadSettings(LoadSettingsModes.Config) = False Then
            'Init error or cancel.
            Application.Exit()
            ' Application.Exit does not stop this method by itself, so Exit Sub keeps the refresh
            ' steps below from running on a closing form.
            Exit Sub
        End If

        EnableMenuItems()
        LoadFMFilesGrid()

        ' DBResetFlag is set elsewhere; when it is true, the in-memory FMDT and DLDT tables are
        ' emptied and the flag is cleared, so the wipe happens once per reset.
        If DBResetFlag = True Then
            If FMDT.Rows.Count > 0 Then FMDT.Rows.Clear()
            If DLDT.Rows.Count > 0 Then DLDT.Rows.Clear()
            DBResetFlag = False
        End If
        TabControl1_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' For each stored directory missing on disk, the user chooses to repoint it, remove it or
    ''' cancel, and TFMMSetup, FMFiles and FMDIRS are kept in step before a synchronize run over the
    ''' remaining list.
    ''' </summary>
    Private Sub SynchronizeFileListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SynchronizeFileListToolStripMenuItem.Click

        Dim loopVar As Integer
        Dim eAns As DialogResult
        Dim objDir As FolderBrowserDialog

        ' Walks backwards so RemoveAt does not shift entries still to be visited.
        For loopVar = FMDIRS.Count - 1 To 0 Step -1
            If System.IO.Directory.Exists(CStr(FMDIRS.Item(loopVar))) = False Then
                ' The MsgBox result is cast to DialogResult; Yes, No and Cancel have the same
                ' numeric values in both enums, so the comparisons below hold.
                eAns = CType(MsgBox("The Fan Misson directory """ & FMDIRS.Item(loopVar) & """ does not exist. Do you want to change it (YES) or remove it (NO)?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, Nothing), DialogResult)
                If eAns = Windows.Forms.DialogResult.Cancel Then
                    ' Cancel ends the whole command with no synchronize run, while directories
                    ' already handled earlier in the loop stay changed in the database.
                    Exit Sub
                ElseIf eAns = Windows.Forms.DialogResult.No Then
                    ' Removing a directory deletes its setup row and every file record stored
                    ' under exactly that path; doubling the quote keeps a path containing an
                    ' apostrophe inside the SQL literal.
                    MDBNonquery("DELETE FROM TFMMSetup WHERE Data = '" & CStr(FMDIRS.Item(loopVar)).Replace("'", "''") & "'")
                    MDBNonquery("DELETE FROM FMFiles WHERE Directory = '" & CStr(FMDIRS.Item(loopVar)).Replace("'", "''") & "'")
                    FMDIRS.RemoveAt(loopVar)
                Else
                    'Change FMDIR.
                    objDir = New FolderBrowserDialog
                    objDir.Description = "Select Fan Mission Directory to replace """ & FMDIRS.Item(loopVar) & """"
                    ' Dismissing the folder dialog also aborts the whole command, so no
                    ' synchronize run starts.
                    If objDir.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                    ' Only rows whose stored value equals the old path exactly are rewritten, in
                    ' both tables.
                    MDBNonquery("UPDATE TFMMSetup SET Data = '" & objDir.SelectedPath.Replace("'", "''") & "' WHERE Data = '" & CStr(FMDIRS.Item(loopVar)).Replace("'", "''") & "'")
                    MDBNonquery("UPDATE FMFiles SET Directory = '" & objDir.SelectedPath.Replace("'", "''") & "' WHERE Directory = '" & CStr(FMDIRS.Item(loopVar)).Replace("'", "''") & "'")
                    ' The list entry is replaced in place so the synchronize run below receives
                    ' the new path.
                    FMDIRS.Item(loopVar) = objDir.SelectedPath
                    objDir = Nothing
                End If
            End If
        Next loopVar

        ' The reconciled FMDIRS list is passed to the long-running form in SynchronizeDirs mode,
        ' and the current tab is refreshed afterwards.
        LongRunProc = New frmLongRunningProcess(frmLongRunningProcess.Proc.SynchronizeDirs, FMDIRS)
        TabControl1_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Collects full paths of the selected rows for ParseZipFiles mode; for example, directory
    ''' C:\FMs and file a.zip give C:\FMs\a.zip, since directories are held without a trailing
    ''' backslash.
    ''' </summary>
    Private Sub GetMissionInformationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetMissionInformationToolStripMenuItem.Click
        Dim SelectedFiles As New ArrayList
        Dim objRow As DataGridViewRow

        For Each objRow In DataGridView1.SelectedRows
            SelectedFiles.Add(objRow.Cells(My.Resources.strDirectory).Value & "\" & objRow.Cells(My.Resources.strFilename).Value)
        Next

        LongRunProc = New frmLongRunningProcess(frmLongRunningProcess.Proc.ParseZipFiles, SelectedFiles)
    End Sub

    ''' <summary>
    ''' A right-click on a row that is not selected makes it the only selected row, so the context
    ''' menu acts on it; a header cell (row index -1) or an already selected row leaves a multi-row
    ''' selection intact.
    ''' </summary>
    Private Sub DataGridView1_CellContextMenuStripNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles DataGridView1.CellContextMenuStripNeeded

        If e.RowIndex < 0 Then Exit Sub
        If DataGridView1.Rows(e.RowIndex).Selected = True Then Exit Sub

        'Clear existing selection.
        While DataGridView1.SelectedRows.Count > 0
            ' Index 0 is cleared on each pass because SelectedRows shrinks as rows are deselected.
            DataGridView1.SelectedRows(0).Selected = False
        End While

        DataGridView1.Rows(e.RowIndex).Selected = True
    End Sub

    Private Sub OpenSelectedMissionZipFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenSelectedMissionZipFileToolStripMenuItem.Click

        ' Process.Start opens the archive with whatever program the shell associates with it; any
        ' exception, such as a missing file, is shown as a message.
        If DataGridView1.SelectedRows.Count <> 1 Then
            MsgBox("Select a single Mission file to open.", MsgBoxStyle.Information)
        Else
            Try
                Process.Start(DataGridView1.SelectedRows(0).Cells(My.Resources.strDirectory).Value & "\" & DataGridView1.SelectedRows(0).Cells(My.Resources.strFilename).Value)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same path collection as the information command, but the list is handed over in TestZipFiles
    ''' mode.
    ''' </summary>
    Private Sub TestSelectedMissToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim SelectedFiles As New ArrayList
        Dim objRow As DataGridViewRow

        For Each objRow In DataGridView1.SelectedRows
            SelectedFiles.Add(objRow.Cells(My.Resources.strDirectory).Value & "\" & objRow.Cells(My.Resources.strFilename).Value)
        Next

        LongRunProc = New frmLongRunningProcess(frmLongRunningProcess.Proc.TestZipFiles, SelectedFiles)
    End Sub

    ''' <summary>
    ''' One handler serves all four site checkboxes and builds an OR filter; with sites A and B
    ''' checked, ctlTf is " OR [Web Site]='A' OR [Web Site]='B'".
    ''' </summary>
    Private Sub chkWebSites_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepOfMetalAndGold.CheckedChanged, chkShadowDarkKeep.CheckedChanged, chkCheapThiefMissions.CheckedChanged, chkThiefTheCircle.CheckedChanged
        Dim ctlTf As String = ""
        If chkCheapThiefMissions.Checked = True Then ctlTf = ctlTf & " OR [Web Site]='Cheap Thief Missions'"
        If chkThiefTheCircle.Checked = True Then ctlTf = ctlTf & " OR [Web Site]='Thief: The Circle'"
        If chkKeepOfMetalAndGold.Checked = True Then ctlTf = ctlTf & " OR [Web Site]='Keep Of Metal And Gold'"
        If chkShadowDarkKeep.Checked = True Then ctlTf = ctlTf & " OR [Web Site]='ShadowDark Keep'"
        ' Substring(4) drops the leading " OR ", leaving "[Web Site]='A' OR [Web Site]='B'"; with
        ' nothing checked the filter stays empty, which shows every row.
        If ctlTf <> "" Then ctlTf = ctlTf.Substring(4)
        DLDV.RowFilter = ctlTf

        TabControl1_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Unchecking the boxes fires chkWebSites_CheckedChanged, which resets the filter, and the name
    ''' filter then replaces it, so site and name filters are never combined.
    ''' </summary>
    Private Sub btnLinksFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLinksFind.Click

        chkCheapThiefMissions.Checked = False
        chkThiefTheCircle.Checked = False
        chkKeepOfMetalAndGold.Checked = False
        chkShadowDarkKeep.Checked = False
        ' The text is matched anywhere in the mission name; an empty box gives LIKE '%%', which
        ' matches every row.
        DLDV.RowFilter = "[Mission Name] LIKE '%" & txtLinksFind.Text.Replace("'", "''") & "%'"

        TabControl1_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub txtLinksFind_TextChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ControlChars.Cr Then btnLinksFind.PerformClick()
    End Sub


    ''' <summary>
    ''' Moves each selected archive to a chosen folder, asking before overwriting, then updates its
    ''' database record and grid cell.
    ''' </summary>
    Private Sub MoveSelectedMissionFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveSelectedMissionFilesToolStripMenuItem.Click
        Dim objRow As DataGridViewRow
        Dim NewDir As String = ""

        Dim objDir As New FolderBrowserDialog

        'Get user to choose directory.
        With objDir
            .ShowNewFolderButton = True
            .Description = "Move Selected Files To..."
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            NewDir = .SelectedPath
            ' The trailing backslash lets file names be appended directly; a drive root such as
            ' D:\ already ends with one.
            If NewDir.EndsWith("\") = False Then NewDir = NewDir & "\"
        End With

        For Each objRow In DataGridView1.SelectedRows
            If File.Exists(NewDir & objRow.Cells(My.Resources.strFilename).Value) = True Then
                Select Case MsgBox(objRow.Cells(My.Resources.strFilename).Value & " already exists in the destination directory. Do you want to overwrite it?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, Nothing)
                    ' No skips only this file (move, database and cell update); Cancel stops the
                    ' remaining files, and earlier moves stay done.
                    Case MsgBoxResult.No : GoTo NewIteration
                    Case MsgBoxResult.Cancel : Exit Sub
                    Case MsgBoxResult.Yes : File.Delete(NewDir & objRow.Cells(My.Resources.strFilename).Value)
                End Select
            End If
            File.Move(objRow.Cells(My.Resources.strDirectory).Value & "\" & objRow.Cells(My.Resources.strFilename).Value, NewDir & objRow.Cells(My.Resources.strFilename).Value)

            ' The database stores directories without the trailing backslash, so it is trimmed,
            ' and the record is matched by old directory plus file name.
            MDBNonquery("UPDATE FMFiles SET Directory='" & NewDir.TrimEnd("\"c).Replace("'", "''") & "' " & _
                        "WHERE Directory='" & Convert.ToString(objRow.Cells(My.Resources.strDirectory).Value).Replace("'", "''") & "' " & _
                        "AND Filename='" & Convert.ToString(objRow.Cells(My.Resources.strFilename).Value).Replace("'", "''") & "'")

            ' Updating the cell keeps the grid pointing at the new location, so later commands on
            ' this row find the file.
            objRow.Cells(My.Resources.strDirectory).Value = NewDir.TrimEnd("\"c)
            ' DoEvents lets the form repaint between moves of large files.
            Application.DoEvents()
NewIteration:
        Next
    End Sub

    Private Sub DeleteSelectedMissionFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteSelectedMissionFilesToolStripMenuItem.Click
        Dim lX As Integer

        ' Only Yes proceeds; No and Cancel both leave the files untouched.
        If MsgBox("Are you sure you wish to permanently erase these files from your hard drive?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, Nothing) <> MsgBoxResult.Yes Then Exit Sub

        ' Walks backwards because deleting a row shifts the indexes of later rows.
        For lX = DataGridView1.Rows.Count - 1 To 0 Step -1
            If DataGridView1.Rows(lX).Selected = True Then
                ' File.Delete raises no error for a file already gone, as long as its directory
                ' exists, so the record is still removed.
                File.Delete(DataGridView1.Item(My.Resources.strDirectory, lX).Value & "\" & DataGridView1.Item(My.Resources.strFilename, lX).Value)
                MDBNonquery("DELETE FROM FMFiles WHERE Directory='" & Convert.ToString(DataGridView1.Item(My.Resources.strDirectory, lX).Value).Replace("'", "''") & "' AND " & _
                "Filename='" & Convert.ToString(DataGridView1.Item(My.Resources.strFilename, lX).Value).Replace("'", "''") & "'")
                ' Deleting through the bound DataRowView removes the row from the grid's data
                ' source, which is what drops it from DataGridView1.
                CType(DataGridView1.Rows(lX).DataBoundItem, DataRowView).Delete()
            End If
        Next lX
    End Sub

    Private Sub ViewImagesInMissionFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewImagesInMissionFileToolStripMenuItem.Click

        If DataGridView1.SelectedRows.Count <> 1 Then
            MsgBox("Select a single Mission file to open.", MsgBoxStyle.Information)
        Else
            ' The viewer is built from the one selected archive's full path; nothing here keeps a
            ' reference to it.
            Dim objView As New ImageViewer(DataGridView1.SelectedRows(0).Cells(My.Resources.strDirectory).Value & "\" & DataGridView1.SelectedRows(0).Cells(My.Resources.strFilename).Value)
        End If
    End Sub

    Private Sub BrowseMultiMediaInMissionFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseMultiMediaInMissionFileToolStripMenuItem.Click
        Dim objView As MultiMedia

        If DataGridView1.SelectedRows.Count <> 1 Then
            MsgBox("Select a single Mission file to open.", MsgBoxStyle.Information)
        Else
            objView = New MultiMedia(DataGridView1.SelectedRows(0).Cells(My.Resources.strDirectory).Value & "\" & DataGridView1.SelectedRows(0).Cells(My.Resources.strFilename).Value)
        End If
    End Sub

    ''' <summary>
    ''' Enter in the search box runs the same search as the Find button.
    ''' </summary>
    Private Sub txtLinksFind_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLinksFind.KeyPress
        If e.KeyChar = vbCr Then btnLinksFind.PerformClick()
    End Sub

    Private Sub SaveListAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveListAsToolStripMenuItem.Click

        Dim objSaveAs As New SaveFileDialog

        With objSaveAs
            .FileName = ""
            .Filter = "Comma Delimited (*.csv)|*.csv|Web Page (*.html)|*.html"
            .FilterIndex = 0
            .OverwritePrompt = True
            .Title = "List will be saved as currently sorted..."

            ' The chosen extension decides the format; the test is case-insensitive, and a name
            ' ending in neither .csv nor .html writes nothing.
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            If .FileName.ToUpper.EndsWith(".CSV") Then SaveAsCSV(.FileName)
            If .FileName.ToUpper.EndsWith(".HTML") Then SaveAsHTML(.FileName)
        End With
    End Sub

    ''' <summary>
    ''' Writes the grid of the current tab in its displayed column and row order, skipping the ID
    ''' column and quoting every field; a value He said "hi" becomes "He said ""hi""".
    ''' </summary>
    Private Sub SaveAsCSV(ByVal file As String)
        Dim lColumn As Integer
        Dim lRow As Integer

        Dim objWrite As New IO.StreamWriter(file, False)
        Dim outstring As String

        'Work out what grid is being used.
        Dim objGrid As DataGridView = Nothing
        If TabControl1.SelectedIndex = 0 Then objGrid = DataGridView1
        If TabControl1.SelectedIndex = 2 Then objGrid = DataGridView2

        'Write headers.
        outstring = ""
        For lColumn = 0 To objGrid.ColumnCount - 1
            If objGrid.Columns(lColumn).Name = "ID" Then Continue For
            outstring = outstring & """" & objGrid.Columns(lColumn).Name & ""","
        Next lColumn
        ' TrimEnd strips the comma left after the last quoted field.
        objWrite.WriteLine(outstring.TrimEnd(","c))

        'Output each row.
        For lRow = 0 To objGrid.RowCount - 1
            outstring = ""
            For lColumn = 0 To objGrid.ColumnCount - 1
                If objGrid.Columns(lColumn).Name = "ID" Then Continue For
                ' Quotes inside a value are doubled, as CSV reads them.
                outstring = outstring & """" & Convert.ToString(objGrid.Item(lColumn, lRow).Value).Replace("""", """""") & ""","
            Next lColumn
            objWrite.WriteLine(outstring.TrimEnd(","c))
        Next lRow

        ' Closing the writer flushes buffered text to the file before the confirmation is shown.
        objWrite.Close()
        MsgBox("List has been saved to: " & file, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Writes the current tab's grid as an HTML table in display order, skipping ID and turning
    ''' Directory and Download URL cells into links whose target is their own text.
    ''' </summary>
    Private Sub SaveAsHTML(ByVal file As String)
        Dim lColumn As Integer
        Dim lRow As Integer
        Dim outstring As String = ""
        Dim objWrite As New StreamWriter(file, False)
        Dim objGrid As DataGridView = Nothing
        Dim strVal As String

        'Work out what grid is being used.
        If TabControl1.SelectedIndex = 0 Then objGrid = DataGridView1
        If TabControl1.SelectedIndex = 2 Then objGrid = DataGridView2

        objWrite.Write("<html><head><meta http-equiv=""Content-Type"" content=""text/html; charset=windows-1252"">" & _
                       "<title>Thief Fan Mission Manager List</title></head>" & _
                       "<body><div align=""center""><table border=""1"" width=""100%"" id=""table1"">")

        'Write headers.
        objWrite.Write("<TR>")
        For lColumn = 0 To objGrid.ColumnCount - 1
            If objGrid.Columns(lColumn).Name = "ID" Then Continue For
            outstring = outstring & "<td><u><b>" & objGrid.Columns(lColumn).Name & _
                        "</b></u></td>"
        Next lColumn
        objWrite.Write(outstring & "</TR>")

        'Output each row.
        For lRow = 0 To objGrid.RowCount - 1
            outstring = "<TR>"
            For lColumn = 0 To objGrid.ColumnCount - 1
                If objGrid.Columns(lColumn).Name = "ID" Then Continue For
                strVal = ""
                Try
                    ' CStr throws on a DBNull cell; the empty Catch leaves strVal as "", which the
                    ' next step turns into a non-breaking space.
                    strVal = CStr(objGrid.Item(lColumn, lRow).Value)
                Catch : End Try
                ' Empty cells get &nbsp; so the table still draws their borders.
                If strVal = "" Then strVal = "&nbsp;"
                If objGrid.Columns(lColumn).Name = My.Resources.strDirectory Or _
                   objGrid.Columns(lColumn).Name = "Download URL" Then
                    strVal = "<A HREF=""" & strVal & """>" & _
                              strVal & "</A>"
                End If
                outstring = outstring & "<TD>" & strVal & "</TD>"
            Next lColumn
            objWrite.Write(outstring & "</TR>")
        Next lRow

        objWrite.Write("</table></div></body></html>")

        objWrite.Close()
        MsgBox("List has been saved to: " & file, MsgBoxStyle.Information)
    End Sub

    Private Sub CheckForNewerVersionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForNewerVersionToolStripMenuItem.Click
        Dim findurl As String = "http://fm-updates.example/Thief/ThiefFanMissionManager.htm"
        Dim sURLSource As String = GetWebPageSource(findurl)
        ' A page that could not be fetched (GetWebPageSource has said so) or that lacks the marker
        ' holds no version to compare.
        If sURLSource.IndexOf("Current Version: <b>v") < 0 Then Exit Sub

        ' 21 is the length of the marker text, so startp points just past the v; for "Current
        ' Version: <b>v2.3.1</b>", webversion becomes "2.3.1".
        Dim startp As Integer = sURLSource.IndexOf("Current Version: <b>v") + 21
        Dim webversion As String = sURLSource.Substring(startp, sURLSource.IndexOf("<", startp) - startp).Trim()
        ' The parts are compared as numbers, so 2.10.0 is newer than 2.9.0.
        If New Version(webversion) <= New Version(ver) Then
            MsgBox("You have the latest version.", MsgBoxStyle.Information)
        Else
            If MsgBox("There is a new version available. Do you wish to go to the web site?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Shows the release page in the embedded browser on tab 1 and refreshes that tab
                ' before setting the status text.
                WebBrowser1.Navigate(findurl)
                TabControl1.SelectedIndex = 1
                TabControl1_SelectedIndexChanged(Nothing, Nothing)
                lblStatus.Text = "Thief Fan Mission Manager"
            End If
        End If
    End Sub

    Private Sub MakeADonationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakeADonationToolStripMenuItem.Click
        Donation.Show()
    End Sub

    ''' <summary>
    ''' Installs the single selected mission into its own folder under TARGETDIR, using the game
    ''' path that matches the mission's recorded game version.
    ''' </summary>
    Private Sub InstallMission()
        If DataGridView1.SelectedRows.Count <> 1 Then
            MsgBox("Select 1 Game and try again.", MsgBoxStyle.Information)
        Else
            ' The version cell stays DBNull until mission information has been gathered, and the
            ' game path cannot be chosen without it.
            If IsDBNull(DataGridView1.SelectedRows(0).Cells("Thief Version").Value) = True Then
                MsgBox("The Mission File has not been queried for version information. Please get the information before installing.", MsgBoxStyle.Information)
            Else
                Dim gamepath As String = FindGamePath(CStr(DataGridView1.SelectedRows(0).Cells("Thief Version").Value))
                ' Concatenating Nothing yields a string, and VB treats Nothing as equal to an
                ' empty string, so this test is true both when no path is found and when an empty
                ' one is returned.
                If gamepath & Nothing = Nothing Then
                    MsgBox("Please add the " & DataGridView1.SelectedRows(0).Cells("Thief Version").Value & " executable in Thief FM Manager Setup and try again.", MsgBoxStyle.Exclamation)
                Else
                    'Determine if destination folder already exists, and if user wants to reinstall.
                    Dim source As String = DataGridView1.SelectedRows(0).Cells(My.Resources.strDirectory).Value & "\" & DataGridView1.SelectedRows(0).Cells(My.Resources.strFilename).Value

                    ' The folder name is the file name with ".zip" removed; for example,
                    ' mission1.zip becomes TARGETDIR\mission1.
                    Dim dir As String = TARGETDIR & "\" & DataGridView1.SelectedRows(0).Cells(My.Resources.strFilename).Value.ToString.Replace(".zip", "")
                    If Directory.Exists(dir) Then
                        If MsgBox("Game is already installed. Do you want to delete and re-install?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
                        ' An existing folder is passed to UninstallGame with DeleteAllFilesButSave
                        ' before it is recreated.
                        UninstallGame(dir, UninstallModes.DeleteAllFilesButSave)
                    End If
                    ' CreateDirectory also succeeds when the folder still exists after the
                    ' uninstall step.
                    Directory.CreateDirectory(dir)

                    ' The info file records the mission name, the game version and "0" before the
                    ' install starts.
                    WriteTFFM_InfoFile(dir, CStr(DataGridView1.SelectedRows(0).Cells("Mission Name").Value), CStr(DataGridView1.SelectedRows(0).Cells("Thief Version").Value), "0")

                    ' InstallGame returns the long-running form, which is kept in LongRunProc like
                    ' the other background runs.
                    LongRunProc = InstallGame(dir, source, gamepath)
                End If
            End If
        End If
    End Sub

End Class
