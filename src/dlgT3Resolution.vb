Imports System.IO

Public Class dlgT3Resolution

    ''' <summary>
    ''' Thief 3 keeps its resolution choices in t3main.exe as pairs of 32-bit little-endian integers,
    ''' width then height.
    ''' </summary>
    Private StandardResolutions() As String = {"640 x 480", "800 x 600", "1024 x 768", "1280 x 960", "1280 x 1024", "1600 x 1200"}
    ''' <summary>
    ''' The path is kept so that OK_Button_Click reads the file again at click time instead of
    ''' reusing the bytes scanned when the dialog opened.
    ''' </summary>
    Private T3mainFile As String

    Public Sub New(ByVal t3mainFile As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.T3mainFile = t3mainFile
        ' The old list offers only those standard resolutions whose 8-byte pattern occurs at least
        ' once in the file. With no match the list stays empty and OK does nothing.
        Dim fileBytes() As Byte = File.ReadAllBytes(t3mainFile)
        For Each strResolution As String In StandardResolutions
            If FindResolution(fileBytes, strResolution).Count > 0 Then cboOldResolution.Items.Add(strResolution)
        Next
        ' The same width x height can come back from more than one result. Only the first copy is
        ' added to the new list.
        For Each mo As Object In (New Management.ManagementObjectSearcher("Select * from CIM_VideoControllerResolution")).Get
            Dim strResolution As String = CStr(mo("HorizontalResolution")) & " x " & CStr(mo("VerticalResolution"))
            If Not cboNewResolution.Items.Contains(strResolution) Then cboNewResolution.Items.Add(strResolution)
        Next
        If cboOldResolution.Items.Count > 0 Then cboOldResolution.SelectedIndex = 0
        If cboNewResolution.Items.Count > 0 Then cboNewResolution.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' "1024 x 768" as the 8 bytes that stand for it in the file.
    ''' </summary>
    Private Function ResolutionBytes(ByVal strResolution As String) As Byte()
        ' For example, "1024 x 768" splits on "x" into "1024 " and " 768". After Trim and CInt,
        ' each value becomes 4 bytes in machine byte order, so on little-endian hardware the
        ' result is 00 04 00 00 00 03 00 00. A string without "x" fails at res(1).
        Dim res() As String = strResolution.Split("x"c)
        Dim pair As New List(Of Byte)(BitConverter.GetBytes(CInt(Trim(res(0)))))
        pair.AddRange(BitConverter.GetBytes(CInt(Trim(res(1)))))
        Return pair.ToArray
    End Function

    Private Function FindResolution(ByVal fileBytes() As Byte, ByVal strResolution As String) As List(Of Integer)
        Dim pair() As Byte = ResolutionBytes(strResolution)
        Dim places As New List(Of Integer)
        ' Every offset from 0 to Length - 8 is tried, so overlapping matches are all counted. A
        ' file shorter than 8 bytes runs no pass and gives an empty list.
        For i As Integer = 0 To fileBytes.Length - pair.Length
            Dim j As Integer = 0
            ' AndAlso stops at the first mismatch. Because i never exceeds Length - pair.Length, i
            ' + j stays inside the array.
            Do While j < pair.Length AndAlso fileBytes(i + j) = pair(j)
                j += 1
            Loop
            If j = pair.Length Then places.Add(i)
        Next
        Return places
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' If either list has no selection, the click is ignored and the dialog stays open.
        If cboOldResolution.SelectedItem Is Nothing Or cboNewResolution.SelectedItem Is Nothing Then Exit Sub
        Dim places As List(Of Integer) = FindResolution(File.ReadAllBytes(T3mainFile), cboOldResolution.SelectedItem.ToString)
        Dim newPair() As Byte = ResolutionBytes(cboNewResolution.SelectedItem.ToString)
        ' The file is written in place, never recreated, so its hard links keep sharing it.
        Dim fs As New FileStream(T3mainFile, FileMode.Open, FileAccess.Write)
        ' Every match is overwritten with the 8 bytes of the new resolution. With no matches, the
        ' file is opened and closed unchanged and the message reports 0 places.
        For Each place As Integer In places
            fs.Seek(place, SeekOrigin.Begin)
            fs.Write(newPair, 0, newPair.Length)
        Next
        fs.Close()
        MsgBox(places.Count & " places changed from " & cboOldResolution.SelectedItem.ToString & " to " & cboNewResolution.SelectedItem.ToString & ".", MsgBoxStyle.Information)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
