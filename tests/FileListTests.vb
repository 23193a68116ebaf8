''' <summary>
''' Tests the mission file list of Form1 by building a scratch folder and database rows, starting
''' the form on them, then clicking a menu item or editing the grid. Each test then checks the
''' FMFiles, TFMMSetup and FMLinks tables, the files on disk, the grid cells and the collected
''' Messages. Answer is always called before the click that needs it. Assertions follow only after
''' WaitFor or Settle, and GetInfo waits until no frmLongRunningProcess remains open.
''' </summary>
Public Class FileListTests

    ''' <summary>
    ''' Selects exactly the given row indexes, clearing any earlier selection first, and runs Get
    ''' Mission Information on them.
    ''' </summary>
    Private Sub GetInfo(ByVal main As Form1, ParamArray rows() As Integer)
        main.DataGridView1.ClearSelection()
        For Each row As Integer In rows
            main.DataGridView1.Rows(row).Selected = True
        Next
        main.GetMissionInformationToolStripMenuItem.PerformClick()
        WaitFor(Function() Not Application.OpenForms.OfType(Of frmLongRunningProcess).Any)
        Settle()
    End Sub

    <Fact>
    Public Sub SynchronizeFileList_AddsNewZipsAndDropsVanishedOnes()
        Dim scratch As String = Fresh()
        ' New Byte(2047999) holds 2,048,000 bytes, which the test expects to see as 2.0 in
        ' FileSize (MB).
        File.WriteAllBytes(Path.Combine(scratch, "new.zip"), New Byte(2047999) {})
        Dim other As String = Path.Combine(scratch, "removed")
        ' The other.zip row sits in a folder that is never created, and that same folder is also
        ' registered as an FMDIR.
        Sql("INSERT INTO FMFiles (Filename, Directory) VALUES ('other.zip', ?)", other)
        Sql("INSERT INTO TFMMSetup (Data, DataType) VALUES (?, 'FMDIR')", other)
        Dim main As Form1 = StartWith(scratch, "gone.zip")

        Answer("No")
        main.SynchronizeFileListToolStripMenuItem.PerformClick()
        ' The grid is expected to keep only new.zip. Both gone.zip, which has no file, and
        ' other.zip, whose folder does not exist, are dropped.
        WaitFor(Function() main.DataGridView1.RowCount = 1 AndAlso CStr(main.DataGridView1.Rows(0).Cells("Filename").Value) = "new.zip")
        Settle()

        Dim rows As DataTable = Sql("SELECT Filename, [FileSize (MB)], Directory FROM FMFiles")
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal(2.0, CDbl(rows.Rows(0)(1)))
        Assert.Equal(scratch, rows.Rows(0)(2))
        ' The check compares the exact text shown, so any change to that message's wording breaks
        ' it.
        Assert.StartsWith("The Fan Misson directory """ & other & """ does not exist.", Messages.Single)
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM TFMMSetup WHERE Data = ?", other))
    End Sub

    <Fact>
    Public Sub GetMissionInformation_ReadsTitlesVersionsAndMarkers()
        Dim scratch As String = Fresh()
        ' SKYOBJVAR follows 772 filler bytes. With it, this mission is expected as T2, while
        ' miss21.mis, which lacks it, is expected as T1.
        Dim t2Mis As String = New String("x"c, 772) & "SKYOBJVAR"
        ' The backquote in the titles.str entry is expected to come out as an apostrophe: "The
        ' 'Bank".
        MakeZip(Path.Combine(scratch, "t2.zip"), "miss20.mis", t2Mis, "strings/titles.str", "title_20: ""The `Bank""")
        ' The readme's "Title:" line supplies the name for a zip that has no titles.str.
        MakeZip(Path.Combine(scratch, "Thief's Den.zip"), "miss21.mis", New String("y"c, 2000), "readme.txt", "Title: Old Quarter" & vbCrLf)
        ' A map under Content/T3/Maps marks the zip as T3, and its mission name is taken from the
        ' zip name.
        MakeZip(Path.Combine(scratch, "t3.zip"), "Content/T3/Maps/map.ibt", "map")
        MakeZip(Path.Combine(scratch, "ss2.zip"), "earth.mis", "ss2")
        MakeZip(Path.Combine(scratch, "notes.zip"), "notes.txt", "nothing")
        ' A file that is not a zip must still get some File Status rather than being left null.
        File.WriteAllText(Path.Combine(scratch, "broken.zip"), "not a zip")
        Dim main As Form1 = StartWith(scratch, "t2.zip", "Thief's Den.zip", "t3.zip", "ss2.zip", "notes.zip", "broken.zip")

        GetInfo(main, 0, 1, 2, 3, 4, 5)

        Dim info As Func(Of String, DataRow) = Function(zip) Sql("SELECT [Mission Name], [Thief Version], [File Status] FROM FMFiles WHERE Filename = ?", zip).Rows(0)
        Assert.Equal({"The 'Bank", "T2"}, {info("t2.zip")(0), info("t2.zip")(1)})
        Assert.Equal({"Old Quarter", "T1"}, {info("Thief's Den.zip")(0), info("Thief's Den.zip")(1)})
        Assert.Equal({"t3", "T3"}, {info("t3.zip")(0), info("t3.zip")(1)})
        Assert.Equal("SS2", info("ss2.zip")(1))
        Assert.Equal("Not a mission file", info("notes.zip")(2))
        Assert.False(IsDBNull(info("broken.zip")(2)))
        ' The grid must show the new values without the form being restarted.
        Assert.Equal("The 'Bank", main.DataGridView1.Rows(0).Cells("Mission Name").Value)
        Assert.Equal({"Old Quarter", "T1"}, {main.DataGridView1.Rows(1).Cells("Mission Name").Value, main.DataGridView1.Rows(1).Cells("Thief Version").Value})
    End Sub

    <Fact>
    Public Sub FilterViewMenusSelectAllAndCellEdits_WorkOnTheGrid()
        Dim scratch As String = Fresh()
        Sql("INSERT INTO FMFiles (Filename, Directory, [Mission Name], [Thief Version]) VALUES ('bank.zip', ?, 'The Bank', 'T2'), ('keep.zip', ?, 'Keep 50%', 'T1')", scratch, scratch)
        Dim main As Form1 = StartWith(scratch)

        ' The filter is expected to match "bank" against 'The Bank' and bank.zip, and "50%"
        ' against keep.zip only.
        main.txtFilter.Text = "bank"
        Assert.Equal(1, main.DataGridView1.RowCount)
        main.txtFilter.Text = "50%"
        Assert.Equal("keep.zip", main.DataGridView1.Rows(0).Cells("Filename").Value)
        main.txtFilter.Text = ""
        main.T1FMsToolStripMenuItem.PerformClick()
        Assert.Equal(1, main.DataGridView1.RowCount)
        Assert.Equal("T1", main.DataGridView1.Rows(0).Cells("Thief Version").Value)
        ' After T2 is clicked, both rows are expected again, so the view is not left holding T2
        ' rows only.
        main.T2FMsToolStripMenuItem.PerformClick()
        Assert.Equal(2, main.DataGridView1.RowCount)
        main.SelectAllToolStripMenuItem.PerformClick()
        Assert.Equal(2, main.DataGridView1.SelectedRows.Count)

        ' Cell edits are written back to FMFiles. The apostrophes in "O'Brien's Bank" must survive
        ' the write.
        main.DataGridView1.Rows(0).Cells("Mission Name").Value = "O'Brien's Bank"
        main.DataGridView1.Rows(0).Cells("Thief Version").Value = "T1"
        Settle()
        Dim row As DataRow = Sql("SELECT [Mission Name], [Thief Version] FROM FMFiles WHERE Filename = 'bank.zip'").Rows(0)
        Assert.Equal({"O'Brien's Bank", "T1"}, {row(0), row(1)})
    End Sub

    <Fact>
    Public Sub MoveAndDeleteSelectedMissionFiles_MoveOrEraseFileAndRow()
        Dim scratch As String = Fresh()
        Dim target As String = Path.Combine(scratch, "moved")
        Directory.CreateDirectory(target)
        MakeZip(Path.Combine(scratch, "a.zip"), "a.txt", "a")
        For Each name As String In {"b", "c", "d"}
            MakeZip(Path.Combine(scratch, name & ".zip"), name & ".txt", name)
        Next
        Dim main As Form1 = StartWith(scratch, "a.zip", "b.zip", "c.zip", "d.zip")
        ' The hidden ID column is not left holding the current cell.
        Assert.Equal("Filename", main.DataGridView1.CurrentCell.OwningColumn.Name)

        main.DataGridView1.ClearSelection()
        main.DataGridView1.Rows(0).Selected = True
        ' The target folder is given as the answer before the move is started.
        Answer(target)
        main.MoveSelectedMissionFilesToolStripMenuItem.PerformClick()
        Settle()
        Assert.True(File.Exists(Path.Combine(target, "a.zip")))
        Assert.Equal(target, Scalar("SELECT Directory FROM FMFiles WHERE Filename = 'a.zip'"))
        ' The moved row's Directory cell is updated in place.
        Assert.Equal(target, main.DataGridView1.Rows(0).Cells("Directory").Value)

        main.DataGridView1.ClearSelection()
        main.DataGridView1.Rows(1).Selected = True
        main.DataGridView1.Rows(2).Selected = True
        Answer("Yes")
        main.DeleteSelectedMissionFilesToolStripMenuItem.PerformClick()
        Settle()
        Assert.False(File.Exists(Path.Combine(scratch, "b.zip")) Or File.Exists(Path.Combine(scratch, "c.zip")))
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM FMFiles WHERE Filename IN ('b.zip', 'c.zip')"))
        ' The remaining rows keep their order, a.zip then d.zip.
        Assert.Equal({"a.zip", "d.zip"}, main.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Filename").Value))
    End Sub

    <Fact>
    Public Sub OpenSelectedMissionFile_NeedsOneRowAndHandsThePathToTheShell()
        Dim scratch As String = Fresh()
        MakeZip(Path.Combine(scratch, "a.zip"), "a.txt", "a")
        Dim main As Form1 = StartWith(scratch, "a.zip", "b.zip")

        ' With two rows selected, opening is refused with the message checked below.
        main.SelectAllToolStripMenuItem.PerformClick()
        Answer("OK")
        main.OpenSelectedMissionZipFileToolStripMenuItem.PerformClick()
        Settle()
        Assert.Equal("Select a single Mission file to open.", Messages.Last)

        ' Mono's shell execute runs no handler for a document: an existing file is refused with
        ' "Access denied", a missing one is not found, and the program shows what it said.
        For Each row As Integer In {0, 1}
            main.DataGridView1.ClearSelection()
            main.DataGridView1.Rows(row).Selected = True
            Answer("OK")
            main.OpenSelectedMissionZipFileToolStripMenuItem.PerformClick()
            Settle()
        Next
        ' The first message is the single-selection refusal, and the two that follow come from the
        ' shell for the existing and the missing file.
        Assert.Equal({"Access denied", "Cannot find the specified file"}, Messages.Skip(1))
    End Sub

    <Fact>
    Public Sub SaveListAs_WritesCsvAndHtmlOfFilesAndDownloadTabs()
        Dim scratch As String = Fresh()
        Sql("INSERT INTO FMLinks ([Mission Name], [Download URL], [Web Site]) VALUES ('Lost', 'http://www.thiefmissions.com/info.cgi?m=lost', 'Cheap Thief Missions')")
        Dim main As Form1 = StartWith(scratch, "a.zip")

        ' The answers are the file name and then OK. The CSV quotes every field, and empty fields
        ' are written as "".
        Answer(Path.Combine(scratch, "files.csv"), "OK")
        main.SaveListAsToolStripMenuItem.PerformClick()
        Settle()
        Dim csv() As String = File.ReadAllLines(Path.Combine(scratch, "files.csv"))
        Assert.Equal("""Filename"",""FileSize (MB)"",""Directory"",""Mission Name"",""Thief Version"",""File Status""", csv(0))
        Assert.Equal("""a.zip"","""",""" & scratch & ""","""","""",""""", csv(1))

        ' On this tab, the same menu item writes the FMLinks rows as HTML table cells, with each
        ' URL shown as a link.
        main.TabControl1.SelectedIndex = 2
        Answer(Path.Combine(scratch, "links.html"), "OK")
        main.SaveListAsToolStripMenuItem.PerformClick()
        Settle()
        Dim html As String = File.ReadAllText(Path.Combine(scratch, "links.html"))
        Assert.Contains("<TD>Lost</TD>", html)
        Assert.Contains("<TD><A HREF=""http://www.thiefmissions.com/info.cgi?m=lost"">http://www.thiefmissions.com/info.cgi?m=lost</A></TD>", html)
    End Sub

End Class
