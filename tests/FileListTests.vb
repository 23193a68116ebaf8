Public Class FileListTests

    Private Function StartWith(ByVal scratch As String, ParamArray zips() As String) As Form1
        Dim thief As String = MakeGame(Path.Combine(scratch, "Thief"), "thief.exe")
        Configure(scratch, Path.Combine(scratch, "FMs"), thief)
        For Each zip As String In zips
            Sql("INSERT INTO FMFiles (Filename, Directory) VALUES (?, ?)", zip, scratch)
        Next
        Dim main As Form1 = StartProgram()
        Settle()
        Return main
    End Function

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
        File.WriteAllBytes(Path.Combine(scratch, "new.zip"), New Byte(2047999) {})
        Dim other As String = Path.Combine(scratch, "removed")
        Sql("INSERT INTO FMFiles (Filename, Directory) VALUES ('other.zip', ?)", other)
        Dim main As Form1 = StartWith(scratch, "gone.zip")

        main.SynchronizeFileListToolStripMenuItem.PerformClick()
        WaitFor(Function() main.DataGridView1.RowCount = 1 AndAlso CStr(main.DataGridView1.Rows(0).Cells("Filename").Value) = "new.zip")
        Settle()

        Dim rows As DataTable = Sql("SELECT Filename, [FileSize (MB)], Directory FROM FMFiles")
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal(2.0, CDbl(rows.Rows(0)(1)))
        Assert.Equal(scratch, rows.Rows(0)(2))
    End Sub

    <Fact>
    Public Sub GetMissionInformation_ReadsTitlesVersionsAndMarkers()
        Dim scratch As String = Fresh()
        Dim t2Mis As String = New String("x"c, 772) & "SKYOBJVAR"
        MakeZip(Path.Combine(scratch, "t2.zip"), "miss20.mis", t2Mis, "strings/titles.str", "title_20: ""The `Bank""")
        MakeZip(Path.Combine(scratch, "t1.zip"), "miss21.mis", New String("y"c, 2000), "readme.txt", "Title: Old Quarter" & vbCrLf)
        MakeZip(Path.Combine(scratch, "t3.zip"), "Content/T3/Maps/map.ibt", "map")
        MakeZip(Path.Combine(scratch, "ss2.zip"), "earth.mis", "ss2")
        MakeZip(Path.Combine(scratch, "notes.zip"), "notes.txt", "nothing")
        File.WriteAllText(Path.Combine(scratch, "broken.zip"), "not a zip")
        Dim main As Form1 = StartWith(scratch, "t2.zip", "t1.zip", "t3.zip", "ss2.zip", "notes.zip", "broken.zip")

        GetInfo(main, 0, 1, 2, 3, 4, 5)

        Dim info As Func(Of String, DataRow) = Function(zip) Sql("SELECT [Mission Name], [Thief Version], [File Status] FROM FMFiles WHERE Filename = ?", zip).Rows(0)
        Assert.Equal({"The 'Bank", "T2"}, {info("t2.zip")(0), info("t2.zip")(1)})
        Assert.Equal({"Old Quarter", "T1"}, {info("t1.zip")(0), info("t1.zip")(1)})
        Assert.Equal({"t3", "T3"}, {info("t3.zip")(0), info("t3.zip")(1)})
        Assert.Equal("SS2", info("ss2.zip")(1))
        Assert.Equal("Not a mission file", info("notes.zip")(2))
        Assert.False(IsDBNull(info("broken.zip")(2)))
        Assert.Equal("The 'Bank", main.DataGridView1.Rows(0).Cells("Mission Name").Value)
    End Sub

End Class
