' Stand-in for Windows Media Player's ActiveX control (AxWMPLib / WMPLib), a renderer and a device
' that Mono lacks: a plain control that holds the current playlist and shows its items' names.
' It plays nothing.
Namespace Global.WMPLib

    Public Class IWMPMedia
        Public ReadOnly sourceURL As String

        Friend Sub New(ByVal url As String)
            sourceURL = url
        End Sub
    End Class

    Public Class IWMPPlaylist
        Public ReadOnly name As String
        Public ReadOnly Items As New Collections.Generic.List(Of IWMPMedia)

        Friend Sub New(ByVal name As String)
            Me.name = name
        End Sub

        Public Sub appendItem(ByVal item As IWMPMedia)
            Items.Add(item)
        End Sub
    End Class

End Namespace

Namespace Global.AxWMPLib

    Public Class AxWindowsMediaPlayer
        Inherits System.Windows.Forms.ListBox
        Implements System.ComponentModel.ISupportInitialize

        Private Playlist As WMPLib.IWMPPlaylist

        ''' <summary>
        ''' The state is stored and never applied, whereas the real control restores its saved
        ''' settings from it.
        ''' </summary>
        Public Property OcxState As System.Windows.Forms.AxHost.State

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Function newPlaylist(ByVal bstrName As String, ByVal bstrURL As String) As WMPLib.IWMPPlaylist
            ' bstrURL is ignored here, while the real player loads the playlist that the URL
            ' names.
            Return New WMPLib.IWMPPlaylist(bstrName)
        End Function

        Public Function newMedia(ByVal bstrURL As String) As WMPLib.IWMPMedia
            Return New WMPLib.IWMPMedia(bstrURL)
        End Function

        Public Property currentPlaylist As WMPLib.IWMPPlaylist
            Get
                Return Playlist
            End Get
            Set(ByVal value As WMPLib.IWMPPlaylist)
                Playlist = value
                Items.Clear()
                For Each media As WMPLib.IWMPMedia In value.Items
                    Items.Add(IO.Path.GetFileName(media.sourceURL.Replace("\"c, "/"c)))
                Next
            End Set
        End Property
    End Class

End Namespace
