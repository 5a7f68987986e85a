' Stand-in for the channel feed host (www.channelfeed.example), which can't be had here.
' Usage: mono ChannelFeed.exe PORT CHANNELS_FILE
' It listens on 127.0.0.1:PORT and is reached as the program's HTTP proxy, so a request line
' names the feed's full address. A GET for /channels.txt, whatever the host, is answered
' with the bytes of CHANNELS_FILE, read anew for each request; any other path gets 404.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Module Program

    Public Sub Main(args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Do
            Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim requestLine As String = reader.ReadLine()
                Do While reader.ReadLine() <> ""
                Loop
                Dim target As String = requestLine.Split(" "c)(1)
                Dim path As String = If(target.StartsWith("/"), target, New Uri(target).AbsolutePath)
                Dim status As String = "404 Not Found"
                Dim body As Byte() = {}
                If requestLine.StartsWith("GET ") AndAlso path = "/channels.txt" Then
                    status = "200 OK"
                    body = File.ReadAllBytes(args(1))
                End If
                Dim header As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf &
                    "Content-Type: text/plain" & vbCrLf & "Content-Length: " & body.Length & vbCrLf &
                    "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(header, 0, header.Length)
                stream.Write(body, 0, body.Length)
            End Using
        Loop
    End Sub
End Module
