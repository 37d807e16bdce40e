' Stand-in for the update server of Verifica Patch XP, reached only through the program's proxy
' setting. Usage: PatchServer.exe PORT [USER PASSWORD]. It listens on 127.0.0.1:PORT and answers
' each proxy GET (absolute URL in the request line) with the file under its own folder at that
' URL's path, or 404. Given a user and a password, it answers 407 with a Basic challenge until the
' request's Proxy-Authorization carries them.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module PatchServer

    Sub Main(ByVal args() As String)
        Dim strAuth As String = Nothing
        If args.Length >= 3 Then
            strAuth = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(args(1) & ":" & args(2)))
        End If
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("PatchServer in ascolto su 127.0.0.1:" & args(0))
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Try
                    Serve(client.GetStream(), strAuth)
                Catch ex As IOException
                    Console.WriteLine("Connessione interrotta: " & ex.Message)
                End Try
            End Using
        Loop
    End Sub

    Private Sub Serve(ByVal stream As NetworkStream, ByVal strAuth As String)
        Dim reader As New StreamReader(stream, Encoding.ASCII)
        Dim strRequest As String = reader.ReadLine()
        If strRequest Is Nothing Then Exit Sub
        Dim strGiven As String = Nothing
        Dim strLine As String = reader.ReadLine()
        Do While Not String.IsNullOrEmpty(strLine)
            If strLine.StartsWith("Proxy-Authorization:", StringComparison.OrdinalIgnoreCase) Then
                strGiven = strLine.Substring(20).Trim()
            End If
            strLine = reader.ReadLine()
        Loop
        Console.WriteLine(strRequest)

        Dim parts() As String = strRequest.Split(" "c)
        Dim uri As Uri = Nothing
        If parts.Length < 3 OrElse parts(0) <> "GET" OrElse Not Uri.TryCreate(parts(1), UriKind.Absolute, uri) Then
            Reply(stream, "400 Bad Request", Nothing, Nothing)
        ElseIf strAuth IsNot Nothing AndAlso strGiven <> strAuth Then
            Reply(stream, "407 Proxy Authentication Required", "Proxy-Authenticate: Basic realm=""PatchServer""", Nothing)
        Else
            Dim strFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, uri.AbsolutePath.TrimStart("/"c))
            If File.Exists(strFile) Then
                Reply(stream, "200 OK", "Content-Type: text/xml", File.ReadAllBytes(strFile))
            Else
                Reply(stream, "404 Not Found", Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub Reply(ByVal stream As NetworkStream, ByVal strStatus As String, ByVal strHeader As String, ByVal body() As Byte)
        If body Is Nothing Then body = Encoding.ASCII.GetBytes(strStatus)
        Dim sb As New StringBuilder
        sb.Append("HTTP/1.1 ").Append(strStatus).Append(vbCrLf)
        If strHeader IsNot Nothing Then sb.Append(strHeader).Append(vbCrLf)
        sb.Append("Content-Length: ").Append(body.Length).Append(vbCrLf)
        sb.Append("Connection: close").Append(vbCrLf).Append(vbCrLf)
        Dim head() As Byte = Encoding.ASCII.GetBytes(sb.ToString())
        stream.Write(head, 0, head.Length)
        stream.Write(body, 0, body.Length)
    End Sub

End Module
