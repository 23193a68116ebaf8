Imports System.IO

Module modInstallGame

    Private alLanguages As ArrayList
    Private alDirsToDelete As ArrayList
    Private chosenLanguage As String = ""

    Public Function InstallGame(ByVal targetGameDir As String, ByVal FMFullPath As String, ByVal GameDir As String) As frmLongRunningProcess

        'FMFullPath is the full path to the FM to be installed.
        'TargetGameDir is where it will be installed
        'GameDir is the full path to the game's executable

        Dim sourceGameDir As DirectoryInfo = New FileInfo(GameDir).Directory
        If GameDir.ToLower.EndsWith("t3.exe") Then sourceGameDir = sourceGameDir.Parent 'for T3
        Return New frmLongRunningProcess(frmLongRunningProcess.Proc.UnzipMissionFile, New ArrayList(New Object() {FMFullPath, targetGameDir, sourceGameDir}))

    End Function

    Public Sub CheckForAlternateLanguages(ByVal targetGameDir As String)

        If modGlobals.Languages Is Nothing OrElse modGlobals.Languages.Length < 1 Then Exit Sub
        alLanguages = New ArrayList
        alDirsToDelete = New ArrayList
        Dim di As DirectoryInfo = New DirectoryInfo(targetGameDir)

        'Check sub-directories for a language directory/zip
        CheckSubDirs(di)

        If alLanguages.Count < 1 Then Exit Sub

        'Choose which language if more than one is available
        Dim L As dlgLanguages = New dlgLanguages(alLanguages)
        L.StartPosition = FormStartPosition.CenterScreen
        L.ShowDialog()

        chosenLanguage = L.LanguageChoice

        InstallLanguage(di)

    End Sub
    Private Sub CheckSubDirs(ByVal di As DirectoryInfo)
        Dim workDir As DirectoryInfo
        For Each workDir In di.GetDirectories()
            Dim workName As String = workDir.Name.ToLower
            If Array.IndexOf(Languages, workName) >= 0 Then
                alDirsToDelete.Add(workDir.FullName)
                If Not alLanguages.Contains(workName) Then alLanguages.Add(workName)
            End If
            CheckSubDirs(workDir)
        Next
        Dim workFile As FileInfo
        For Each workFile In di.GetFiles("*.zip", SearchOption.TopDirectoryOnly)
            Dim workName As String = workFile.Name.Replace(workFile.Extension, "").ToLower
            If Array.IndexOf(Languages, workName) >= 0 Then
                If Not alLanguages.Contains(workName) Then alLanguages.Add(workName)
            End If
        Next
    End Sub
    Private Sub InstallLanguage(ByVal di As DirectoryInfo)

        'if chosenLanguage is default, nothing more to do, which is the main FM directory
        If chosenLanguage = "default" Then Exit Sub

        WorkSubDirs(di)
        'now everything is copied over from the specific language directory
        'and language zip files are unzipped into the proper place
        'get rid of all language dirs that aren't needed
        Dim strDir As String
        For Each strDir In alDirsToDelete
            Directory.Delete(strDir, True)
        Next

    End Sub
    Private Sub WorkSubDirs(ByVal di As DirectoryInfo)
        'Now copy the required files from the language specific directory
        'up a directory level
        Dim workDir As DirectoryInfo
        For Each workDir In di.GetDirectories()
            If workDir.Name.ToLower = chosenLanguage Then
                CopyFiles(workDir)
            Else
                WorkSubDirs(workDir)
            End If
        Next
        'now unzip any language zip files that pertain to our required language
        Dim workFile As FileInfo
        For Each workFile In di.GetFiles("*.zip", SearchOption.TopDirectoryOnly)
            Dim workName As String = workFile.Name.Replace(workFile.Extension, "").ToLower
            If workName = chosenLanguage Then
                Dim zip As ICSharpCode.SharpZipLib.Zip.FastZip = New ICSharpCode.SharpZipLib.Zip.FastZip
                zip.ExtractZip(workFile.FullName, di.FullName, ICSharpCode.SharpZipLib.Zip.FastZip.Overwrite.Always, Nothing, Nothing, Nothing, True)
                zip = Nothing
            End If
        Next
    End Sub
    Private Sub CopyFiles(ByVal di As DirectoryInfo)
        Dim workFile As FileInfo
        For Each workFile In di.GetFiles()
            workFile.CopyTo(di.Parent.FullName & "\" & workFile.Name, True)
        Next
    End Sub

End Module
