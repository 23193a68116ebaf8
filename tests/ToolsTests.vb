''' <summary>
''' Exercises the game tool menus, the Help, File and Edit menus and their dialogs. The Thief test
''' installs DDFix twice and then edits ddfix.ini and cam.cfg, so each step starts from the files
''' the step before it left. The Thief 3 test edits resolution pairs in t3main.exe through a hard
''' link and edits Default.ini through its dialog. The last test covers About, donation, the
''' language file and Exit.
''' </summary>
Public Class ToolsTests

    <Fact>
    Public Sub ThiefTools_InstallDDFixFullScreenMenuAndScreenResolution()
        Dim scratch As String = Fresh()
        Dim thief As String = MakeGame(Path.Combine(scratch, "thief"), "thief.exe", "ddfix.dll", "ddfix.ini")
        Dim game As String = Path.Combine(scratch, "thief")
        File.WriteAllLines(Path.Combine(game, "cam.cfg"), {"fov 90", "game_screen_size 640 480"})
        ' The DDFix archive holds a patched exe, a new dll and an ini whose MenuScreenAspect line
        ' is commented out.
        MakeZip(WebPath("http://tfmm-downloads.example/thief/files/DDFix-T1.zip"), "thief.exe", "patched", "ddfix.dll", "new dll", "ddfix.ini", "[ddfix]" & vbCrLf & ";MenuScreenAspect=1.33333" & vbCrLf)
        Configure(scratch, scratch, thief)
        Dim main As Form1 = StartProgram()
        Settle()

        Answer("No")
        ' Declining the install leaves the game's dll untouched.
        main.itmT1InstallDDFix.PerformClick()
        Settle()
        Assert.Equal("ddfix.dll of the game", File.ReadAllText(Path.Combine(game, "ddfix.dll")))

        Answer("Yes", "Yes", "OK")
        main.itmT1InstallDDFix.PerformClick()
        Settle()
        Assert.StartsWith("DDFix has been installed in the T1 directory.", Messages.Last)
        Assert.Equal("patched", File.ReadAllText(thief))
        ' The first install backs up the exe, the dll and the ini with a .bak suffix before
        ' overwriting them.
        Assert.True(File.Exists(thief & ".bak"))
        Assert.Equal("ddfix.dll of the game", File.ReadAllText(Path.Combine(game, "ddfix.dll.bak")))
        Assert.Equal("ddfix.ini of the game", File.ReadAllText(Path.Combine(game, "ddfix.ini.bak")))
        Assert.Equal("new dll", File.ReadAllText(Path.Combine(game, "ddfix.dll")))
        ' Installed again over a longer ddfix.ini, whose backup is kept from the first time.
        File.WriteAllText(Path.Combine(game, "ddfix.ini"), "[ddfix]" & vbCrLf & "; changed by hand, longer than the downloaded one" & vbCrLf)
        Answer("Yes", "Yes", "OK")
        main.itmT1InstallDDFix.PerformClick()
        Settle()
        ' The new ini replaces the old one as a whole, so nothing of the longer hand-edited text
        ' is left at the end.
        Assert.Equal("[ddfix]" & vbCrLf & ";MenuScreenAspect=1.33333" & vbCrLf, File.ReadAllText(Path.Combine(game, "ddfix.ini")))

        Answer("Yes", "OK")
        ' "Yes" uncomments MenuScreenAspect and sets it to 0. "No" comments it out again with the
        ' 1.33333 value.
        main.itmT1FullScreenMenu.PerformClick()
        Settle()
        Assert.Equal({"[ddfix]", "MenuScreenAspect=0"}, File.ReadAllLines(Path.Combine(game, "ddfix.ini")))
        Answer("No", "OK")
        main.itmT1FullScreenMenu.PerformClick()
        Settle()
        Assert.Equal({"[ddfix]", ";MenuScreenAspect=1.33333"}, File.ReadAllLines(Path.Combine(game, "ddfix.ini")))

        ' choose builds an answer for the resolution dialog that picks 1280 x 1024 and then
        ' presses OK or Cancel.
        Dim choose As Func(Of String, Action(Of Form)) = Function(button) Sub(f)
                                                                               Dim d As dlgSupportedResolutions = CType(f, dlgSupportedResolutions)
                                                                               d.cboResolutions.SelectedItem = "1280 x 1024"
                                                                               If button = "OK" Then d.OK_Button.PerformClick() Else d.Cancel_Button.PerformClick()
                                                                           End Sub
        Answer(choose("Cancel"))
        main.itmT1GameScreenResolution.PerformClick()
        Settle()
        ' Cancel leaves cam.cfg unchanged. OK rewrites only the game_screen_size line and leaves
        ' fov as it was.
        Assert.Equal({"fov 90", "game_screen_size 640 480"}, File.ReadAllLines(Path.Combine(game, "cam.cfg")))
        Answer(choose("OK"), "OK")
        main.itmT1GameScreenResolution.PerformClick()
        Settle()
        Assert.Equal("Resolution for T1 has been set to 1280 x 1024.", Messages.Last)
        Assert.Equal({"fov 90", "game_screen_size 1280 1024"}, File.ReadAllLines(Path.Combine(game, "cam.cfg")))

        File.Delete(Path.Combine(game, "ddfix.ini"))
        Answer("OK")
        ' Without ddfix.ini, the full-screen option reports the missing file and stops there.
        main.itmT1FullScreenMenu.PerformClick()
        Settle()
        Assert.Equal("DDFix.ini not found. Cannot set Full Screen Menu", Messages.Last)
    End Sub

    <Fact>
    Public Sub Thief3Tools_SetGameResolutionInPlaceAndEditGameSettings()
        Dim scratch As String = Fresh()
        Dim t3 As String = MakeGame(Path.Combine(scratch, "t3"), "System/T3.exe")
        Dim ini As String = Path.Combine(scratch, "t3", "System", "Default.ini")
        File.WriteAllLines(ini, {"[Game]", "JumpHeight__t=40.0", "bLowGore=True", "Other=1"})
        Configure(scratch, scratch, t3)
        Dim main As Form1 = StartProgram()
        Settle()

        Answer("OK")
        ' Setting the resolution requires the patched t3main.exe in T3Files. Before that file
        ' exists, only the message appears.
        main.itmT3SetGameResolution.PerformClick()
        Settle()
        Assert.StartsWith("Cannot set T3 resolutions until game has been patched.", Messages.Last)

        Dim t3main As String = Path.Combine(AppDir, "T3Files", "t3main.exe")
        Directory.CreateDirectory(Path.GetDirectoryName(t3main))
        ' pair gives width and then height as two 4-byte integers in the machine's byte order.
        Dim pair As Func(Of Integer, Integer, Byte()) = Function(w, h) BitConverter.GetBytes(w).Concat(BitConverter.GetBytes(h)).ToArray
        ' The file holds three bytes, then 1024x768, then a 9, then 640x480, then 1024x768. That
        ' is two copies of one pair and one of another.
        File.WriteAllBytes(t3main, {1, 2, 3}.Select(Function(b) CByte(b)).Concat(pair(1024, 768)).Concat({CByte(9)}).Concat(pair(640, 480)).Concat(pair(1024, 768)).ToArray)
        Dim linked As String = Path.Combine(scratch, "t3main-link.exe")
        ' The test later reads the link, not the file itself, to show that the file was edited in
        ' place and not replaced.
        modWin32Api.CreateHardLink(linked, t3main, IntPtr.Zero)
        main.itmT3SetGameResolution.PerformClick()
        Dim dialog As dlgT3Resolution = Application.OpenForms.OfType(Of dlgT3Resolution).Single
        ' The dialog lists each pair found in the file once.
        Assert.Equal({"640 x 480", "1024 x 768"}, dialog.cboOldResolution.Items.Cast(Of String))
        dialog.cboOldResolution.SelectedItem = "1024 x 768"
        dialog.cboNewResolution.SelectedItem = "1280 x 1024"
        Answer("OK")
        dialog.OK_Button.PerformClick()
        Settle()
        ' Both copies of 1024x768 are rewritten, and the 640x480 pair and the other bytes stay as
        ' they were.
        Assert.Equal("2 places changed from 1024 x 768 to 1280 x 1024.", Messages.Last)
        Assert.Equal({1, 2, 3}.Select(Function(b) CByte(b)).Concat(pair(1280, 1024)).Concat({CByte(9)}).Concat(pair(640, 480)).Concat(pair(1280, 1024)), File.ReadAllBytes(linked))

        ' The dialog loads 40.0 from the file. Set Defaults shows 48.0 and Revert brings back
        ' 40.0, then 50.0 is entered and saved.
        Answer(New Action(Of Form)(Sub(f)
                                       Dim d As dlgT3DefaultIni = CType(f, dlgT3DefaultIni)
                                       Assert.Equal("40.0", d.txtJumpHeight.Text)
                                       Assert.True(d.chkLowGore.Checked)
                                       d.btnSetDefaults.PerformClick()
                                       Assert.Equal("48.0", d.txtJumpHeight.Text)
                                       d.btnRevert.PerformClick()
                                       Assert.Equal("40.0", d.txtJumpHeight.Text)
                                       d.txtJumpHeight.Text = "50.0"
                                       d.OK_Button.PerformClick()
                                   End Sub))
        main.itmT3EditGameSettings.PerformClick()
        Settle()
        Assert.Equal({"[Game]", "JumpHeight__t=50.0", "bLowGore=True", "Other=1"}, File.ReadAllLines(ini))
        ' The backup keeps the file as it was before the edit.
        Assert.Equal({"[Game]", "JumpHeight__t=40.0", "bLowGore=True", "Other=1"}, File.ReadAllLines(ini & ".bak"))
    End Sub

    <Fact>
    Public Sub HelpFileAndEditMenus_AboutDonationLanguageFileAndExit()
        Dim scratch As String = Fresh()
        Configure(scratch, scratch, MakeGame(Path.Combine(scratch, "thief"), "thief.exe"))
        ' The About box shows this file's text as its description, and the file is deleted again
        ' after the check.
        File.WriteAllText(Path.Combine(AppDir, "TFMMAboutFile.txt"), "About this build")
        Dim main As Form1 = StartProgram()
        Settle()

        Dim about As String = ""
        Answer(New Action(Of Form)(Sub(f)
                                       Dim box As AboutBox1 = CType(f, AboutBox1)
                                       about = box.LabelVersion.Text & " / " & box.TextBoxDescription.Text
                                       box.OKButton.PerformClick()
                                   End Sub))
        main.AboutToolStripMenuItem.PerformClick()
        Settle()
        File.Delete(Path.Combine(AppDir, "TFMMAboutFile.txt"))
        Assert.Equal("Version " & GetType(Form1).Assembly.GetName.Version.ToString & " / About this build", about)

        main.MakeADonationToolStripMenuItem.PerformClick()
        ' The donation window is found through OpenForms, not through an answer, and OK closes it.
        Dim donation As Donation = Application.OpenForms.OfType(Of Donation).Single
        donation.OK_Button.PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of Donation))

        ' Mono's shell runs no handler for a document and refuses the existing file.
        Answer("OK")
        main.LanguageFileToolStripMenuItem.PerformClick()
        Settle()
        Assert.Equal("Access denied", Messages.Last)

        ' Exit closes the main form.
        main.ExitToolStripMenuItem.PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of Form1))
    End Sub

End Class
