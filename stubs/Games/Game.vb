' Stand-in for the games themselves (thief.exe, thief2.exe, shock2.exe, System\T3.exe), host
' programs that are not rebuilt here: it writes one line into played.log in its working directory,
' with its name, that directory and the lines of the user.cfg it finds there, and exits.
Module Game

    Sub Main()
        Dim workingDir As String = IO.Directory.GetCurrentDirectory()
        Dim userCfg As String = ""
        If IO.File.Exists("user.cfg") Then userCfg = String.Join(" | ", IO.File.ReadAllLines("user.cfg"))
        IO.File.AppendAllText("played.log", IO.Path.GetFileName(Reflection.Assembly.GetEntryAssembly().Location) & " in " & workingDir & ": user.cfg = " & userCfg & Environment.NewLine)
    End Sub

End Module
