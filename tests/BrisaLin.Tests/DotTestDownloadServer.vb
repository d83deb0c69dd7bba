Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The tests' own download server: an HTTP proxy on loopback (the default proxy of web requests while it runs)
''' that answers a GET of an address in Files with its text, and any other with 404.
''' </summary>
Friend Class DotTestDownloadServer
    Implements IDisposable

    Friend ReadOnly Files As New Dictionary(Of String, String)
    Private ReadOnly _listener As New TcpListener(IPAddress.Loopback, 0)
    Private ReadOnly _previousProxy As IWebProxy = WebRequest.DefaultWebProxy

    Friend Sub New()
        _listener.Start()
        WebRequest.DefaultWebProxy = New WebProxy("localhost", CType(_listener.LocalEndpoint, IPEndPoint).Port)
        Dim serving As New Thread(AddressOf Serve)
        serving.IsBackground = True
        serving.Start()
    End Sub

    Private Sub Serve()
        Try
            Do
                Using client As TcpClient = _listener.AcceptTcpClient()
                    Dim stream As NetworkStream = client.GetStream()
                    Dim reader As New StreamReader(stream)
                    Dim address As String = reader.ReadLine().Split(" "c)(1)
                    Do While reader.ReadLine() <> ""
                    Loop
                    Dim answer As String = Nothing
                    SyncLock Files
                        Files.TryGetValue(address, answer)
                    End SyncLock
                    Dim body As Byte() = Text.Encoding.UTF8.GetBytes(If(answer, ""))
                    Dim head As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 " & If(answer Is Nothing, "404 Not Found", "200 OK") & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                    stream.Write(head, 0, head.Length)
                    stream.Write(body, 0, body.Length)
                End Using
            Loop
        Catch ex As SocketException
            ' The listener was stopped.
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _listener.Stop()
        WebRequest.DefaultWebProxy = _previousProxy
    End Sub
End Class
