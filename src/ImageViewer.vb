' Unpacks the picture entries of a zip archive into a folder named after it under AppPth's
' Extracted directory, then lists those files and lets the user view, copy or delete them. ImgDir
' is set once in the constructor, and every other method builds its file paths from it. The
' constructor extracts only when that folder is missing, then fills the list from whatever the
' folder holds. Selecting list items shows the pictures through DevIL, and closing the form
' removes the folder if it has been left empty.
Imports System.IO
Imports System.Windows.Forms
Imports DevIL
Imports System.ComponentModel
Imports ICSharpCode.SharpZipLib.Zip


Public Class ImageViewer

    ''' <summary>
    ''' Folder holding this archive's extracted pictures; list items are bare file names inside it.
    ''' </summary>
    Dim ImgDir As String = ""

    Public Sub New(ByVal fname As String)
        MyBase.New()
        InitializeComponent()
        Me.Text = fname
        Me.Show()


        ' The archive's file name after the last backslash is kept, so "C:\M\foo.cin" gives AppPth
        ' & "\Extracted\foo.cin Images"; a name with no backslash is used whole, since LastIndexOf
        ' returns -1 and the substring then starts at 0.
        ImgDir = AppPth & "\Extracted\" & fname.Substring(fname.LastIndexOf("\") + 1) & " Images"

        ' If the user wants to add graphics files that aren't in the .cin or .ain files,
        ' then they will have to delete the ".\Extracted\"? Images directory first.
        ' Otherwise, if we find the directory we can save several steps in displaying them.
        If Not Directory.Exists(ImgDir) Then

            Dim zf As ZipFile = Nothing
            ' Every failure to open the archive shows the message, disposes the form and leaves
            ' before the folder is created, so the next attempt tries the archive again.
            Try
                zf = New ZipFile(fname)
            Catch ex As ZipException
                MsgBox(ex.Message, MsgBoxStyle.Critical)
                Me.Dispose(True)
                Exit Sub
            Catch ex As FileNotFoundException
                MsgBox(ex.Message, MsgBoxStyle.Critical)
                Me.Dispose(True)
                Exit Sub
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
                Me.Dispose(True)
                Exit Sub
            End Try
            ' The folder is created once the archive has opened, and its existence is what makes
            ' later opens skip extraction.
            Directory.CreateDirectory(ImgDir)

            ' Extensions are matched ignoring case, so "A.PCX" is taken; entries of any other type
            ' are not extracted.
            For Each ze As ZipEntry In zf
                If ze.Name.EndsWith(".pcx", True, Nothing) _
                    Or ze.Name.EndsWith(".gif", True, Nothing) _
                    Or ze.Name.EndsWith(".bmp", True, Nothing) _
                    Or ze.Name.EndsWith(".psd", True, Nothing) _
                    Or ze.Name.EndsWith(".jpg", True, Nothing) _
                    Or ze.Name.EndsWith(".dds", True, Nothing) _
                    Or ze.Name.EndsWith(".tga", True, Nothing) _
                    Or ze.Name.EndsWith(".tif", True, Nothing) Then ExtractFile(zf, ze)
            Next
            zf.Close()
        End If

        ' The list reflects the folder's contents, so files placed there by hand appear too.
        LoadImageList()

        If lstImages.Items.Count = 0 Then
            MsgBox("This Mission file doesn't have any Images.", MsgBoxStyle.Information)
        End If
    End Sub


    ''' <summary>
    ''' Flattens the entry's path to its bare file name, refuses any name that would resolve outside
    ''' ImgDir, and copies the entry's decompressed bytes block by block.
    ''' </summary>
    Private Sub ExtractFile(ByVal zf As ZipFile, ByVal ze As ZipEntry)

        Dim data As Byte()                  ' This will store the files temporarily between reading and writing

        Dim EntryName As String = ze.Name

        ' For "gfx/tex/a.pcx" the last separator is at index 7, leaving "a.pcx", so entries from
        ' subfolders all land directly in ImgDir.
        Dim SeparatorIndex As Integer = EntryName.LastIndexOfAny(New Char() {"/"c, "\"c})
        If SeparatorIndex >= 0 Then
            EntryName = EntryName.Substring(SeparatorIndex + 1)
        End If

        Dim TargetPath As String = Path.GetFullPath(Path.Combine(ImgDir, EntryName))
        ' The trailing separator keeps a sibling such as "foo.zip Images2" from passing the prefix
        ' test. An entry ending in a separator resolves to ImgDir itself, fails the test, and is
        ' skipped.
        If Not TargetPath.StartsWith(Path.GetFullPath(ImgDir & "\"), StringComparison.OrdinalIgnoreCase) Then Exit Sub

        ' Create cuts a file of the same name from another folder of the archive to the new length.
        Dim ExtractingFileStream As New FileStream(TargetPath, FileMode.Create, FileAccess.Write)
        Dim ZipEntryStream As IO.Stream = zf.GetInputStream(ze)

        ' A VB array bound is the upper index, so this buffer holds 1025 bytes.
        data = New Byte(1024) {}
        Dim SizeRead As Integer

        Do
            Array.Clear(data, 0, data.Length)
            ' This line reads the contents of the file into our byte() then
            ' returns the length actually read if we want to check that the
            ' read was successful.  If we are at the end of the file it will
            ' simply read 0.
            SizeRead = ZipEntryStream.Read(data, 0, data.Length)

            If SizeRead = 0 Then Exit Do
            ' Only the SizeRead bytes just read are written, so a short final block adds no
            ' padding to the file.
            ExtractingFileStream.Write(data, 0, SizeRead)
        Loop

        ZipEntryStream.Close()
        ExtractingFileStream.Close()
    End Sub


    ''' <summary>
    ''' Adds each file name in ImgDir; the folder must exist, which the constructor ensures before
    ''' calling this.
    ''' </summary>
    Private Sub LoadImageList()
        Dim di As New IO.DirectoryInfo(ImgDir)
        Dim aryFi As IO.FileInfo() = di.GetFiles()
        Dim fi As IO.FileInfo

        For Each fi In aryFi
            lstImages.Items.Add(fi.Name)
        Next
    End Sub

    ''' <summary>
    ''' Keeps the panel in step with the selection: pictures whose names are no longer selected are
    ''' removed, then any newly selected name gets a picture. With {a,b} selected and {b,c} shown, c
    ''' is removed and a is added.
    ''' </summary>
    Private Sub lstImages_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstImages.SelectedIndexChanged
        Dim p As PictureBox = Nothing

        ' Walking backwards keeps the remaining indices valid while controls are removed.
        For i As Integer = (FlowLayoutPanel1.Controls.Count - 1) To 0 Step -1
            p = CType(FlowLayoutPanel1.Controls(i), PictureBox)
            ' A picture taken off the panel is disposed with its bitmap.
            If (Not lstImages.SelectedItems.Contains(p.Name)) Then FlowLayoutPanel1.Controls.RemoveAt(i) : p.Image.Dispose() : p.Dispose()
        Next

        For i As Integer = 0 To lstImages.SelectedItems.Count - 1
            If (Not FlowLayoutPanel1.Controls.ContainsKey(lstImages.SelectedItems(i).ToString)) Then

                p = New PictureBox
                p.SizeMode = PictureBoxSizeMode.AutoSize
                ' The control is named after the file so ContainsKey above and the removal test
                ' can find it later.
                p.Name = lstImages.SelectedItems(i).ToString
                p.Image = DevIL.DevIL.LoadBitmap(ImgDir & "\" & lstImages.SelectedItems(i).ToString)

                Dim tt As New ToolTip
                tt.SetToolTip(p, lstImages.SelectedItems(i).ToString)

                FlowLayoutPanel1.Controls.Add(p)

            End If
        Next
    End Sub


    ''' <summary>
    ''' Copies the selected files to a chosen folder, asking before replacing each existing file. No
    ''' skips a file and lowers the count, so three selected with one No reports 2; Cancel stops at
    ''' once with no summary, and files already copied stay copied.
    ''' </summary>
    Private Sub CopySelectedImagesToToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopySelectedImagesToToolStripMenuItem.Click
        Dim NumImagesCopied As Integer = lstImages.SelectedItems.Count

        If NumImagesCopied = 0 Then Exit Sub

        Dim fbd As New FolderBrowserDialog
        Dim LocationToDumpIn As String = ""

        With fbd
            .Description = "Select destination folder for images..."
            .ShowNewFolderButton = True
            If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
            LocationToDumpIn = .SelectedPath
        End With

        ' A drive root such as "D:\" already ends in a separator, so only other paths get one
        ' added.
        If Not LocationToDumpIn.EndsWith("\") Then LocationToDumpIn &= "\"

        For i As Integer = 0 To lstImages.SelectedItems.Count - 1
            If File.Exists(LocationToDumpIn & lstImages.SelectedItems(i).ToString) Then
                Select Case MsgBox(LocationToDumpIn & lstImages.SelectedItems(i).ToString & " already exists. Overwrite it?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel)
                    Case MsgBoxResult.No
                        NumImagesCopied -= 1
                        Continue For
                    Case MsgBoxResult.Cancel
                        Exit Sub
                    Case MsgBoxResult.Yes
                        File.Delete(LocationToDumpIn & lstImages.SelectedItems(i).ToString)
                End Select
            End If
            File.Copy(ImgDir & "\" & lstImages.SelectedItems(i).ToString, LocationToDumpIn & lstImages.SelectedItems(i).ToString)
        Next

        ' TrimEnd drops the separator added above for display.
        MsgBox(NumImagesCopied & " images copied to " & LocationToDumpIn.TrimEnd("\"c))
    End Sub


    ''' <summary>
    ''' Deletes the selected files and their list entries after confirmation.
    ''' </summary>
    Private Sub DeleteSelectedImagesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteSelectedImagesToolStripMenuItem.Click
        Dim NumImageDeleted As Integer = lstImages.SelectedItems.Count

        If NumImageDeleted = 0 Then Exit Sub

        If MsgBox("WARNING: Images will not be reloaded unless entire directory is deleted." & vbCrLf & vbCrLf & _
                  "Are you sure you want to delete these " & lstImages.SelectedItems.Count & " images?", _
                  MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            ' Removing an item also drops it from SelectedItems, so going from the last index down
            ' keeps the lower indices valid.
            For i As Integer = lstImages.SelectedItems.Count - 1 To 0 Step -1
                File.Delete(ImgDir & "\" & lstImages.SelectedItems(i).ToString)
                lstImages.Items.Remove(lstImages.SelectedItems(i).ToString)
            Next

            Dim diImages As New IO.DirectoryInfo(ImgDir)
            ' Removing an emptied folder makes the constructor's existence check fail next time,
            ' so the next opening extracts every image again.
            If diImages.GetFiles.Length = 0 Then
                diImages = Nothing
                Directory.Delete(ImgDir, False)
            End If

            MsgBox(NumImageDeleted & " images were deleted.", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Removes the whole folder and everything in it, then empties the list and the panel; the next
    ''' opening of this archive extracts again.
    ''' </summary>
    Private Sub DeleteAllImagesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteAllImagesToolStripMenuItem.Click
        If lstImages.Items.Count = 0 Then Exit Sub

        If MsgBox("NOTE: Images load faster next time if you do not delete them because they do not need to be extracted from the zip file again." & vbCrLf & vbCrLf & _
                  "Are you sure you wish to delete all the images?", _
                  MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Directory.Delete(ImgDir, True)
            lstImages.Items.Clear()
            FlowLayoutPanel1.Controls.Clear()
            MsgBox("All images were deleted.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ImageViewer_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The folder may already be gone after Delete All or an emptying delete, so it is checked
        ' first.
        If Directory.Exists(ImgDir) Then
            Dim diImages As New IO.DirectoryInfo(ImgDir)
            ' Only an empty folder is removed, which also clears the one made for an archive that
            ' held no pictures.
            If diImages.GetFiles.Length = 0 Then
                diImages = Nothing
                Directory.Delete(ImgDir, False)
            End If
        End If
    End Sub
End Class
