Imports Microsoft.Win32

Module unc

    ''' <summary>
    ''' The UNC form (\\server\share\...) of a path on a mapped network drive, read from the drive's
    ''' RemotePath under HKEY_CURRENT_USER\Network; any other path is returned as it is.
    ''' </summary>
    Public Function GetUniversalName(ByVal localPath As String) As String
        If localPath.Length < 2 OrElse localPath(1) <> ":"c Then Return localPath
        Dim driveKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Network\" & localPath.Substring(0, 1))
        If driveKey Is Nothing Then Return localPath
        Dim remotePath As String = CStr(driveKey.GetValue("RemotePath", ""))
        driveKey.Close()
        If remotePath = "" Then Return localPath
        Return remotePath.TrimEnd("\"c) & localPath.Substring(2)
    End Function

End Module
