Imports System.IO
Imports System.Linq

Module modT3Files

    'The Thief 3 support files live in the program's T3Files folder: the patched t3main.exe and
    'Ion Launcher.exe.

    Public Function CheckT3Files(ByVal T3exe As String) As Boolean
        Dim t3FilesDir As String = My.Application.Info.DirectoryPath & "\T3Files"
        Dim gameT3main As String = New FileInfo(T3exe).DirectoryName & "\t3main.exe"
        If Not (File.Exists(t3FilesDir & "\t3main.exe") And File.Exists(t3FilesDir & "\Ion Launcher.exe") And File.Exists(gameT3main)) Then Return False
        Return File.ReadAllBytes(gameT3main).SequenceEqual(File.ReadAllBytes(t3FilesDir & "\t3main.exe"))
    End Function

    Public Sub DownloadT3Files()
        Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\T3Files")
        DownloadAndUnzip("http://tfmm-downloads.example/thief/files/T3Files.zip", My.Application.Info.DirectoryPath & "\T3Files")
    End Sub

    Public Sub PatchT3Game(ByVal T3exe As String)
        'The game's t3main.exe becomes a hard link of T3Files\t3main.exe, so an edit of that file
        'in place reaches the game and every installed mission; the original is kept once as .bak.
        Dim gameT3main As String = New FileInfo(T3exe).DirectoryName & "\t3main.exe"
        If File.Exists(gameT3main) And Not File.Exists(gameT3main & ".bak") Then File.Move(gameT3main, gameT3main & ".bak")
        If File.Exists(gameT3main) Then File.Delete(gameT3main)
        CreateHardLink(gameT3main, My.Application.Info.DirectoryPath & "\T3Files\t3main.exe", Nothing)
    End Sub

End Module
