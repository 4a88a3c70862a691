''' <summary>
''' Runs the script shipped as steps.txt against a gift list of two entries, with the name and app
''' filters set, and asks the site which gifts it recorded as accepted or declined. The last test
''' instead runs its own script in the external browser reached through modIE.IE.
''' </summary>
Public Class ExternalBrowserTests
    Private Const Gifts As String = "太郎,はじめよう森の生活" & vbLf & "花子,はじめようマイ・バー"
    ''' <summary>
    ''' Read from the test output directory; every test here except the last runs this script.
    ''' </summary>
    Private Shared ReadOnly Shipped As String = IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "steps.txt"))

    ''' <summary>
    ''' Restarts the site server in a new directory with the two gifts, then sets the filters.
    ''' </summary>
    Private Function Form(ByVal name As String, ByVal app As String) As Form1
        Site.Start(Shipped, Gifts)
        Dim f As Form1 = Site.Form()
        f.txt名前.Text = name
        f.txtアプリ名.Text = app
        Return f
    End Function

    <Fact>
    Sub Accept_TakesTheGiftOfTheNamedAppAndLeavesTheOther()
        ' The app filter マイ・バー matches only 花子's gift, so 太郎's is left as it was.
        Dim f As Form1 = Form("", "マイ・バー")
        Assert.Equal("処理終了", Site.Run(f, f.cmd開始ボタン1))
        Assert.Equal("花子,はじめようマイ・バー", Site.Recorded("accepted"))
        Assert.Equal("", Site.Recorded("declined"))
    End Sub

    <Fact>
    Sub Decline_DeclinesTheMatchingGiftAndAcceptsNone()
        Dim f As Form1 = Form("", "森の生活")
        Assert.Equal("処理終了", Site.Run(f, f.cmd開始ボタン2))
        Assert.Equal("太郎,はじめよう森の生活", Site.Recorded("declined"))
        Assert.Equal("", Site.Recorded("accepted"))
    End Sub

    <Fact>
    Sub Filters_NameTakesOnlyThatFriendEmptyTakesAllAndNoMatchTakesNone()
        Dim f As Form1 = Form("太郎", "")
        Assert.Equal("処理終了", Site.Run(f, f.cmd開始ボタン1))
        Assert.Equal("太郎,はじめよう森の生活", Site.Recorded("accepted"))

        ' With both filters empty, every gift is taken in list order, and the run ends with
        ' プレゼントはありません rather than 処理終了.
        f = Form("", "")
        Assert.Equal("プレゼントはありません", Site.Run(f, f.cmd開始ボタン1))
        Assert.Equal("太郎,はじめよう森の生活;花子,はじめようマイ・バー", Site.Recorded("accepted"))

        f = Form("次郎", "")
        Assert.Equal("処理終了", Site.Run(f, f.cmd開始ボタン1))
        Assert.Equal("", Site.Recorded("accepted"))
    End Sub

    <Fact>
    Sub Preset_FillsNameAppAndNote()
        Dim f As Form1 = Form("太郎", "")
        ' Preset 2 clears the name 太郎 set above, and preset 0 clears all three boxes.
        f.cmb簡単設定.SelectedIndex = 2
        Assert.Equal({"", "はじめようマイ・キングダム", "プレゼント"}, {f.txt名前.Text, f.txtアプリ名.Text, f.txt備考.Text})
        f.cmb簡単設定.SelectedIndex = 0
        Assert.Equal({"", "", ""}, {f.txt名前.Text, f.txtアプリ名.Text, f.txt備考.Text})
    End Sub

    <Fact>
    Sub StopAndShowSetting_StopTheRunAndDecideWhetherTheExternalBrowserShows()
        Dim f As Form1 = Form("", "")
        ' 0 keeps the external browser hidden and 1 shows it. Each run is stopped at once, so
        ' nothing is accepted.
        For Each shown As Integer In {0, 1}
            f.cmb操作見る.SelectedIndex = shown
            f.cmd開始ボタン1.PerformClick()
            Assert.Equal(shown = 1, CBool(modIE.IE.Visible))
            f.cmd停止.PerformClick()
            Assert.Equal("処理停止", Site.Wait(f))
        Next
        Assert.Equal("", Site.Recorded("accepted"))
    End Sub

    <Fact>
    Sub ExternalBrowserSteps_SaveClickAndComeBack()
        ' CHK_IE stops when its text is present, so record 4 passes only once the click has left
        ' page A. CKULIE falls through to record 7 when the page is back at the saved address, and
        ' record 7 then stops with 戻った.
        Site.Start(Site.Script("ACC_IE |  | http://pages.example/a.html", "SAVEIE |  | ", "A_CLIE |  | b.html", "CHK_IE | A_CLIE | ページA",
            "PUT_IE |  | ", "CKULIE |  | 8", "CHK_IE | 戻った | ページA", "CHK_IE | CKULIE | ページ"), "",
            New Dictionary(Of String, String) From {{"a.html", "<html><body><p>ページA</p><a href=""b.html"">次へ</a></body></html>"}, {"b.html", "<html><body>ページB</body></html>"}})
        Dim f As Form1 = Site.Form()
        Assert.Equal("戻った", Site.Run(f, f.cmd開始ボタン1))
        Assert.Equal(Drawing.Color.Yellow, f.txtメッセージバー.BackColor)
    End Sub
End Class
