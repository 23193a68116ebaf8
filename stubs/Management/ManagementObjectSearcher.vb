' Stand-in for System.Management (WMI), Windows-only: the one query the program runs,
' CIM_VideoControllerResolution, answered with the resolution of each screen it runs on.
Imports System.Windows.Forms

Namespace Global.System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly Query As String

        Public Sub New(ByVal queryString As String)
            Query = queryString
        End Sub

        ''' <summary>
        ''' Only the current size of each screen is returned, whereas WMI lists every mode the video
        ''' controller supports. Any other query throws here, unlike WMI.
        ''' </summary>
        Public Function [Get]() As Collections.Generic.List(Of ManagementObject)
            If Not Query.ToLower.Contains("cim_videocontrollerresolution") Then Throw New NotSupportedException(Query)
            Dim results As New Collections.Generic.List(Of ManagementObject)
            For Each scr As Screen In Screen.AllScreens
                results.Add(New ManagementObject(scr.Bounds.Width, scr.Bounds.Height))
            Next
            Return results
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly Properties As New Collections.Generic.Dictionary(Of String, Object)

        Friend Sub New(ByVal width As Integer, ByVal height As Integer)
            Properties("HorizontalResolution") = width
            Properties("VerticalResolution") = height
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Return Properties(propertyName)
            End Get
        End Property
    End Class

End Namespace
