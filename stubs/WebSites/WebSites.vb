' Stand-in for the community web sites and download hosts the program reads (mission lists, mission
' pages, the version page, DDFix and Thief 3 support zips), which cannot be reached here. A web
' server on 127.0.0.1 that the program reaches through its http_proxy setting: it answers each URL
' with the file at <folder>/<host>/<path> (the query left out), 404 otherwise. It holds no pages of
' its own.
' Usage: WebSites.exe <folder> <port>
Imports System.Net
Imports System.Net.Sockets

Module WebSites

    Sub Main(ByVal args As String())
        Dim folder As String = IO.Path.GetFullPath(args(0))
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(1)))
        listener.Start()
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Try
                Answer(client, folder)
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            End Try
            client.Close()
        Loop
    End Sub

    Private Sub Answer(ByVal client As TcpClient, ByVal folder As String)
        Dim stream As NetworkStream = client.GetStream()
        Dim reader As New IO.StreamReader(stream)
        ' A proxy's request line carries the full URL: GET http://host/path?query HTTP/1.1
        Dim requestLine() As String = reader.ReadLine().Split(" "c)
        Do While reader.ReadLine() <> ""
        Loop
        Dim url As New Uri(requestLine(1))
        Dim file As String = IO.Path.Combine(folder, url.Host.ToLower, Uri.UnescapeDataString(url.AbsolutePath).TrimStart("/"c))
        Dim body() As Byte
        Dim status As String
        If IO.File.Exists(file) AndAlso IO.Path.GetFullPath(file).StartsWith(folder) Then
            status = "200 OK"
            body = IO.File.ReadAllBytes(file)
        Else
            status = "404 Not Found"
            body = Text.Encoding.ASCII.GetBytes("Not found: " & url.ToString)
        End If
        Console.WriteLine(status & " " & url.ToString)
        Dim head() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.0 " & status & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(head, 0, head.Length)
        stream.Write(body, 0, body.Length)
        stream.Flush()
    End Sub

End Module
