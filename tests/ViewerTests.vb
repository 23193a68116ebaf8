Imports System.Drawing

''' <summary>
''' Each test queues dialog answers with Answer before the click that opens them, then calls Settle,
''' which fails if any answer is left over or a dialog came unanswered.
''' </summary>
Public Class ViewerTests

    ''' <summary>
    ''' Clearing first leaves exactly one row selected; the view commands refuse more than one, as
    ''' the Select All case shows.
    ''' </summary>
    Private Sub SelectRow(ByVal main As Form1, ByVal row As Integer)
        main.DataGridView1.ClearSelection()
        main.DataGridView1.Rows(row).Selected = True
    End Sub

    ''' <summary>
    ''' A BMP with only pixel (0,0) set to red; the tests check that pixel and the size to know the
    ''' decoded picture is this one.
    ''' </summary>
    Private Function Bmp(ByVal width As Integer, ByVal height As Integer) As Byte()
        Using picture As New Bitmap(width, height), stream As New MemoryStream
            picture.SetPixel(0, 0, Color.Red)
            picture.Save(stream, Imaging.ImageFormat.Bmp)
            Return stream.ToArray
        End Using
    End Function

    <Fact>
    Public Sub ViewImagesInMissionFile_ListsShowsCopiesAndDeletes()
        Dim scratch As String = Fresh()
        ' Two images sit in subfolders, with differing extension case, beside a text entry; only
        ' the two bare image names are expected in the list.
        MakeZip(Path.Combine(scratch, "pics.zip"), "intrface/a.bmp", Bmp(20, 10), "book/b.BMP", Bmp(8, 8), "readme.txt", "text")
        MakeZip(Path.Combine(scratch, "plain.zip"), "readme.txt", "text")
        Dim main As Form1 = StartWith(scratch, "pics.zip", "plain.zip")
        Dim copies As String = Path.Combine(scratch, "copies")
        Directory.CreateDirectory(copies)
        ' An existing b.BMP makes the copy ask about overwriting; with No answered, this text is
        ' expected to survive.
        File.WriteAllText(Path.Combine(copies, "b.BMP"), "older")

        main.SelectAllToolStripMenuItem.PerformClick()
        Answer("OK")
        main.ViewImagesInMissionFileToolStripMenuItem.PerformClick()
        Settle()
        Assert.Equal("Select a single Mission file to open.", Messages.Last)

        SelectRow(main, 0)
        main.ViewImagesInMissionFileToolStripMenuItem.PerformClick()
        ' Opening raises no dialog, so there is no Settle here; Single fails unless exactly one
        ' viewer is open.
        Dim viewer As ImageViewer = Application.OpenForms.OfType(Of ImageViewer).Single
        Assert.Equal({"a.bmp", "b.BMP"}, viewer.lstImages.Items.Cast(Of String).OrderBy(Function(n) n))
        ' An exclusive open throws if the viewer still holds the zip, so this checks that the zip
        ' is released after extraction.
        File.Open(Path.Combine(scratch, "pics.zip"), FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
        Dim imgDir As String = Path.Combine(AppDir, "Extracted", "pics.zip Images")
        ' Both names end up selected, which is why two picture boxes are expected below.
        viewer.lstImages.SelectedItem = "a.bmp"
        viewer.lstImages.SelectedItem = "b.BMP"
        Dim shown As PictureBox = viewer.FlowLayoutPanel1.Controls.OfType(Of PictureBox).Single(Function(p) p.Name = "a.bmp")
        Assert.Equal(New Size(20, 10), shown.Image.Size)
        Assert.Equal(Color.Red.ToArgb, CType(shown.Image, Bitmap).GetPixel(0, 0).ToArgb)
        Assert.Equal(2, viewer.FlowLayoutPanel1.Controls.Count)

        ' The folder chooser gets copies, the overwrite question for b.BMP gets No, and the report
        ' gets OK: two selected minus one declined gives 1 copied.
        Answer(copies, "No", "OK")
        viewer.CopySelectedImagesToToolStripMenuItem.PerformClick()
        Settle()
        Assert.Equal("1 images copied to " & copies, Messages.Last)
        Assert.True(File.Exists(Path.Combine(copies, "a.bmp")))
        Assert.Equal("older", File.ReadAllText(Path.Combine(copies, "b.BMP")))

        viewer.lstImages.ClearSelected()
        ' After clearing, only a.bmp is selected, so the delete keeps b.BMP.
        viewer.lstImages.SelectedItem = "a.bmp"
        Answer("Yes", "OK")
        viewer.DeleteSelectedImagesToolStripMenuItem.PerformClick()
        Settle()
        Assert.Equal({"b.BMP"}, viewer.lstImages.Items.Cast(Of String))
        Assert.False(File.Exists(Path.Combine(imgDir, "a.bmp")))
        viewer.Close()

        ' A second opening reads the folder, not the zip.
        main.ViewImagesInMissionFileToolStripMenuItem.PerformClick()
        ' Only b.BMP is listed, although the zip still holds a.bmp.
        viewer = Application.OpenForms.OfType(Of ImageViewer).Single
        Assert.Equal({"b.BMP"}, viewer.lstImages.Items.Cast(Of String))
        viewer.lstImages.SelectedItem = "b.BMP"
        Answer("Yes", "OK")
        viewer.DeleteAllImagesToolStripMenuItem.PerformClick()
        Settle()
        ' Delete all removes the whole extracted folder and empties both the list and the picture
        ' panel.
        Assert.False(Directory.Exists(imgDir))
        Assert.Empty(viewer.lstImages.Items)
        Assert.Empty(viewer.FlowLayoutPanel1.Controls)
        viewer.Close()

        SelectRow(main, 1)
        Answer("OK")
        main.ViewImagesInMissionFileToolStripMenuItem.PerformClick()
        Settle()
        Assert.Equal("This Mission file doesn't have any Images.", Messages.Last)
    End Sub

    <Fact>
    Public Sub BrowseMultiMediaInMissionFile_ListsPlaysCopiesAndDeletes()
        Dim scratch As String = Fresh()
        Dim tone() As Byte = File.ReadAllBytes(Path.Combine(RepoDir, "tests", "data", "tone.mp3"))
        ' This is not a zip at first, so opening it is expected to end in a message, answered OK,
        ' with no media window.
        File.WriteAllText(Path.Combine(scratch, "media.zip"), "not a zip yet")
        MakeZip(Path.Combine(scratch, "plain.zip"), "readme.txt", "text")
        Dim main As Form1 = StartWith(scratch, "media.zip", "plain.zip")
        Dim copies As String = Path.Combine(scratch, "copies")
        Directory.CreateDirectory(copies)

        SelectRow(main, 0)
        Answer("OK")
        main.BrowseMultiMediaInMissionFileToolStripMenuItem.PerformClick()
        Settle()
        Assert.Empty(Application.OpenForms.OfType(Of MultiMedia))

        ' Once the file is a good zip, the next opening reads it.
        MakeZip(Path.Combine(scratch, "media.zip"), "snd/a.wav", "RIFF", "snd/speech/b.mp3", tone, "c.txt", "text")
        main.BrowseMultiMediaInMissionFileToolStripMenuItem.PerformClick()
        Dim player As MultiMedia = Application.OpenForms.OfType(Of MultiMedia).Single
        Assert.Equal({"a.wav", "b.mp3"}, player.lstMedia.Items.Cast(Of String).OrderBy(Function(n) n))
        File.Open(Path.Combine(scratch, "media.zip"), FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
        player.lstMedia.SelectedItem = "a.wav"
        player.lstMedia.SelectedItem = "b.mp3"
        ' Each selected name is added to WMP's items and playlist, so two selections give two
        ' entries.
        Assert.Equal({"a.wav", "b.mp3"}, player.WMP.Items.Cast(Of String).OrderBy(Function(n) n))
        Assert.Equal(2, player.WMP.currentPlaylist.Items.Count)

        ' Copies is empty, so no overwrite question comes: the chooser path and the closing OK are
        ' the only answers.
        Answer(copies, "OK")
        player.CopySelectedMediaToToolStripMenuItem.PerformClick()
        Settle()
        Assert.Equal(tone, File.ReadAllBytes(Path.Combine(copies, "b.mp3")))

        player.lstMedia.ClearSelected()
        player.lstMedia.SelectedItem = "a.wav"
        Answer("Yes", "OK")
        player.DeleteSelectedMediaToolStripMenuItem.PerformClick()
        Settle()
        Assert.Equal({"b.mp3"}, player.lstMedia.Items.Cast(Of String))
        Answer("Yes", "OK")
        player.DeleteAllMediaToolStripMenuItem.PerformClick()
        Settle()
        Assert.Empty(player.lstMedia.Items)
        ' The media folder is named after the zip plus MultiMedia and is gone once all media are
        ' deleted.
        Assert.False(Directory.Exists(Path.Combine(AppDir, "Extracted", "media.zip MultiMedia")))
        player.Close()

        SelectRow(main, 1)
        Answer("OK")
        main.BrowseMultiMediaInMissionFileToolStripMenuItem.PerformClick()
        Settle()
        Assert.Equal("This Mission file doesn't have any Media.", Messages.Last)
        Assert.Empty(Application.OpenForms.OfType(Of MultiMedia))
    End Sub

End Class
