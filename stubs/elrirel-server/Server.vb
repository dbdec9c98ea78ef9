' Stand-in for the ElriRel server (http://www.elrirel.example/hidden/...), which is not to be had
' here. It listens on 127.0.0.1 only, as the HTTP proxy that the programs' http_proxy names, so
' the URLs in the code stay as they are. As a licence server it always refuses: trialcheck.php
' answers "trial" / REFUSED and fullcheck.php "full" / invalid. problem.php records each report
' (serial, email, product, name, message) as one tab-separated line in the record file and
' answers OK, or FAIL when a field is missing or empty.
' Usage: elrirel-server PORT RECORDFILE
Module Server
    Sub Main(ByVal args As String())
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & args(0))
        Do
            Using client As Net.Sockets.TcpClient = listener.AcceptTcpClient(), stream As IO.Stream = client.GetStream()
                Dim reader As New IO.StreamReader(stream)
                Dim requestline As String = reader.ReadLine()
                If requestline Is Nothing Then Continue Do
                Do While reader.ReadLine() <> ""
                Loop
                Dim target As String = requestline.Split(" "c)(1)
                Dim status As String = "200 OK"
                Dim page As String = Answer(New Uri(New Uri("http://www.elrirel.example"), target), args(1))
                If page Is Nothing Then
                    status = "404 Not Found"
                    page = Html("Not Found", "Not Found")
                End If
                Dim body As Byte() = Text.Encoding.UTF8.GetBytes(page)
                Dim head As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: text/html; charset=utf-8" & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(head, 0, head.Length)
                stream.Write(body, 0, body.Length)
            End Using
        Loop
    End Sub

    Function Answer(ByVal url As Uri, ByVal recordfile As String) As String
        Select Case url.AbsolutePath
            Case "/hidden/trialcheck.php"
                Return Html("trial", "REFUSED")
            Case "/hidden/fullcheck.php"
                Return Html("full", "invalid")
            Case "/hidden/problem.php"
                Dim query As Dictionary(Of String, String) = Fields(url.Query)
                Dim report As New List(Of String)
                For Each name As String In {"serial", "email", "product", "name", "message"}
                    If Not query.ContainsKey(name) OrElse query(name) = "" Then Return Html("FAIL", "FAIL")
                    report.Add(query(name).Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " "))
                Next
                IO.File.AppendAllText(recordfile, String.Join(vbTab, report) & vbLf)
                Return Html("OK", "OK")
        End Select
        Return Nothing
    End Function

    Function Fields(ByVal query As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        For Each pair As String In query.TrimStart("?"c).Split("&"c)
            Dim parts As String() = pair.Split("="c)
            If parts.Length = 2 Then result(parts(0)) = Net.WebUtility.UrlDecode(parts(1))
        Next
        Return result
    End Function

    Function Html(ByVal title As String, ByVal body As String) As String
        Return "<html><head><title>" & title & "</title></head><body>" & body & "</body></html>"
    End Function
End Module
