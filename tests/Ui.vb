Imports System.Reflection
Imports System.Threading
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as a user would: a fresh catalogue beside it, its main window, and the
''' answers to the dialogs it opens (message boxes, folder and file choosers, its own dialogs).
''' No dialog is waited on: one with no answer queued is closed and recorded as unexpected.
''' </summary>
Public Module Ui
    Public ReadOnly AppDir As String = Path.GetDirectoryName(GetType(Form1).Assembly.Location)
    Public ReadOnly RepoDir As String = Path.GetFullPath(Path.Combine(AppDir, "../../../.."))
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Unexpected As New List(Of String)
    Private ReadOnly Answers As New Queue(Of Object)
    Private ReadOnly Handled As New Dictionary(Of Form, DateTime)
    Private WithEvents Answerer As System.Windows.Forms.Timer

    ''' <summary>
    ''' A fresh, empty catalogue and a fresh scratch folder for one test; returns the folder.
    ''' </summary>
    Public Function Fresh() As String
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
            f.Dispose()
        Next
        Messages.Clear() : Unexpected.Clear() : Answers.Clear() : Handled.Clear()
        modGlobals.LoggingEnabled = False
        modGlobals.T3ProcessorAffinity = False
        File.Delete(Path.Combine(AppDir, "TFMM.mdb"))
        Sql(File.ReadAllText(Path.Combine(AppDir, "TFMM.sql")))
        For Each leftOver As String In {"Extracted", "T3Files"}
            If Directory.Exists(Path.Combine(AppDir, leftOver)) Then Directory.Delete(Path.Combine(AppDir, leftOver), True)
        Next
        Dim scratch As String = Path.Combine(Path.GetTempPath(), "tfmm-test-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(scratch)
        If Answerer Is Nothing Then
            AddHandler Application.ThreadException, Sub(s, ev) Unexpected.Add(ev.Exception.ToString)
            ' The last test's windows are left to the finalizers, which Mono's drawing cannot serve
            ' once the display is gone.
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() NoFinalizers(Application.OpenForms.Cast(Of Control))
            Answerer = New System.Windows.Forms.Timer With {.Interval = 50}
            Answerer.Start()
        End If
        Return scratch
    End Function

    ''' <summary>
    ''' Runs SQL on the catalogue; values as parameters, in order.
    ''' </summary>
    Public Function Sql(ByVal text As String, ParamArray values() As Object) As DataTable
        Using conn As New SqliteConnection("Data Source=" & Path.Combine(AppDir, "TFMM.mdb") & ";Version=3")
            conn.Open()
            Dim cmd As New SqliteCommand(text, conn)
            For Each v As Object In values
                cmd.Parameters.Add(New SqliteParameter With {.Value = v})
            Next
            Dim table As New DataTable
            table.Load(cmd.ExecuteReader())
            Return table
        End Using
    End Function

    Public Function Scalar(ByVal text As String, ParamArray values() As Object) As Object
        Dim table As DataTable = Sql(text, values)
        Return If(table.Rows.Count = 0, Nothing, table.Rows(0)(0))
    End Function

    ''' <summary>
    ''' Queues answers in the order the dialogs come: a button's text for a message box, a path
    ''' for a folder or file chooser (or "Cancel"), an Action(Of Form) for the program's own dialogs.
    ''' </summary>
    Public Sub Answer(ParamArray items() As Object)
        For Each item As Object In items
            Answers.Enqueue(item)
        Next
    End Sub

    ''' <summary>
    ''' Pumps the window messages until the condition holds; fails after the timeout.
    ''' </summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim until As DateTime = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > until Then Throw New TimeoutException("Timed out; messages: " & String.Join(" / ", Messages) & "; unexpected: " & String.Join(" / ", Unexpected))
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Pumps until every queued answer is used and no dialog is left open but the main window.
    ''' </summary>
    Public Sub Settle(Optional ByVal seconds As Integer = 30)
        WaitFor(Function() Answers.Count = 0 AndAlso Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.Modal AndAlso f.Visible), seconds)
        For i As Integer = 1 To 10
            Application.DoEvents()
            Thread.Sleep(10)
        Next
        Assert.Empty(Unexpected)
    End Sub

    ''' <summary>
    ''' The main window as the program starts it, its default instance, shown and loaded.
    ''' </summary>
    Public Function StartProgram() As Form1
        Dim main As Form1 = Thief_Fan_Mission_Manager.My.MyProject.Forms.Form1
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>
    ''' The program started on a configured catalogue listing the given zips of the scratch folder.
    ''' </summary>
    Public Function StartWith(ByVal scratch As String, ParamArray zips() As String) As Form1
        Configure(scratch, Path.Combine(scratch, "installed"), MakeGame(Path.Combine(scratch, "thief"), "thief.exe"))
        For Each zip As String In zips
            Sql("INSERT INTO FMFiles (Filename, Directory) VALUES (?, ?)", zip, scratch)
        Next
        Dim main As Form1 = StartProgram()
        Settle()
        Return main
    End Function

    ''' <summary>
    ''' Settings rows as Setup writes them.
    ''' </summary>
    Public Sub Configure(ByVal fmDir As String, ByVal targetDir As String, ParamArray gameExes() As String)
        Sql("INSERT INTO TFMMSetup (Data, DataType) VALUES (?, 'FMDIR')", fmDir)
        Sql("INSERT INTO TFMMSetup (Data, DataType) VALUES (?, 'TARGETDIR')", targetDir)
        For Each exe As String In gameExes
            Sql("INSERT INTO TFMMSetup (Data, DataType) VALUES (?, 'GAMEDIR')", exe)
        Next
    End Sub

    ''' <summary>
    ''' A game folder with the game stand-in as its executable; returns the executable's path.
    ''' </summary>
    Public Function MakeGame(ByVal root As String, ByVal exeName As String, ParamArray files() As String) As String
        Dim exePath As String = Path.Combine(root, exeName)
        Directory.CreateDirectory(Path.GetDirectoryName(exePath))
        File.Copy(Path.Combine(RepoDir, "stubs/Games/bin/path", exeName), exePath)
        For Each name As String In files
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(root, name)))
            File.WriteAllText(Path.Combine(root, name), name & " of the game")
        Next
        Return exePath
    End Function

    ''' <summary>
    ''' Where the web sites' stand-in finds the file it serves for the URL (its folder made).
    ''' </summary>
    Public Function WebPath(ByVal url As String) As String
        Dim address As New Uri(url)
        Dim file As String = Path.Combine(Environment.GetEnvironmentVariable("TFMM_WEB_DIR"), address.Host.ToLower, address.AbsolutePath.TrimStart("/"c))
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Return file
    End Function

    ''' <summary>
    ''' A zip holding the given entries, each name followed by its text or bytes.
    ''' </summary>
    Public Function MakeZip(ByVal zipPath As String, ParamArray entries() As Object) As String
        Using zip As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(zipPath))
            For i As Integer = 0 To entries.Length - 1 Step 2
                zip.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry(CStr(entries(i))))
                Dim data() As Byte = If(TypeOf entries(i + 1) Is Byte(), entries(i + 1), Text.Encoding.ASCII.GetBytes(CStr(entries(i + 1))))
                zip.Write(data, 0, data.Length)
            Next
        End Using
        Return zipPath
    End Function

    ''' <summary>
    ''' Calls one of a form's own private handlers or methods by name.
    ''' </summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim method As MethodInfo = target.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).First(Function(m) m.Name = name AndAlso m.GetParameters.Length = args.Length)
        Return method.Invoke(target, args)
    End Function

    Private Sub Answerer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Answerer.Tick
        ' A dialog left open 20 seconds after its answer is closed, so that no test hangs on it.
        For Each stuck As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso Handled.ContainsKey(f) AndAlso Now > Handled(f).AddSeconds(20)).ToArray
            Unexpected.Add("left open: " & stuck.Text)
            Handled(stuck) = DateTime.MaxValue.AddDays(-1)
            stuck.BeginInvoke(New Action(AddressOf stuck.Close))
        Next
        ' A dialog closed by hiding may be shown again, and is then answered again.
        For Each hidden As Form In Handled.Keys.Where(Function(f) Not f.Visible).ToArray
            Handled.Remove(hidden)
        Next
        Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not Handled.ContainsKey(f))
        If dialog Is Nothing Then Exit Sub
        Handled(dialog) = Now
        Dim text As String = dialog.Text
        Dim messageText As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        If messageText IsNot Nothing Then
            text = CStr(messageText.GetValue(dialog))
            Messages.Add(text)
        End If
        If Answers.Count = 0 Then
            Unexpected.Add(text)
            dialog.BeginInvoke(New Action(AddressOf dialog.Close))
            Exit Sub
        End If
        Dim item As Object = Answers.Dequeue()
        If TypeOf item Is Action(Of Form) Then
            dialog.BeginInvoke(item, dialog)
        ElseIf messageText IsNot Nothing Then
            Dim buttons() As Button = CType(dialog.GetType().GetField("buttons", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog), Button())
            ClickLater(dialog, buttons.First(Function(b) b IsNot Nothing AndAlso b.Text.Replace("&", "") = CStr(item)))
        Else
            ' A folder or file chooser: its CommonDialog behind the form.
            Dim chooser As Object = dialog.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog)
            Dim fields As Func(Of String, Object) = Function(name) chooser.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.FlattenHierarchy).GetValue(chooser)
            If TypeOf chooser Is FolderBrowserDialog Then
                If CStr(item) = "Cancel" Then ClickLater(dialog, fields("cancelButton")) : Exit Sub
                GetType(FolderBrowserDialog).GetField("selectedPath", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(chooser, CStr(item))
                dialog.BeginInvoke(New Action(Sub() dialog.DialogResult = DialogResult.OK))
            Else
                Dim baseFields As Func(Of String, Object) = Function(name) GetType(FileDialog).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(chooser)
                If CStr(item) = "Cancel" Then ClickLater(dialog, baseFields("cancelButton")) : Exit Sub
                CType(baseFields("fileNameComboBox"), ComboBox).Text = CStr(item)
                ClickLater(dialog, baseFields("openSaveButton"))
            End If
        End If
    End Sub

    Private Sub NoFinalizers(ByVal controls As IEnumerable(Of Control))
        For Each c As Control In controls.ToArray
            GC.SuppressFinalize(c)
            If TypeOf c Is ToolStrip Then
                For Each item As ToolStripItem In CType(c, ToolStrip).Items
                    GC.SuppressFinalize(item)
                Next
            End If
            NoFinalizers(c.Controls.Cast(Of Control))
        Next
    End Sub

    Private Sub ClickLater(ByVal dialog As Form, ByVal button As Button)
        dialog.BeginInvoke(New Action(AddressOf button.PerformClick))
    End Sub

End Module
