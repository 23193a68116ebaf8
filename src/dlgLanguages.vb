''' <summary>
''' Offers each language from the passed list as a radio button, plus a pre-checked "default"
''' option, and records the checked button's text in LanguageChoice whenever the form closes.
''' </summary>
Public Class dlgLanguages
    Public Property LanguageChoice As String

    Public Sub New(ByVal alLanguages As ArrayList)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Dim oRDO As RadioButton

        ' The loop runs one step past the last index; that final pass adds the "default" button,
        ' so an empty list still yields one choice.
        For iLang As Integer = 0 To alLanguages.Count

            oRDO = New RadioButton

            With oRDO
                .AutoSize = True
                If iLang = alLanguages.Count Then
                    .Name = "rdoNone"
                    .Text = "default"
                    .Checked = True
                Else
                    .Name = "rdo" & alLanguages.Item(iLang).ToString
                    .Text = alLanguages.Item(iLang).ToString
                    .Checked = False
                End If
            End With

            FlowLayoutPanel1.Controls.Add(oRDO)

        Next

    End Sub

    Private Sub SetLanguageChoice()
        Dim oRDO As RadioButton

        _LanguageChoice = ""
        For Each oRDO In Me.FlowLayoutPanel1.Controls
            If oRDO.Checked Then
                _LanguageChoice = oRDO.Text
            End If
        Next

    End Sub

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Running on FormClosing captures the choice however the form is closed, not only through OK.
    ''' </summary>
    Private Sub dlgLanguages_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SetLanguageChoice()
    End Sub
End Class
