''' <summary>
''' Drives Form1's embedded browser against the site server, which Site.Start fills with the pages
''' below and a step script. One test works the address bar and the back and forward buttons
''' directly. The others run a script from a start button through Site.Run and judge the end by the
''' message bar's text and colour. A CHECK2 step stops the run with its second field when its text
''' is missing; a CHECK1 step stops it when its text is present.
''' </summary>
Public Class EmbeddedBrowserTests
    Private Shared ReadOnly Pages As New Dictionary(Of String, String) From {
        {"a.html", "<html><body><p>ページA</p><a href=""b.html"">次へ</a> <a href=""c.html""><b>太</b>字</a> <a href=""d.html""><i>斜体</i></a>" &
            "<a href=""item1.html"">品</a><a href=""item2.html"">品</a><a href=""item3.html"">品</a>" &
            "<form action=""form.html""><input type=""text"" name=""q"" value=""book""><input type=""submit"" id=""send"" name=""go"" value=""send""></form></body></html>"},
        {"b.html", "<html><body>ページB</body></html>"}, {"c.html", "<html><body>ページC</body></html>"},
        {"d.html", "<html><body>ページD</body></html>"}, {"item1.html", "<html><body>品1</body></html>"},
        {"item2.html", "<html><body>品2</body></html>"}, {"item3.html", "<html><body>品3</body></html>"},
        {"form.html", "<html><body>フォーム</body></html>"}}
    Private Const A As String = "http://pages.example/a.html"

    <Fact>
    Sub AddressBar_NavigatesGoesBackAndForwardAndFollowsThePage()
        Site.Start("", "", Pages)
        Dim f As Form1 = Site.Form()
        f.TextBox1.Text = A
        f.btn更新.PerformClick()
        Assert.Equal(A, f.WebBrowser1.Url.AbsoluteUri)
        Assert.Contains("ページA", f.WebBrowser1.DocumentText)
        f.TextBox1.Text = "http://pages.example/b.html"
        ' OnKeyDown is protected, so it is invoked by reflection to let the Enter key reach
        ' TextBox1's KeyDown handling as a real key press would.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.TextBox1, {New KeyEventArgs(Keys.Enter)})
        Assert.Contains("ページB", f.WebBrowser1.DocumentText)
        f.btnGoBack.PerformClick()
        Assert.Equal(A, f.TextBox1.Text)
        f.btnGoForward.PerformClick()
        Assert.Equal("http://pages.example/b.html", f.TextBox1.Text)
    End Sub

    ' Each step is followed by a check that stops with the step's name when the step went wrong.
    <Fact>
    Sub EmbeddedBrowserSteps_ReachTheRightPagesAndRunToTheEnd()
        ' Jump targets count records from 1. CTCHK1 sends the run back to record 17 until the
        ' count reaches 3, so A_CLK1 takes the third item link. Each jump lands just past a CHECK2
        ' on 絶対にない, which stops the run whenever it is reached. The final CHECK1 stops the run if
        ' 太郎 is still listed after the refresh.
        Site.Start(Site.Script(
            "ACCEPT |  | " & A, "SAVEUL |  | ", "A_CLK_ |  | b.html", "CHECK2 | A_CLK_ | ページB",
            "PUTURL |  | ", "CHKURL |  | 8", "GOTO__ |  | 9", "CHECK2 | CHKURL | 絶対にない",
            "CHECK2 | PUTURL | ページA", "A_CLKN |  | 太字", "CHECK2 | A_CLKN | ページC",
            "ACCEPT |  | " & A, "A_CLKI |  | <i>", "CHECK2 | A_CLKI | ページD",
            "ACCEPT |  | " & A, "COUNT1 |  | 0", "CNT+1_ |  | 1", "CTCHK1 | 17 | 3", "A_CLK1 |  | item", "CHECK2 | A_CLK1 | 品3",
            "GOTO__ |  | 23", "CHECK2 | GOTO__ | 絶対にない", "CHK_GO | 品3 | 25", "CHECK2 | CHK_GO | 絶対にない",
            "CHK_U2 | http://pages.example/item3.html | 27", "CHECK2 | CHK_U2 | 絶対にない",
            "ACCEPT |  | " & A, "CLICK_ |  | send", "CHK_U2 | http://pages.example/form.html?q=book&go=send | 31", "CHECK2 | CLICK_ | 絶対にない",
            "ACCEPT |  | http://gifts.example/list.pl", "CHECK2 | 一覧 | 太郎", "ACC_IE |  | http://gifts.example/receive.pl?id=1",
            "REF___ |  | ", "CHECK1 | REF___ | 太郎"), "太郎,森", Pages)
        Dim f As Form1 = Site.Form()
        Assert.Equal("処理終了", Site.Run(f, f.cmd開始ボタン1))
        ' A run that ends normally keeps the bar's default colour, while a stopping check turns it
        ' yellow.
        Assert.Equal(Control.DefaultBackColor, f.txtメッセージバー.BackColor)
    End Sub

    <Fact>
    Sub CheckSteps_StopWithTheStepsMessageInYellow()
        Site.Start(Site.Script("ACCEPT |  | " & A, "SLEEP_ |  | 1", "CHECK1 | 見つかった | ページA"), "", Pages)
        Dim f As Form1 = Site.Form()
        Dim started As Date = Now
        Assert.Equal("見つかった", Site.Run(f, f.cmd開始ボタン1))
        ' SLEEP_ 1 holds the run for at least one second before the check.
        Assert.True(Now >= started.AddSeconds(1))
        Assert.Equal(Drawing.Color.Yellow, f.txtメッセージバー.BackColor)
        Assert.Equal(Drawing.Color.Yellow, f.txtメッセージバー枠.BackColor)
    End Sub
End Class
