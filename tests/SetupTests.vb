''' <summary>
''' Exercises the setup dialog opened from the main form's menu. Each test starts from a configured
''' Thief 2 install, scripts the dialog's buttons through InSetup and the queued answers, then
''' checks the TFMMSetup rows, the globals and the menus. Rows reads the saved values of one kind in
''' the order they were inserted. The clear-all test needs a second setup dialog that configures
''' again so that the program can carry on after the reset.
''' </summary>
Public Class SetupTests

    Private Function Configured(ByVal scratch As String) As Form1
        ' The base configuration has FMs as the archive folder, Installed as the target and Thief
        ' 2 as the one game.
        Configure(Path.Combine(scratch, "FMs"), Path.Combine(scratch, "Installed"), MakeGame(Path.Combine(scratch, "Thief2"), "thief2.exe", "res/x.crf"))
        Dim main As Form1 = StartProgram()
        Settle()
        Return main
    End Function

    ''' <summary>
    ''' The steps run against the setup dialog, and the dialog is then closed so that the menu click
    ''' returns.
    ''' </summary>
    Private Function InSetup(ByVal steps As Action(Of dlgSetup)) As Action(Of Form)
        Return Sub(f)
                   steps(CType(f, dlgSetup))
                   f.Close()
               End Sub
    End Function

    Private Function Rows(ByVal dataType As String) As String()
        ' Ordering by ID returns the values in insertion order, which the directory assertions
        ' depend on.
        Return Sql("SELECT Data FROM TFMMSetup WHERE DataType = ? ORDER BY ID", dataType).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray
    End Function

    <Fact>
    Public Sub Setup_AddsOneOrSeveralDirectoriesAndRemovesOne()
        Dim scratch As String = Fresh()
        Dim main As Form1 = Configured(scratch)
        For Each name As String In {"a", "b", "c"}
            Directory.CreateDirectory(Path.Combine(scratch, "root", name))
        Next
        Dim root As String = Path.Combine(scratch, "root")
        ' A mapped network drive is stored as its UNC path.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Network\Z").SetValue("RemotePath", "\\server\share")
        ' The answers are consumed in order. The first two folder picks are both root\a; the
        ' second is rejected and closed with "OK". Then root is offered for the multi-add, and the
        ' checklist dialog ticks b and c. After that, a is removed.
        Answer(InSetup(Sub(setup)
                           setup.btnAddDir.PerformClick()
                           setup.btnAddDir.PerformClick()
                           setup.btnMultiAdd.PerformClick()
                           setup.lstFMDirs.SelectedItem = Path.Combine(root, "a")
                           setup.btnRemoveDir.PerformClick()
                           ' The private AddFMDir is called with a path on the mapped drive Z.
                           CallPrivate(setup, "AddFMDir", "Z:\missions", Nothing)
                       End Sub),
               Path.Combine(root, "a"), Path.Combine(root, "a"), "OK", root,
               New Action(Of Form)(Sub(f)
                                       Dim pick As MultiFolderSelectDialog = CType(f, MultiFolderSelectDialog)
                                       pick.lstFolders.SetItemChecked(pick.lstFolders.Items.IndexOf(Path.Combine(root, "b")), True)
                                       pick.lstFolders.SetItemChecked(pick.lstFolders.Items.IndexOf(Path.Combine(root, "c")), True)
                                       pick.OK_Button.PerformClick()
                                   End Sub))
        main.SetupToolStripMenuItem.PerformClick()
        Settle()

        Assert.Equal("Directory """ & Path.Combine(root, "a") & """ has already been added.", Messages(0))
        ' The result is the original FMs folder, then b and c, then the UNC form of the Z: path.
        ' The removed a is no longer present.
        Assert.Equal({Path.Combine(scratch, "FMs"), Path.Combine(root, "b"), Path.Combine(root, "c"), "\\server\share\missions"}, Rows("FMDIR"))
        Assert.Equal(4, FMDIRS.Count)
    End Sub

    <Fact>
    Public Sub Setup_LocatesThiefOptimizesItAndTheMenusFollow()
        Dim scratch As String = Fresh()
        Dim main As Form1 = Configured(scratch)
        Dim thief As String = MakeGame(Path.Combine(scratch, "thief"), "thief.exe", "strings.crf")
        ' install.cfg starts with absolute paths and an extra "other x" line.
        File.WriteAllText(Path.Combine(scratch, "thief", "install.cfg"), "install_path C:\Thief" & vbCrLf & "language english" & vbCrLf & "resname_base C:\Thief\res" & vbCrLf & "movie_path C:\Thief\movies" & vbCrLf & "other x" & vbCrLf)
        ' Already optimized, in a folder whose path has capitals.
        Dim thief2 As String = MakeGame(Path.Combine(scratch, "Games", "Thief2"), "thief2.exe", "res/x.crf")
        ' The Thief 1 menu stays disabled until a Thief 1 executable has been located.
        Assert.False(main.Thief1ToolStripMenuItem.Enabled)

        Answer(InSetup(Sub(setup)
                           setup.btnLocateGameExe.PerformClick()
                           setup.btnLocateGameExe.PerformClick()
                       End Sub), thief, "Yes", thief2)
        main.SetupToolStripMenuItem.PerformClick()
        Settle()

        Assert.StartsWith("Thief 1 needs to be optimized", Messages.Single)
        ' Optimizing moves strings.crf into res and rewrites install.cfg with relative paths. The
        ' unknown "other x" line is dropped.
        Assert.True(File.Exists(Path.Combine(scratch, "thief", "res", "strings.crf")))
        Assert.Equal({"install_path .\", "language english", "resname_base .\res+.\res", "movie_path .\movies+.\movies"}, File.ReadAllLines(Path.Combine(scratch, "thief", "install.cfg")))
        Assert.Contains(thief, Rows("GAMEDIR"))
        Assert.Contains(thief2, Rows("GAMEDIR"))
        ' No lower-case copy of the Games path may be created, which shows that the capitals in
        ' the path are kept.
        Assert.False(Directory.Exists(Path.Combine(scratch, "games")))
        Assert.True(main.Thief1ToolStripMenuItem.Enabled)
        Assert.True(main.itmMaxCashT1.Enabled)
    End Sub

    <Fact>
    Public Sub Setup_LocatesThief3_DownloadsSupportFilesAndPatchesTheGame()
        Dim scratch As String = Fresh()
        Dim main As Form1 = Configured(scratch)
        Dim t3 As String = MakeGame(Path.Combine(scratch, "Thief3"), "System/T3.exe", "System/t3main.exe")
        ' The support archive holds a patched t3main.exe and the launcher.
        MakeZip(WebPath("http://tfmm-downloads.example/thief/files/T3Files.zip"), "t3main.exe", "patched t3main", "Ion Launcher.exe", "launcher")

        ' Answering "No" to patching leaves Thief 3 unregistered.
        Answer(InSetup(Sub(setup) setup.btnLocateGameExe.PerformClick()), t3, "No")
        main.SetupToolStripMenuItem.PerformClick()
        Settle()
        Assert.DoesNotContain(t3, Rows("GAMEDIR"))



        ' Answering "Yes" downloads the support files, backs up the game's t3main.exe as .bak and
        ' puts the patched one in its place.
        Answer(InSetup(Sub(setup) setup.btnLocateGameExe.PerformClick()), t3, "Yes")
        main.SetupToolStripMenuItem.PerformClick()
        Settle()

        Dim gameT3main As String = Path.Combine(scratch, "Thief3", "System", "t3main.exe")
        Assert.Equal("System/t3main.exe of the game", File.ReadAllText(gameT3main & ".bak"))
        Assert.Equal("patched t3main", File.ReadAllText(gameT3main))
        Assert.True(File.Exists(Path.Combine(AppDir, "T3Files", "Ion Launcher.exe")))
        ' A hard link: an edit of the support file in place reaches the game.
        Using fs As New FileStream(Path.Combine(AppDir, "T3Files", "t3main.exe"), FileMode.Open, FileAccess.Write)
            ' Writing "P" over the first byte turns "patched" into "Patched".
            fs.WriteByte(AscW("P"))
        End Using
        Assert.Equal("Patched t3main", File.ReadAllText(gameT3main))
        ' IsT3Patched is the global flag that the setup sets once the patch is in place.
        Assert.True(IsT3Patched)
        Assert.Contains(t3, Rows("GAMEDIR"))
        Assert.True(main.Thief3ToolsMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub Setup_TargetAffinityRemovalsClearAllAndCompact()
        Dim scratch As String = Fresh()
        Dim main As Form1 = Configured(scratch)
        Dim thief As String = MakeGame(Path.Combine(scratch, "Thief"), "thief.exe", "res/x.crf")
        Dim gone As String = Path.Combine(scratch, "Gone", "shock2.exe")
        ' The Gone path is never created, so setup drops that executable from the list when it
        ' opens.
        Sql("INSERT INTO TFMMSetup (Data, DataType) VALUES (?, 'GAMEDIR'), (?, 'GAMEDIR')", thief, gone)
        Dim target As String = Path.Combine(scratch, "Target")
        Directory.CreateDirectory(target)

        ' In order, the steps set the target folder, turn on Thief 3 affinity, remove the Thief
        ' executable and compact the database.
        Answer(InSetup(Sub(setup)
                           Assert.DoesNotContain(gone, Rows("GAMEDIR"))
                           Assert.True(setup.chkT1.Checked)
                           setup.btnSetGameDir.PerformClick()
                           setup.chkT3Affinity.Checked = True
                           setup.lstGameExes.SelectedItem = thief
                           setup.btnRemoveGameExe.PerformClick()
                           setup.btnCompactAndRepair.PerformClick()
                       End Sub), target)
        main.SetupToolStripMenuItem.PerformClick()
        Settle()
        Assert.Equal({target}, Rows("TARGETDIR"))
        Assert.Equal({"True"}, Rows("T3AFFINITY"))
        Assert.DoesNotContain(thief, Rows("GAMEDIR"))
        ' Compacting leaves no TFMM_OLD.mdb file behind.
        Assert.False(File.Exists(Path.Combine(AppDir, "TFMM_OLD.mdb")))

        Sql("INSERT INTO FMLinks ([Mission Name]) VALUES ('Lost')")
        Dim counted As Long = -1
        ' Clearing all settings is confirmed with "Yes", the "Database has been reset." message is
        ' closed with "OK", and "Yes" accepts the offer to configure. The second setup dialog
        ' counts the rows, then configures again so that the program can continue.
        Answer(InSetup(Sub(again) again.btnClearAllSettings.PerformClick()), "Yes", "OK", "Yes",
               InSetup(Sub(again)
                           counted = Scalar("SELECT (SELECT COUNT(*) FROM TFMMSetup) + (SELECT COUNT(*) FROM FMFiles) + (SELECT COUNT(*) FROM FMLinks)")
                           Configure(scratch, scratch, thief)
                       End Sub))
        main.SetupToolStripMenuItem.PerformClick()
        Settle()
        Assert.Equal("Database has been reset.", Messages(1))
        Assert.Equal("The program can't function until it is configured. Do you wish to configure now?", Messages(2))
        ' The total is zero rows across all three tables, so clearing all settings empties FMFiles
        ' and FMLinks as well as TFMMSetup.
        Assert.Equal(0L, counted)
    End Sub

End Class
