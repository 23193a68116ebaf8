''' <summary>
''' Launches games and installed missions from the Play Missions tab and checks what each launch
''' left behind. Each launch adds a line to played.log in the folder it ran from, giving the
''' executable, the folder and the contents of one file there at that moment. That line shows which
''' files were swapped in during play, and the later assertions show they were put back. PlayTab
''' selects a row by name, and InstalledMission builds a mission folder by hand without going
''' through an install.
''' </summary>
Public Class PlayTests

    ''' <summary>
    ''' The Play Missions tab, with the row of that name selected.
    ''' </summary>
    Private Function PlayTab(ByVal main As Form1, ByVal name As String) As Form1
        ' Index 3 is the Play Missions tab.
        main.TabControl1.SelectedIndex = 3
        main.DataGridView3.ClearSelection()
        main.DataGridView3.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("colName").Value) = name).Selected = True
        Return main
    End Function

    Private Function Played(ByVal folder As String) As String()
        Return File.ReadAllLines(Path.Combine(folder, "played.log"))
    End Function

    ''' <summary>
    ''' Each file's content is its relative path followed by " of the mission", so asserted contents
    ''' show which copy is in place. The info file starts at two plays, so one launch should make it
    ''' three.
    ''' </summary>
    Private Function InstalledMission(ByVal target As String, ByVal name As String, ByVal code As String, ParamArray files() As String) As String
        Dim folder As String = Path.Combine(target, name)
        Directory.CreateDirectory(folder)
        For Each f As String In files
            ' Nested names such as "res/x" need their folder created first.
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(folder, f)))
            File.WriteAllText(Path.Combine(folder, f), f & " of the mission")
        Next
        File.WriteAllLines(Path.Combine(folder, "TFFM_info.fmi"), {"Name=" & name, "GameCode=" & code, "TimesPlayed=2"})
        Return folder
    End Function

    <Fact>
    Public Sub PlayInstalledThiefMission_NormalThenUltimateDifficulty()
        Dim scratch As String = Fresh()
        Dim thief As String = MakeGame(Path.Combine(scratch, "thief"), "thief.exe")
        Dim target As String = Path.Combine(scratch, "installed")
        Dim mission As String = InstalledMission(target, "Bank Job", "T1", "user.cfg", "dark.gam", "readme.txt", "notes.glml")
        ' The fake game executable is copied into the mission folder so that the launch runs from
        ' there.
        File.Copy(thief, Path.Combine(mission, "thief.exe"))
        Configure(scratch, target, thief)
        Dim main As Form1 = PlayTab(StartProgram(), "Bank Job")
        Settle()

        ' The grid has two rows: this mission and the original game entry.
        Assert.Equal(2, main.DataGridView3.RowCount)
        Assert.Equal("2", main.DataGridView3.SelectedRows(0).Cells("colTimesPlayed").Value)
        ' Panel2 gets one tab for each readme-type file plus Custom GameSys Info. The titles are
        ' sorted because tab order is not what is being tested.
        Dim tabs As TabControl = main.SplitContainer1.Panel2.Controls.OfType(Of TabControl).Single
        Assert.Equal({"Custom GameSys Info", "notes.glml", "readme.txt"}, tabs.TabPages.Cast(Of TabPage).Select(Function(t) t.Text).OrderBy(Function(t) t))
        Assert.Equal({"Normal", "Ultimate Difficulty", "Zombie Mode"}, main.cboPatch.Items.Cast(Of String))

        ' hidden remembers whether the main form was hidden at any point. Together with Visible at
        ' the end, it shows that the form was hidden during play and shown again afterwards.
        Dim hidden As Boolean = False
        AddHandler main.VisibleChanged, Sub() hidden = hidden Or Not main.Visible
        main.btnExecute.PerformButtonClick()
        Settle()
        ' A Normal launch runs in the mission folder with the mission's own user.cfg.
        Assert.Equal({"thief.exe in " & mission & ": user.cfg = user.cfg of the mission"}, Played(mission))
        Assert.True(hidden And main.Visible)
        Assert.Equal("user.cfg of the mission", File.ReadAllText(Path.Combine(mission, "user.cfg")))
        Assert.Contains("TimesPlayed=3", File.ReadAllLines(Path.Combine(mission, "TFFM_info.fmi")))

        main.itmDebugLoggingEnabled.PerformClick()
        ' The difficulty patch swaps dark.gam only for the launch. Afterwards the mission's
        ' dark.gam is back and no .orig file is left behind.
        main.cboPatch.SelectedItem = "Ultimate Difficulty"
        main.btnExecute.PerformButtonClick()
        Settle()
        Assert.Equal(2, Played(mission).Length)
        Assert.Equal("dark.gam of the mission", File.ReadAllText(Path.Combine(mission, "dark.gam")))
        Assert.False(File.Exists(Path.Combine(mission, "dark.gam.orig")))
        Assert.Contains("Ultimate difficulty patch", File.ReadAllText(Path.Combine(Application.StartupPath, "TFFM Debug Log.txt")))
    End Sub

    <Fact>
    Public Sub PlayOriginalThief_FromAStartMissionWithMaxCash_WhichLastsToTheNextStart()
        Dim scratch As String = Fresh()
        Dim thief As String = MakeGame(Path.Combine(scratch, "thief"), "thief.exe", "user.cfg", "dark.gam")
        Configure(scratch, Path.Combine(scratch, "installed"), thief)
        InstalledMission(Path.Combine(scratch, "installed"), "Other", "T1")
        Dim main As Form1 = StartProgram()
        Settle()
        ' The cash option is set, the form is disposed and the program is started again, which
        ' shows that the setting survives a restart.
        main.itmMaxCashT1.PerformClick()
        main.Dispose()
        main = PlayTab(StartProgram(), "Thief: The Dark Project/Gold (Original)")
        Settle()
        Assert.True(main.itmMaxCashT1.Checked)
        Assert.Equal(17, main.btnExecute.DropDownItems.Count)

        ' A drop-down item starts the original game at a chosen mission. The log line records the
        ' user.cfg written for that launch, and the game's own user.cfg is restored afterwards.
        main.btnExecute.DropDownItems(3).PerformClick()
        Settle()

        Dim game As String = Path.Combine(scratch, "thief")
        Assert.Equal({"thief.exe in " & game & ": user.cfg = starting_mission 3 | cash_bonus 99999 | mission_map 1,2,3,4,5,15,6,7,16,9,17,10,11,12,13,14,18"}, Played(game))
        Assert.Equal("user.cfg of the game", File.ReadAllText(Path.Combine(game, "user.cfg")))
    End Sub

    <Fact>
    Public Sub PlaySystemShock2_EachPatchSwapsInItsOwnFilesAndPutsThemBack()
        Dim scratch As String = Fresh()
        Dim shock As String = MakeGame(Path.Combine(scratch, "ss2"), "shock2.exe", "shock2.gam", "res/strings.crf")
        Configure(scratch, Path.Combine(scratch, "installed"), shock)
        InstalledMission(Path.Combine(scratch, "installed"), "Other", "SS2")
        Dim main As Form1 = PlayTab(StartProgram(), "System Shock 2 (Original)")
        Settle()
        main.itmDebugLoggingEnabled.PerformClick()

        Dim game As String = Path.Combine(scratch, "ss2")
        For Each patch As String In {"anisotropic", "crion", "earthquakedamage"}
            ' Each patch file is placed in AppDir\Patches as SS2_<patch>_shock2.gam before it is
            ' selected, and the log shows that content was in place at launch.
            File.WriteAllText(Path.Combine(AppDir, "Patches", "SS2_" & patch & "_shock2.gam"), patch & " patch")
            main.cboPatch.SelectedItem = patch
            main.btnExecute.PerformButtonClick()
            Settle()
            Assert.EndsWith("shock2.gam = " & patch & " patch", Played(game).Last)
        Next
        Assert.Equal(3, Played(game).Length)
        ' After three launches, the game's shock2.gam and its res file hold their own contents
        ' again.
        Assert.Equal("shock2.gam of the game", File.ReadAllText(Path.Combine(game, "shock2.gam")))
        Assert.Equal("res/strings.crf of the game", File.ReadAllText(Path.Combine(game, "res", "strings.crf")))
        Assert.Contains("Anisotropic patch", File.ReadAllText(Path.Combine(Application.StartupPath, "TFFM Debug Log.txt")))
    End Sub

End Class
