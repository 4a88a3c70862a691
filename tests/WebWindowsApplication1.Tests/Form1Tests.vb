''' <summary>
''' Checks that Form1 loads its images and icon, and that a started form takes the served script and
''' is ready to run.
''' </summary>
Public Class Form1Tests
    <Fact>
    Sub Form1_LoadsItsFourResources()
        Dim f As New Form1
        Assert.NotNull(f.cmd開始ボタン1.Image)
        Assert.NotNull(f.cmd開始ボタン2.Image)
        Assert.NotNull(f.PictureBox1.Image)
        Assert.NotNull(f.NotifyIcon1.Icon)
    End Sub

    <Fact>
    Sub Start_LoadsTheServedScriptAndEnablesThePanel()
        ' A lone CHECK2 on text no page holds stops at once, which shows the script came from the
        ' server.
        Site.Start("CHECK2 | 見つからない | 絶対にない<BR>" & vbLf)
        Dim f As Form1 = Site.Form()
        Assert.True(f.Panel1.Enabled)
        Assert.True(f.MenuStrip1.Enabled)
        Assert.Equal("", f.txtメッセージバー.Text)
        Assert.False(modIE.IE.Visible)
        Assert.Equal("見つからない", Site.Run(f, f.cmd開始ボタン1))
    End Sub
End Class
