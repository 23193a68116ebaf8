Imports Microsoft.Win32
Imports System.IO
Imports System.Net
Imports System.Data
Imports System.Data.OleDb
Imports ICSharpCode.SharpZipLib.Zip

Module modGlobals

    'This Module contains all globally accessible variables, subs and functions AND
    'It should contain no references to any form in the project

    Public TARGETDIR As String = ""
    Public AppPth As String = ""
    Public MDBFile As String = ""
    Public MDBConnStr As String = ""
    Public FMDIRS As ArrayList
    Public GAMEDIRS As ArrayList
    Public DBResetFlag As Boolean = False
    Public MDBConn As OleDbConnection
    Public Languages() As String
    ''' <summary>
    ''' Starts at the parent of the application's own folder.
    ''' </summary>
    Public LastFolderBrowserLocation As String = IO.Directory.GetParent(My.Application.Info.DirectoryPath).FullName
    Public ProgressValue As Object = 0
    Public T3ProcessorAffinity As Boolean = False
    Public IsSS2Installed As Boolean = False
    Public IsT1Installed As Boolean = False
    Public IsT1Optimized As Boolean = False
    Public IsT2Installed As Boolean = False
    Public IsT2Optimized As Boolean = False
    Public IsT3Installed As Boolean = False
    Public IsT3Patched As Boolean = False
    Public LoggingEnabled As Boolean = False
    Public testCultureInfo As System.Globalization.CultureInfo = Nothing

    ''' <summary>
    ''' The type gets "DIR" appended before the lookup; for example, "FM" reads rows whose DataType
    ''' is "FMDIR". Each Data value is added to the list in table order.
    ''' </summary>
    Public Function GetDIRS(ByVal DirType As String) As ArrayList
        Dim alDirs As New ArrayList
        Dim sqlStr As String = "SELECT Data FROM TFMMSetup WHERE DataType = ?"
        Dim ADA As New OleDbDataAdapter(sqlStr, MDBConn)
        ' OLE DB binds ? placeholders by position, so the parameter name is only a label.
        ADA.SelectCommand.Parameters.AddWithValue("@DataType", DirType & "DIR")
        Dim DT As New DataTable
        ADA.Fill(DT)
        For Each DR As DataRow In DT.Rows
            alDirs.Add(DR(0))
        Next
        Return alDirs
    End Function
    Public Function MDBNonquery(ByVal cmdStr As String) As Integer
        'Runs a "Nonquery"
        'Returned Integer is number of rows affected, if applicable
        Dim Rows As Integer = 0

        ' MDBConn must be closed on entry, since Open on an already open connection throws.
        Dim cmd As OleDbCommand = New OleDbCommand(cmdStr, MDBConn)
        MDBConn.Open()
        ' The shared connection is closed even when the command fails, so later calls can open it.
        Try
            Rows = cmd.ExecuteNonQuery
        Finally
            MDBConn.Close()
        End Try

        Return Rows

    End Function
    Public Function MDBScalar(ByVal cmdStr As String) As String
        'Runs a "Scalar"
        'Returned String is a value
        Dim retStr As String = ""

        Dim cmd As OleDbCommand = New OleDbCommand(cmdStr, MDBConn)
        MDBConn.Open()
        Try
            ' ExecuteScalar yields the first column of the first row, converted to String; with no
            ' rows the result is Nothing.
            retStr = cmd.ExecuteScalar
        Finally
            MDBConn.Close()
        End Try

        Return retStr

    End Function
    Public Function MDBQuery(ByVal cmdStr As String) As DataTable
        'Runs a query
        'Returns the result in a datatable
        Dim DT As New DataTable
        Dim ADA As New OleDbDataAdapter(cmdStr, MDBConn)
        ' Fill opens and closes MDBConn itself when it is closed, so no explicit Open is needed
        ' here.
        ADA.Fill(DT)
        Return DT
    End Function
    Public Function Scrub(ByVal str As String) As String
        'Scrubs a string for single quotes
        Return str.Replace("'", "''")
    End Function

    Public Function GetWebPageSource(ByVal URL As String) As String

        Try

            ' Create the web request  
            Dim request As HttpWebRequest = WebRequest.Create(URL)

            ' Get response  
            Dim response As HttpWebResponse = request.GetResponse

            ' Get the response stream into a reader  
            Dim reader As New StreamReader(response.GetResponseStream)

            ' Read the whole contents and return as a string  
            Dim retStr As String = reader.ReadToEnd()

            'Close up shop
            reader.Close()
            response.Close()

            'Strips new lines and tabs
            retStr = retStr.Replace(vbCr, "").Replace(vbLf, "").Replace(vbTab, "")
            GetWebPageSource = retStr

        Catch exW As WebException
            MsgBox("Failure retrieving web url: " & URL & vbCrLf & exW.Message, MsgBoxStyle.Critical)
            GetWebPageSource = ""
        Catch exIO As IOException
            MsgBox("Failure retrieving web url: " & URL & vbCrLf & exIO.Message, MsgBoxStyle.Critical)
            GetWebPageSource = ""
        Catch ex As Exception
            MsgBox("Failure retrieving web url: " & URL & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            GetWebPageSource = ""
        End Try

    End Function
    Public Function ParseDateString(ByVal inDateString As String) As String

        '1 October, 2007
        '15 October, 2007
        '20060317
        Dim ci As System.Globalization.CultureInfo = System.Globalization.CultureInfo.GetCultureInfo("en-US")
        Try
            ' en-US formats are tried first, then the current culture; the result is a short date
            ' in the current culture, or "" if both attempts fail.
            Return DateTime.Parse(inDateString, ci.DateTimeFormat).ToShortDateString
        Catch
            Try
                Return DateTime.Parse(inDateString).ToShortDateString
            Catch
                Return ""
            End Try
        End Try

    End Function
    Public Function FindGamePath(ByVal version As String) As String
        ' The first directory entry whose lowercased path contains the game's executable name
        ' wins; an unrecognised version, or no match, returns Nothing.
        For Each path As String In GAMEDIRS
            Select Case version
                Case My.Resources.strT1
                    If path.ToLower.Contains("thief.exe") Then Return path
                Case My.Resources.strT2
                    If path.ToLower.Contains("thief2.exe") Then Return path
                Case My.Resources.strT3
                    If path.ToLower.Contains("t3.exe") Then Return path
                Case My.Resources.strSS2
                    If path.ToLower.Contains("shock2.exe") Then Return path
            End Select
        Next
        Return Nothing
    End Function

    Public Sub DownloadAndUnzip(ByVal url As String, ByVal UnzipPath As String)
        Dim w As WebClient = New WebClient
        ' The whole archive is held in memory before extraction.
        Dim osData() As Byte = w.DownloadData(url)
        w = Nothing
        Dim zip As ZipFile = New ZipFile(New MemoryStream(osData))
        ' A VB array bound of 4096 gives 4097 bytes.
        Dim barrData(4096) As Byte
        ' The trailing separator makes the prefix test below compare whole folder names; an entry
        ' such as ..\x.dll resolves outside the base and is skipped.
        Dim baseFullPath As String = Path.GetFullPath(UnzipPath & "\")
        For Each entry As ZipEntry In zip
            If (Not entry.IsDirectory) Then 'skip directories for now
                Dim targetPath As String = Path.GetFullPath(UnzipPath & "\" & entry.Name)
                If Not targetPath.StartsWith(baseFullPath, StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim i As Int32
                Dim zipstream As Stream = zip.GetInputStream(entry)
                ' Create cuts a file that is already there, such as a kept ddfix.ini, to the new length.
                Dim fs As FileStream = New FileStream(targetPath, FileMode.Create, FileAccess.Write)
                Do While (True)
                    Array.Clear(barrData, 0, barrData.Length)
                    ' Read returns 0 only at the end of the entry's data.
                    i = zipstream.Read(barrData, 0, barrData.Length)
                    If (i = 0) Then Exit Do 'finished
                    fs.Write(barrData, 0, i)
                Loop
                fs.Close()
                zipstream.Close()
            End If
        Next
        zip.Close()
    End Sub

    Public Sub WriteLog(ByVal msg As String)
        ' Opened in append mode, so the log in the startup folder is created if absent and
        ' otherwise grows.
        Dim sw As StreamWriter = New StreamWriter(Application.StartupPath.TrimEnd("\"c) & "\TFFM Debug Log.txt", True)
        sw.WriteLine(Now.ToShortDateString & " " & Now.ToShortTimeString & " - " & msg)
        sw.Close()
    End Sub

End Module
