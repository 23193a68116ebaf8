' Drives the main window of a fan-mission manager. On load it opens the Jet database in the
' program folder, checks that the mission, game and target folders are configured, and works out
' which games are installed. It then fills two grids: one from the FMFiles table for local mission
' files, and one from the FMLinks table for download links. Both grids are bound through
' DataTables keyed on ID and DataViews. Menu, button and grid events lead to installing, playing,
' filtering, web navigation or database writes. Most of these paths end with a direct call to
' TabControl1_SelectedIndexChanged, which serves as the general refresh of status labels and
' toolbar state. Long tasks run in frmLongRunningProcess, whose events reload or patch the grids.
Imports System
Imports System.IO
Imports System.Windows.Forms.TreeView
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft
Imports Microsoft.Win32
Imports ICSharpCode.SharpZipLib.Tar
Imports Thief_Fan_Mission_Manager.modGlobals
Imports DevIL
Imports System.Management
Imports System.Threading



Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"

    ''' <summary>
    ''' Declared WithEvents so that the Done and RefreshFilesGrid handlers below attach to whichever
    ''' instance is assigned, as in btnShowMissions_Click. Assigning a new instance moves the
    ''' handlers to it.
    ''' </summary>
    Private WithEvents LongRunProc As frmLongRunningProcess

    ''' <summary>
    ''' Config opens the setup dialog before the folder check; Check shows it only if the
    ''' configuration turns out to be incomplete.
    ''' </summary>
    Private Enum LoadSettingsModes
        Check
        Config
    End Enum
    Private Enum UninstallModes
        DeleteAllFilesAndFolders
        DeleteAllFilesButSave
        ArchiveSavesAndDeleteAllOther
    End Enum
    ''' <summary>
    ''' Used by the grid loaders to re-invoke themselves on the grid's thread when they are called
    ''' from a long-running process event.
    ''' </summary>
    Private Delegate Sub LoadFMLinksGridDelegate()
    Private Delegate Sub LoadFMFilesGridDelegate()
    Private Delegate Sub UpdateExecuteButtonDelegate()

    'CellValueChange in DGV1 commits value to MDB


    Private Sub btnExecute_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles itmPlayMission.DropDownItemClicked, btnExecute.DropDownItemClicked
        ' The first two characters of the item text hold the mission ID. For example, "7 Name"
        ' gives "7 " and then "7", while "12 Name" gives 12. The string converts implicitly to
        ' Integer, so a prefix that isn't a number throws here.
        Dim ID As Integer = e.ClickedItem.Text.Substring(0, 2).Trim
        ' The sender is typed Object, so this call is late-bound. The dropdown and the context
        ' menu are closed before the game starts.
        sender.hidedropdown()
        ContextMenuStrip2.Hide()
        PlayMission(ID)
    End Sub

    Private Sub btnExecute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InstallMissionToolStripMenuItem.Click, itmPlayMission.Click, btnExecute.ButtonClick
        ' Three controls share this handler, so it dispatches on the sender's Name. Play requests
        ' from here pass ID 0, whereas the dropdown items pass a specific ID.
        Select Case sender.name
            Case "itmPlayMission"
                sender.hidedropdown()
                ContextMenuStrip2.Hide()
                PlayMission(0)
            Case "InstallMissionToolStripMenuItem"
                InstallMission()
            Case "btnExecute"
                ' The main button's action follows its current caption. Both the install caption
                ' and the re-install caption lead to InstallMission. A caption that matches none
                ' of these does nothing.
                Select Case btnExecute.Text
                    Case My.Resources.strInstallMission, My.Resources.strRe & My.Resources.strInstallMission
                        InstallMission()
                    Case My.Resources.strPlayMission
                        PlayMission(0)
                End Select
        End Select
    End Sub


    Private Sub LongRunProc_Done(ByVal e As frmLongRunningProcess.Proc) Handles LongRunProc.Done
        ' Each finished task kind refreshes what it changed. The grid loaders check
        ' InvokeRequired, so the thread that raises Done does not matter.
        Select Case e
            Case frmLongRunningProcess.Proc.GetWebLinks
                LoadFMLinksGrid()
            Case frmLongRunningProcess.Proc.SynchronizeDirs
                LoadFMFilesGrid()
            Case frmLongRunningProcess.Proc.UnzipMissionFile
                MsgBox("Mission has been successfully installed.", MsgBoxStyle.Information)
        End Select
    End Sub

    Private Sub LongRunProc_RefreshFilesGrid(ByVal fDir As String, ByVal fName As String) Handles LongRunProc.RefreshFilesGrid
        ' Patches a single row while a long task runs, instead of reloading the whole grid.
        RefreshFMFilesGrid(fDir, fName)
    End Sub

    'Form Stuff
#End Region

#Region "Form Events"
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Startup order matters: paths and the connection are set up before LoadSettings and
        ' before any MDBScalar call.
        Me.Text &= " v" & ver

        ' An optional test culture replaces both thread cultures before the grids are filled.
        If testCultureInfo IsNot Nothing Then
            Threading.Thread.CurrentThread.CurrentCulture = testCultureInfo
            Threading.Thread.CurrentThread.CurrentUICulture = testCultureInfo
        End If

        ' AppPth ends in a backslash so that file names can be appended directly.
        AppPth = My.Application.Info.DirectoryPath & "\"
        MDBFile = AppPth & "TFMM.mdb"
        MDBConnStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MDBFile & ";User Id=admin;Password=;"
        modGlobals.MDBConn = New OleDbConnection(MDBConnStr)
        ' If the user declines to configure, LoadSettings returns False and the application exits
        ' without loading the grids.
        If LoadSettings(LoadSettingsModes.Check) = False Then
            Application.Exit()
        Else
            ' The COUNT check means a missing T3AFFINITY row leaves T3ProcessorAffinity at its
            ' current value.
            If MDBScalar("SELECT COUNT(*) FROM TFMMSetup WHERE DataType = 'T3AFFINITY'") > 0 Then
                T3ProcessorAffinity = MDBScalar("SELECT Data FROM TFMMSetup WHERE DataType = 'T3AFFINITY'")
            End If
            ' A missing or unconvertible MAX_CASH row is ignored and the item keeps its designer
            ' check state. itmMaxCash_Click stores "True" or "False", and both convert back to
            ' Boolean.
            Try
                itmMaxCashT1.Checked = MDBScalar("SELECT Data FROM TFMMSetup WHERE DataType = 'MAX_CASH_T1'")
            Catch
            End Try
            Try
                itmMaxCashT2.Checked = MDBScalar("SELECT Data FROM TFMMSetup WHERE DataType = 'MAX_CASH_T2'")
            Catch
            End Try

            EnableMenuItems()

            ' Each loader ends by calling TabControl1_SelectedIndexChanged, so the status labels
            ' reflect the freshly loaded tables.
            LoadFMFilesGrid()
            LoadFMLinksGrid()
            If LoggingEnabled Then WriteLog("Application Started")
        End If
    End Sub

    ''' <summary>
    ''' Loops until the FM, game and target folder lists each have at least one entry, or until the
    ''' user declines the setup dialog. The function returns True only in the first case. Languages
    ''' are loaded in either case.
    ''' </summary>
    Private Function LoadSettings(ByVal Mode As LoadSettingsModes) As Boolean
        LoadSettings = False
        If Mode = LoadSettingsModes.Config Then dlgSetup.ShowDialog()

        Do
            FMDIRS = GetDIRS(My.Resources.strFM)
            GAMEDIRS = GetDIRS(My.Resources.strGAME)
            Dim TDIRS As ArrayList = GetDIRS(My.Resources.strTARGET)
            TARGETDIR = ""
            If FMDIRS.Count > 0 And GAMEDIRS.Count > 0 And TDIRS.Count > 0 Then
                ' Only the first configured target folder is used.
                TARGETDIR = TDIRS.Item(0)
                ' Appending Nothing turns a Nothing result into a string, and VB compares a
                ' Nothing string as equal to "". So both Nothing and "" count as not installed.
                If FindGamePath(My.Resources.strSS2) & Nothing = Nothing Then
                    IsSS2Installed = False
                Else
                    IsSS2Installed = True
                End If
                If FindGamePath(My.Resources.strT1) & Nothing = Nothing Then
                    IsT1Installed = False
                Else
                    IsT1Installed = True
                End If
                If FindGamePath(My.Resources.strT2) & Nothing = Nothing Then
                    IsT2Installed = False
                Else
                    IsT2Installed = True
                End If
                If FindGamePath(My.Resources.strT3) & Nothing = Nothing Then
                    IsT3Installed = False
                Else
                    IsT3Installed = True
                End If
                ' Menus are re-enabled here because the install flags have just changed.
                EnableMenuItems()
                LoadSettings = True
                Exit Do
            End If
            ' Choosing No leaves the function False, and Form1_Load then exits the application.
            If MsgBox("The program can't function until it is configured. Do you wish to configure now?", _
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                dlgSetup.ShowDialog()
            Else
                Exit Do
            End If
        Loop
        LoadLanguages()
    End Function

    ''' <summary>
    ''' Reads Languages.txt from the program folder and skips lines starting with "!". Each line
    ''' whose key before the first "=" is "language" contributes the text after that "=". For
    ''' example, "language=French" gives "French". If the file is missing, Languages is left
    ''' unchanged.
    ''' </summary>
    Private Sub LoadLanguages()
        Dim strPth As String = My.Application.Info.DirectoryPath & "\Languages.txt"
        If IO.File.Exists(strPth) = False Then
            MsgBox("The ""Languages.txt"" file is missing. Alternate languages will not be loaded.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim alLanguages As New ArrayList
        Dim SR As New StreamReader(strPth)
        Dim line As String
        While Not SR.EndOfStream
            line = SR.ReadLine
            If line.StartsWith("!") Then
                Continue While
            End If
            If line.Split("="c)(0) = "language" Then _
                alLanguages.Add(line.Split("="c)(1))
        End While
        SR.Close()
        SR = Nothing
        ' ToArray with a type returns an untyped Array of strings.
        Languages = alLanguages.ToArray(GetType(String))
    End Sub

    ''' <summary>
    ''' Every item mirrors either the FM folder count or one of the install flags. Call it whenever
    ''' those change.
    ''' </summary>
    Private Sub EnableMenuItems()
        SynchronizeFileListToolStripMenuItem.Enabled = (FMDIRS.Count > 0)
        GetMissionInformationToolStripMenuItem.Enabled = (FMDIRS.Count > 0)
        SystemShock2ToolStripMenuItem.Enabled = IsSS2Installed
        itmSS2FullScreenMenu.Enabled = IsSS2Installed
        itmSS2GameScreenResolution.Enabled = IsSS2Installed
        itmSS2InstallDdfix.Enabled = IsSS2Installed
        Thief1ToolStripMenuItem.Enabled = IsT1Installed
        itmMaxCashT1.Enabled = IsT1Installed
        itmT1FullScreenMenu.Enabled = IsT1Installed
        itmT1GameScreenResolution.Enabled = IsT1Installed
        itmT1InstallDDFix.Enabled = IsT1Installed
        Thief2ToolStripMenuItem.Enabled = IsT2Installed
        itmMaxCashT2.Enabled = IsT2Installed
        itmT2FullScreenMenu.Enabled = IsT2Installed
        itmT2GameScreenResolution.Enabled = IsT2Installed
        itmT2InstallDDFix.Enabled = IsT2Installed
        Thief3ToolsMenuItem.Enabled = IsT3Installed
        itmT3EditGameSettings.Enabled = IsT3Installed
        itmT3SetGameResolution.Enabled = IsT3Installed
    End Sub

    ''' <summary>
    ''' Collects the text before each occurrence of splitby, moving 3 characters past the start of
    ''' each match. Text after the last match is not returned. Example: "a - b - c" split by " - "
    ''' gives {"a","b"}.
    ''' </summary>
    Private Function MySplit(ByVal str As String, ByVal splitby As String) As String()
        Dim out(-1) As String
        Do Until Not str.Contains(splitby)
            ' The array grows by one slot for each match found.
            ReDim Preserve out(out.Length)
            out(out.Length - 1) = str.Substring(0, str.IndexOf(splitby))
            str = str.Substring(str.IndexOf(splitby) + 3)
        Loop
        Return out
    End Function


    ''' <summary>
    ''' Writes each edited cell straight to the FMFiles row named by the hidden ID column. The
    ''' column name is bracketed because names such as "Mission Name" contain spaces. Only Mission
    ''' Name and Thief Version are editable, as set in LoadFMFilesGrid. A DBNull value skips Scrub.
    ''' Any affected-row count other than 1 reports a failure.
    ''' </summary>
    Private Sub DGV1CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        Dim fld As String = "[" & DataGridView1.Columns(e.ColumnIndex).Name & "]"
        Dim ID As Int32 = DataGridView1.Rows(e.RowIndex).Cells("ID").Value
        Dim val As Object = DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value
        If val IsNot DBNull.Value Then val = Scrub(CStr(val))
        Dim sql As String = "UPDATE FMFiles SET " & fld & "='" & val & "' WHERE ID=" & ID
        If MDBNonquery(sql) <> 1 Then MsgBox("Update Failed!")
    End Sub

    Private Sub LoadFMLinksGrid()
        If DataGridView2.InvokeRequired Then
            DataGridView2.Invoke(New LoadFMLinksGridDelegate(AddressOf LoadFMLinksGrid))
            Exit Sub
        End If
        ' The whole FMLinks table is reloaded each time. The ID primary key lets DataTable lookups
        ' find rows.
        DLDT = MDBQuery("SELECT * FROM FMLinks")

        'Key column
        Dim key(0) As DataColumn
        key(0) = DLDT.Columns("ID")
        DLDT.PrimaryKey = key
        DLDV = New DataView(DLDT)
        With DataGridView2
            .DataSource = DLDV
            .Columns("ID").Visible = False
        End With
        Dim LinkColumn As New DataGridViewLinkColumn
        With LinkColumn
            .Name = "Download URL"
            .HeaderText = "Download URL"
            .DataPropertyName = "Download URL"
        End With

        Try
            DataGridView2.Columns.Remove("Download URL")
            DataGridView2.Columns.Add(LinkColumn)
            ' The link colours are set once the column is in the grid, which Mono needs.
            With LinkColumn
                .ActiveLinkColor = Color.White
                .LinkBehavior = LinkBehavior.SystemDefault
                .LinkColor = Color.Blue
                .TrackVisitedState = True
                .VisitedLinkColor = Color.YellowGreen
            End With
        Catch

        End Try
        ' Refreshes the labels for the current tab, then runs the website checkbox handler as
        ' though a box had been toggled.
        TabControl1_SelectedIndexChanged(Nothing, Nothing)
        chkWebSites_CheckedChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Rebuilds the files grid from FMFiles. The ID primary key is needed by the Rows.Find calls in
    ''' both RefreshFMFilesGrid overloads. The new DataView becomes the target of the version filter
    ''' in ViewFMsToolStripMenuItem_Click.
    ''' </summary>
    Private Sub LoadFMFilesGrid()
        If DataGridView1.InvokeRequired Then
            DataGridView1.Invoke(New LoadFMFilesGridDelegate(AddressOf LoadFMFilesGrid))
            Exit Sub
        End If
        FMDT = MDBQuery("SELECT * FROM FMFiles")

        'Key Column
        Dim key(0) As DataColumn
        key(0) = FMDT.Columns("ID")
        FMDT.PrimaryKey = key
        FMDV = New DataView(FMDT)

        With DataGridView1
            ' Mono commits the open edit of an unchanged cell when the source is replaced; the
            ' edit is cancelled first so that no write-back of the old row follows.
            .CancelEdit()
            .DataSource = FMDV
            .Columns("ID").Visible = False
            ' Only the two columns that DGV1CellValueChanged writes back are made editable; all
            ' others are read-only.
            For iCOL As Integer = 0 To .Columns.Count - 1
                Select Case .Columns(iCOL).Name
                    Case "Mission Name", "Thief Version"
                        .Columns(iCOL).ReadOnly = False
                    Case Else
                        .Columns(iCOL).ReadOnly = True
                End Select
            Next
            ' Binding opened an edit on the hidden ID cell; it is dropped, not written back, as the
            ' current cell moves to a visible one.
            .CancelEdit()
            ' Moves the current cell to the visible Filename column of the first row when there
            ' are rows.
            If .RowCount > 0 Then .CurrentCell = .Rows(0).Cells("Filename")
        End With
        TabControl1_SelectedIndexChanged(Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Looks up the file's database row by directory and filename, finds the cached row through its
    ''' ID primary key, and copies three fields into it. The bound grid then shows them. Single
    ''' quotes are doubled inside the literals; for example, "Thief's" becomes "Thief''s".
    ''' </summary>
    Private Sub RefreshFMFilesGrid(ByVal fDir As String, ByVal fName As String)
        Dim TempDT As DataTable = MDBQuery("SELECT * FROM FMFiles WHERE [Directory]='" & Replace(fDir, "'", "''") & "' AND [Filename]='" & Replace(fName, "'", "''") & "'")
        Dim DR As DataRow = FMDT.Rows.Find(TempDT.Rows(0).Item("ID"))
        Dim rowindex As Integer = FMDT.Rows.IndexOf(DR)
        With FMDT.Rows(rowindex)
            .Item("Mission Name") = TempDT.Rows(0).Item("Mission Name")
            .Item("Thief Version") = TempDT.Rows(0).Item("Thief Version")
            .Item("File Status") = TempDT.Rows(0).Item("File Status")
        End With

        ' The cell-click handler is rerun with no arguments so that UI depending on the selection
        ' follows the changed row.
        DataGridView1_CellMouseClick(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Same copy as above, keyed by ID, but this overload does not rerun the cell-click handler.
    ''' </summary>
    Private Sub RefreshFMFilesGrid(ByVal ID As Integer)
        Dim DR As DataRow = FMDT.Rows.Find(ID)
        Dim rowindex As Integer = FMDT.Rows.IndexOf(DR)
        Dim TempDT As DataTable = MDBQuery("SELECT * FROM FMFiles WHERE ID=" & ID)
        With FMDT.Rows(rowindex)
            .Item("Mission Name") = TempDT.Rows(0).Item("Mission Name")
            .Item("Thief Version") = TempDT.Rows(0).Item("Thief Version")
            .Item("File Status") = TempDT.Rows(0).Item("File Status")
        End With
    End Sub


    'Find the first number in the string and return it
    Private Function GetNums(ByVal inStr As String) As String
        ' Splits on single spaces and returns the first token that IsNumeric accepts. For example,
        ' "Part 2 of 5" gives "2". It returns "" when no token is numeric.
        For Each item As String In inStr.Split(" "c)
            If IsNumeric(item) Then Return item
        Next
        Return ""
    End Function

#End Region

#Region "Webpage/Online Files Stuff"
    ''' <summary>
    ''' Builds an OR chain from the checked version items. With T1 and SS2 checked, the filter is
    ''' "[Thief Version]='T1' OR [Thief Version]='SS2'". With none checked the filter is empty and
    ''' every row shows.
    ''' </summary>
    Private Sub ViewFMsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T1FMsToolStripMenuItem.Click, T2FMsToolStripMenuItem.Click, T3FMsToolStripMenuItem.Click, SS2FMsToolStripMenuItem.Click
        Dim rf As String = ""
        If T1FMsToolStripMenuItem.Checked Then
            rf = rf & "[Thief Version]=" & "'T1' OR "
        End If
        If T2FMsToolStripMenuItem.Checked Then
            rf = rf & "[Thief Version]=" & "'T2' OR "
        End If
        If T3FMsToolStripMenuItem.Checked Then
            rf = rf & "[Thief Version]=" & "'T3' OR "
        End If
        If SS2FMsToolStripMenuItem.Checked Then
            rf = rf & "[Thief Version]=" & "'SS2' OR "
        End If
        If rf.EndsWith("OR ") Then
            ' TrimEnd removes the trailing " OR " character by character and stops at the closing
            ' quote of the last value.
            rf = rf.TrimEnd(" "c, "O"c, "R"c)
        End If
        ' Errors are swallowed, including the case where FMDV is still Nothing before the first
        ' load.
        Try
            FMDV.RowFilter = rf
            TabControl1_SelectedIndexChanged(Nothing, Nothing)
        Catch
        End Try
    End Sub
    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        DataGridView1.SelectAll()
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex raises SelectedIndexChanged only if the tab actually changes. The
    ''' explicit call refreshes the labels even when tab 1 is already shown. The status text is set
    ''' afterwards because that refresh overwrites it with the page title.
    ''' </summary>
    Private Sub ThiefMissionscomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThiefMissionscomToolStripMenuItem.Click
        WebBrowser1.Navigate("http://www.thiefmissions.com")
        TabControl1.SelectedIndex = 1
        TabControl1_SelectedIndexChanged(Nothing, Nothing)
        lblStatus.Text = "Cheap Thief Missions"
    End Sub

    Private Sub ThroughTheLookingGlassToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThroughTheLookingGlassToolStripMenuItem.Click
        WebBrowser1.Navigate("http://www.ttlg.com")
        TabControl1.SelectedIndex = 1
        TabControl1_SelectedIndexChanged(Nothing, Nothing)
        lblStatus.Text = "Through The Looking Glass"
    End Sub

    Private Sub ThiefTheCircleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThiefTheCircleToolStripMenuItem.Click
        WebBrowser1.Navigate("http://www.thief-thecircle.com")
        TabControl1.SelectedIndex = 1
        TabControl1_SelectedIndexChanged(Nothing, Nothing)
        lblStatus.Text = "Thief: The Circle"
    End Sub

    Private Sub TheKeepOfMetalAndGoldToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TheKeepOfMetalAndGoldToolStripMenuItem.Click
        WebBrowser1.Navigate("http://www.KeepOfMetalAndGold.com")
        TabControl1.SelectedIndex = 1
        TabControl1_SelectedIndexChanged(Nothing, Nothing)
        lblStatus.Text = "The Keep Of Metal And Gold"
    End Sub

    Private Sub ShadowDarkKeepToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShadowDarkKeepToolStripMenuItem.Click
        WebBrowser1.Navigate("http://www.ShadowDarkKeep.com")
        TabControl1.SelectedIndex = 1
        TabControl1_SelectedIndexChanged(Nothing, Nothing)
        lblStatus.Text = "ShadowDark Keep"
    End Sub

    ''' <summary>
    ''' Unlike the items above, this one relies only on the SelectedIndexChanged event, so staying
    ''' on tab 1 does not refresh the labels.
    ''' </summary>
    Private Sub TheSouthQuarterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TheSouthQuarterToolStripMenuItem.Click
        WebBrowser1.Navigate("http://www.southquarter.com/downloads/missions_view.php")
        TabControl1.SelectedIndex = 1
        lblStatus.Text = "The SouthQuarter"
    End Sub

    Private Sub EidosForumsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EidosForumsToolStripMenuItem.Click
        WebBrowser1.Navigate("http://forums.eidosgames.com/forumdisplay.php?s=&forumid=7")
        TabControl1.SelectedIndex = 1
        lblStatus.Text = "Eidos Thief Forums"
    End Sub

    Private Sub ShadowSpawnPageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShadowSpawnPageToolStripMenuItem.Click
        WebBrowser1.Navigate("http://www.angelfire.com/games4/shadowspawn/")
        TabControl1.SelectedIndex = 1
        lblStatus.Text = "Shadowspawn's Thief Page"
    End Sub

    Private Sub ThiefDarkFateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThiefDarkFateToolStripMenuItem.Click
        WebBrowser1.Navigate("http://translate.google.com/translate?js=n&prev=_t&hl=en&ie=UTF-8&layout=2&eotf=1&sl=ru&tl=en&u=http%3A%2F%2Fdarkfate.ru%2F&act=url")
        TabControl1.SelectedIndex = 1
        lblStatus.Text = "Thief: the Dark Fate"
    End Sub


    ''' <summary>
    ''' Collects keys for the checked sites and starts a GetWebLinks task with them. Its Done event
    ''' reloads the links grid.
    ''' </summary>
    Private Sub btnShowMissions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowMissions.Click
        Dim opts As New ArrayList
        If chkKeepOfMetalAndGold.Checked Then opts.Add("KOMAG")
        If chkThiefTheCircle.Checked Then opts.Add("Circle")
        If chkCheapThiefMissions.Checked Then opts.Add("Cheap")
        If chkShadowDarkKeep.Checked Then opts.Add("Shadow")
        LongRunProc = New frmLongRunningProcess(frmLongRunningProcess.Proc.GetWebLinks, opts)
    End Sub

    Private Sub DataGridView2_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        ' Header clicks report index -1 and are ignored, as are clicks outside the Download URL
        ' column.
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then
            Exit Sub
        End If
        If DataGridView2.Columns(e.ColumnIndex).Name <> "Download URL" Then
            Exit Sub
        End If
        Dim ln As String = DataGridView2.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
        ' Links to two known hosts are resolved through their pages. Any other link is opened
        ' directly, and for a .zip link the current tab stays shown.
        If ln.ToLower.StartsWith("http://www.thief-thecircle.com") Then
            DownloadFromThiefTheCircle(ln)
        ElseIf ln.ToLower.StartsWith("http://www.thiefmissions.com") Then
            DownloadFromCheapThiefMissions(ln)
        Else
            WebBrowser1.Navigate(ln)
            If Not ln.ToLower.EndsWith(".zip") Then TabControl1.SelectedIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' Fetches the page source and follows its first absolute anchor. An empty result stops here.
    ''' </summary>
    Private Sub DownloadFromThiefTheCircle(ByVal link As String)
        Dim strSRC As String = GetWebPageSource(link)
        If strSRC = "" Then Exit Sub
        ' A page with no absolute link has nothing to follow.
        If strSRC.IndexOf("<a href=""http:") < 0 Then Exit Sub
        Dim iMarker As Integer = strSRC.IndexOf("<a href=""http:") + 9
        Dim ln As String = strSRC.Substring(iMarker, strSRC.IndexOf("""", iMarker) - iMarker)
        ' An info.cgi link to the other known host is rewritten into its download form rather than
        ' opened as a page.
        If ln.ToLower.Contains("thiefmissions.com/info.cgi?") Then
            DownloadFromCheapThiefMissions(ln)
        Else
            WebBrowser1.Navigate(ln)
            If Not ln.ToLower.EndsWith(".zip") Then TabControl1.SelectedIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' Turns an info page link into its download link. For example, ".../info.cgi?m=x" becomes
    ''' ".../download.cgi?m=x". Every occurrence of info.cgi is replaced.
    ''' </summary>
    Private Sub DownloadFromCheapThiefMissions(ByVal link As String)
        If link = "" Then Exit Sub
        link = link.Replace("info.cgi", "download.cgi")
        WebBrowser1.Navigate(link)
        TabControl1.SelectedIndex = 1
    End Sub

#End Region

    ''' <summary>
    ''' Serves both as the tab-change event and, called with Nothing arguments, as the general
    ''' refresh. It first clears the patch combo and the execute dropdown, then sets the labels and
    ''' menu states for the current tab.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        cboPatch.Visible = False
        cboPatch.Items.Clear()
        btnExecute.DropDownItems.Clear()
        Select Case TabControl1.SelectedIndex
            Case 0
                lblFilter.Visible = True
                txtFilter.Visible = True
                ' The Catch covers FMDT still being Nothing before the first load; the labels are
                ' then blanked.
                Try
                    lblStatus.Text = "Total Mission Files: " & FMDT.Rows.Count
                    lblShowing.Text = "Missions Files Displayed: " & DataGridView1.RowCount
                Catch ex As Exception
                    lblShowing.Text = ""
                    lblSettings.Text = ""
                End Try
                SaveListAsToolStripMenuItem.Enabled = True
                ' The cell-click handler is rerun so that the selection-dependent controls are
                ' restored on tab 0.
                DataGridView1_CellMouseClick(Nothing, Nothing)
            Case 1 'WebPages
                InstallMissionToolStripMenuItem.Enabled = False
                itmPlayMission.Enabled = False
                lblFilter.Visible = False
                txtFilter.Visible = False
                btnExecute.Visible = False
                cboPatch.Visible = False
                Try
                    lblStatus.Text = WebBrowser1.DocumentTitle
                Catch
                End Try
                lblShowing.Text = ""
                lblSettings.Text = ""
                SaveListAsToolStripMenuItem.Enabled = False
            Case 2 'Download List
                InstallMissionToolStripMenuItem.Enabled = False
                itmPlayMission.Enabled = False
                lblFilter.Visible = False
                txtFilter.Visible = False
                btnExecute.Visible = False
                cboPatch.Visible = False
                ' The Catch covers DLDT still being Nothing before the links grid is loaded.
                Try
                    lblStatus.Text = "Missions Available: " & DLDT.Rows.Count
                    lblShowing.Text = "Missions Displayed: " & DataGridView2.RowCount
                Catch ex As Exception
                    lblShowing.Text = ""
                    lblSettings.Text = ""
                End Try
                lblSettings.Text = ""
                SaveListAsToolStripMenuItem.Enabled = True
            Case 3 'My Fan Missions
                lblFilter.Visible = False
                txtFilter.Visible = False
                ' Tab 3 is rebuilt from a fresh directory scan each time it is shown, and its
                ' status counts the rows that scan produced.
                DataGridView3.Rows.Clear()
                ScanGameDirectories()
                lblStatus.Text = "Missions Playable: " & DataGridView3.RowCount
                lblShowing.Text = ""
                DataGridView3_SelectionChanged(sender, Nothing)
        End Select
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub LanguageFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LanguageFileToolStripMenuItem.Click
        Try
            ' Opens the language file with the program associated with .txt in the shell; any
            ' error is shown to the user.
            Process.Start(My.Application.Info.DirectoryPath & "\Languages.txt")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub itmDebugLoggingEnabled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmDebugLoggingEnabled.Click
        ' Copies the item's check state into the global flag that guards WriteLog calls.
        LoggingEnabled = itmDebugLoggingEnabled.Checked
    End Sub

    ''' <summary>
    ''' Stores the check mark as MAX_CASH_T1 or MAX_CASH_T2, which Form1_Load reads back.
    ''' </summary>
    Private Sub itmMaxCash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmMaxCashT1.Click, itmMaxCashT2.Click
        ' Deleting and then inserting keeps a single row per key. OleDb parameters are positional
        ' for the ? marks, so the order of the Add calls must match the SQL. The late-bound
        ' Checked value is stored as "True" or "False".
        Dim DataType As String = IIf(sender Is itmMaxCashT1, "MAX_CASH_T1", "MAX_CASH_T2")
        Dim deleteCmd As New OleDbCommand("DELETE FROM TFMMSetup WHERE DataType = ?", MDBConn)
        deleteCmd.Parameters.AddWithValue("@DataType", DataType)
        Dim insertCmd As New OleDbCommand("INSERT INTO TFMMSetup (DataType, Data) VALUES (?, ?)", MDBConn)
        insertCmd.Parameters.AddWithValue("@DataType", DataType)
        insertCmd.Parameters.AddWithValue("@Data", sender.Checked.ToString)
        ' The connection is opened explicitly around the two commands and closed after them.
        MDBConn.Open()
        deleteCmd.ExecuteNonQuery()
        insertCmd.ExecuteNonQuery()
        MDBConn.Close()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox1.ShowDialog()
    End Sub

End Class
