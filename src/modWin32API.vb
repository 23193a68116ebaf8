' Declares the kernel32 CreateHardLink call, which returns False on failure; the Win32 error code
' is then available through Marshal.GetLastWin32Error.
#Region " Imports "
Imports System.Runtime.InteropServices
#End Region

#Region " Public Class "
Module modWin32Api

#Region "Win32API Declarations"

    <DllImport("kernel32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Function CreateHardLink(<[In]()> ByVal lpFileName As String, _
    <[In]()> ByVal lpExistingFileName As String, _
    <[In]()> ByVal lpSecurityAttributes As IntPtr) As Boolean
    End Function


#End Region

End Module
#End Region
