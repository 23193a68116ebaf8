''' <summary>
''' Exercises the download tab and the web menu: mission lists read from site pages, clicks on
''' download links, the newer-version check and the menu that points the browser at each site. Pages
''' written with WebPath are what the program fetches for those URLs, and a URL with no page written
''' makes the fetch fail. Navigating the browser switches to tab 1, so tests set the tab back before
''' the next click.
''' </summary>
Public Class WebTests

    ''' <summary>
    ''' Scratch serves as both the mission and target folders, and one game is registered; Settle
    ''' then asserts that startup opened no dialog, since none is answered.
    ''' </summary>
    Private Function StartOnDownloadTab(ByVal scratch As String) As Form1
        Configure(scratch, scratch, MakeGame(Path.Combine(scratch, "thief"), "thief.exe"))
        Dim main As Form1 = StartProgram()
        Settle()
        main.TabControl1.SelectedIndex = 2
        Return main
    End Function

    ''' <summary>
    ''' One listing row: a link with URL and name, an author link, the date, five unused cells, then
    ''' size and game.
    ''' </summary>
    Private Function Cheap(ByVal url As String, ByVal name As String, ByVal author As String, ByVal day As String, ByVal size As String, ByVal game As String) As String
        Return "<tr bgcolor=""white""><td><a href=""" & url & """>" & name & "</a></td><td><a href=""a.cgi"">" & author & "</a></td><td>" & day & "</td>" &
               "<td>1</td><td>2</td><td>3</td><td>4</td><td>5</td><td>" & size & "</td><td>" & game & "</td></tr>"
    End Function

    ''' <summary>
    ''' The cell-click handler is private, so it is invoked by reflection on the Download URL cell
    ''' of the row found by name; Settle then requires every queued answer to be used.
    ''' </summary>
    Private Sub ClickLink(ByVal main As Form1, ByVal name As String)
        Dim row As DataGridViewRow = main.DataGridView2.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Mission Name").Value) = name)
        CallPrivate(main, "DataGridView2_CellClick", main.DataGridView2, New DataGridViewCellEventArgs(main.DataGridView2.Columns("Download URL").Index, row.Index))
        Settle()
    End Sub

    <Fact>
    Public Sub RefreshMissionList_ReadsCheckedSitesThenSiteBoxesAndFindFilter()
        Dim scratch As String = Fresh()
        ' Of three rows, the System Shock 2 one is expected to be dropped; the third swaps white
        ' for #E0E0E0 yet is still read, so both row colours count.
        File.WriteAllText(WebPath("http://www.thiefmissions.com/search.cgi"), "<html><table>" &
            Cheap("info.cgi?m=lost", "Lost City", "Author A", "1 October, 2007", "39 kb", "Thief 2") &
            Cheap("info.cgi?m=ss2", "Ship", "Author B", "2 October, 2007", "2 MB", "System Shock 2") &
            Cheap("info.cgi?m=old", "Old Keep", "Author C", "3 October, 2007", "1.5 MB", "Thief Gold").Replace("white", "#E0E0E0") & "</table></html>")
        ' A cell inside an HTML comment comes before the real table; since only one row from this
        ' page is expected, that cell is not read as a row, and the relative href is resolved
        ' against the site root.
        File.WriteAllText(WebPath("http://www.shadowdarkkeep.com/fmarchive.htm"), "<html><!-- <TD>3</TD> --><TABLE><TR><TD>3</TD><TD CLASS=""left""><A HREF=""fms/shadow.zip"">Shadow Mission</A></TD>" &
            "<TD CLASS=""left"">Author S</TD><TD>2008-03-05</TD><TD>1.25</TD></TR></TABLE></html>")
        Dim main As Form1 = StartOnDownloadTab(scratch)

        main.chkCheapThiefMissions.Checked = True
        main.chkShadowDarkKeep.Checked = True
        main.btnShowMissions.PerformClick()
        ' Settle only waits on modal dialogs, so the progress window's closing is awaited first.
        WaitFor(Function() Not Application.OpenForms.OfType(Of frmLongRunningProcess).Any)
        Settle()

        Dim links As DataTable = Sql("SELECT [Mission Name], Author, Date, [FileSize (MB)], [Thief Version], [Download URL], [Web Site] FROM FMLinks ORDER BY [Mission Name]")
        Assert.Equal(3, links.Rows.Count)
        ' Worked example: 39 kb becomes 0.039 MB, Thief 2 becomes T2, the date is stored as the
        ' local short date, and the relative info link is made absolute on the site's host.
        Assert.Equal({"Lost City", "Author A", New Date(2007, 10, 1).ToShortDateString, "0.039", "T2", "http://www.thiefmissions.com/info.cgi?m=lost", "Cheap Thief Missions"}, links.Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal({"Old Keep", "T1", "1.5"}, {links.Rows(1)(0), links.Rows(1)(4), CStr(links.Rows(1)(3))})
        Assert.Equal({"Shadow Mission", "Author S", New Date(2008, 3, 5).ToShortDateString, "1.25", "T3", "http://www.shadowdarkkeep.com/fms/shadow.zip", "ShadowDark Keep"}, links.Rows(2).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal(3, main.DataGridView2.RowCount)
        ' Both unchecked sites are expected to be disabled; Or requires both Enabled flags to be
        ' False.
        Assert.False(main.chkThiefTheCircle.Enabled Or main.chkKeepOfMetalAndGold.Enabled)

        main.chkShadowDarkKeep.Checked = False
        ' Unchecking filters the grid at once, with no fetch: dropping that site's one row leaves
        ' 2 of 3.
        Assert.Equal(2, main.DataGridView2.RowCount)
        main.txtLinksFind.Text = "keep"
        main.btnLinksFind.PerformClick()
        ' The find ignores case and works only within the rows the checked sites still show.
        Assert.Equal(1, main.DataGridView2.RowCount)
        Assert.Equal("Old Keep", main.DataGridView2.Rows(0).Cells("Mission Name").Value)
    End Sub

    <Fact>
    Public Sub DownloadLinks_CheapGoesToDownloadCircleFollowsItsPageOthersNavigate()
        Dim scratch As String = Fresh()
        ' Links go straight into FMLinks, with no listing fetch; Gone has no page written, so
        ' fetching it fails below.
        Sql("INSERT INTO FMLinks ([Mission Name], [Download URL], [Web Site]) VALUES ('Lost', 'http://www.thiefmissions.com/info.cgi?m=lost', 'Cheap Thief Missions'), " &
            "('Circle', 'http://www.thief-thecircle.com/missions/c.asp', 'Thief: The Circle'), ('Gone', 'http://www.thief-thecircle.com/missions/gone.asp', 'Thief: The Circle'), " &
            "('Keep', 'http://www.keepofmetalandgold.com/fms/k.zip', 'Keep Of Metal And Gold'), ('Page', 'http://www.keepofmetalandgold.com/k.htm', 'Keep Of Metal And Gold')")
        ' Of its two links, only the one to the info page is expected to be used, rewritten to its
        ' download form.
        File.WriteAllText(WebPath("http://www.thief-thecircle.com/missions/c.asp"), "<p>Download: <a href=""http://www.thiefmissions.com/info.cgi?m=circ"">here</a> <a href=""http://other/"">x</a></p>")
        Dim main As Form1 = StartOnDownloadTab(scratch)
        main.btnLinksFind.PerformClick()
        Assert.Equal(5, main.DataGridView2.RowCount)

        ClickLink(main, "Lost")
        ' The info.cgi link becomes download.cgi with the same query, and the browser tab is
        ' selected.
        Assert.Equal("http://www.thiefmissions.com/download.cgi?m=lost", main.WebBrowser1.Url.ToString)
        Assert.Equal(1, main.TabControl1.SelectedIndex)

        main.TabControl1.SelectedIndex = 2
        ClickLink(main, "Circle")
        Assert.Equal("http://www.thiefmissions.com/download.cgi?m=circ", main.WebBrowser1.Url.ToString)

        main.TabControl1.SelectedIndex = 2
        ClickLink(main, "Keep")
        ' A .zip link navigates but keeps tab 2 selected, while the .htm link below switches to
        ' tab 1.
        Assert.Equal("http://www.keepofmetalandgold.com/fms/k.zip", main.WebBrowser1.Url.ToString)
        Assert.Equal(2, main.TabControl1.SelectedIndex)
        ClickLink(main, "Page")
        Assert.Equal("http://www.keepofmetalandgold.com/k.htm", main.WebBrowser1.Url.ToString)
        Assert.Equal(1, main.TabControl1.SelectedIndex)

        main.TabControl1.SelectedIndex = 2
        Answer("OK")
        ClickLink(main, "Gone")
        Assert.StartsWith("Failure retrieving web url: http://www.thief-thecircle.com/missions/gone.asp", Messages.Last)
        Assert.Equal(2, main.TabControl1.SelectedIndex)
    End Sub

    <Fact>
    Public Sub CheckForNewerVersion_SameVersionOrNewerOffersTheSiteOrAFailedFetchIsShown()
        Dim scratch As String = Fresh()
        Dim page As String = WebPath("http://fm-updates.example/Thief/ThiefFanMissionManager.htm")
        File.WriteAllText(page, "<p>Current Version: <b>v" & GetType(Form1).Assembly.GetName.Version.ToString & "</b></p>")
        Dim main As Form1 = StartOnDownloadTab(scratch)

        Answer("OK")
        main.CheckForNewerVersionToolStripMenuItem.PerformClick()
        Settle()
        Assert.Equal("You have the latest version.", Messages.Last)

        ' A far higher version makes the check offer the site; Yes sends the browser there and
        ' sets the status label.
        File.WriteAllText(page, "<p>Current Version: <b>v10.0.0.0</b></p>")
        Answer("Yes")
        main.CheckForNewerVersionToolStripMenuItem.PerformClick()
        Settle()
        Assert.Equal("There is a new version available. Do you wish to go to the web site?", Messages.Last)
        Assert.Equal("http://fm-updates.example/Thief/ThiefFanMissionManager.htm", main.WebBrowser1.Url.ToString)
        Assert.Equal("Thief Fan Mission Manager", main.lblStatus.Text)

        File.Delete(page)
        Answer("OK")
        main.CheckForNewerVersionToolStripMenuItem.PerformClick()
        Settle()
        Assert.StartsWith("Failure retrieving web url: http://fm-updates.example/Thief/ThiefFanMissionManager.htm", Messages.Last)
    End Sub

    <Fact>
    Public Sub WebMenu_SendsTheBrowserTabToEachSite()
        Dim scratch As String = Fresh()
        Dim main As Form1 = StartOnDownloadTab(scratch)
        ' Each item is paired with the host the browser should reach, compared lower-case, and the
        ' status text expected.
        Dim sites As New Dictionary(Of ToolStripMenuItem, String()) From {
            {main.ThiefMissionscomToolStripMenuItem, {"www.thiefmissions.com", "Cheap Thief Missions"}},
            {main.ThroughTheLookingGlassToolStripMenuItem, {"www.ttlg.com", "Through The Looking Glass"}},
            {main.ThiefTheCircleToolStripMenuItem, {"www.thief-thecircle.com", "Thief: The Circle"}},
            {main.TheKeepOfMetalAndGoldToolStripMenuItem, {"www.keepofmetalandgold.com", "The Keep Of Metal And Gold"}},
            {main.ShadowDarkKeepToolStripMenuItem, {"www.shadowdarkkeep.com", "ShadowDark Keep"}},
            {main.TheSouthQuarterToolStripMenuItem, {"www.southquarter.com", "The SouthQuarter"}},
            {main.EidosForumsToolStripMenuItem, {"forums.eidosgames.com", "Eidos Thief Forums"}},
            {main.ShadowSpawnPageToolStripMenuItem, {"www.angelfire.com", "Shadowspawn's Thief Page"}},
            {main.ThiefDarkFateToolStripMenuItem, {"translate.google.com", "Thief: the Dark Fate"}}}
        For Each site In sites
            ' Starting from tab 0 makes the tab 1 check prove that the click itself switched tabs.
            main.TabControl1.SelectedIndex = 0
            site.Key.PerformClick()
            Assert.Equal(site.Value(0), main.WebBrowser1.Url.Host.ToLower)
            Assert.Equal(site.Value(1), main.lblStatus.Text)
            Assert.Equal(1, main.TabControl1.SelectedIndex)
        Next
    End Sub

End Class
