Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip


Module modDDFix

    Public Sub DownloadDDFix(ByVal gameCode As String)

        ' FindGamePath returns the full path to the game executable, or Nothing when GAMEDIRS
        ' holds no matching entry.
        Dim targetGameDir As String = FindGamePath(gameCode)
        ' Concatenating with "" turns a Nothing result into an empty string, so one comparison
        ' covers both the not-found and the empty case.
        If (targetGameDir & "" = "") Then
            MsgBox(gameCode & " game directory not found.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The FileInfo stays pointed at the game executable for the backup below, while
        ' targetGameDir is replaced by the folder that contains it.
        Dim file As FileInfo = New FileInfo(targetGameDir)
        targetGameDir = file.Directory.FullName

        If IO.File.Exists(targetGameDir & "\ddfix.dll") Then
            ' Answering No to the replace prompt leaves everything untouched; Yes falls through to
            ' the general confirmation.
            Dim keepExisting As Boolean = (MsgBox("The ddfix.dll already exists. Do you want to replace it?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No)
            If keepExisting = True Then Exit Sub
        End If

        Dim cancelled As Boolean = (MsgBox("This will modify the " & gameCode & " game directory. Backups will be made of changed files. Do you wish to continue?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No)
        If cancelled = True Then Exit Sub

        ' The executable is renamed to .bak only when no .bak exists yet, so the first backup
        ' survives repeated installs and later runs leave the executable where it is.
        If Not (IO.File.Exists(file.FullName & ".bak")) Then file.MoveTo(file.FullName & ".bak")
        ' Existing ddfix.dll and ddfix.ini get the same first-backup-wins rule; if a .bak is
        ' already present, the current file stays in place and is overwritten by the unzip.
        If (IO.File.Exists(targetGameDir & "\ddfix.dll") And Not IO.File.Exists(targetGameDir & "\ddfix.dll.bak")) Then
            IO.File.Move(targetGameDir & "\ddfix.dll", targetGameDir & "\ddfix.dll.bak")
        End If
        If (IO.File.Exists(targetGameDir & "\ddfix.ini") And Not IO.File.Exists(targetGameDir & "\ddfix.ini.bak")) Then
            IO.File.Move(targetGameDir & "\ddfix.ini", targetGameDir & "\ddfix.ini.bak")
        End If

        ' The archive name is built from the game code, and its contents are written straight into
        ' the game folder.
        DownloadAndUnzip("http://tfmm-downloads.example/thief/files/DDFix-" & gameCode & ".zip", targetGameDir)
        MsgBox("DDFix has been installed in the " & gameCode & " directory. This does not affect already installed Fan Missions. You will need to uninstall/reinstall each " & gameCode & " Fan Mission.", MsgBoxStyle.Information)

    End Sub

    Public Sub SetFullScreenMenu(ByVal gameCode As String)

        Dim targetGameDir As String = FindGamePath(gameCode)
        If (targetGameDir & "" = "") Then
            MsgBox(gameCode & " game directory not found.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim file As FileInfo = New FileInfo(targetGameDir)
        targetGameDir = file.Directory.FullName

        ' Only an existing ddfix.ini is edited; nothing is created here.
        If (Not IO.File.Exists(targetGameDir & "\ddfix.ini")) Then
            MsgBox("DDFix.ini not found. Cannot set Full Screen Menu", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' MsgBox returns a MsgBoxResult, which is compared with DialogResult members that share
        ' its numbers (Cancel 2, Yes 6, No 7).
        Dim scrMenu As DialogResult = MsgBox("Full Screen Menu for " & gameCode & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel)
        If scrMenu = DialogResult.Cancel Then Exit Sub
        Dim useFullScreenMenu As Boolean = scrMenu = DialogResult.Yes

        Dim newCfgFile As String = ""
        Dim cfgLine As String = ""
        ' The whole file is read and closed before the writer opens the same path, because opening
        ' with append False empties the file first.
        Dim rdr As IO.StreamReader = New IO.StreamReader(targetGameDir & "\ddfix.ini")
        Do While (Not rdr.EndOfStream)
            cfgLine = rdr.ReadLine()
            ' Both the commented and the active form are matched, so toggling works in either
            ' direction; for example, "MenuScreenAspect=1.5" becomes "MenuScreenAspect=0" on Yes
            ' and ";MenuScreenAspect=1.33333" on No. Every matching line is rewritten, and a file
            ' with none is saved unchanged.
            If (cfgLine.StartsWith(";MenuScreenAspect=") Or cfgLine.StartsWith("MenuScreenAspect=")) Then
                If (Not useFullScreenMenu) Then newCfgFile &= ";MenuScreenAspect=1.33333" & vbCrLf
                If (useFullScreenMenu) Then newCfgFile &= "MenuScreenAspect=0" & vbCrLf
            Else
                ' Each kept line is written with CRLF, so line endings are normalised and the last
                ' line always ends with CRLF.
                newCfgFile &= cfgLine & vbCrLf
            End If
        Loop
        rdr.Close()
        rdr = Nothing
        Dim wtr As IO.StreamWriter = New IO.StreamWriter(targetGameDir & "\ddfix.ini", False)
        wtr.Write(newCfgFile)
        wtr.Close()
        wtr = Nothing
        MsgBox("Full Screen Menu for " & gameCode & " has been " & IIf(useFullScreenMenu, "set", "unset") & ".", MsgBoxStyle.Information)

    End Sub

    Public Sub SetGameResolution(ByVal gameCode As String)

        Dim targetGameDir As String = FindGamePath(gameCode)
        If (targetGameDir & "" = "") Then
            MsgBox(gameCode & " game directory not found.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim file As FileInfo = New FileInfo(targetGameDir)
        targetGameDir = file.Directory.FullName

        Dim d As New dlgSupportedResolutions(True)
        Dim chosenResolution As DialogResult = d.ShowDialog
        If chosenResolution <> DialogResult.OK Then Exit Sub
        Dim xres As String = d.SelectedResolution
        ' A choice such as "1024 x 768" splits on "x" into "1024 " and " 768", which are trimmed
        ' to 1024 and 768.
        Dim res() As String = xres.Split("x"c)
        res(0) = Trim(res(0))
        res(1) = Trim(res(1))

        Dim newCfgFile As String = ""
        Dim cfgLine As String = ""
        Dim rdr As IO.StreamReader = New IO.StreamReader(targetGameDir & "\cam.cfg")
        Do While (Not rdr.EndOfStream)
            cfgLine = rdr.ReadLine()
            ' Only lines starting exactly with game_screen_size are replaced, so a commented
            ' ";game_screen_size" line is kept as is; if cam.cfg has no such line, the resolution
            ' is not written at all.
            If (cfgLine.StartsWith("game_screen_size")) Then
                newCfgFile &= "game_screen_size " & res(0) & " " & res(1) & vbCrLf
            Else
                newCfgFile &= cfgLine & vbCrLf
            End If
        Loop
        rdr.Close()
        rdr = Nothing
        Dim wtr As IO.StreamWriter = New IO.StreamWriter(targetGameDir & "\cam.cfg", False)
        wtr.Write(newCfgFile)
        wtr.Close()
        wtr = Nothing
        MsgBox("Resolution for " & gameCode & " has been set to " & d.SelectedResolution & ".", MsgBoxStyle.Information)

    End Sub

End Module
