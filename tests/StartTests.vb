''' <summary>
''' Starts the main form with a configured database and with an empty one. The configured case
''' checks the title, both grids and which game menus are enabled. The empty case answers the
''' configure prompt and sets up from inside the setup dialog.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Start_Configured_ShowsVersionAndFillsBothGrids()
        Dim scratch As String = Fresh()
        Dim thief As String = MakeGame(Path.Combine(scratch, "Thief"), "thief.exe")
        Configure(scratch, Path.Combine(scratch, "FMs"), thief)
        ' One archive row feeds DataGridView1, and one link row feeds DataGridView2.
        Sql("INSERT INTO FMFiles (Filename, [FileSize (MB)], Directory) VALUES ('a.zip', 1.5, ?)", scratch)
        Sql("INSERT INTO FMLinks ([Mission Name], [Web Site]) VALUES ('Lost', 'Cheap Thief Missions')")

        Dim main As Form1 = StartProgram()
        Settle()

        Assert.EndsWith(" v" & GetType(Form1).Assembly.GetName.Version.ToString, main.Text)
        Assert.Equal(1, main.DataGridView1.RowCount)
        Assert.Equal("a.zip", main.DataGridView1.Rows(0).Cells("Filename").Value)
        Assert.Equal(1, main.DataGridView2.RowCount)
        Assert.True(main.Thief1ToolStripMenuItem.Enabled)
        ' Only Thief 1 is registered, so the Thief 3 tools stay disabled.
        Assert.False(main.Thief3ToolsMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub Start_EmptyDatabase_AsksToConfigureAndOpensSetup()
        Dim scratch As String = Fresh()
        Dim thief As String = MakeGame(Path.Combine(scratch, "Thief"), "thief.exe")
        Dim setupOpened As Boolean = False
        ' "Yes" accepts the configure prompt. The setup dialog then writes a configuration before
        ' it closes, so startup can go on.
        Answer("Yes", New Action(Of Form)(Sub(setup)
                                               setupOpened = TypeOf setup Is dlgSetup
                                               Configure(scratch, scratch, thief)
                                               setup.Close()
                                           End Sub))

        Dim main As Form1 = StartProgram()
        Settle()

        Assert.Equal("The program can't function until it is configured. Do you wish to configure now?", Messages(0))
        Assert.True(setupOpened)
        Assert.True(main.Visible)
        ' TARGETDIR comes from the configuration written inside the dialog.
        Assert.Equal(scratch, TARGETDIR)
    End Sub

End Class
