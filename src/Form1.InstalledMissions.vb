' Lists, shows and removes installed missions and game copies on the main form.
' ScanGameDirectories fills DataGridView3 with one row for each detected game executable and one
' for each folder under TARGETDIR that holds a TFFM_info.fmi file, and WriteTFFM_InfoFile writes
' that same key=value file back after a cell edit. Selecting a row in DataGridView3 sets up the
' play button, its menu twin and the patch list, then builds info tabs from the row's files.
' Selecting in DataGridView1 drives the install button through UpdateExecuteButton and
' MissionDirExists. UninstallGame removes a mission folder, optionally zipping its save folders
' first through ZipDirectories.
Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class Form1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Removes GameDir by one of three modes; only top-level files and folders are examined, and
	''' any folder whose lower-cased name starts with "save" (such as "Saves" or "SAVE01") counts as
	''' a save folder.
	''' </summary>
	Private Sub UninstallGame(ByVal GameDir As String, ByVal UninstallMode As UninstallModes)
		If LoggingEnabled Then WriteLog("Uninstalling " & GameDir & " : " & UninstallMode.ToString)
		Select Case UninstallMode
			Case UninstallModes.DeleteAllFilesAndFolders
				Directory.Delete(GameDir, True)
			' Files and non-save folders are deleted first, so the zip made next holds only the
			' save folders; the whole directory is then removed.
			Case UninstallModes.ArchiveSavesAndDeleteAllOther
				Dim dirGameDir As New DirectoryInfo(GameDir)
				For Each FileItem As FileInfo In dirGameDir.GetFiles
					FileItem.Delete()
				Next
				For Each DirItem As DirectoryInfo In dirGameDir.GetDirectories
					If Not DirItem.Name.ToLower.StartsWith("save") Then
						DirItem.Delete(True)
					End If
				Next
				dirGameDir = Nothing
				Call ZipDirectories(GameDir)
				Directory.Delete(GameDir, True)
			' Same pruning as the archive mode, but the save folders stay on disk and GameDir
			' itself is kept.
			Case UninstallModes.DeleteAllFilesButSave
				Dim dirGameDir As New DirectoryInfo(GameDir)
				For Each FileItem As FileInfo In dirGameDir.GetFiles
					FileItem.Delete()
				Next
				For Each DirItem As DirectoryInfo In dirGameDir.GetDirectories
					If Not DirItem.Name.ToLower.StartsWith("save") Then
						DirItem.Delete(True)
					End If
				Next
				dirGameDir = Nothing
		End Select
	End Sub

	''' <summary>
	''' Zips the whole of GameDir, subfolders included, into one archive named after the folder in
	''' lower case, as the install looks it up. For example, GameDir "C:\Games\Mission1" gives
	''' TARGETDIR\TFMM Archived Saves\mission1.saves.zip.
	''' </summary>
	Private Sub ZipDirectories(ByVal GameDir As String)
		If LoggingEnabled Then WriteLog("Zipping " & GameDir & " saves directory to " & TARGETDIR & "\TFMM Archived Saves")
		Dim dirGameDir As New DirectoryInfo(GameDir)
		' The archive folder is created on demand so the first uninstall with archiving does not
		' fail on a missing path.
		If Not Directory.Exists(TARGETDIR & "\TFMM Archived Saves") Then
			Directory.CreateDirectory(TARGETDIR & "\TFMM Archived Saves")
		End If
		Dim fz As New FastZip
		' Passing True for recursion with an empty file filter zips every file, and empty save
		' folders are still recorded as directory entries.
		fz.CreateEmptyDirectories = True
		fz.CreateZip(TARGETDIR & "\TFMM Archived Saves\" & dirGameDir.Name.ToLower & ".saves.zip", GameDir, True, "")
	End Sub

	''' <summary>
	''' Sets the install button and its menu item from the single selected DataGridView1 row; when
	''' called from another thread it re-runs itself on the UI thread through Invoke and returns.
	''' </summary>
	Private Sub UpdateExecuteButton()
		If DataGridView1.InvokeRequired Then
			DataGridView1.Invoke(New UpdateExecuteButtonDelegate(AddressOf UpdateExecuteButton))
			Exit Sub
		End If
		If DataGridView1.SelectedRows.Count = 1 Then
			' The button is hidden when File Status has any value, or when Thief Version or
			' Mission Name is empty, and the early exit leaves the menu item disabled with its
			' text unchanged.
			If Not IsDBNull(DataGridView1.SelectedRows(0).Cells("File Status").Value) Or _
			   IsDBNull(DataGridView1.SelectedRows(0).Cells("Thief Version").Value) Or
			   IsDBNull(DataGridView1.SelectedRows(0).Cells("Mission Name").Value) Then
				btnExecute.Visible = False
				InstallMissionToolStripMenuItem.Enabled = False
				Exit Sub
			End If

			' An existing target folder turns the caption into the re-install form, built by
			' joining the two resource strings.
			If MissionDirExists() Then
				btnExecute.Text = My.Resources.strRe & My.Resources.strInstallMission
			Else
				btnExecute.Text = My.Resources.strInstallMission
			End If

			' A Thief Version value matching none of the four game strings keeps whatever image
			' the button already had.
			Select Case DataGridView1.SelectedRows(0).Cells("Thief Version").Value
				Case My.Resources.strT1
					btnExecute.Image = My.Resources.T1
				Case My.Resources.strT2
					btnExecute.Image = My.Resources.T2
				Case My.Resources.strT3
					btnExecute.Image = My.Resources.T3
				Case My.Resources.strSS2
					btnExecute.Image = My.Resources.SS2
			End Select
			btnExecute.Visible = True
		Else
			btnExecute.Visible = False
		End If
		' The menu item always mirrors the button: caption prefixed with "2. ", enabled only while
		' the button is visible, and the same image.
		InstallMissionToolStripMenuItem.Text = "2. " & btnExecute.Text
		InstallMissionToolStripMenuItem.Enabled = btnExecute.Visible
		InstallMissionToolStripMenuItem.Image = btnExecute.Image
	End Sub

	Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
		UpdateExecuteButton()
	End Sub

	Private Sub DataGridView1_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseClick
		UpdateExecuteButton()
	End Sub

	''' <summary>
	''' Configures play controls for the selected DataGridView3 row; a grid with one row returns at
	''' once, leaving the controls as they were.
	''' </summary>
	Private Sub DataGridView3_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView3.SelectionChanged
		If DataGridView3.RowCount = 1 Then Exit Sub
		If DataGridView3.SelectedRows.Count = 1 Then
			btnExecute.Text = My.Resources.strPlayMission
			If itmDebugLoggingEnabled.Checked Then WriteLog("Selected Mission: " & DataGridView3.SelectedRows(0).Cells("colGame").Value)
			' Each game gets its own patch choices with "Normal" preselected; T3 hides the patch
			' list, and only T1 and T2 rows marked "(Original)" get the original-mission names as
			' drop-down entries on both the button and the menu item.
			Select Case DataGridView3.SelectedRows(0).Cells("colGame").Value
				Case My.Resources.strSS2
					btnExecute.DropDownItems.Clear()
					itmPlayMission.DropDownItems.Clear()
					cboPatch.Items.Clear()
					cboPatch.Items.Add("Normal")
					cboPatch.Items.Add("anisotropic")
					cboPatch.Items.Add("crion")
					cboPatch.Items.Add("earthquakedamage")
					cboPatch.Items.Add("garboshnik")
					cboPatch.Items.Add("goit")
					cboPatch.SelectedIndex = 0
					cboPatch.Visible = True
					btnExecute.Image = My.Resources.SS2
					itmPlayMission.Image = My.Resources.SS2
				Case My.Resources.strT1
					cboPatch.Items.Clear()
					cboPatch.Items.Add("Normal")
					cboPatch.Items.Add("Ultimate Difficulty")
					cboPatch.Items.Add("Zombie Mode")
					cboPatch.SelectedIndex = 0
					cboPatch.Visible = True
					btnExecute.DropDownItems.Clear()
					itmPlayMission.DropDownItems.Clear()
					If DataGridView3.SelectedRows(0).Cells("colName").Value.Contains("(Original)") Then
						For Each sTxt As String In T1OriginalMissions
							btnExecute.DropDownItems.Add(sTxt)
							itmPlayMission.DropDownItems.Add(sTxt)
						Next
					End If
					btnExecute.Image = My.Resources.T1
					itmPlayMission.Image = My.Resources.T1
				Case My.Resources.strT2
					cboPatch.Items.Clear()
					cboPatch.Items.Add("Normal")
					cboPatch.Items.Add("Ultimate Difficulty")
					cboPatch.SelectedIndex = 0
					cboPatch.Visible = True
					btnExecute.DropDownItems.Clear()
					itmPlayMission.DropDownItems.Clear()
					If DataGridView3.SelectedRows(0).Cells("colName").Value.Contains("(Original)") Then
						For Each sTxt As String In T2OriginalMissions
							btnExecute.DropDownItems.Add(sTxt)
							itmPlayMission.DropDownItems.Add(sTxt)
						Next
					End If
					btnExecute.Image = My.Resources.T2
					itmPlayMission.Image = My.Resources.T2
				Case My.Resources.strT3
					btnExecute.DropDownItems.Clear()
					itmPlayMission.DropDownItems.Clear()
					cboPatch.Visible = False
					btnExecute.Image = My.Resources.T3
					itmPlayMission.Image = My.Resources.T3
			End Select
			itmPlayMission.Enabled = True
			btnExecute.Visible = True

			' Builds the info tabs only after the controls are set, and only when exactly one row
			' is selected, since DisplayMissionInfoFile reads SelectedRows(0).
			Call DisplayMissionInfoFile(sender)

		Else
			itmPlayMission.Enabled = False
			btnExecute.Visible = False
			cboPatch.Visible = False
		End If
	End Sub

	''' <summary>
	''' Replaces the right-hand panel with a tab control holding one tab per readable info source
	''' for the selected DataGridView3 row.
	''' </summary>
	Private Sub DisplayMissionInfoFile(ByVal sender As Object)

		Me.SplitContainer1.Panel2.Controls.Clear()

		Dim dirFiles As DirectoryInfo = Nothing

		Dim sFileExtension() As String = New String() {".rtf", ".txt", ".wri", ".htm", ".html", ".glml"}
		Dim tabCtrl As New TabControl : tabCtrl.Dock = DockStyle.Fill
		Dim strInfoText As String = ""

		Dim tpFile As TabPage = Nothing
		' Original-game rows get a single text tab listing the original missions instead of
		' reading files from disk.
		If DataGridView3.SelectedRows(0).Cells("colName").Value.contains("(Original)") Then
			Select Case DataGridView3.SelectedRows(0).Cells("colGame").Value
				Case "T1"
					strInfoText = My.Resources.strOrigMissions & vbNewLine & vbNewLine
					For Each sTxt As String In T1OriginalMissions
						strInfoText &= sTxt & vbNewLine
					Next
				Case "T2"
					strInfoText = My.Resources.strOrigMissions & vbNewLine & vbNewLine
					For Each sTxt As String In T2OriginalMissions
						strInfoText &= sTxt & vbNewLine
					Next
				Case Else
					strInfoText = "The Original Missions"
			End Select
			tpFile = New TabPage("Original Game")

			tpFile.Controls.Add(CreateDisplayControl(".txt", strInfoText))
			tabCtrl.TabPages.Add(tpFile)
		Else
			' For T3 the info files are read from the first subfolder whose name ends in "Extras";
			' other games read them from the game path itself.
			If DataGridView3.SelectedRows(0).Cells("colGame").Value = My.Resources.strT3 Then
				Dim dirTemp As New DirectoryInfo(DataGridView3.SelectedRows(0).Cells("colGamePath").Value)
				dirFiles = dirTemp.GetDirectories("*Extras")(0)
			Else
				dirFiles = New DirectoryInfo(DataGridView3.SelectedRows(0).Cells("colGamePath").Value)
			End If

			For Each fiTemp As FileInfo In dirFiles.GetFiles
				' Extensions are compared in lower case, so "README.TXT" matches ".txt"; each
				' match becomes its own tab titled with the file name.
				If Array.IndexOf(sFileExtension, fiTemp.Extension.ToLower) >= 0 Then
					strInfoText = ReadFileToString(fiTemp.FullName)
					tpFile = New TabPage(fiTemp.Name)
					tpFile.Controls.Add(CreateDisplayControl(fiTemp.Extension, strInfoText))
					tabCtrl.TabPages.Add(tpFile)
				End If
			Next
		End If

		' Every game other than T3 also gets a tab with the custom GameSys notes shipped in the
		' application's Patches folder.
		If DataGridView3.SelectedRows(0).Cells("colGame").Value <> "T3" Then
			strInfoText = ReadFileToString(AppPth & "\Patches\T1-T2-SS2_CustomGameSys.txt")
			tpFile = New TabPage("Custom GameSys Info")

			tpFile.Controls.Add(CreateDisplayControl(".txt", strInfoText))
			tabCtrl.TabPages.Add(tpFile)
		End If

		Me.SplitContainer1.Panel2.Controls.Add(tabCtrl)
	End Sub

	''' <summary>
	''' Reads a whole file as text with StreamReader's default encoding, which detects a byte-order
	''' mark and otherwise reads UTF-8.
	''' </summary>
	Private Function ReadFileToString(ByVal filename As String) As String
		Dim strText As String = ""
		Dim objFile As New IO.StreamReader(filename)
		strText = objFile.ReadToEnd()
		objFile.Close()
		objFile = Nothing
		Return strText
	End Function

	Private Function CreateDisplayControl(ByVal FileExtension As String, ByVal Text As String) As Control
		' This function takes a file extension and text string and determines what sort of control is needed to
		' display the information.
		Select Case FileExtension.ToLower
			' HTML is shown by assigning the text to a WebBrowser as its document.
			Case ".htm", ".html"
				Dim browserInfo As New WebBrowser
				browserInfo.ScrollBarsEnabled = True
				browserInfo.Dock = DockStyle.Fill
				browserInfo.DocumentText = Text

				Return browserInfo
			Case ".rtf", ".wri"
				Dim txtInfo As New RichTextBox
				txtInfo.WordWrap = True
				txtInfo.ScrollBars = RichTextBoxScrollBars.Both
				txtInfo.ReadOnly = True
				txtInfo.Dock = DockStyle.Fill

				' The text is turned back into bytes as ASCII for LoadFile, so any character above
				' 127 becomes "?" before the rich text is parsed.
				txtInfo.LoadFile(New MemoryStream(System.Text.Encoding.ASCII.GetBytes(Text)), RichTextBoxStreamType.RichText)

				Return txtInfo
			Case ".txt", ".glml"
				If FileExtension.ToLower = ".glml" Then Text = RemoveGeekLogMarkup(Text)
				Dim txtInfo As New TextBox
				txtInfo.WordWrap = True
				txtInfo.ScrollBars = ScrollBars.Both
				txtInfo.ReadOnly = True
				txtInfo.Multiline = True
				txtInfo.Dock = DockStyle.Fill

				txtInfo.Text = Text

				Return txtInfo
		End Select
		' Extensions outside the three groups give Nothing; every caller in this form passes only
		' listed extensions.
		Return Nothing
	End Function

	''' <summary>
	''' Strips tags that begin with "[GL" by removing each distinct opening tag and its
	''' "[/"-prefixed closing form everywhere in the text; for example "[GLb]bold[/GLb]" finds
	''' "[GLb]", removes it and "[/GLb]", and returns "bold".
	''' </summary>
	Private Function RemoveGeekLogMarkup(ByVal inTxt As String) As String
		Dim sTxt As String
		Do While inTxt.Contains("[GL")
			sTxt = inTxt.Substring(inTxt.IndexOf("[GL"))
			' An opening "[GL" with no "]" after it is left as it is.
			If sTxt.IndexOf("]") < 0 Then Exit Do
			sTxt = sTxt.Substring(0, sTxt.IndexOf("]") + 1)
			inTxt = inTxt.Replace(sTxt, "")
			inTxt = inTxt.Replace(sTxt.Replace("[", "[/"), "")
		Loop
		Return inTxt
	End Function

	Private Function MissionDirExists() As Boolean
		' The folder name is the Filename cell with ".zip" removed, so "mission1.zip" is checked
		' as TARGETDIR\mission1.
		Return Directory.Exists(TARGETDIR & "\" & DataGridView1.SelectedRows(0).Cells(My.Resources.strFilename).Value.ToString.Replace(".zip", ""))
	End Function

	''' <summary>
	''' Appends rows to DataGridView3 without clearing it first, so rows already present stay.
	''' </summary>
	Private Sub ScanGameDirectories()
		Dim dirQuery As New IO.DirectoryInfo(TARGETDIR)
		' Each GAMEDIRS entry is matched by the lower-cased end of its executable name, and the
		' matching game adds one "(Original)" row whose path comes from FindGamePath rather than
		' from the entry itself.
		For Each gamedir As String In GAMEDIRS
			If gamedir.ToLower.EndsWith("shock2.exe") Then
				DataGridView3.Rows.Add()
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colGame").Value = My.Resources.strSS2
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colIcon").Value = My.Resources.SS2
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colGamePath").Value = New FileInfo(FindGamePath(My.Resources.strSS2)).DirectoryName
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colName").Value = "System Shock 2 (Original)"
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colTimesPlayed").Value = ""
			End If
			If gamedir.ToLower.EndsWith("thief.exe") Then
				DataGridView3.Rows.Add()
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colGame").Value = My.Resources.strT1
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colIcon").Value = My.Resources.T1
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colGamePath").Value = New FileInfo(FindGamePath(My.Resources.strT1)).DirectoryName
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colName").Value = "Thief: The Dark Project/Gold (Original)"
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colTimesPlayed").Value = ""
			End If
			If gamedir.ToLower.EndsWith("thief2.exe") Then
				DataGridView3.Rows.Add()
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colGame").Value = My.Resources.strT2
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colIcon").Value = My.Resources.T2
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colGamePath").Value = New FileInfo(FindGamePath(My.Resources.strT2)).DirectoryName
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colName").Value = "Thief 2: The Metal Age (Original)"
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colTimesPlayed").Value = ""
			End If
			If gamedir.ToLower.EndsWith("t3.exe") Then
				DataGridView3.Rows.Add()
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colGame").Value = My.Resources.strT3
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colIcon").Value = My.Resources.T3
				' For T3 the stored path is the parent of the executable's folder, the level where
				' DisplayMissionInfoFile looks for the Extras folder.
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colGamePath").Value = New FileInfo(FindGamePath(My.Resources.strT3)).Directory.Parent.FullName
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colName").Value = "Thief 3: Deadly Shadows (Original)"
				DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colTimesPlayed").Value = ""
			End If
		Next

		If itmDebugLoggingEnabled.Checked Then WriteLog("Scanning Mission Directores...")
		If dirQuery.Exists Then
			For Each dirTemp As DirectoryInfo In dirQuery.GetDirectories
				If itmDebugLoggingEnabled.Checked Then WriteLog("Scanning " & dirTemp.FullName)
				' Only subfolders holding TFFM_info.fmi become rows; each line is split on "=",
				' the key selects the column, unknown keys are ignored and a repeated key
				' overwrites the earlier value.
				If File.Exists(dirTemp.FullName & "\TFFM_info.fmi") Then
					DataGridView3.Rows.Add()
					DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colGamePath").Value = dirTemp.FullName
					Dim streamRead As New StreamReader(dirTemp.FullName & "\TFFM_info.fmi")
					Do While streamRead.EndOfStream = False
						Dim tmpAry() As String = streamRead.ReadLine.Split(New Char() {"="c})
						' Only the text between the first and second "=" is used as the value.
						Select Case tmpAry(0)
							Case "Name"
								DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colName").Value = tmpAry(1)
							Case "GameCode"
								DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colGame").Value = tmpAry(1)
								Select Case tmpAry(1)
									Case My.Resources.strSS2
										DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colIcon").Value = My.Resources.SS2
									Case My.Resources.strT1
										DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colIcon").Value = My.Resources.T1
									Case My.Resources.strT2
										DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colIcon").Value = My.Resources.T2
									Case My.Resources.strT3
										DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colIcon").Value = My.Resources.T3
								End Select
							Case "TimesPlayed"
								' An empty play count is shown as "0".
								If tmpAry(1) = "" Then tmpAry(1) = "0"
								DataGridView3.Rows(DataGridView3.RowCount - 1).Cells("colTimesPlayed").Value = tmpAry(1)
						End Select
					Loop
					streamRead.Close() : streamRead = Nothing
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' Writes the info file from the selected row's values rather than from the row index carried
	''' in the event arguments.
	''' </summary>
	Private Sub DataGridView3_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView3.CellEndEdit
		Call WriteTFFM_InfoFile(DataGridView3.SelectedRows(0).Cells("colGamePath").Value, DataGridView3.SelectedRows(0).Cells("colName").Value, DataGridView3.SelectedRows(0).Cells("colGame").Value, DataGridView3.SelectedRows(0).Cells("colTimesPlayed").Value)
	End Sub

	''' <summary>
	''' Overwrites the info file with the three keys in the Name=, GameCode=, TimesPlayed= form that
	''' ScanGameDirectories parses.
	''' </summary>
	Private Sub WriteTFFM_InfoFile(ByVal GamePath As String, ByVal GameName As String, ByVal GameCode As String, ByVal TimesPlayed As String)
		Dim streamWrite As New StreamWriter(GamePath & "\TFFM_info.fmi", False)
		streamWrite.WriteLine("Name=" & GameName)
		streamWrite.WriteLine("GameCode=" & GameCode)
		streamWrite.WriteLine("TimesPlayed=" & TimesPlayed)
		streamWrite.Close() : streamWrite = Nothing
	End Sub
End Class
