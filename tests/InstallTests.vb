''' <summary>
''' Drives mission installation through the main form from start to finish. Each test builds a game
''' folder and a mission archive, enters the archive as a row in the FMFiles table, selects that row
''' and clicks the execute button, then inspects the folder the install produced. StartWithMission
''' and Install hold the shared setup and the wait for the progress window to close, and SameFile
''' tells a linked file from a copied one. The first test takes one mission through install,
''' reinstall, uninstall and a second install, so its steps depend on each other and must stay in
''' that order.
''' </summary>
Public Class InstallTests

    ''' <summary>
    ''' Missions go into the "installed" folder under scratch, and it is created before the program
    ''' starts. The FMFiles row is inserted before StartProgram so that the first grid loads it, and
    ''' selecting row 0 makes that mission the target of btnExecute.
    ''' </summary>
    Private Function StartWithMission(ByVal scratch As String, ByVal version As String, ByVal zip As String, ByVal gameExe As String) As Form1
        Configure(scratch, Path.Combine(scratch, "installed"), gameExe)
        Directory.CreateDirectory(Path.Combine(scratch, "installed"))
        Sql("INSERT INTO FMFiles (Filename, Directory, [Mission Name], [Thief Version]) VALUES (?, ?, 'The Mission', ?)", zip, scratch, version)
        Dim main As Form1 = StartProgram()
        Settle()
        main.DataGridView1.ClearSelection()
        main.DataGridView1.Rows(0).Selected = True
        Return main
    End Function

    Private Sub Install(ByVal main As Form1, ParamArray answers() As Object)
        ' Answers are queued before the click because the prompts appear while the click is still
        ' running.
        Answer(answers)
        main.btnExecute.PerformButtonClick()
        ' This waits until the progress window has closed, with 60 passed as WaitFor's limit. The
        ' assertion after it makes any install that ends without the success message fail the test
        ' here.
        WaitFor(Function() Not Application.OpenForms.OfType(Of frmLongRunningProcess).Any, 60)
        Settle()
        Assert.Equal("Mission has been successfully installed.", Messages.Last)
    End Sub

    ''' <summary>
    ''' True when the two paths are one file: a change made through one shows through the other.
    ''' </summary>
    Private Function SameFile(ByVal a As String, ByVal b As String) As Boolean
        ' Hard-linked paths share their data, so both read back with the added "+", while separate
        ' copies differ. The append changes a's contents, so any check on a's text must come
        ' before this call.
        File.AppendAllText(a, "+")
        Return File.ReadAllText(a) = File.ReadAllText(b)
    End Function

    <Fact>
    Public Sub InstallReinstallAndUninstall_ThiefMission()
        Dim scratch As String = Fresh()
        ' The game folder holds files that the install should link, copy or leave out. The
        ' assertions below sort them: dark.gam, cam.cfg and light.osm are linked; user.cfg and
        ' motiondb.bin are copied; miss5.osm, saves and readme.txt are not brought over.
        Dim thief As String = MakeGame(Path.Combine(scratch, "thief"), "thief.exe", "dark.gam", "user.cfg", "cam.cfg", "motiondb.bin", "miss5.osm", "light.osm", "res/x.crf", "saves/old.sav", "readme.txt")
        ' MakeZip takes name and content pairs. The archive's res/x.crf differs from the game's
        ' copy, so the assertion on it shows that the mission's file wins.
        MakeZip(Path.Combine(scratch, "Tower.zip"), "miss20.mis", "a", "miss21.mis", "b", "book.str", "text", "res/x.crf", "mission's crf")
        Dim main As Form1 = StartWithMission(scratch, "T1", "Tower.zip", thief)
        ' Debug logging is switched on so that the install entry can be found in the log file
        ' afterwards.
        main.itmDebugLoggingEnabled.PerformClick()
        Assert.Equal("Install Mission", main.btnExecute.Text)

        Install(main, "OK")

        Dim game As String = Path.Combine(scratch, "thief")
        Dim installed As String = Path.Combine(scratch, "installed", "Tower")
        ' The info file takes the name from the database row and the code from the Thief Version
        ' column, and starts at zero plays.
        Assert.Equal({"Name=The Mission", "GameCode=T1", "TimesPlayed=0"}, File.ReadAllLines(Path.Combine(installed, "TFFM_info.fmi")))
        Assert.Equal({"a", "b"}, {File.ReadAllText(Path.Combine(installed, "miss20.mis")), File.ReadAllText(Path.Combine(installed, "miss21.mis"))})
        ' missflag.str is generated, not taken from the archive. Its first line marks miss_1 to be
        ' skipped, and its last line marks miss_21, the highest mission file in the archive, as
        ' the end.
        Dim missflag() As String = File.ReadAllLines(Path.Combine(installed, "strings", "missflag.str"))
        Assert.Equal("miss_1: ""skip""", missflag(0))
        Assert.Equal("miss_21: ""no_briefing, no_loadout, end""", missflag.Last)
        ' A .str file at the archive root ends up under books.
        Assert.True(File.Exists(Path.Combine(installed, "books", "book.str")))
        Assert.Equal("mission's crf", File.ReadAllText(Path.Combine(installed, "res", "x.crf")))
        Assert.True(SameFile(Path.Combine(game, "dark.gam"), Path.Combine(installed, "dark.gam")))
        Assert.True(SameFile(Path.Combine(game, "cam.cfg"), Path.Combine(installed, "cam.cfg")))
        Assert.True(SameFile(Path.Combine(game, "light.osm"), Path.Combine(installed, "light.osm")))
        ' user.cfg and motiondb.bin are separate copies, so changes made in the mission folder do
        ' not reach the game's own files.
        Assert.False(SameFile(Path.Combine(game, "user.cfg"), Path.Combine(installed, "user.cfg")))
        Assert.False(SameFile(Path.Combine(game, "motiondb.bin"), Path.Combine(installed, "motiondb.bin")))
        Assert.False(File.Exists(Path.Combine(installed, "miss5.osm")))
        Assert.False(Directory.Exists(Path.Combine(installed, "saves")))
        Assert.False(File.Exists(Path.Combine(installed, "readme.txt")))
        Assert.Contains("Installing Mission: Tower.zip", File.ReadAllText(Path.Combine(Application.StartupPath, "TFFM Debug Log.txt")))

        ' Reinstall keeps the save folders.
        main.DataGridView1.ClearSelection()
        main.DataGridView1.Rows(0).Selected = True
        Assert.Equal("ReInstall Mission", main.btnExecute.Text)
        ' A saves folder created between the two installs stands for the player's saved games. The
        ' reinstall, confirmed with "Yes", must leave it in place.
        Directory.CreateDirectory(Path.Combine(installed, "saves"))
        File.WriteAllText(Path.Combine(installed, "saves", "game.sav"), "saved")
        Install(main, "Yes", "OK")
        Assert.Equal("saved", File.ReadAllText(Path.Combine(installed, "saves", "game.sav")))
        Assert.True(File.Exists(Path.Combine(installed, "miss20.mis")))

        ' Uninstall from the Play Missions tab archives the saves; the next install restores them.
        main.TabControl1.SelectedIndex = 3
        Dim row As DataGridViewRow = main.DataGridView3.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("colName").Value) = "The Mission")
        main.DataGridView3.ClearSelection()
        row.Selected = True
        Answer("Yes")
        main.UninstallMissionToolStripMenuItem.PerformClick()
        Settle()
        ' Uninstalling removes the mission folder and zips its saves into an archive named after
        ' the folder in lower case.
        Assert.False(Directory.Exists(installed))
        Assert.True(File.Exists(Path.Combine(scratch, "installed", "TFMM Archived Saves", "tower.saves.zip")))

        ' Row 0 of this grid is an original game, and uninstalling it is refused with a message.
        main.DataGridView3.Rows(0).Selected = True
        Answer("OK")
        main.UninstallMissionToolStripMenuItem.PerformClick()
        Settle()
        Assert.Equal("Cannot unintall original missions.", Messages.Last)

        ' A fresh install from the first tab unpacks the archived saves back into the mission
        ' folder and then deletes the saves zip.
        main.TabControl1.SelectedIndex = 0
        main.DataGridView1.ClearSelection()
        main.DataGridView1.Rows(0).Selected = True
        Install(main, "OK")
        Assert.Equal("saved", File.ReadAllText(Path.Combine(installed, "saves", "game.sav")))
        Assert.False(File.Exists(Path.Combine(scratch, "installed", "TFMM Archived Saves", "tower.saves.zip")))
    End Sub

    <Fact>
    Public Sub Install_NotAZipShowsTheErrorAndClosesItsWindow()
        Dim scratch As String = Fresh()
        ' This file has a zip name but is plain text. The zip reader's error mentions the central
        ' directory.
        File.WriteAllText(Path.Combine(scratch, "broken.zip"), "not a zip")
        Dim main As Form1 = StartWithMission(scratch, "T1", "broken.zip", MakeGame(Path.Combine(scratch, "thief"), "thief.exe"))

        Answer("OK")
        main.btnExecute.PerformButtonClick()
        ' The wait shows that the progress window still closes when the install fails.
        ' Messages.Single then shows that the error was the only prompt.
        WaitFor(Function() Not Application.OpenForms.OfType(Of frmLongRunningProcess).Any)
        Settle()
        Assert.Contains("central directory", Messages.Single)
    End Sub

    <Fact>
    Public Sub Install_KeepsTheChosenLanguageAndDecodesMp3()
        Dim scratch As String = Fresh()
        Dim thief2 As String = MakeGame(Path.Combine(scratch, "thief2"), "thief2.exe", "dark.gam")
        ' The archive has two language folders under intrface and an mp3 read from the test data.
        MakeZip(Path.Combine(scratch, "lang.zip"), "miss20.mis", "a", "intrface/english/goals.str", "english goals", "intrface/french/goals.str", "french goals",
                "snd/voice.mp3", File.ReadAllBytes(Path.Combine(RepoDir, "tests", "data", "tone.mp3")))
        Dim main As Form1 = StartWithMission(scratch, "T2", "lang.zip", thief2)

        Dim offered As String = ""
        ' This answer handles the language dialog. It records the offered choices and picks
        ' french. The trailing "OK" then closes the success message.
        Install(main, New Action(Of Form)(Sub(f)
                                              Dim choice As dlgLanguages = CType(f, dlgLanguages)
                                              offered = String.Join(",", choice.FlowLayoutPanel1.Controls.Cast(Of RadioButton).Select(Function(r) r.Text))
                                              choice.FlowLayoutPanel1.Controls.Cast(Of RadioButton).First(Function(r) r.Text = "french").Checked = True
                                              choice.OK_Button.PerformClick()
                                          End Sub), "OK")

        Dim installed As String = Path.Combine(scratch, "installed", "lang")
        ' The choices are the language folders found in the archive, followed by "default".
        Assert.Equal("english,french,default", offered)
        ' The chosen language's files are moved up into intrface, and both language folders are
        ' removed.
        Assert.Equal("french goals", File.ReadAllText(Path.Combine(installed, "intrface", "goals.str")))
        Assert.False(Directory.Exists(Path.Combine(installed, "intrface", "english")))
        Assert.False(Directory.Exists(Path.Combine(installed, "intrface", "french")))
        ' The mp3 is decoded to a wav beside it. The RIFF header, together with a length over 8000
        ' bytes, shows that real audio was written and not just a header.
        Dim wav() As Byte = File.ReadAllBytes(Path.Combine(installed, "snd", "voice.wav"))
        Assert.Equal("RIFF", Text.Encoding.ASCII.GetString(wav, 0, 4))
        Assert.True(wav.Length > 8000)
    End Sub

    <Fact>
    Public Sub Install_Thief3MissionLinksLauncherAppendsUserPatchAndReportsTheMap()
        Dim scratch As String = Fresh()
        ' MakeGame files hold "<name> of the game", which the user.ini assertion below relies on.
        Dim t3 As String = MakeGame(Path.Combine(scratch, "t3"), "System/T3.exe", "System/t3main.exe", "System/default.ini", "user.ini", "Content/T3/Maps/base.ibt")
        Directory.CreateDirectory(Path.Combine(AppDir, "T3Files"))
        ' The launcher is placed in the application's T3Files folder, where the install expects to
        ' find it.
        File.WriteAllText(Path.Combine(AppDir, "T3Files", "Ion Launcher.exe"), "launcher")
        MakeZip(Path.Combine(scratch, "t3fm.zip"), "CONTENT/T3/MAPS/fm.cbt", "map", "user_patch.ini", "[patch]", "t3fmExtras/readme.txt", "Title: T3 FM")
        Dim main As Form1 = StartWithMission(scratch, "T3", "t3fm.zip", t3)

        ' Two answers are needed: the first for the IBT rebuild error and the second for the
        ' success message.
        Install(main, "OK", "OK")

        Dim installed As String = Path.Combine(scratch, "installed", "t3fm")
        ' With no rebuild tool available, error number 1 is the first message, and a log is
        ' written beside the map in the upper-case CONTENT path that the archive used.
        Assert.StartsWith("Error Rebuilding IBT File. Error Number: 1", Messages(0))
        Assert.Contains("The IBT rebuild tool is not available", File.ReadAllText(Path.Combine(installed, "CONTENT", "T3", "MAPS", "fm.log")))
        Assert.True(SameFile(Path.Combine(AppDir, "T3Files", "Ion Launcher.exe"), Path.Combine(installed, "System", "Ion Launcher.exe")))
        ' user_patch.ini is appended after a line break to a copy of the game's user.ini.
        Assert.Equal("user.ini of the game" & Environment.NewLine & "[patch]", File.ReadAllText(Path.Combine(installed, "user.ini")))
        ' The game's default.ini and base.ibt are linked into the mission folder, not copied.
        Assert.True(SameFile(Path.Combine(scratch, "t3", "System", "default.ini"), Path.Combine(installed, "System", "default.ini")))
        Assert.True(SameFile(Path.Combine(scratch, "t3", "Content", "T3", "Maps", "base.ibt"), Path.Combine(installed, "Content", "T3", "Maps", "base.ibt")))
    End Sub

End Class
