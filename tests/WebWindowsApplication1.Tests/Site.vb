' Test helper: starts the site stand-in (stubs/SiteServer) on the port that http_proxy names, with a
' test's own step script, gifts and pages, and starts Form1 as Main does.
Module Site
    Private Server As Process

    Sub Start(ByVal script As String, Optional ByVal gifts As String = "", Optional ByVal pages As Dictionary(Of String, String) = Nothing)
        If Server IsNot Nothing Then
            Server.Kill()
            Server.WaitForExit()
        Else
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub(sender, e) Server.Kill()
        End If
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(dir)
        Dim scriptFile As String = IO.Path.Combine(dir, "steps.txt"), giftFile As String = IO.Path.Combine(dir, "gifts.txt")
        IO.File.WriteAllText(scriptFile, script)
        IO.File.WriteAllText(giftFile, gifts)
        If pages IsNot Nothing Then
            For Each page In pages
                IO.File.WriteAllText(IO.Path.Combine(dir, page.Key), page.Value)
            Next
        End If
        Dim port As Integer = New Uri(Environment.GetEnvironmentVariable("http_proxy")).Port
        Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SiteServer.exe")
        Dim args As String = String.Format("""{0}"" {1} ""{2}"" ""{3}"" ""{4}""", exe, port, scriptFile, giftFile, dir)
        Server = Process.Start(New ProcessStartInfo("mono", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Do
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit Do
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Loop
    End Sub

    ' A step script from its records, "COMMAND | second | third", each ended as gStep_Event reads them.
    Function Script(ByVal ParamArray records() As String) As String
        Return String.Concat(records.Select(Function(r) r & "<BR>" & vbLf))
    End Function

    ' What the gift site recorded: "accepted" or "declined" gifts, as "friend,app" joined by ";".
    Function Recorded(ByVal kind As String) As String
        Using client As New Net.WebClient()
            client.Encoding = Text.Encoding.UTF8
            Dim page As String = client.DownloadString("http://gifts.example/result.pl")
            Return Text.RegularExpressions.Regex.Match(page, "<p id=""" & kind & """>(.*?)</p>").Groups(1).Value
        End Using
    End Function

    Function Form() As Form1
        gfrm = New Form1
        gfrm.Show()
        gfrm.g自動実行中 = False
        gfrm.TextBox4.Text = "10"
        gfrm.txtwait.Text = "0"
        Return gfrm
    End Function

    ' Clicks a start button and pumps messages until the script stops; returns the message bar.
    Function Run(ByVal f As Form1, ByVal button As Button) As String
        button.PerformClick()
        Return Wait(f)
    End Function

    Function Wait(ByVal f As Form1) As String
        Dim limit As Date = Now.AddMinutes(3)
        Do Until Not f.Timer1.Enabled AndAlso Not f.txtメッセージバー.Text.StartsWith("STEP") OrElse Now > limit
            Application.DoEvents()
        Loop
        Return f.txtメッセージバー.Text
    End Function
End Module
