' Extracts the audio and video entries of a zip archive into a folder of their own under AppPth's
' Extracted directory, lists the extracted files, and plays the selected ones in the WMP control.
' The constructor extracts only when that folder is missing, so an existing folder acts as a cache
' for later openings, and LoadMediaList then fills lstMedia from whatever the folder holds. The
' menu handlers copy or delete files in the folder. Closing the form removes the folder only when
' it is empty, so the next opening extracts again.
Imports ICSharpCode.SharpZipLib.Zip

Imports System.IO

Public Class MultiMedia
    ''' <summary>
    ''' Holds the extracted files for this archive; it is set in the constructor and every other
    ''' method reads it.
    ''' </summary>
    Private MediaDir As String = ""
    Public Sub New(ByVal fname As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = fname

        ' The form is shown before extraction, so it is already visible while entries unpack and
        ' when an error box appears.
        Show()

        ' Example: fname "C:\Missions\abc.zip" gives AppPth & "\Extracted\abc.zip MultiMedia",
        ' keeping the extension in the folder name.
        MediaDir = AppPth & "\Extracted\" & fname.Substring(fname.LastIndexOf("\") + 1) & " MultiMedia"

        ' Any existing folder, even an empty or partly filled one, skips extraction entirely.
        If Not Directory.Exists(MediaDir) Then
            Dim zf As ZipFile = Nothing
            Try
                zf = New ZipFile(fname)
            Catch exZip As ZipException
                MsgBox(exZip.Message, MsgBoxStyle.Critical)
                ' Each failure disposes the form and returns before any folder is made.
                Me.Dispose(True)
                Exit Sub
            Catch exFNF As System.IO.FileNotFoundException
                MsgBox(exFNF.Message, MsgBoxStyle.Critical)
                Me.Dispose(True)
                Exit Sub
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
                Me.Dispose(True)
                Exit Sub
            End Try
            ' The folder is made only once the archive has opened, so a failed opening leaves none
            ' behind to stop the next one.
            Directory.CreateDirectory(MediaDir)

            For Each ze As ZipEntry In zf
                ' With ignoreCase True and a Nothing culture, the current culture is used, so
                ' "SONG.MP3" matches. The Or operator evaluates all eight tests, but the result is
                ' the same.
                If ze.Name.EndsWith(".wav", True, Nothing) Or _
                ze.Name.EndsWith(".mp3", True, Nothing) Or _
                ze.Name.EndsWith(".mp4", True, Nothing) Or _
                ze.Name.EndsWith(".wma", True, Nothing) Or _
                ze.Name.EndsWith(".mpg", True, Nothing) Or _
                ze.Name.EndsWith(".mpeg", True, Nothing) Or _
                ze.Name.EndsWith(".wmv", True, Nothing) Or _
                ze.Name.EndsWith(".avi", True, Nothing) Then
                    ' Entries in different archive folders that share a file name write to the
                    ' same target, and the later entry wins.
                    ExtractFile(zf, ze)
                End If
            Next
            zf.Close()
        End If

        LoadMediaList()

        If lstMedia.Items.Count = 0 Then
            MsgBox("This Mission file doesn't have any Media.", MsgBoxStyle.Information)
            Me.Dispose(True)
        End If

    End Sub
    ''' <summary>
    ''' Drops the entry's archive path and keeps its last segment, so "sounds/amb/wind.wav" becomes
    ''' MediaDir\wind.wav.
    ''' </summary>
    Private Sub ExtractFile(ByVal zf As ZipFile, ByVal ze As ZipEntry)
        Dim FName As String = ze.Name
        If FName.IndexOfAny(New Char() {"/"c, "\"c}) >= 0 Then
            FName = FName.Substring(FName.LastIndexOfAny(New Char() {"/"c, "\"c}) + 1)
        End If

        Dim target As String = Path.GetFullPath(MediaDir & "\" & FName)
        ' The entry is skipped unless the resolved file sits directly in MediaDir. The comparison
        ' ignores case and a trailing backslash.
        If Not String.Equals(Path.GetDirectoryName(target), Path.GetFullPath(MediaDir).TrimEnd("\"c), StringComparison.OrdinalIgnoreCase) Then
            Exit Sub
        End If

        ' Create cuts a file of the same name from another folder of the archive to the new length.
        Dim fs As New FileStream(target, System.IO.FileMode.Create, System.IO.FileAccess.Write)

        Dim strm As System.IO.Stream = zf.GetInputStream(ze)
        ' VB array bounds include the upper index, so this buffer holds 1025 bytes.
        Dim data(1024) As Byte

        Dim i As Integer

        Do
            Array.Clear(data, 0, data.Length)
            ' Read returns how many bytes it filled, and 0 marks the end of the entry. Only those
            ' i bytes are written, so a short last block adds no padding.
            i = strm.Read(data, 0, data.Length)
            If i = 0 Then Exit Do
            fs.Write(data, 0, i)
        Loop

        strm.Close()
        fs.Close()
    End Sub
    ''' <summary>
    ''' Appends the name of every file now in MediaDir, whatever its extension, to the items already
    ''' listed.
    ''' </summary>
    Private Sub LoadMediaList()
        Dim di As New DirectoryInfo(MediaDir)
        Dim fi As FileInfo
        For Each fi In di.GetFiles()
            lstMedia.Items.Add(fi.Name)
        Next
    End Sub
    ''' <summary>
    ''' Only an empty folder is removed, so extracted files stay as a cache between openings.
    ''' </summary>
    Private Sub MultiMedia_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Directory.Exists(MediaDir) Then
            Dim di As New DirectoryInfo(MediaDir)
            If di.GetFiles().Length = 0 Then
                di = Nothing
                Directory.Delete(MediaDir)
            End If
        End If
    End Sub

    Private Sub lstMedia_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMedia.SelectedIndexChanged
        Dim objPL As WMPLib.IWMPPlaylist
        Dim objMedia As WMPLib.IWMPMedia

        ' Each change of selection builds a new playlist from all selected items and replaces the
        ' current one.
        objPL = WMP.newPlaylist("Thief Fan Mission Manager", Nothing)
        For li As Integer = 0 To lstMedia.SelectedItems.Count - 1
            objMedia = WMP.newMedia(MediaDir & "\" & lstMedia.SelectedItems(li).ToString)
            objPL.appendItem(objMedia)
        Next

        WMP.currentPlaylist = objPL
    End Sub

#Region " Toolstrip Code "
    Private Sub CopySelectedMediaToToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopySelectedMediaToToolStripMenuItem.Click
        ' Starts at the selected count and drops by one for each declined overwrite, so the final
        ' message counts only copied files. Cancel leaves without a summary, and files already
        ' copied stay where they are.
        Dim Items As Integer = lstMedia.SelectedItems.Count
        Dim fbd As FolderBrowserDialog
        Dim destinationDir As String = ""

        If Items = 0 Then
            Exit Sub
        End If

        fbd = New FolderBrowserDialog
        With fbd
            .Description = "Select destination folder for media files..."
            .ShowNewFolderButton = True
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                destinationDir = .SelectedPath
            Else
                Exit Sub
            End If
        End With
        ' A trailing backslash lets names be appended directly. A drive root such as "D:\" already
        ' ends with one.
        If Not destinationDir.EndsWith("\") Then
            destinationDir &= "\"
        End If
        For li As Integer = 0 To lstMedia.SelectedItems.Count - 1
            If File.Exists(destinationDir & lstMedia.SelectedItems(li).ToString) Then
                Select Case MsgBox(destinationDir & lstMedia.SelectedItems(li).ToString & " already exists. Overwrite it?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel)
                    Case MsgBoxResult.No
                        Items -= 1
                        Continue For
                    Case MsgBoxResult.Cancel
                        Exit Sub
                    Case MsgBoxResult.Yes
                        ' File.Copy without an overwrite flag throws when the target exists, so
                        ' the old file is deleted first.
                        File.Delete(destinationDir & lstMedia.SelectedItems(li).ToString)
                End Select
            End If
            File.Copy(MediaDir & "\" & lstMedia.SelectedItems(li).ToString, destinationDir & lstMedia.SelectedItems(li).ToString)
        Next
        MsgBox(Items & " media files copied to " & destinationDir.TrimEnd("\"c))
    End Sub
    Private Sub DeleteSelectedMediaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteSelectedMediaToolStripMenuItem.Click
        Dim Items As Integer = lstMedia.SelectedItems.Count
        If Items = 0 Then
            Exit Sub
        End If

        If MsgBox("WARNING: Media files will not be reloaded unless entire directory is deleted." & vbCrLf & vbCrLf & "Are you sure you want to delete these " & lstMedia.SelectedItems.Count & " media files?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' The loop runs backward because removing an item also removes it from SelectedItems,
        ' which shifts the later indices.
        For li As Integer = lstMedia.SelectedItems.Count - 1 To 0 Step -1
            File.Delete(MediaDir & "\" & lstMedia.SelectedItems(li).ToString)
            lstMedia.Items.Remove(lstMedia.SelectedItems(li).ToString)
        Next

        Dim di As New DirectoryInfo(MediaDir)
        ' Removing the emptied folder means the next opening of this archive extracts everything
        ' again.
        If di.GetFiles().Length = 0 Then
            di = Nothing
            Directory.Delete(MediaDir)
        End If

        MsgBox(Items & " media files were deleted.", MsgBoxStyle.Information)
    End Sub
    Private Sub DeleteAllMediaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteAllMediaToolStripMenuItem.Click
        If lstMedia.Items.Count = 0 Then
            Exit Sub
        End If

        If MsgBox("NOTE: Media files load faster next time if you do not delete them because they do not need to be extracted from the zip file again." & vbCrLf & vbCrLf & "Are you sure you wish to delete all the media files?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' The recursive delete removes the folder and its contents, so the next opening extracts
        ' from the zip again.
        Directory.Delete(MediaDir, True)
        lstMedia.Items.Clear()
        MsgBox("All media files were deleted.", MsgBoxStyle.Information)
    End Sub
#End Region
End Class
