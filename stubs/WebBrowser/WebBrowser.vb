' Stand-in for the WebBrowser control, a renderer that Mono lacks (its own shows nothing and keeps
' no address): it keeps the address it was sent to and shows that address, or the text it was
' given, as plain text. It loads and renders nothing.
Namespace Global.System.Windows.Forms

    Public Class WebBrowser
        Inherits TextBox

        Private Address As Uri

        Public Sub New()
            Multiline = True
            [ReadOnly] = True
        End Sub

        Public Property Url As Uri
            Get
                Return Address
            End Get
            Set(ByVal value As Uri)
                Address = value
                Text = value.ToString
            End Set
        End Property

        Public Sub Navigate(ByVal urlString As String)
            Url = New Uri(urlString)
        End Sub

        Public ReadOnly Property DocumentTitle As String
            Get
                Return If(Address Is Nothing, "", Address.Host)
            End Get
        End Property

        Public WriteOnly Property DocumentText As String
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Public Property ScrollBarsEnabled As Boolean
            Get
                Return ScrollBars <> Forms.ScrollBars.None
            End Get
            Set(ByVal value As Boolean)
                ScrollBars = If(value, Forms.ScrollBars.Both, Forms.ScrollBars.None)
            End Set
        End Property
    End Class

End Namespace
