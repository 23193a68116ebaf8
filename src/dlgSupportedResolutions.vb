' Fills a combo box with "W x H" strings from the WMI class CIM_VideoControllerResolution,
' skipping widths under 640. On OK, it returns the chosen string through SelectedResolution. The
' constructor flag decides whether only entries whose width-to-height ratio rounds to 1.6 or 1.33
' are listed, or every ratio.
Option Explicit On

Public Class dlgSupportedResolutions
	Public Property SelectedResolution As String
    Private _ShowAllResolutions As Boolean = False

    Public Sub New(Optional ShowAllResolutions As Boolean = False)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _ShowAllResolutions = ShowAllResolutions
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
		If cboResolutions.SelectedItem IsNot Nothing Then
			' With nothing selected, SelectedResolution keeps its previous value, but the dialog
			' still returns OK.
			_SelectedResolution = cboResolutions.SelectedItem.ToString
		End If
		Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
	End Sub

	Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
	End Sub

	Private Sub dlgSupportedResolutions_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
		Dim strResolution As String = ""
		Dim iHRes As Integer
		Dim iVRes As Integer
        For Each mo As Object In (New Management.ManagementObjectSearcher("Select * from CIM_VideoControllerResolution")).Get
            iHRes = mo("HorizontalResolution")
            If iHRes < 640 Then Continue For
            iVRes = mo("VerticalResolution")
            strResolution = CStr(iHRes) & " x " & CStr(iVRes)
            ' The ratio is rounded to two places: 1024/768 gives 1.33 and is kept, while 1280/720
            ' gives 1.78 and falls to Case Else.
            Select Case (Math.Round(iHRes / iVRes, 2))
                Case 1.6, 1.33
                    ' The Contains check keeps each size string once even when several returned
                    ' entries share it.
                    If Not cboResolutions.Items.Contains(strResolution) Then
                        cboResolutions.Items.Add(strResolution)
                    End If
                Case Else
                    If _ShowAllResolutions Then
                        If Not cboResolutions.Items.Contains(strResolution) Then
                            cboResolutions.Items.Add(strResolution)
                        End If
                    End If
            End Select
        Next
        If cboResolutions.Items.Count > 0 Then
            ' Preselecting the first entry means OK returns a value whenever the list is
            ' non-empty.
            cboResolutions.SelectedIndex = 0
        End If
	End Sub
End Class
