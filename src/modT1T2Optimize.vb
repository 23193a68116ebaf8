Imports System.IO

Module modT1T2Optimize

    'returns TRUE if okay to proceed, FALSE if not

    Public Function CheckT1T2Optimization(ByVal T1T2GameDir As String) As Boolean

        ' The game counts as optimised only when a res folder exists and every .crf in the game
        ' folder already has a same-named file in res.
        Dim needsOptimization As Boolean = True
        Dim t1t2 As Integer = 0
        ' The number is used only in the prompt; it stays 0 when the path names neither
        ' executable.
        If T1T2GameDir.ToLower.EndsWith("thief.exe") Then t1t2 = 1
        If T1T2GameDir.ToLower.EndsWith("thief2.exe") Then t1t2 = 2
        ' From here on, the parameter holds the game folder instead of the executable path.
        T1T2GameDir = New FileInfo(T1T2GameDir).DirectoryName

        'First check for optimization
        If Directory.Exists(T1T2GameDir & "\res") Then
            needsOptimization = False
            For Each fi As FileInfo In New DirectoryInfo(T1T2GameDir).GetFiles
                If fi.Extension.ToLower = ".crf" Then
                    If Not File.Exists(T1T2GameDir & "\res\" & fi.Name) Then
                        needsOptimization = True
                        Exit For
                    End If
                End If
            Next
        End If
        If Not needsOptimization Then
            Return True
        Else
            ' The prompt is owned by Form1.
            Dim optimize As DialogResult = Windows.Forms.MessageBox.Show(Form1, "Thief " & t1t2 & " needs to be optimized for playing Fan Missions. Do you want to optimize it?", "Optimize Thief?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If optimize = DialogResult.No Then Return False
            If Not Directory.Exists(T1T2GameDir & "\res") Then Directory.CreateDirectory(T1T2GameDir & "\res")
            For Each fi As FileInfo In New DirectoryInfo(T1T2GameDir).GetFiles
                If fi.Extension.ToLower = ".crf" Then
                    If Not File.Exists(T1T2GameDir & "\res\" & fi.Name) Then
                        ' A .crf whose name already exists in res is left in the game folder.
                        fi.MoveTo(T1T2GameDir & "\res\" & fi.Name)
                    End If
                End If
            Next
            Dim cfgStr As String = ""
            Dim strarr() As String
            Dim sr As StreamReader = New StreamReader(T1T2GameDir & "\install.cfg")
            Do While Not sr.EndOfStream
                ' The first space-separated word selects the key; lines with any other key are
                ' dropped from the rewritten file.
                strarr = sr.ReadLine.Split(" "c)
                Select Case strarr(0)
                    Case "install_path"
                        cfgStr &= strarr(0) & " .\" & vbCrLf
                    Case "language"
                        ' The language line needs a value after the key and keeps it as is; for
                        ' example, "language english" stays unchanged.
                        cfgStr &= strarr(0) & " " & strarr(1) & vbCrLf
                    Case "resname_base"
                        ' Each path key is rewritten to relative folders; for example,
                        ' resname_base becomes ".\res+.\res".
                        cfgStr &= strarr(0) & " .\res" & "+.\res" & vbCrLf
                    Case "load_path"
                        cfgStr &= strarr(0) & " .\" & "+.\" & vbCrLf
                    Case "script_module_path"
                        cfgStr &= strarr(0) & " .\" & "+.\" & vbCrLf
                    Case "movie_path"
                        cfgStr &= strarr(0) & " .\movies" & "+.\movies" & vbCrLf
                End Select
            Loop
            sr.Close()
            sr = Nothing
            Dim sw As StreamWriter = New StreamWriter(T1T2GameDir & "\install.cfg", False)
            sw.Write(cfgStr)
            sw.Close()
            sw = Nothing
            'same for darkinst.cfg, if applicable
            If File.Exists(T1T2GameDir & "\DARKINST.cfg") Then
                sw = New StreamWriter(T1T2GameDir & "\DARKINST.cfg", False)
                sw.Write(cfgStr)
                sw.Close()
                sw = Nothing
            End If
            Return True
        End If

    End Function

End Module
