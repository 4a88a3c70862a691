' Stand-in for the servers the program reaches and that cannot be had here: the maker's step-script
' server (steps.example), the designer's ad page (www.downloads.example) and the social site's gift
' pages (gifts.example). It listens on 127.0.0.1; the browsers reach it as their http_proxy, so
' requests come in proxy form (GET http://host/path?query HTTP/1.1).
' Arguments: [port] [step script file] [gifts file] [pages folder]. The gifts file holds one gift a
' line, "friend's name,app's name"; other lines are skipped. Files in the pages folder are served as
' http://pages.example/name.
Module SiteServer
    Dim Script As String
    Dim PagesFolder As String = ""
    Dim Gifts As New List(Of String())
    Dim Accepted As New List(Of String)
    Dim Declined As New List(Of String)
    Const NoGift As String = "プレゼントはありません。"

    Sub Main(ByVal args() As String)
        Dim here As String = AppDomain.CurrentDomain.BaseDirectory
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8642)
        Script = If(args.Length > 1, args(1), Path.Combine(here, "steps.txt"))
        Dim giftFile As String = If(args.Length > 2, args(2), Path.Combine(here, "gifts.txt"))
        If args.Length > 3 Then PagesFolder = args(3)
        For Each line As String In File.ReadAllLines(giftFile)
            Dim f() As String = line.Split(","c)
            If f.Length = 2 Then Gifts.Add(New String() {CStr(Gifts.Count + 1), f(0).Trim(), f(1).Trim()})
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Try
                    Serve(client.GetStream())
                Catch ex As Exception
                End Try
            End Using
        Loop
    End Sub

    Sub Serve(ByVal stream As NetworkStream)
        Dim reader As New StreamReader(stream, Encoding.UTF8)
        Dim request() As String = reader.ReadLine().Split(" "c)
        Dim host As String = "", length As Integer = 0, line As String = reader.ReadLine()
        Do While line <> ""
            Dim colon As Integer = line.IndexOf(":"c)
            Select Case line.Substring(0, colon).ToLowerInvariant()
                Case "host" : host = line.Substring(colon + 1).Trim()
                Case "content-length" : length = CInt(line.Substring(colon + 1))
            End Select
            line = reader.ReadLine()
        Loop
        If length > 0 Then reader.Read(New Char(length - 1) {}, 0, length)
        Dim url As New Uri(If(request(1).StartsWith("/"), "http://" & host & request(1), request(1)))
        Dim status As String = "200 OK", body() As Byte = Answer(url, status)
        Dim head As String = "HTTP/1.1 " & status & vbCrLf & "Content-Type: text/html; charset=utf-8" & vbCrLf &
            "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
        stream.Write(Encoding.ASCII.GetBytes(head), 0, head.Length)
        stream.Write(body, 0, body.Length)
    End Sub

    Function Answer(ByVal url As Uri, ByRef status As String) As Byte()
        Dim id As String = url.Query.Replace("?id=", "")
        Select Case url.Host & url.AbsolutePath
            Case "steps.example/webtool/mobMixiLink/mobWebAutoA.html"
                Return File.ReadAllBytes(Script)
            Case "www.downloads.example/cgi-bin/filedl/down.cgi"
                Return Page("")
            Case "gifts.example/list.pl"
                Dim list As New StringBuilder()
                For Each g As String() In Gifts
                    list.AppendFormat("<div><a href=""show_friend.pl?id={0}"">{1}</a> <a href=""view_appli.pl?id={0}"">{2}</a> " &
                        "<a href=""receive.pl?id={0}"">受け取る</a> <a href=""refuse.pl?id={0}"">受けない</a></div>", g(0), g(1), g(2))
                Next
                Return Page(If(Gifts.Count = 0, NoGift, list.ToString()))
            Case "gifts.example/receive.pl", "gifts.example/refuse.pl"
                Dim gift As String() = Gifts.Find(Function(g) g(0) = id)
                If gift IsNot Nothing Then
                    Gifts.Remove(gift)
                    Dim accept As Boolean = url.AbsolutePath = "/receive.pl"
                    Dim record As List(Of String) = If(accept, Accepted, Declined)
                    record.Add(gift(1) & "," & gift(2))
                    Return Page(If(accept, "受け取りました。", "受け取りませんでした。") & " <a href=""list.pl"">戻る</a>")
                End If
            Case "gifts.example/result.pl"
                Return Page("<p id=""accepted"">" & String.Join(";", Accepted) & "</p><p id=""declined"">" & String.Join(";", Declined) & "</p>")
            Case Else
                Dim name As String = Path.Combine(PagesFolder, url.AbsolutePath.TrimStart("/"c))
                If url.Host = "pages.example" AndAlso PagesFolder <> "" AndAlso File.Exists(name) Then Return File.ReadAllBytes(name)
        End Select
        status = "404 Not Found"
        Return Page("Not Found: " & url.AbsoluteUri)
    End Function

    Function Page(ByVal body As String) As Byte()
        Return Encoding.UTF8.GetBytes("<html><body>" & body & "</body></html>")
    End Function
End Module
