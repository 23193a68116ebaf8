' Exposes functions from two native libraries under 3rdPartyTools, one for rebuilding and one for
' compressing. Each library offers a work function taking a file path and a maps directory, plus
' version and progress queries that take no arguments and return Integer. SetLastError lets
' callers read the native error through Marshal.GetLastWin32Error after a call.
#Region " Imports "

Imports System.Runtime.InteropServices

#End Region

#Region " Public Class "

Module DLLCompressRebuildIBT


#Region " Declarations for the IBT rebuild DLL "

    ''' <summary>
    ''' The LPStr attributes override CharSet.Auto, so both paths reach the library as
    ''' null-terminated ANSI strings.
    ''' </summary>
    <DllImport("3rdPartyTools\DLLRebuildIBT.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Function RebuildIBT(<MarshalAs(UnmanagedType.LPStr)> ByVal CBTFile As String, <MarshalAs(UnmanagedType.LPStr)> ByVal MapsDir As String) As Integer
    End Function

    <DllImport("3rdPartyTools\DLLRebuildIBT.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Function RebuildVersion() As Integer
    End Function

    <DllImport("3rdPartyTools\DLLRebuildIBT.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Function RebuildProgress() As Integer
    End Function

#End Region

#Region " Declarations for the IBT compress DLL "

    <DllImport("3rdPartyTools\DLLCompressIBT.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Function CompressIBT(<MarshalAs(UnmanagedType.LPStr)> ByVal IBTFile As String, <MarshalAs(UnmanagedType.LPStr)> ByRef MapsDir As String) As Integer
    End Function

    <DllImport("3rdPartyTools\DLLCompressIBT.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Function CompressVersion() As Integer
    End Function

    <DllImport("3rdPartyTools\DLLCompressIBT.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Function CompressProgress() As Integer
    End Function

#End Region


End Module
#End Region
