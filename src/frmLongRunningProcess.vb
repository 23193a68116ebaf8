' Runs one long job on a thread-pool thread, chosen by the Proc value given to the constructor,
' and reports progress through setters that marshal label and progress-bar updates onto the UI
' thread. The jobs keep a file database current. One syncs the zip archives in given folders with
' the FMFiles table, and one opens each archive to work out mission titles, game version and file
' status. One downloads and scrapes four archive pages into FMLinks, and one extracts a mission
' archive into an install folder, then links or copies a base game install around it. The scanning
' jobs poll Abort, which FormClosing sets on the first close request, and each job ends in
' CloseForm, which lifts the close guard; Done and RefreshFilesGrid are raised on the worker
' thread.
Imports System.Threading
Imports System.IO
Imports System.Text
Imports System.Data
Imports System.Timers
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports ICSharpCode.SharpZipLib.Zip

Public Class frmLongRunningProcess

    ''' <summary>
    ''' Created stopped in the constructor; Timer_Start and Timer_Stop switch it between one-second
    ''' ticks and idle.
    ''' </summary>
    Private MyTimer As System.Threading.Timer

    ' this flag is set when the X is pressed on the box
    Private Abort As Boolean = False

    ''' <summary>
    ''' Set only by CloseForm. FormClosing lets the form close at once only when this and AllowAbort
    ''' are both True.
    ''' </summary>
    Private OkToClose As Boolean = False
    ''' <summary>
    ''' False keeps the form open against every close request. The constructor sets it per job, and
    ''' it stays False while a mission is being extracted.
    ''' </summary>
    Private AllowAbort As Boolean = False

    ''' <summary>
    ''' Compared with FileInfo.Extension lowercased, so each entry must be lowercase and include the
    ''' leading dot. Matching top-level and subfolder files of the base install are neither linked
    ''' nor copied.
    ''' </summary>
    Private ExcludeEndsWith() As String = { _
            ".lnk", ".url", ".mis", _
            ".wri", ".rtf", _
            ".log", ".avi", ".html", _
            ".htm", ".sav", ".zip", ".bat", _
            ".bak", ".fmi", ".txt"}

    ''' <summary>
    ''' Compared with whole lowercased file names, so entries must be lowercase.
    ''' </summary>
    Private ExcludeFile() As String = { _
        "ion launcher" & ".exe", _
        "patchlog"}

    ''' <summary>
    ''' Compared with lowercased folder names at every depth of the base install; a matching folder
    ''' and everything under it is not mirrored.
    ''' </summary>
    Private ExcludeDirectory() As String = { _
        "saves", _
       "savegames", _
       "tafferpatcher", _
       "widescreen", _
       "docs"}

    ''' <summary>
    ''' Whole lowercased file names that are copied rather than hard linked.
    ''' </summary>
    Private FilesToCopy() As String = { _
        "motiondb.bin"}

    ''' <summary>
    ''' Lowercased extensions whose files are copied, so edits made in the install folder do not
    ''' reach the base install through a shared hard link.
    ''' </summary>
    Private ExtensionsToCopy() As String = { _
    ".cfg", ".ini"}

    ''' <summary>
    ''' Each entry is "prefix|extension": a file is skipped when its lowercased name starts with the
    ''' prefix and its extension equals the extension, so "miss15.osm" is skipped.
    ''' </summary>
    Private BeginEndExcludeFile() As String = {"miss|.osm"}

    ''' <summary>
    ''' Matched with the exact case of the file name and checked before the copy lists, so "cam.cfg"
    ''' is hard linked even though ".cfg" is in ExtensionsToCopy.
    ''' </summary>
    Private ForceHardLinkFile() As String = _
        {"cam.cfg", "ddfix.ini", "default.ini"}

    ''' <summary>
    ''' The same delegate instance is passed to every MP3 decode in ExtractFile.
    ''' </summary>
    Dim DecodeMp3Callback As New MadlldlibWrapper.Callback(AddressOf madcallback)

    '' process type
    Public Enum Proc
        ''' <summary>
        ''' Queues no work: the caller drives the shown form itself through the public setters and
        ''' CloseForm.
        ''' </summary>
        Manual          ' 0
        ParseZipFiles   ' 1
        ''' <summary>
        ''' Has no case in the constructor, so no work is queued for it.
        ''' </summary>
        TestZipFiles    ' 2
        GetWebLinks     ' 3
        SynchronizeDirs ' 4
        UnzipMissionFile ' 5
    End Enum

    ''' <summary>
    ''' Resets and shows the form, then queues the chosen job with TargetList as its state object;
    ''' the job starts once a pool thread picks it up, after this constructor returns control.
    ''' </summary>
    Public Sub New(ByVal PerformProc As Proc, ByVal TargetList As ArrayList)

        ' This call is required by the Windows Form Designer.
        If testCultureInfo IsNot Nothing Then
            ' Applies only to the thread running the constructor.
            Thread.CurrentThread.CurrentCulture = testCultureInfo
            Thread.CurrentThread.CurrentUICulture = testCultureInfo
        End If
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        With Me
            .lblCount.Text = ""
            .lblMsg.Text = ""
            .lblTitle.Text = ""
            .pb.Value = 0
            ' Showing the form creates its window handle before any job is queued, so the workers'
            ' InvokeRequired checks and Invoke calls have a handle to marshal to.
            .Show()
        End With

        Select Case PerformProc
            Case Proc.Manual
                ' Returns before MyTimer is assigned, so in Manual mode the timer field stays
                ' Nothing.
                Exit Sub
            Case Proc.SynchronizeDirs
                AllowAbort = True
                ThreadPool.QueueUserWorkItem(AddressOf SynchronizeDirs, TargetList)
            Case Proc.GetWebLinks
                AllowAbort = True
                ThreadPool.QueueUserWorkItem(AddressOf GetWebLinks, TargetList)
            Case Proc.ParseZipFiles
                AllowAbort = True
                ThreadPool.QueueUserWorkItem(AddressOf ParseZipFiles, TargetList)
            Case Proc.UnzipMissionFile
                AllowAbort = False      ' don't allow close during operation
                ' ExtractGameZipFile declares an ArrayList parameter; the state object is
                ' converted to it when the callback runs, so TargetList must hold the zip path,
                ' the install folder and a DirectoryInfo, in that order.
                ThreadPool.QueueUserWorkItem(AddressOf ExtractGameZipFile, TargetList)

        End Select

        ' Due time and period both Infinite, so no tick fires until Timer_Start is called.
        MyTimer = New System.Threading.Timer(AddressOf Timer_Tick, Nothing, Threading.Timeout.Infinite, Threading.Timeout.Infinite)

    End Sub

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal: "it's" becomes
    ''' "it''s". Nothing comes back as an empty string.
    ''' </summary>
    Private Function Scrub(ByVal str As String) As String
        If str Is Nothing Then
            Return ""
        Else
            Return str.Replace("'", "''")
        End If
    End Function

    ''' <summary>
    ''' Runs on a timer thread and pushes ProgressValue into the bar through the marshalling setter.
    ''' </summary>
    Private Sub Timer_Tick(ByVal state As Object)
        UpdateProgressBar(ProgressValue)
    End Sub

    Private Sub Timer_Start()
        MyTimer.Change(1000, 1000)
    End Sub

    Private Sub Timer_Stop()
        MyTimer.Change(System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite)
    End Sub

#Region " Thread-Safe Access Delegates "

    ''' <summary>
    ''' Every setter in this region follows one pattern: when called off the UI thread it wraps
    ''' itself in a delegate and Invokes it, which blocks the worker until the UI thread has applied
    ''' the change.
    ''' </summary>
    Private Delegate Sub CloseFormDelegate()
    Public Sub CloseForm()

        If Me.InvokeRequired Then
            Dim d As New CloseFormDelegate(AddressOf CloseForm)
            Me.Invoke(d)
        Else
            ' Both flags are raised before Close so FormClosing lets this close through instead of
            ' treating it as a user abort.
            AllowAbort = True
            OkToClose = True
            Me.Close()
        End If
    End Sub

    Private Delegate Sub IncrementProgressBarDelegate()
    Public Sub IncrementProgressBar()
        If pb.InvokeRequired Then
            Dim d As New IncrementProgressBarDelegate(AddressOf IncrementProgressBar)
            pb.Invoke(d)
        Else
            ' The ProgressBar rejects a Value above Maximum with an exception, so callers set the
            ' maximum first and increment at most that many times.
            pb.Value += 1
            SetCount(pb.Value)
        End If
    End Sub

    Private Delegate Sub UpdateProgressBarDelegate(ByVal Value As Integer)
    Public Sub UpdateProgressBar(ByVal Value As Integer)
        If pb.InvokeRequired Then
            Dim d As New UpdateProgressBarDelegate(AddressOf UpdateProgressBar)
            pb.Invoke(d, New Object() {Value})
        Else
            ' The value must lie between the bar's Minimum and Maximum; callers pass 0 or a
            ' position no larger than the maximum they set.
            pb.Value = Value
            SetCount(pb.Value)
        End If
    End Sub

    Private Delegate Sub SetProgressBarMaxDelegate(ByVal Max As Integer)
    Public Sub SetProgressBarMax(ByVal Max As Integer)
        If pb.InvokeRequired Then
            Dim d As New SetProgressBarMaxDelegate(AddressOf SetProgressBarMax)
            pb.Invoke(d, New Object() {Max})
        Else
            ' Also switches the bar back from Marquee to Blocks and zeroes it, so each phase can
            ' start a fresh count.
            pb.Style = ProgressBarStyle.Blocks
            pb.Value = 0
            pb.Maximum = Max
        End If
    End Sub

    Private Delegate Sub SetProgressBarStyleDelegate(ByVal style As ProgressBarStyle)
    Public Sub SetProgressBarStyle(ByVal style As ProgressBarStyle)
        If pb.InvokeRequired Then
            Dim d As New SetProgressBarStyleDelegate(AddressOf SetProgressBarStyle)
            pb.Invoke(d, New Object() {style})
        Else
            pb.Style = style
        End If
    End Sub

    Private Delegate Sub SetTitleDelegate(ByVal Title As String)
    Public Sub SetTitle(ByVal Title As String)
        If lblTitle.InvokeRequired Then
            Dim d As New SetTitleDelegate(AddressOf SetTitle)
            lblTitle.Invoke(d, New Object() {Title})
        Else
            lblTitle.Text = Title
        End If
    End Sub

    Private Delegate Sub SetMsgDelegate(ByVal Msg As String)
    Public Sub SetMsg(ByVal Msg As String)
        If lblMsg.InvokeRequired Then
            Dim d As New SetMsgDelegate(AddressOf SetMsg)
            lblMsg.Invoke(d, New Object() {Msg})
        Else
            lblMsg.Text = Msg
        End If
    End Sub

    Private Delegate Sub SetCountDelegate(ByVal Count As Integer)
    Public Sub SetCount(ByVal Count As Integer)
        If lblCount.InvokeRequired Then
            Dim d As New SetCountDelegate(AddressOf SetCount)
            lblCount.Invoke(d, New Object() {Count})
        Else
            ' Shows "Count of Maximum", for example "3 of 10", reading the bar's current maximum.
            lblCount.Text = Count & " of " & pb.Maximum.ToString
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Raised on the worker thread, so handlers that touch controls must marshal to the UI thread
    ''' themselves.
    ''' </summary>
    Public Event Done(ByVal ProcDone As Proc)
    ''' <summary>
    ''' Raised on the worker thread after each archive row is updated, with the archive's folder and
    ''' file name.
    ''' </summary>
    Public Event RefreshFilesGrid(ByVal fDir As String, ByVal fName As String)

#Region " SynchronizeDirs Process "

    ''' <summary>
    ''' Two passes: the first inserts a row for each top-level zip in each listed folder that is not
    ''' in FMFiles yet, and the second deletes rows whose file is gone or whose folder is no longer
    ''' listed.
    ''' </summary>
    Private Sub SynchronizeDirs(ByVal State As Object)

        Dim TargetList As ArrayList = DirectCast(State, ArrayList)
        UpdateProgressBar(0)
        SetTitle("Adding new files to list...")

        If LoggingEnabled Then WriteLog("Synchronizing Mission Directories...")

        For Each s As String In TargetList
            ' An abort jumps straight to SyncDone, so the deletion pass is skipped entirely.
            If Abort Then GoTo SyncDone
            UpdateProgressBar(0)
            Dim dirInfo As New DirectoryInfo(s)
            SetMsg(s)
            ' Only *.zip in the folder itself is listed; subfolders are not searched.
            Dim fileInfos() As FileInfo = dirInfo.GetFiles("*.zip", SearchOption.TopDirectoryOnly)
            SetProgressBarMax(fileInfos.Length)
            For i As Integer = 0 To fileInfos.Length - 1
                If Abort Then GoTo SyncDone
                Dim fileInfo As FileInfo = fileInfos(i)
                SetMsg(s & "\" & fileInfo.Name)
                UpdateProgressBar(i + 1)
                ' The lookup key is file name plus folder, so the same name in two folders gives
                ' two rows.
                Dim str As String = "SELECT COUNT(*) FROM FMFiles WHERE [Filename] = '" & Scrub(fileInfo.Name) & "' AND [Directory] = '" & Scrub(s) & "'"
                If MDBScalar(str) > 0 Then
                Else
                    ' Size is bytes divided by 1024 and then by 1000, rounded to two places:
                    ' 1,536,000 bytes gives 1500 and then 1.5.
                    str = "INSERT INTO FMFiles (Filename,[FileSize (MB)],Directory) VALUES ('" & Scrub(fileInfo.Name) & "','" & Math.Round(fileInfo.Length / 1024 / 1000, 2) & "','" & Scrub(s) & "')"
                    If LoggingEnabled Then WriteLog(str)

                    MDBNonquery(str)
                End If
            Next i
        Next s

        ' now delete those mission files that do not exist
        UpdateProgressBar(0)
        SetTitle("Removing invalid files from list...")
        ' Reads every row, including rows just inserted, which pass the test below because their
        ' file exists and their folder is listed.
        Dim dtRows As DataTable = MDBQuery("SELECT ID,Filename,Directory FROM FMFiles")
        SetProgressBarMax(dtRows.Rows.Count)
        ' Sets the bar to zero again after the new maximum so the increments below count from
        ' zero.
        UpdateProgressBar(0)   ' workaround to reset the progress bar
        For Each row As DataRow In dtRows.Rows
            If Abort Then Exit For
            IncrementProgressBar()
            SetMsg(row(My.Resources.strDirectory) & "\" & row(My.Resources.strFilename).ToString)
            ' ArrayList.Contains compares the row's folder with each listed string by value and
            ' with case, so a folder listed in different letter case from the stored one has its
            ' rows deleted.
            If Not File.Exists(row(My.Resources.strDirectory).ToString & "\" & row(My.Resources.strFilename).ToString) Or Not TargetList.Contains(row(My.Resources.strDirectory)) Then
                MDBNonquery("DELETE FROM FMFiles WHERE ID=" & row("ID").ToString)
                If LoggingEnabled Then WriteLog("Deleting from database: " & row(My.Resources.strDirectory).ToString & "\" & row(My.Resources.strFilename).ToString)
            End If
        Next row

' Reached normally and on abort, so Done is raised and the form closes either way.
SyncDone:
        RaiseEvent Done(Proc.SynchronizeDirs)
        CloseForm()
    End Sub

    ''' <summary>
    ''' Each list entry is a case-sensitive site key; unknown keys fetch nothing.
    ''' </summary>
    Private Sub GetWebLinks(ByVal state As Object)
        SetTitle("Updating Mission Web Links...")
        Dim TargetList As ArrayList = DirectCast(state, ArrayList)

        For i As Integer = 0 To TargetList.Count - 1
            If Abort Then Exit For
            UpdateProgressBar(0)
            ' Marquee runs while the page downloads; each parser then calls SetProgressBarMax,
            ' which switches back to Blocks.
            SetProgressBarStyle(ProgressBarStyle.Marquee)
            Select Case TargetList(i).ToString
                Case "KOMAG"
                    SetMsg("Downloading from 'Keep of Metal and Gold'...")
                    ParseKeepOfMetalAndGold(GetWebPageSource("http://www.keepofmetalandgold.com/fmarchive.htm"))
                Case "Circle"
                    SetMsg("Downloading from 'Thief: The Circle'...")
                    ParseThiefTheCircle(GetWebPageSource("http://www.thief-thecircle.com/missions/mission.asp?type=thief&type2=thief2&type3=thiefgold&type4=thief3&sort=date_d&pagenum=1&numperpage=9999"))
                Case "Cheap"
                    SetMsg("Downloading from 'Cheap Thief Missions'...")
                    ParseCheapThiefMissions(GetWebPageSource("http://www.thiefmissions.com/search.cgi?search=&sort=release#m"))
                Case "Shadow"
                    SetMsg("Downloading from 'ShadowDark Keep'...")
                    ParseShadowDarkKeep(GetWebPageSource("http://www.shadowdarkkeep.com/fmarchive.htm"))
            End Select
            ' Raised once per list entry, including unrecognised keys, not once for the whole job.
            RaiseEvent Done(Proc.GetWebLinks)
        Next i
        CloseForm()
    End Sub

    ''' <summary>
    ''' Get Mission Titles and Authors
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ParseZipFiles(ByVal state As Object)

        ' Each entry is a full archive path; for each one the archive is scanned, a version,
        ' status and title set are derived, and the matching FMFiles row is updated.
        Dim TargetList As ArrayList = DirectCast(state, ArrayList)

        SetTitle("Get Mission Information...")
        SetProgressBarMax(TargetList.Count)

        If LoggingEnabled Then WriteLog("Get Mission Information...")
        For i As Integer = 0 To TargetList.Count - 1
            If Abort Then Exit For
            Dim ZipFilePath As String = TargetList(i).ToString
            ' Splits at the last backslash: "C:\FM\abc.zip" gives name "abc.zip" and folder
            ' "C:\FM", which must match the row keys written by SynchronizeDirs.
            Dim ZipFileName As String = ZipFilePath.Substring(ZipFilePath.LastIndexOf("\") + 1)
            Dim ZipFileDir As String = ZipFilePath.Substring(0, ZipFilePath.LastIndexOf("\"))

            SetMsg(ZipFilePath)
            UpdateProgressBar(i)

            Dim Missions As New ArrayList
            Dim Titles As String = ""
            Dim TextFiles As New ArrayList
            Dim ThiefVersionNumber As Integer = 0
            Dim HasMissionFile As Boolean = False
            Dim HasCowFile As Boolean = False
            Dim HasGamFile As Boolean = False
            Dim FileStatus As String = ""
            Dim MissionTitles As String = ""

            Dim zf As ZipFile = Nothing

            Try
                zf = New ZipFile(ZipFilePath)
            Catch ex As ZipException
                FileStatus = ex.Message
            Catch ex As FileNotFoundException
                FileStatus = "File Not Found"
            Catch ex As Exception
                ' Long messages are cut to 60 characters plus "..." for the status column.
                If ex.Message.Length > 60 Then
                    FileStatus = ex.Message.Substring(0, 60) & "..."
                Else
                    FileStatus = ex.Message
                End If
            End Try

            ' When the archive could not be opened the scan is skipped and every flag keeps its
            ' initial value.
            If zf IsNot Nothing Then
                For Each ze As ZipEntry In zf
                    ' Any of the four title string paths fills Titles; when several are present,
                    ' the last one met in archive order wins.
                    If ze.Name.ToUpper = _
                        "STRINGS/TITLES.STR" Or ze.Name.ToUpper = _
                        "STRINGS/ENGLISH/TITLES.STR" Or ze.Name.ToUpper = _
                        "STRINGS/TITLE.STR" Or ze.Name.ToUpper = _
                        "STRINGS/ENGLISH/TITLE.STR" Then
                        Titles = GetTextFromZip(zf, ze)
                    ElseIf ze.Name.ToUpper = _
                        "EARTH.MIS" Then
                        ' special case when user puts 'earth.mis' mission in a zip
                        HasMissionFile = True
                        ' 10 maps to strSS2 below. It also stops .mis probing, because
                        ' ThiefVersionNumber is no longer 0.
                        ThiefVersionNumber = 10
                    ElseIf ze.Name.ToUpper.EndsWith(".MIS") Then
                        HasMissionFile = True
                        ' Keeps only the mission number: "MISS12.MIS" gives "12", which
                        ' GetMissionTitles looks up as TITLE_12.
                        Missions.Add(ze.Name.ToUpper.Replace("MISS", "").Replace(".MIS", ""))
                        If ze.Size = 0 Then
                            Continue For
                        End If
                        ' Only the first non-empty .mis entry is probed; an empty entry leaves
                        ' ThiefVersionNumber at 0, so the next one gets probed. A -1 result stops
                        ' later probes and ends as "Unknown".
                        If ThiefVersionNumber = 0 Then
                            ThiefVersionNumber = GetFMThiefVersion(zf, ze, ZipFileName, ZipFileDir)
                        End If
                        ' Also skips the rest of this entry after a failed probe.
                        If ThiefVersionNumber < 0 Then Continue For
                    ElseIf ze.Name.ToUpper.EndsWith(".GAM") Then
                        HasGamFile = True
                    ElseIf ze.Name.ToUpper.EndsWith(".COW") Then
                        HasCowFile = True
                    ElseIf ze.Name.ToUpper.EndsWith(".TXT") Or ze.Name.ToUpper.EndsWith(".RTF") Or ze.Name.ToUpper.EndsWith(".WRI") Or ze.Name.ToUpper.EndsWith(".GLML") Then
                        TextFiles.Add(GetTextFromZip(zf, ze))
                    Else
                        ' A T3 marker only counts while nothing has set ThiefVersionNumber yet.
                        ' Once it is 3, later .mis entries are not probed, so entry order in the
                        ' archive affects the result.
                        If ThiefVersionNumber = 0 AndAlso (ze.Name.ToUpper.Contains("/T3/") Or ze.Name.ToUpper.EndsWith(".IBT") Or ze.Name.ToUpper.EndsWith(".CBT")) Then
                            ThiefVersionNumber = 3
                        End If
                    End If
                Next ze
                ' The text and version probes are done before this, since they read entry streams
                ' from the open archive.
                zf.Close()
                ' Titles from the title strings take priority; a "Mission Name" pair from the
                ' documents is used only when no title string matched.
                MissionTitles = GetMissionTitles(Missions, Titles)
                Dim FMInfo As String = GetFMInfo(TextFiles)
                Dim words() As String = FMInfo.Split("|"c)
                ' FMInfo holds name|value pairs, so even indices are names and the next index is
                ' the value; the trailing "|" adds one empty item, which matches no case.
                For j As Integer = 0 To words.Length - 1 Step 2
                    Select Case words(j)
                        Case "Mission Name"
                            If MissionTitles = "" Then
                                MissionTitles = words(j + 1)
                            End If
                    End Select
                Next
            End If
            Dim SQLStr As String = ""
            Dim ThiefVersion As String = ""

            ' An archive counts as a mission only with a .cow, .mis or .gam entry or a T3 marker.
            If Not (HasCowFile Or HasMissionFile Or HasGamFile Or ThiefVersionNumber = 3) Then
                ThiefVersion = ""
                FileStatus = "Not a mission file"
                MissionTitles = ""
            Else
                ' 1 to 4 become "T1" to "T4"; 10 becomes the strSS2 resource; 0 (no .mis probed)
                ' and -1 (probe failed) become "Unknown".
                Select Case ThiefVersionNumber
                    Case 1 To 4
                        ThiefVersion = "T" & ThiefVersionNumber
                    Case 10
                        ThiefVersion = My.Resources.strSS2
                    Case Else
                        ThiefVersion = "Unknown"
                End Select
                ' Status priority: a .mis or a T3 marker clears the status, then a .cow, then the
                ' .gam-only case.
                If HasMissionFile Or ThiefVersionNumber = 3 Then
                    FileStatus = ""
                ElseIf HasCowFile Then
                    FileStatus = "DromEd only mission"
                Else
                    FileStatus = "Only has .gam file"
                End If
                ' Falls back to the archive name without ".zip", so "abc.zip" gives "abc".
                If MissionTitles = "" Then MissionTitles = ZipFileName.Replace(".zip", "")
            End If
            ' After a ZipException in GetFMThiefVersion (ThiefVersionNumber -1) the File Status it
            ' wrote is kept.
            SQLStr = "UPDATE FMFiles SET [Mission Name]='" & Scrub(MissionTitles) & "'," & _
                "[Thief Version]='" & ThiefVersion & "'," & _
                "[File Status]=" & IIf(FileStatus <> "", "'" & Scrub(FileStatus) & "'", IIf(ThiefVersionNumber < 0, "[File Status]", "NULL")) & _
                " WHERE [Filename]='" & Scrub(ZipFileName) & "' AND [Directory]='" & Scrub(ZipFileDir) & "'"

            If LoggingEnabled Then WriteLog(SQLStr)

            ' Exactly one row must match the name and folder; on any other count the user is told
            ' and RefreshFilesGrid is not raised for this archive.
            If MDBNonquery(SQLStr) <> 1 Then
                MsgBox("Get Mission Info failed to update database.", MsgBoxStyle.Exclamation)
                Continue For
            End If
            RaiseEvent RefreshFilesGrid(ZipFileDir, ZipFileName)

        Next i
        ' No Done event is raised for this job; RefreshFilesGrid per archive is its only notice.
        CloseForm()
    End Sub

#Region " Traditional Zip Parsing "

    ''' <summary>
    ''' Scans the title strings one line at a time for "TITLE_n:" keys of the collected mission
    ''' numbers, joining each new title with "; ".
    ''' </summary>
    Private Function GetMissionTitles(ByVal Missions As ArrayList, ByVal Titles As String) As String
        Dim MissionTitles As String = ""
        Dim sr As New StringReader(Titles)
        ' Peek returns -1 at the end of the text, which ends the loop.
        While sr.Peek > 0
            Dim words As String() = sr.ReadLine.Split(":"c)
            For i As Integer = 0 To Missions.Count - 1
                ' The key match ignores case, but the line must start with the key and the key is
                ' taken up to the first colon: for mission "12" the line title_12: "The Vault"
                ' matches.
                If words(0).ToUpper = "TITLE_" & Missions(i).ToString Then
                    ' Quotes are removed and Chr(96) becomes an apostrophe, so the value above
                    ' gives The Vault.
                    Dim Title As String = words(1).Replace(ControlChars.Quote, "").Replace(Chr(96), "'").Trim
                    ' The duplicate test is a substring search, so a title already contained in an
                    ' earlier one is also dropped.
                    If Not MissionTitles.Contains(Title) Then MissionTitles &= Title & ";"
                    Exit For
                End If
            Next i
        End While
        sr.Close()
        ' Collected titles "A;B;" become "A; B".
        Return MissionTitles.TrimEnd(";"c).Replace(";", "; ")
    End Function

    ''' <summary>
    ''' Reads a whole entry as ASCII text; bytes above 127 decode as "?". On a ZipException the
    ''' message itself is returned as the text.
    ''' </summary>
    Private Function GetTextFromZip(ByVal zf As ZipFile, ByVal ze As ZipEntry) As String
        Dim sText As String = ""
        Try
            Dim s As Stream = zf.GetInputStream(ze)
            ' The bound is the last index, so the buffer holds 1025 bytes.
            Dim b(1024) As Byte
            While True
                Array.Clear(b, 0, b.Length)
                Dim size As Integer = s.Read(b, 0, b.Length)
                If size = 0 Then Exit While
                ' Only the bytes actually read are decoded, so a short last chunk adds no stale
                ' bytes.
                sText &= Encoding.ASCII.GetString(b, 0, size)
            End While
            s.Close()
            Return sText
        Catch excp As ZipException
            Return excp.Message
        End Try
    End Function

    ''' <summary>
    ''' Returns 2 when the .mis data holds the marker SKYOBJVAR, 1 when it does not, and -1 after a
    ''' ZipException, which also writes the message into the archive's FMFiles status.
    ''' </summary>
    Private Function GetFMThiefVersion(ByVal zf As ZipFile, ByVal ze As ZipEntry, ByVal ZipFileName As String, ByVal ZipFileDir As String) As Integer
        Dim b(1024) As Byte
        Dim s As Stream
        Dim sText As String
        Dim size As Integer

        Try
            s = zf.GetInputStream(ze)

            ' The first 772 bytes are read and discarded, so the next read starts right after
            ' them.
            size = s.Read(b, 0, 772)
            size = s.Read(b, 0, 9)
            ' A marker found right there ends the probe without reading further.
            If Encoding.ASCII.GetString(b, 0, 9) = "SKYOBJVAR" Then
                s.Close()
                Return 2
            End If
            size = s.Read(b, 0, b.Length)
            ' Nine spaces prime a sliding window the length of the marker.
            sText = "         "
            While size > 0
                For i As Integer = 0 To size - 1
                    ' Only bytes that are letters of the marker enter the window and all others
                    ' are ignored, so the marker still matches when other bytes sit between its
                    ' letters.
                    Select Case Chr(b(i))
                        Case "A", "B", "J", "K", "O", "R", "S", "V", "Y"
                            sText = sText.Remove(0, 1) & Chr(b(i))
                            If sText = "SKYOBJVAR" Then
                                s.Close()
                                Return 2
                            End If
                    End Select
                Next i
                size = s.Read(b, 0, b.Length)
                ' Pumps the message queue between chunks of a long scan.
                Application.DoEvents()
            End While

            s.Close()
            ' Reaching the end of the entry without a match means 1.
            Return 1

        Catch excp As ZipException
            MDBNonquery("UPDATE FMFiles SET [File Status]='" & Scrub(excp.Message) & "' WHERE [Filename]='" & Scrub(ZipFileName) & "' AND [Directory]='" & Scrub(ZipFileDir) & "'")
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Turns each collected document into plain text and gathers "Mission Name|value|" pairs from
    ''' its lines, in document order.
    ''' </summary>
    Private Function GetFMInfo(ByVal TextFileTextArray As ArrayList) As String
        Dim FMInfo As String = ""
        For j As Integer = 0 To TextFileTextArray.Count - 1
            ' Text holding "\par" is treated as RTF and converted to plain text by loading it into
            ' a RichTextBox; the converted text replaces the entry in the caller's list.
            If TextFileTextArray(j).Contains("\par") = True Then
                Dim rtxt As New RichTextBox
                rtxt.Rtf = TextFileTextArray(j)
                TextFileTextArray(j) = rtxt.Text
                rtxt = Nothing
            End If
            ' Markup documents are recognised by [GLNL]; their structure tags are removed so title
            ' lines start at the line head.
            If TextFileTextArray(j).contains("[GLNL]") = True Then
                TextFileTextArray(j) = TextFileTextArray(j).Replace("[GLFMSTRUCTURE]", "").Replace("[/GLFMSTRUCTURE]", "").Replace("[GLNL]", "")
            End If
            Dim sr As New StringReader(TextFileTextArray(j))
            Dim sLine As String
            While sr.Peek > 0
                sLine = sr.ReadLine
                ' A line counts when it starts with MISSION, TITLE or LEVEL NAME in any case and
                ' holds a colon. A value that itself contains "|" would shift the pairs
                ' ParseZipFiles reads.
                If (sLine.ToUpper.StartsWith("MISSION") Or sLine.ToUpper.StartsWith("TITLE") Or sLine.ToUpper.StartsWith("LEVEL NAME")) _
                    AndAlso sLine.Contains(":") Then
                    FMInfo &= "Mission Name|" & GetFMAttribute(sLine) & "|"
                End If
            End While
            sr.Close()
        Next j
        Return FMInfo
    End Function

    ''' <summary>
    ''' Returns the trimmed text after the first colon: "Title: The Vault" gives "The Vault".
    ''' </summary>
    Private Function GetFMAttribute(ByVal Line As String) As String
        Return Line.Substring(Line.IndexOf(":") + 1).Trim
    End Function

#End Region

#Region " RegEx Web Linker Parsing "

    ''' <summary>
    ''' Replaces this site's FMLinks rows with one row per table row of the page, which alternates
    ''' between two row colours.
    ''' </summary>
    Private Sub ParseCheapThiefMissions(ByVal PageSource As String)
        Dim sSource As String = PageSource
        Dim InsertStr As String
        Dim i_start As Integer = 0
        Dim vStartTag1 As Integer
        Dim vStartTag2 As Integer

        Dim sAuthor As String
        Dim sDate As String
        Dim sFileSize As String
        Dim sDownloadURL As String
        Dim sMissionName As String
        Dim svType As String
        Dim sTable As String
        Dim i As Integer

        SetMsg("Parsing 'Cheap Thief Missions'...")
        ' The bar tracks the scan position in the page, so its maximum is the page length.
        SetProgressBarMax(sSource.Length)

        ' Clean database
        MDBNonquery("DELETE FROM FMLinks WHERE [Web Site]='Cheap Thief Missions'")

        ' A marker found at position 0 does not count, since IndexOf must return more than 0.
        While sSource.IndexOf("<tr bgcolor=""#E0E0E0"">", i_start) > 0 Or sSource.IndexOf("<tr bgcolor=""white"">", i_start) > 0
            If Abort Then Exit Sub
            vStartTag1 = sSource.IndexOf("<tr bgcolor=""#E0E0E0"">", i_start)
            vStartTag2 = sSource.IndexOf("<tr bgcolor=""white"">", i_start)
            ' The next row is whichever colour marker comes first from the current position.
            If vStartTag1 < 0 Then
                i_start = sSource.IndexOf("<tr bgcolor=""white"">", i_start)
            ElseIf vStartTag2 < 0 Then
                i_start = sSource.IndexOf("<tr bgcolor=""#E0E0E0"">", i_start)
            ElseIf vStartTag1 < vStartTag2 Then
                i_start = sSource.IndexOf("<tr bgcolor=""#E0E0E0"">", i_start)
            ElseIf vStartTag2 < vStartTag1 Then
                i_start = sSource.IndexOf("<tr bgcolor=""white"">", i_start)
            Else
                ' Reached only when both searches return the same position.
                Exit While
            End If
            UpdateProgressBar(i_start)

            ' <td><a href="archives/index.cgi?read=10481">Anniversary 2004</a>
            '   <td>Author</td>
            '   <td>12 31 1969</td>
            '   <td>39kb</td>
            '   <td>Original Thief</td>
            '   <td>4-1011-1999</td>

            i_start = sSource.IndexOf("<td><a href=""", i_start) + 13
            ' 13 is the length of <td><a href=", so the URL runs from there to the closing quote.
            sDownloadURL = sSource.Substring(i_start, sSource.IndexOf("""", i_start) - i_start)
            i_start = sSource.IndexOf(">", i_start) + 1
            sMissionName = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)
            i_start = sSource.IndexOf("<td>", i_start) + 4
            ' An author cell may wrap the name in a link; the tag is skipped to reach the text.
            If sSource.Substring(i_start, 2) = "<a" Then
                'When author name is a link
                i_start = sSource.IndexOf(">", i_start) + 1
            End If
            sAuthor = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)
            i_start = sSource.IndexOf("<td>", i_start) + 4
            sDate = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)

            ' Get rest of <td>s
            For i = 1 To 5
                ' Skips five more cells, leaving the position inside the cell before the size.
                i_start = sSource.IndexOf("<td", i_start) + 4
            Next

            i_start = sSource.IndexOf("<td>", i_start) + 4
            sFileSize = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)
            i_start = sSource.IndexOf("<td>", i_start) + 4
            svType = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)

            ' Thief, Thief 1 and Thief Gold map to one resource, Thief 2 and Thief 3 to their own,
            ' and an empty cell becomes "Unknown".
            If svType = "Thief" Or svType = "Thief 1" Or svType = "Thief Gold" Then svType = My.Resources.strT1
            If svType = "Thief 2" Then svType = My.Resources.strT2
            If svType = "Thief 3" Then svType = My.Resources.strT3
            If svType = "" Then svType = "Unknown"
            ' Rows of any other type are skipped through goMission with no insert.
            If svType <> My.Resources.strT1 And _
                svType <> My.Resources.strT2 And _
                svType <> My.Resources.strT3 And _
                svType <> "Unknown" Then
                GoTo goMission
            End If

            sDownloadURL = "http://www.thiefmissions.com/" & sDownloadURL
            ' KB values become MB by dividing by 1000, so "39 KB" gives 0.039. The unit is matched
            ' in any case, so "39kb" gives 0.039 too.
            sFileSize = sFileSize.ToUpper
            If sFileSize.Contains("KB") Then
                sFileSize = sFileSize.Replace("KB", "").Trim
                ' The division converts the string to a number, and the quotient is stored back as
                ' text for Double.Parse below.
                sFileSize = sFileSize / 1000
            ElseIf sFileSize.Contains("MB") Then
                sFileSize = sFileSize.Replace("MB", "").Trim
            End If
            sTable = "FMLinks"
            ' Double.Parse, ParseDateString and the short-date text all depend on the worker
            ' thread's culture.
            InsertStr = "INSERT INTO " & sTable & " ([Mission Name],[Author],[Date]," & _
                "[FileSize (MB)],[Thief Version],[Download URL],[Web Site],[Last Updated]) " & _
                "VALUES ('" & Scrub(sMissionName) & "','" & Scrub(sAuthor) & "','" & _
                ParseDateString(sDate.Trim) & "','" & _
                Double.Parse(sFileSize) & "','" & svType & "','" & Scrub(sDownloadURL) & "','" & _
                "Cheap Thief Missions" & "','" & Now.ToShortDateString & "')"
            MDBNonquery(InsertStr)
goMission:
        End While
    End Sub

    ''' <summary>
    ''' Replaces this site's FMLinks rows with one per table row whose version cell holds 1, 2 or G;
    ''' sizes are stored as read, with no unit conversion.
    ''' </summary>
    Private Sub ParseKeepOfMetalAndGold(ByVal PageSource As String)
        Dim sSource As String = PageSource
        Dim InsertStr As String
        Dim i_start As Integer = 0
        Dim sDate As String
        Dim sAuthor As String
        Dim sFileSize As String
        Dim sDownloadURL As String
        Dim sMissionName As String
        Dim svType As String
        Dim sTable As String

        SetMsg("Parsing 'Keep of Metal and Gold'...")
        MDBNonquery("DELETE FROM FMLinks WHERE [Web Site]='Keep Of Metal And Gold'")  ' Clean database
        SetProgressBarMax(sSource.Length)

        ' As in the other parsers, a marker at position 0 does not count.
        While sSource.IndexOf("<TD>1</TD>", i_start) > 0 Or _
            sSource.IndexOf("<TD>2</TD>", i_start) > 0 Or _
            sSource.IndexOf("<TD>G</TD>", i_start) > 0
            If Abort Then Exit While
            ' Get the first Gold, Version 1 or Version 2
            Dim ArrayListStartTags As New ArrayList
            Dim vST1 As Integer = sSource.IndexOf("<TD>1</TD>", i_start)
            Dim vSTG As Integer = sSource.IndexOf("<TD>G</TD>", i_start)
            Dim vST2 As Integer = sSource.IndexOf("<TD>2</TD>", i_start)
            If vST1 > 0 Then ArrayListStartTags.Add(vST1)
            If vSTG > 0 Then ArrayListStartTags.Add(vSTG)
            If vST2 > 0 Then ArrayListStartTags.Add(vST2)
            ' The positions are sorted so the earliest of the three markers found is handled next.
            ArrayListStartTags.Sort()
            ' Adding 4 moves past "<TD>" onto the version character.
            i_start = CInt(ArrayListStartTags(0)) + 4
            UpdateProgressBar(i_start)

            ' Get Thief Version
            svType = "T" & sSource.Substring(i_start, 1)
            ' "<TD>G</TD>" gives "TG", which maps to the strT1 resource; "<TD>2</TD>" gives "T2".
            If svType = "TG" Then svType = My.Resources.strT1

            ' Get Download URL
            i_start = sSource.IndexOf("<A HREF=""", i_start) + 9
            ' 9 is the length of <A HREF=".
            sDownloadURL = sSource.Substring(i_start, sSource.IndexOf("""", i_start) - i_start)
            If Not sDownloadURL.Contains("http://") Then sDownloadURL = "http://www.keepofmetalandgold.com/" & sDownloadURL

            ' Get Mission Name
            i_start = sSource.IndexOf(">", i_start) + 1
            sMissionName = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)

            ' Get Author
            i_start = sSource.IndexOf("<TD CLASS=""left"">", i_start) + 17
            ' 17 is the length of <TD CLASS="left">.
            sAuthor = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)

            ' Get Release Date
            i_start = sSource.IndexOf("<TD>", i_start) + 4
            ' A date wrapped in a tag is read from after that tag's ">".
            If sSource.Substring(i_start, 1) = "<" Then i_start = sSource.IndexOf(">", i_start) + 1
            sDate = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)

            ' Get File Size
            i_start = sSource.IndexOf("</A>", i_start) + 4
            ' The size cell is the first cell after the next closing link tag.
            i_start = sSource.IndexOf("<TD>", i_start) + 4
            sFileSize = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)

            sTable = "FMLinks"
            InsertStr = "INSERT INTO " & sTable & " ([Mission Name],[Author],[Date]," & _
                "[FileSize (MB)],[Thief Version],[Download URL],[Web Site],[Last Updated]) " & _
                "VALUES ('" & Scrub(sMissionName) & "','" & Scrub(sAuthor) & "','" & _
                ParseDateString(sDate.Trim) & "','" & _
                Double.Parse(sFileSize) & "','" & svType & "','" & Scrub(sDownloadURL) & "','Keep Of Metal And Gold" & _
                "','" & Now.ToShortDateString & "')"
            MDBNonquery(InsertStr)

        End While

    End Sub

    ''' <summary>
    ''' Replaces this site's FMLinks rows with one row per mission block; a block starts at the long
    ''' font marker, and its fields follow in a fixed order.
    ''' </summary>
    Private Sub ParseThiefTheCircle(ByVal PageSource As String)
        Dim sSource As String = PageSource
        Dim InsertStr As String
        Dim i_start As Integer = 0
        Dim sAuthor As String
        Dim sDate As String
        Dim sFileSize As String
        Dim sDownloadURL As String
        Dim sMissionName As String
        Dim svType As String
        Dim sTable As String

        SetMsg("Parsing 'Thief: The Circle'...")
        SetProgressBarMax(sSource.Length)

        MDBNonquery("DELETE FROM FMLinks WHERE [Web Site]='Thief: The Circle'")  ' Clean database

        While sSource.IndexOf("<center><font size=2 face='arial narrow' color=#FFFFC0>", i_start) > 0
            If Abort Then Exit While
            ' 55 is the length of the marker, so the version text starts right after it.
            i_start = sSource.IndexOf("<center><font size=2 face='arial narrow' color=#FFFFC0>", i_start) + 55
            UpdateProgressBar(i_start)

            ' Get Thief Version
            svType = sSource.Substring(i_start, sSource.IndexOf("</font>", i_start) - i_start).Trim
            ' Checks run in order and a later match overwrites an earlier one, so text holding
            ' both "1" and "2" maps to strT2.
            If svType.Contains("1") Then svType = My.Resources.strT1
            If svType.Contains("Gold") Then svType = My.Resources.strT1
            If svType.Contains("2") Then svType = My.Resources.strT2
            ' An empty version also maps to strT3; text matching none of the checks is stored
            ' unchanged.
            If svType.Contains("3") Or svType = "" Then svType = My.Resources.strT3

            ' Get Download URL
            i_start = sSource.IndexOf("<font face=arial color=white size=1><a href=""", i_start) + 45
            ' 45 is the length of the font-and-link prefix, so the path runs to its closing quote
            ' and gets the site root prefixed below.
            sDownloadURL = sSource.Substring(i_start, sSource.IndexOf("""", i_start) - i_start)

            ' Get Mission Name
            i_start = sSource.IndexOf("<b>", i_start) + 3
            sMissionName = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)

            ' Get Filesize
            i_start = sSource.IndexOf("Filesize:", i_start) + 9
            ' 9 is the length of "Filesize:"; the same length is used for "Released:" below.
            sFileSize = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start).Trim

            ' Get Release Date
            i_start = sSource.IndexOf("Released:", i_start) + 9
            sDate = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start).Trim

            ' Get Author Name
            i_start = sSource.IndexOf("<font color=#FFFFC0>", i_start) + 20
            sAuthor = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)

            sDownloadURL = "http://www.thief-thecircle.com" & sDownloadURL
            sFileSize = sFileSize.ToUpper
            If sFileSize.Contains("KB") Then
                sFileSize = sFileSize.Replace("KB", "").Trim
                ' KB becomes MB by dividing by 1000: "250 KB" gives 0.25.
                sFileSize = sFileSize / 1000
            ElseIf sFileSize.Contains("MB") Then
                sFileSize = sFileSize.Replace("MB", "").Trim
            End If

            sTable = "FMLinks"
            InsertStr = "INSERT INTO " & sTable & " ([Mission Name],[Author],[Date]," & _
                "[FileSize (MB)],[Thief Version],[Download URL],[Web Site],[Last Updated]) " & _
                "VALUES ('" & Scrub(sMissionName) & "','" & Scrub(sAuthor) & "','" & _
                ParseDateString(sDate.Trim) & "','" & _
                Double.Parse(sFileSize) & "','" & svType & "','" & Scrub(sDownloadURL) & "','Thief: The Circle" & _
                "','" & Now.ToShortDateString & "')"
            MDBNonquery(InsertStr)
        End While

    End Sub

    ''' <summary>
    ''' Strips HTML comments from the page first, so rows inside them are not read, then adds one
    ''' FMLinks row per row whose version cell holds 3.
    ''' </summary>
    Private Sub ParseShadowDarkKeep(ByVal PageSource As String)
        '
        ' There doesn't seem to be an engine restriction on user created FM's, so I'm just labeling them all as Thief 3.
        '
        Dim sSource As String = PageSource
        Dim InsertStr As String
        Dim i_start As Integer = 0
        Dim sDate As String
        Dim sAuthor As String
        Dim sFileSize As String
        Dim sDownloadURL As String
        Dim sMissionName As String
        Dim svType As String
        Dim iHTMLCommentStart As Integer
        Dim iHTMLCommentEnd As Integer
        Dim sTable As String

        SetMsg("Parsing 'ShadowDark Keep'...")

        ' Every row from this site gets the strT3 resource as its version.
        svType = My.Resources.strT3

        MDBNonquery("DELETE FROM FMLinks WHERE [Web Site]='ShadowDark Keep'")  ' Clean database

        ' Each pass removes the text from the first "<!--" through the first "-->" after it,
        ' including the 3 characters of "-->". A comment starting at position 0 is not seen by
        ' this test.
        Do While sSource.IndexOf("<!--") > 0
            'remove all HTML comments in a loop (useful for nesting scenarios)
            iHTMLCommentStart = sSource.IndexOf("<!--")
            iHTMLCommentEnd = sSource.IndexOf("-->") + 3

            'remove the very first HTML comment from the page source
            sSource = sSource.Remove(iHTMLCommentStart, iHTMLCommentEnd - iHTMLCommentStart)
        Loop

        ' Set after the comments are removed, so the maximum matches the text being scanned.
        SetProgressBarMax(sSource.Length)

        While sSource.IndexOf("<TD>3</TD>", i_start) > 0
            If Abort Then Exit While
            ' Jumps to the next row marker; 25 below is the length of the link prefix after it.
            i_start = sSource.IndexOf("<TD>3</TD>", i_start)
            ' Get Download URL
            i_start = sSource.IndexOf("<TD CLASS=""left""><A HREF=", i_start) + 25
            UpdateProgressBar(i_start)
            ' The link value runs to ">", and its surrounding quotes are trimmed.
            sDownloadURL = "http://www.shadowdarkkeep.com/" & sSource.Substring(i_start, sSource.IndexOf(">", i_start) - i_start).Trim(""""c)
            ' Get Mission Name
            i_start = sSource.IndexOf(">", i_start) + 1
            sMissionName = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)
            ' Get Author
            i_start = sSource.IndexOf("<TD CLASS=""left"">", i_start) + 17
            sAuthor = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)
            ' Get Release Date
            i_start = sSource.IndexOf("<TD>", i_start) + 4
            sDate = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)
            ' A date cell holding a link is read again from after the link tag.
            If sDate.StartsWith("<A HREF=") Then
                i_start = sSource.IndexOf(">", i_start) + 1
                sDate = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)
            End If
            ' CDate parses with the worker thread's culture, and the result is turned back into
            ' short-date text before ParseDateString.
            sDate = CDate(sDate).ToShortDateString
            ' Get File Size
            i_start = sSource.IndexOf("<TD>", i_start) + 4
            sFileSize = sSource.Substring(i_start, sSource.IndexOf("</", i_start) - i_start)

            sTable = "FMLinks"
            InsertStr = "INSERT INTO " & sTable & " ([Mission Name],[Author],[Date]," & _
                "[FileSize (MB)],[Thief Version],[Download URL],[Web Site],[Last Updated]) " & _
                "VALUES ('" & Scrub(sMissionName) & "','" & Scrub(sAuthor) & "','" & _
                ParseDateString(sDate.Trim) & "','" & _
                Double.Parse(sFileSize) & "','" & svType & "','" & Scrub(sDownloadURL) & "','ShadowDark Keep" & _
                "','" & Now.ToShortDateString & "')"
            MDBNonquery(InsertStr)
        End While

    End Sub

#End Region

#End Region

#Region " UnZipMissionFile to Hard Linked Game Directory Process "


    ''' <summary>
    ''' Extracts all directory entries and then all file entries into installDir, mirrors the base
    ''' install around them, adjusts the game setup and restores archived saves. Files already
    ''' present are never replaced, so the mission's own files take priority over the base install.
    ''' </summary>
    Private Sub ExtractGameZipFile(ByVal zipFileNameAndTargetDirArrayList As ArrayList)
        ' ByVal zipFilePath As String, ByVal targetDir As String)

        Dim zipFilePath As String = zipFileNameAndTargetDirArrayList(0)
        Dim installDir As String = zipFileNameAndTargetDirArrayList(1)
        ' The third list item must be a DirectoryInfo for the base game install that is mirrored
        ' into installDir.
        Dim sourceGameDir As DirectoryInfo = zipFileNameAndTargetDirArrayList(2)

        If LoggingEnabled Then WriteLog("Installing Mission: " & New FileInfo(zipFilePath).Name)

        SetTitle("Installing Mission: " & New FileInfo(zipFilePath).Name)
        SetMsg("")
        UpdateProgressBar(0)

        Dim zf As ZipFile = Nothing
        ' If the archive cannot be opened the user is told and the form closes without raising
        ' Done.
        Try
            zf = New ZipFile(zipFilePath)
        Catch excp As Exception
            MsgBox(excp.Message, MsgBoxStyle.Critical)
            CloseForm()
            Exit Sub
        End Try

        ' Every entry, directory or file, increments the bar exactly once below, so the count ends
        ' at this maximum.
        SetProgressBarMax(CInt(zf.Count))

        For Each ze As ZipEntry In zf
            If ze.IsDirectory Then
                SetMsg("Creating Directory Structure...")
                ' Entries that resolve outside installDir are logged and skipped, but they still
                ' advance the bar.
                If Not IsPathInsideDir(installDir, ze.Name) Then
                    If LoggingEnabled Then WriteLog("Skipping entry outside target directory: " & ze.Name)
                ElseIf Not Directory.Exists(installDir & "\" & ze.Name) Then
                    If LoggingEnabled Then WriteLog("CreateDirectory: " & installDir & "\" & ze.Name)
                    Directory.CreateDirectory(installDir & "\" & ze.Name)
                End If
                IncrementProgressBar()
            End If
        Next ze

        ' Runs after all directory entries exist; ExtractFile also creates a file's parent folder
        ' when needed.
        For Each ze As ZipEntry In zf
            If Not ze.IsDirectory Then
                SetMsg(ze.Name)
                ExtractFile(installDir, zf, ze)
                IncrementProgressBar()
            End If
        Next ze

        ' Extraction has finished by this point; everything below reads the base install and the
        ' install folder, not the archive.
        zf.Close()

        ' walk the directory tree copying directories
        Dim dirInfo As DirectoryInfo
        ' Top-level folders not named in ExcludeDirectory are recreated, with their files linked
        ' or copied, by CreateSubDirs.
        For Each dirInfo In sourceGameDir.GetDirectories()
            If Array.IndexOf(ExcludeDirectory, dirInfo.Name.ToLower) < 0 Then
                CreateSubDirs(dirInfo, installDir, sourceGameDir.FullName)
            End If
        Next dirInfo

        ' copy the files from the top directory
        Dim fileInfo As FileInfo
        ' The order of checks sets what happens to each file: already present, forced link, copy
        ' list, excluded names and extensions, prefix-extension pairs, copied extensions, and
        ' finally a hard link.
        For Each fileInfo In sourceGameDir.GetFiles()

            ' A file already extracted from the mission archive is left as it is.
            If System.IO.File.Exists(installDir & "\" & fileInfo.Name) Then
                ' skip this file
            ElseIf Array.IndexOf(ForceHardLinkFile, fileInfo.Name) >= 0 Then
                If LoggingEnabled Then WriteLog("CreateHardLink: source=" & fileInfo.FullName & " target=" & installDir & "\" & fileInfo.Name)
                ' A hard link gives the install folder a second name for the same file data, so
                ' nothing is duplicated on disk.
                CreateHardLink(installDir & "\" & fileInfo.Name, fileInfo.FullName, Nothing)

            ElseIf Array.IndexOf(FilesToCopy, fileInfo.Name.ToLower) >= 0 Then
                If LoggingEnabled Then WriteLog("CopyFile: source=" & fileInfo.FullName & " target=" & installDir & "\" & fileInfo.Name)
                ' CopyTo without overwrite would fail on an existing target; the existence check
                ' above keeps that from happening here.
                fileInfo.CopyTo(installDir & "\" & fileInfo.Name)

            Else

                If Array.IndexOf(ExcludeEndsWith, fileInfo.Extension.ToLower) >= 0 OrElse _
                    Array.IndexOf(ExcludeFile, fileInfo.Name.ToLower) >= 0 Then
                    ' skip these files for hard links or because we know they will come with the mission file
                Else

                    ' check to see if we should exclude it because Extension is at the beginning or end of
                    ' a file name
                    For Each s As String In BeginEndExcludeFile
                        ' Splitting "miss|.osm" gives the name prefix "miss" and the extension
                        ' ".osm".
                        Dim sa() As String = s.Split("|"c)
                        ' A match leaves the file out by jumping to NextFile.
                        If fileInfo.Name.ToLower.StartsWith(sa(0)) And fileInfo.Extension.ToLower = sa(1) Then
                            GoTo NextFile
                        End If
                    Next

                    If Not System.IO.File.Exists(installDir & "\" & fileInfo.Name) Then
                        ' ".cfg" and ".ini" files are copied, so edits in the install folder stay
                        ' there.
                        If Array.IndexOf(ExtensionsToCopy, fileInfo.Extension.ToLower) >= 0 Then
                            If LoggingEnabled Then WriteLog("CopyFile: source=" & fileInfo.FullName & " target=" & installDir & "\" & fileInfo.Name)
                            fileInfo.CopyTo(installDir & "\" & fileInfo.Name)
                        Else
                            If LoggingEnabled Then WriteLog("CreateHardLink: source=" & fileInfo.FullName & " target=" & installDir & "\" & fileInfo.Name)
                            ' Every other top-level file is hard linked.
                            CreateHardLink(installDir & "\" & fileInfo.Name, fileInfo.FullName, Nothing)
                        End If
                    End If
                End If
            End If
NextFile:
        Next fileInfo

        ' Setup runs after linking, so the version check finds the executables that were just
        ' linked.
        CheckGameSetup(installDir)

        Dim fiZip As New FileInfo(zipFilePath)

        ' The saves archive name is the mission zip name in lowercase with ".zip" replaced:
        ' "MyMission.zip" looks for "mymission.saves.zip".
        If File.Exists(TARGETDIR & "\TFMM Archived Saves\" & fiZip.Name.ToLower.Replace(".zip", ".saves.zip")) Then
            If LoggingEnabled Then WriteLog("Restoring Saves...")
            SetMsg("Restoring Saves...")
            Dim fz As New FastZip()
            fz.CreateEmptyDirectories = True
            fz.RestoreAttributesOnExtract = True
            fz.RestoreDateTimeOnExtract = True
            ' Saves are extracted over the install folder with their folders, attributes and times
            ' restored, then the archive is deleted, so each restore happens once.
            fz.ExtractZip(TARGETDIR & "\TFMM Archived Saves\" & fiZip.Name.ToLower.Replace(".zip", ".saves.zip"), installDir, "")
            File.Delete(TARGETDIR & "\TFMM Archived Saves\" & fiZip.Name.ToLower.Replace(".zip", ".saves.zip"))
        End If

        ' Clean up
        fiZip = Nothing

        CheckForAlternateLanguages(installDir)
        ' Raised before the form closes, on the worker thread.
        RaiseEvent Done(Proc.UnzipMissionFile)
        CloseForm()

    End Sub

    ''' <summary>
    ''' Recreates rootDir under targetGameDir at the same relative path and fills it depth-first:
    ''' subfolders first, then this folder's files, with the same decisions as the top level except
    ''' the prefix-extension pairs.
    ''' </summary>
    Private Sub CreateSubDirs(ByVal rootDir As DirectoryInfo, ByVal targetGameDir As String, ByVal rootRemove As String)

        ' The relative path is rootDir's full path with rootRemove removed: with root "C:\Game"
        ' and folder "C:\Game\sfx\a" it is "\sfx\a".
        If Not Directory.Exists(targetGameDir & "\" & rootDir.FullName.Replace(rootRemove, "")) Then
            If LoggingEnabled Then WriteLog("CreateDirectory: " & targetGameDir & "\" & rootDir.FullName.Replace(rootRemove, ""))
            Directory.CreateDirectory(targetGameDir & "\" & rootDir.FullName.Replace(rootRemove, ""))
        End If

        ' recursively call this function
        Dim dirInfo As DirectoryInfo
        ' Excluded names are checked at every depth, so an excluded folder anywhere in the tree is
        ' skipped with all its contents.
        For Each dirInfo In rootDir.GetDirectories()
            If Array.IndexOf(ExcludeDirectory, dirInfo.Name.ToLower) < 0 Then
                CreateSubDirs(dirInfo, targetGameDir, rootRemove)
            End If
        Next dirInfo

        ' create hard links
        Dim fileInfo As FileInfo
        For Each fileInfo In rootDir.GetFiles()
            ' The target path repeats the same relative-path construction as the folder creation
            ' above.
            If File.Exists(targetGameDir & "\" & rootDir.FullName.Replace(rootRemove, "") & "\" & fileInfo.Name) Then
                ' skip this file
            ElseIf Array.IndexOf(ForceHardLinkFile, fileInfo.Name) >= 0 Then
                If LoggingEnabled Then WriteLog("CreateHardLink: source=" & fileInfo.FullName & " target=" & targetGameDir & "\" & rootDir.FullName.Replace(rootRemove, "") & "\" & fileInfo.Name)
                ' Files named in ForceHardLinkFile are linked even when their extension is in
                ' ExtensionsToCopy.
                CreateHardLink(targetGameDir & "\" & rootDir.FullName.Replace(rootRemove, "") & "\" & fileInfo.Name, fileInfo.FullName, Nothing)
            ElseIf Array.IndexOf(FilesToCopy, fileInfo.Name.ToLower) >= 0 Then
                If LoggingEnabled Then WriteLog("CopyFile: source=" & fileInfo.FullName & " target=" & targetGameDir & "\" & fileInfo.Name)
                fileInfo.CopyTo(targetGameDir & "\" & rootDir.FullName.Replace(rootRemove, "") & "\" & fileInfo.Name)
            Else
                If Array.IndexOf(ExcludeEndsWith, fileInfo.Extension.ToLower) >= 0 OrElse _
                    Array.IndexOf(ExcludeFile, fileInfo.Name.ToLower) >= 0 Then
                    ' skip these files for hard links or because we know they will come with the mission file
                Else

                    If Not File.Exists(targetGameDir & "\" & rootDir.FullName.Replace(rootRemove, "") & "\" & fileInfo.Name) Then
                        If Array.IndexOf(ExtensionsToCopy, fileInfo.Extension.ToLower) >= 0 Then
                            If LoggingEnabled Then WriteLog("CopyFile: source=" & fileInfo.FullName & " target=" & targetGameDir & "\" & rootDir.FullName.Replace(rootRemove, "") & "\" & fileInfo.Name)
                            fileInfo.CopyTo(targetGameDir & "\" & rootDir.FullName.Replace(rootRemove, "") & "\" & fileInfo.Name)
                        Else
                            If LoggingEnabled Then WriteLog("CreateHardLink: source=" & fileInfo.FullName & " target=" & targetGameDir & "\" & rootDir.FullName.Replace(rootRemove, "") & "\" & fileInfo.Name)
                            CreateHardLink(targetGameDir & "\" & rootDir.FullName.Replace(rootRemove, "") & "\" & fileInfo.Name, fileInfo.FullName, Nothing)
                        End If
                    End If
                End If
            End If
        Next fileInfo
    End Sub

    ''' <summary>
    ''' Checks whether a zip entry name, once joined to baseDir and resolved, still lies inside
    ''' baseDir.
    ''' </summary>
    Private Function IsPathInsideDir(ByVal baseDir As String, ByVal entryName As String) As Boolean
        ' The trailing separator keeps a sibling such as "C:\Inst2" from passing as inside
        ' "C:\Inst".
        Dim basePath As String = Path.GetFullPath(baseDir & "\")
        Dim fullPath As String = Path.GetFullPath(baseDir & "\" & entryName)
        ' GetFullPath resolves ".." first, so from "C:\Inst" the entry "../x" resolves to "C:\x"
        ' and fails; letter case is ignored.
        Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Writes one file entry under targetDir, overwriting any file already there, and then decodes
    ''' MP3 entries to a WAV file beside them.
    ''' </summary>
    Private Sub ExtractFile(ByVal targetDir As String, ByVal zf As ZipFile, ByVal ze As ZipEntry)

        If Not IsPathInsideDir(targetDir, ze.Name) Then
            If LoggingEnabled Then WriteLog("Skipping entry outside target directory: " & ze.Name)
            Exit Sub
        End If

        ' Entry names use "/" separators, so "a/b/c.wav" creates folder "a/b" under targetDir
        ' before the file is written.
        If ze.Name.Contains("/") Then
            Dim subdir As String = ze.Name.Substring(0, ze.Name.LastIndexOf("/"))
            If Not Directory.Exists(targetDir & "\" & subdir) Then Directory.CreateDirectory(targetDir & "\" & subdir)
        End If
        If LoggingEnabled Then WriteLog("ExtractFile: " & ze.Name & " target=" & targetDir)
        Dim fs As New FileStream(targetDir & "\" & ze.Name, FileMode.Create, FileAccess.Write)
        Dim s As Stream = zf.GetInputStream(ze)
        ' A 4097-byte buffer; only the bytes actually read are written.
        Dim b(4096) As Byte
        Dim size As Integer
        While True
            Array.Clear(b, 0, b.Length)
            size = s.Read(b, 0, b.Length)
            If size = 0 Then Exit While
            fs.Write(b, 0, size)
        End While
        ' Both streams are closed before the MP3 step, so the decoder reads the finished file.
        s.Close()
        fs.Close()

        ' If file is MP3, decode it to wav
        If ze.Name.ToLower.EndsWith(".mp3") Then
            SetMsg("Decoding MP3 file: " & ze.Name)
            Dim fi As New FileInfo(targetDir & "\" & ze.Name)
            If LoggingEnabled Then WriteLog("DecodeMp3: source=" & fi.FullName & " target=" & fi.FullName.Replace(fi.Extension, ".wav"))
            ' The WAV path is the MP3 path with its extension text replaced by ".wav".
            MadlldlibWrapper.DecodeMP3(fi.FullName, fi.FullName.Replace(fi.Extension, ".wav"), 1, Nothing, DecodeMp3Callback)
        End If

    End Sub

    Private Function madcallback(ByVal frameCount As UInteger, ByVal byteCount As UInteger, ByRef madHeader As MadlldlibWrapper.mad_header) As Boolean

    End Function

    ''' <summary>
    ''' Applies version-specific setup to an install folder, detected by GetInstalledGameVersion. T1
    ''' and T2 installs without a missflag.str are renumbered and flagged; T3 installs get their
    ''' maps rebuilt, the launcher linked and patch settings appended.
    ''' </summary>
    Public Sub CheckGameSetup(ByVal targetdir As String)
        Dim GameVersion As String = GetInstalledGameVersion(targetdir)
        If GameVersion = My.Resources.strT1 OrElse GameVersion = My.Resources.strT2 Then
            '
            ' Rename miss77.mis to miss20.mis, etc.
            '
            If Not File.Exists(targetdir & "\strings\missflag.str") Then
                ' i becomes the last mission number used; with no .mis files it stays 19 and no
                ' flag lines past 19 are written.
                Dim i As Integer = 19  ' 19 for intro mission, n+1 for highest mission number.
                Dim dirInfo As New DirectoryInfo(targetdir)
                Dim array() As FileInfo = dirInfo.GetFiles("*.mis")
                ' Names are sorted ordinally and case-insensitively, so "miss1.mis", "miss5.mis"
                ' and "miss12.mis" sort as miss1, miss12, miss5 and become miss20, miss21 and
                ' miss22.
                System.Array.Sort(array, Function(a, b) StringComparer.OrdinalIgnoreCase.Compare(a.Name, b.Name))
                Dim finfo As FileInfo
                For Each finfo In array
                    i += 1
                    ' The renamed file stays in its own folder.
                    finfo.MoveTo(finfo.DirectoryName & "\miss" & i.ToString & ".mis")
                Next finfo

                ' Isn't it nice that it's ascii, not UniCode?
                If Not Directory.Exists(targetdir & "\strings") Then Directory.CreateDirectory(targetdir & "\strings")
                ' The flags file is only written when it did not exist before, so the renumbering
                ' runs once per install.
                Dim sw As New StreamWriter(targetdir & "\strings\missflag.str")
                Dim ii As Integer
                ' Don't want to skip intro mission if there's more than 20 missions, we'll overwrite in the next step
                For ii = 1 To 19
                    ' Missions 1 to 19 are all marked skip.
                    sw.WriteLine("miss_" & ii.ToString & ": ""skip""")
                Next
                ' Missions 20 to i get no briefing and no loadout; IIf adds ", end" to the last,
                ' giving miss_22: "no_briefing, no_loadout, end" in the example above.
                For ii = 20 To i
                    sw.Write("miss_" & ii.ToString & ": ""no_briefing, no_loadout")
                    sw.WriteLine(IIf(ii = i, ", end""", """"))
                Next
                sw.Close()
                sw = Nothing

                ' Move any *.str files to strings\books dir
                Dim finfostr As FileInfo
                ' Top-level .str files are moved into targetdir\books, which is created on first
                ' use.
                For Each finfostr In dirInfo.GetFiles("*.str")
                    If Not Directory.Exists(targetdir & "\books") Then Directory.CreateDirectory(targetdir & "\books")
                    finfostr.MoveTo(targetdir & "\books\" & finfostr.Name)
                Next

            End If
        ElseIf GameVersion = My.Resources.strT3 Then

            ' decompress the IBT files if needed
            Dim finfoIBT As FileInfo
            ' The folder CONTENT\T3\MAPS must exist, or GetFiles throws
            ' DirectoryNotFoundException.
            For Each finfoIBT In New DirectoryInfo(targetdir & "\CONTENT\T3\MAPS").GetFiles("*.cbt")
                If LoggingEnabled Then WriteLog("Rebuilding IBT file: " & finfoIBT.FullName)
                SetMsg("Rebuilding Compressed IBT File: " & finfoIBT.Name)

                ' Any non-zero result is reported; when a log file with the map's name and a .log
                ' extension exists, its text is added to the message.
                Dim result As Integer = DLLCompressRebuildIBT.RebuildIBT(finfoIBT.Name, finfoIBT.Directory.FullName)
                If result <> 0 Then
                    Dim logfilecontents As String = ""
                    If IO.File.Exists(finfoIBT.FullName.ToLower.Replace(".cbt", ".log")) Then
                        ' read log file
                        logfilecontents = ""
                        Dim sr As New StreamReader(finfoIBT.FullName.ToLower.Replace(".cbt", ".log"))
                        logfilecontents = sr.ReadToEnd
                        sr.Close()
                        sr = Nothing
                        MsgBox("Error Rebuilding IBT File. Error Number: " & result & vbNewLine & vbNewLine & "Game will not play." & vbNewLine & vbNewLine & "Log File:" & vbNewLine & logfilecontents, MsgBoxStyle.Critical)
                    Else
                        MsgBox("Error Rebuilding IBT File. Error Number: " & result & vbNewLine & vbNewLine & "Game will not play.", MsgBoxStyle.Critical)
                    End If
                End If
            Next

            ' create hard links
            If LoggingEnabled Then WriteLog("CreateHardLink: source=" & My.Application.Info.DirectoryPath & "\T3Files\Ion Launcher.exe target=" & targetdir & "\System\Ion Launcher.exe")
            ' Links the launcher kept in the application's T3Files folder into the install's
            ' System folder.
            CreateHardLink(targetdir & "\System\Ion Launcher.exe", My.Application.Info.DirectoryPath & "\T3Files\Ion Launcher.exe", Nothing)
            ' just tack on the user_patch.ini to end of user.ini and delete it
            If File.Exists(targetdir & "\user_patch.ini") Then
                ' The patch file's text is appended to user.ini after a blank line, and user.ini
                ' is created if it is missing.
                Dim sSource As String = ""
                Dim sr As New StreamReader(targetdir & "\user_patch.ini")
                sSource = sr.ReadToEnd
                sr.Close()
                sr = Nothing

                Dim sw As New StreamWriter(targetdir & "\user.ini", True)
                sw.WriteLine()
                sw.Write(sSource)
                sw.Close()
                sw = Nothing
            End If
        ElseIf GameVersion = My.Resources.strSS2 Then

        End If
    End Sub

    Private Sub AppendTFFMInfoFile(ByVal targetdir As String, ByVal name As String, ByVal value As String)
        Dim sw As New StreamWriter(targetdir & "\TFFM_info.fmi", True)
        sw.WriteLine(name & "=" & value)
        sw.Close()
        sw = Nothing
    End Sub

    ''' <summary>
    ''' Returns the version resource for an install folder, or "" when no known executable is found.
    ''' </summary>
    Private Function GetInstalledGameVersion(ByVal targetdir As String) As String

        ' The T3 executable is checked first, before the top-level .exe scan.
        If File.Exists(targetdir & "\System\t3main.exe") Then
            Return My.Resources.strT3
        Else
            ' Read in the directory info
            Dim directory As New DirectoryInfo(targetdir)
            Dim fileinfo As FileInfo
            Dim array As FileInfo()
            array = directory.GetFiles("*.exe")
            ' The first matching executable in enumeration order decides the result.
            For Each fileinfo In array
                ' get info on each file
                If fileinfo.Name.ToLower = "thief.exe" Then
                    Return My.Resources.strT1
                ElseIf fileinfo.Name.ToLower = "thief2.exe" Then
                    Return My.Resources.strT2
                ElseIf fileinfo.Name.ToLower = "shock2.exe" Then
                    Return My.Resources.strSS2
                End If
            Next fileinfo
            Return ""
        End If
    End Function

#End Region

    ''' <summary>
    ''' Implements the close protocol: locked while AllowAbort is False, closes at once after
    ''' CloseForm, otherwise turns the first close request into an abort request.
    ''' </summary>
    Private Sub frmLongRunningProcess_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' During extraction every close request is cancelled, including the user's.
        If Not AllowAbort Then
            e.Cancel = True
        Else
            If OkToClose Then
                e.Cancel = False
            Else
                ' The first request sets Abort and keeps the form open while the worker stops; a
                ' second request finds Abort set and lets the close go ahead.
                If Not Abort Then
                    Abort = True
                    e.Cancel = True
                End If
            End If
        End If
    End Sub
End Class
