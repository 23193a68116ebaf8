' Stand-in for the games themselves (thief.exe, thief2.exe, shock2.exe, System\T3.exe), host
' programs that are not rebuilt here: it writes one line into played.log in its working directory,
' with its name, that directory, the lines of the user.cfg it finds there and the text of its
' shock2.gam when there is one, and exits.
Module Game

    Sub Main()
        Dim workingDir As String = IO.Directory.GetCurrentDirectory()
        Dim userCfg As String = ""
        If IO.File.Exists("user.cfg") Then userCfg = String.Join(" | ", IO.File.ReadAllLines("user.cfg"))
        Dim gameSys As String = ""
        If IO.File.Exists("shock2.gam") Then gameSys = "; shock2.gam = " & IO.File.ReadAllText("shock2.gam")
        IO.File.AppendAllText("played.log", IO.Path.GetFileName(Reflection.Assembly.GetEntryAssembly().Location) & " in " & workingDir & ": user.cfg = " & userCfg & gameSys & Environment.NewLine)
    End Sub

End Module
