''' <summary>
''' Fills the About dialog from the running application's assembly metadata when the form loads, and
''' closes it when OK is clicked.
''' </summary>
Public NotInheritable Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        Dim applicationTitle As String
        ' An empty title falls back to the assembly name with any extension stripped, so the
        ' caption still reads "About <name>".
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else
            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", applicationTitle)
        ' Initialize all of the text displayed on the About Box.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        ' The description comes from TFMMAboutFile.txt in the application's directory when that
        ' file exists; otherwise the assembly description is shown.
        If IO.File.Exists(My.Application.Info.DirectoryPath & "\TFMMAboutFile.txt") Then
            Dim oSR As New IO.StreamReader(My.Application.Info.DirectoryPath & "\TFMMAboutFile.txt")
            Me.TextBoxDescription.Text = oSR.ReadToEnd
            oSR.Close()
            oSR = Nothing
        Else
            Me.TextBoxDescription.Text = My.Application.Info.Description
        End If
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
