''' <summary>
''' Setup dialog that keeps the TFMMSetup settings table, where each row pairs a Data value with a
''' DataType tag ('FMDIR', 'GAMEDIR', 'TARGETDIR' or 'T3AFFINITY'). It holds the fan mission
''' folders, game executables, target game directory and Thief 3 affinity flag. dlgSetup_Load reads
''' these rows through GetDIRS into the shared FMDIRS, GAMEDIRS and TARGETDIR values and binds the
''' lists to them. Every handler that changes a row calls dlgSetup_Load again, so the screen and the
''' shared values are refreshed from the database. Paths are passed through unc.GetUniversalName
''' before storage, except the target directory.
''' </summary>
Public Class dlgSetup

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Two-step pick: a root folder, then several subfolders under it. Each chosen folder goes to
    ''' AddFMDir as a String sender, so it takes the path branch there. Each add reloads the dialog.
    ''' </summary>
    Private Sub btnMultiAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMultiAdd.Click
        Dim tmpFBD As New FolderBrowserDialog
        tmpFBD.Description = "Select Root Folder for Multi-Folder Select"
        tmpFBD.SelectedPath = LastFolderBrowserLocation
        If Not tmpFBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        ' The root is remembered even if the second dialog is cancelled.
        LastFolderBrowserLocation = tmpFBD.SelectedPath

        Dim tmpMFS As New MultiFolderSelectDialog(tmpFBD.SelectedPath)
        If Not tmpMFS.ShowDialog = Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        For Each strAddDir As String In tmpMFS.SelectedFolders
            AddFMDir(strAddDir, Nothing)
        Next
        tmpMFS = Nothing
        tmpFBD = Nothing
    End Sub

    ''' <summary>
    ''' Serves both as the Add button's click handler and as a direct call, where sender is a folder
    ''' path string instead of a control.
    ''' </summary>
    Private Sub AddFMDir(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddDir.Click
        Dim strDir As String = ""
        ' The test needs the exact Button type; any other sender is treated as the path itself.
        If sender.GetType Is GetType(Button) Then
            ' CREATE A FOLDER BROWSER AND SET DEFAULT
            Dim tmpFBD As New FolderBrowserDialog
            With tmpFBD
                .SelectedPath = LastFolderBrowserLocation
                .Description = "Add Thief Fan Mission Directory"
                If Not .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                LastFolderBrowserLocation = .SelectedPath
            End With
            strDir = unc.GetUniversalName(tmpFBD.SelectedPath)
        Else
            strDir = unc.GetUniversalName(sender)
        End If

        Dim tmpCN As New OleDb.OleDbConnection(MDBConnStr)
        ' The duplicate check compares the converted path against Data in rows of every DataType,
        ' not only FMDIR rows.
        Dim tmpCMD As New OleDb.OleDbCommand("SELECT COUNT(*) FROM TFMMSetup WHERE Data = '" & Scrub(strDir) & "'", tmpCN)
        tmpCN.Open()
        Dim intDirCount As Integer = tmpCMD.ExecuteScalar
        tmpCN.Close()

        If intDirCount > 0 Then
            MsgBox("Directory """ & strDir & """ has already been added.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The same connection object is reopened for the insert after being closed following the
        ' count.
        tmpCMD = New OleDb.OleDbCommand("INSERT INTO TFMMSetup (Data,DataType) VALUES ('" & Scrub(strDir) & "','FMDIR')", tmpCN)
        tmpCN.Open()
        tmpCMD.ExecuteNonQuery()
        tmpCN.Close()
        dlgSetup_Load(Nothing, Nothing)
    End Sub

    Private Sub dlgSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' DataSource is cleared before each assignment so the ListBox re-reads the ArrayList. A
        ' plain ArrayList raises no change notices, and rebinding the same instance would
        ' otherwise show stale items.
        lstFMDirs.DataSource = Nothing
        FMDIRS = GetDIRS(My.Resources.strFM)
        lstFMDirs.DataSource = FMDIRS
        lstGameExes.DataSource = Nothing
        GAMEDIRS = GetDIRS(My.Resources.strGAME)
        lstGameExes.DataSource = GAMEDIRS

        Dim arrTarget As ArrayList = GetDIRS(My.Resources.strTARGET)
        ' Only the first TARGETDIR row is used, and an empty string stands for "not set".
        If arrTarget.Count > 0 Then
            TARGETDIR = arrTarget(0)
        Else
            TARGETDIR = ""
        End If
        lblTargetGameDir.Text = TARGETDIR

        ' Setting Checked raises chkT3Affinity_CheckedChanged when the value differs, which writes
        ' the setting back to the database.
        chkT3Affinity.Checked = T3ProcessorAffinity

        ' ENABLE / DISABLE CHECKBOXES BASED ON FOUND EXES
        chkT1.Checked = False
        chkT2.Checked = False
        chkT3.Checked = False
        chkSS2.Checked = False
        ' The loop runs backwards because entries can be removed inside it. Removing while going
        ' forward would shift the next item into the current index and skip it.
        For intGameExeIndex As Integer = GAMEDIRS.Count - 1 To 0 Step -1

            Dim strGameExe As String = GAMEDIRS(intGameExeIndex)
            If Not IO.File.Exists(strGameExe) Then
                ' GAME NO LONGER EXISTS
                lstGameExes.DataSource = Nothing
                ' Deletes every row whose Data equals the missing path, whatever its DataType.
                MDBNonquery("DELETE FROM TFMMSetup WHERE Data = '" & Scrub(strGameExe) & "'")
                GAMEDIRS.Remove(strGameExe)
                lstGameExes.DataSource = GAMEDIRS
                GoTo skipgame
            End If
            Dim tmpFI As New IO.FileInfo(strGameExe)
            ' Matching is by file name only and ignores case, so "C:\Games\THIEF2.EXE" checks
            ' chkT2. Other names check nothing.
            Select Case tmpFI.Name.ToLower
                Case Is = "thief.exe"
                    chkT1.Checked = True
                Case Is = "thief2.exe"
                    chkT2.Checked = True
                Case Is = "t3.exe"
                    chkT3.Checked = True
                Case Is = "shock2.exe"
                    chkSS2.Checked = True
            End Select
skipgame:
        Next
    End Sub

    Private Sub btnRemoveDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveDir.Click
        If lstFMDirs.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Only SelectedItem is removed, even when several items are selected.
        MDBNonquery("DELETE FROM TFMMSetup WHERE Data = '" & Scrub(lstFMDirs.SelectedItem.ToString) & "'")
        dlgSetup_Load(Nothing, Nothing)
    End Sub

    Private Sub btnClearAllSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearAllSettings.Click
        Dim strQ As String = "This will completly erase everything in the database. Are you sure you wish to do this?"
        ' Both No and Cancel leave the database untouched.
        If MsgBox(strQ, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        ' Empties the settings table and the FMFiles and FMLinks tables. The reload that follows
        ' then shows empty lists and an empty target directory.
        MDBNonquery("DELETE FROM TFMMSetup")
        MDBNonquery("DELETE FROM FMFiles")
        MDBNonquery("DELETE FROM FMLinks")
        dlgSetup_Load(Nothing, Nothing)
        DBResetFlag = True
        MsgBox("Database has been reset.", MsgBoxStyle.Information)
    End Sub

    Private Sub btnCompactAndRepair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompactAndRepair.Click
        mdb.CompactAndRepair()
    End Sub

    Private Sub btnRemoveGameExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveGameExe.Click
        If lstGameExes.SelectedItem Is Nothing Then
            Exit Sub
        End If
        ' The database delete is what lasts. dlgSetup_Load replaces GAMEDIRS with a fresh read
        ' from the table.
        MDBNonquery("DELETE FROM TFMMSetup WHERE Data = '" & Scrub(lstGameExes.SelectedItem.ToString) & "'")
        For intGameExeIndex As Integer = GAMEDIRS.Count - 1 To 1 Step -1
            If GAMEDIRS(intGameExeIndex) = lstGameExes.SelectedItem.ToString Then
                GAMEDIRS.RemoveAt(intGameExeIndex)
            End If
        Next
        dlgSetup_Load(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Thief 3 must be patched first, downloading the patch files if the user agrees. Thief and
    ''' Thief 2 must pass CheckT1T2Optimization. If either requirement fails, the method exits and
    ''' nothing is stored.
    ''' </summary>
    Private Sub btnLocateGameExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocateGameExe.Click
        Dim tmpOFD As New OpenFileDialog
        With tmpOFD
            .Filter = "Game Executables|thief.exe;thief2.exe;t3.exe;shock2.exe"
            .Multiselect = False
            .Title = "Select a Game Executable"
        End With

        If tmpOFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim strFileName As String = unc.GetUniversalName(tmpOFD.FileName)

            If tmpOFD.SafeFileName.ToLower.EndsWith("t3.exe") Then
                If Not CheckT3Files(strFileName) Then
                    If MessageBox.Show("To make it possible to play Thief 3 Fan Missions, the program will download a zip file to patch the Thief 3 Game. Do you wish to allow this?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        Exit Sub
                    End If
                    DownloadT3Files()
                End If
                PatchT3Game(strFileName)
                IsT3Patched = CheckT3Files(strFileName)
            End If

            If tmpOFD.SafeFileName.ToLower.EndsWith("thief.exe") Then
                IsT1Optimized = CheckT1T2Optimization(strFileName)
                If Not IsT1Optimized Then Exit Sub
            End If

            If tmpOFD.SafeFileName.ToLower.EndsWith("thief2.exe") Then
                IsT2Optimized = CheckT1T2Optimization(strFileName)
                If Not IsT2Optimized Then Exit Sub
            End If

            ' Keeps one entry per executable name. Picking D:\New\thief2.exe deletes a stored
            ' C:\Old\thief2.exe, because LIKE '%thief2.exe' matches any Data ending in that name.
            ' The pattern '%thief.exe' does not match thief2.exe.
            MDBNonquery("DELETE FROM TFMMSetup WHERE Data LIKE '%" & Scrub(tmpOFD.SafeFileName) & "'")

            For intGameExeIndex As Integer = GAMEDIRS.Count - 1 To 1 Step -1
                If GAMEDIRS(intGameExeIndex).tolower.EndsWith(tmpOFD.SafeFileName.ToLower) Then
                    GAMEDIRS.RemoveAt(intGameExeIndex)
                End If
            Next

            MDBNonquery("INSERT INTO TFMMSetup (Data,DataType) VALUES ('" & Scrub(strFileName) & "','GAMEDIR')")
        End If
        tmpOFD = Nothing
        ' Runs even when the file dialog was cancelled, so the lists are redrawn either way.
        dlgSetup_Load(Nothing, Nothing)
    End Sub

    Private Sub btnSetGameDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetGameDir.Click
        Dim tmpFBD As New FolderBrowserDialog
        With tmpFBD
            .Description = "Select Target Game Directory"
            .ShowNewFolderButton = True
        End With
        If Not tmpFBD.ShowDialog = Windows.Forms.DialogResult.OK Then Exit Sub
        lblTargetGameDir.Text = tmpFBD.SelectedPath
        TARGETDIR = tmpFBD.SelectedPath
        ' Delete-then-insert keeps a single TARGETDIR row. The path is stored as selected, without
        ' the universal-name conversion.
        MDBNonquery("DELETE FROM TFMMSetup WHERE DataType = 'TARGETDIR'")
        MDBNonquery("INSERT INTO TFMMSetup (Data, DataType) VALUES ('" & Scrub(tmpFBD.SelectedPath) & "','TARGETDIR')")
        tmpFBD = Nothing
    End Sub

    Private Sub chkT3Affinity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkT3Affinity.CheckedChanged
        T3ProcessorAffinity = chkT3Affinity.Checked
        ' SEE IF THE SETTING HAS BEEN ESTABLISHED YET
        If CDbl(MDBScalar("SELECT COUNT(*) FROM TFMMSetup WHERE DataType = 'T3AFFINITY'")) = 0 Then
            ' The Boolean is joined into the SQL text as "True" or "False". An insert is done when
            ' no T3AFFINITY row exists yet, and an update otherwise, so there is at most one such
            ' row.
            MDBNonquery("INSERT INTO TFMMSetup (Data, DataType) VALUES ('" & T3ProcessorAffinity & "','T3AFFINITY')")
        Else
            MDBNonquery("UPDATE TFMMSetup SET Data = '" & T3ProcessorAffinity & "' WHERE DataType = 'T3AFFINITY'")
        End If
    End Sub
End Class
