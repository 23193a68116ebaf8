Public Class MultiFolderSelectDialog

    Public Sub New(ByVal rootFolder As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        For Each subFolder As String In IO.Directory.GetDirectories(rootFolder)
            lstFolders.Items.Add(subFolder)
        Next
    End Sub

    ''' <summary>
    ''' The full paths of the checked folders.
    ''' </summary>
    Public ReadOnly Property SelectedFolders As ArrayList
        Get
            Return New ArrayList(lstFolders.CheckedItems)
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
