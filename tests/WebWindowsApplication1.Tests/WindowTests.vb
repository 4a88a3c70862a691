Public Class WindowTests
    ' Pumps messages until the window manager has answered, for five seconds at most.
    Private Shared Function Visible(ByVal f As Form1, ByVal expected As Boolean) As Boolean
        Dim limit As Date = Now.AddSeconds(5)
        Do While f.Visible <> expected AndAlso Now < limit
            Application.DoEvents()
        Loop
        Return f.Visible
    End Function

    ' There is no tray under Xvfb: the tray icon's click is raised as NotifyIcon raises it.
    <Fact>
    Sub MenuAndTrayToggleTheWindowAndMinimisingHidesIt()
        Site.Start("")
        Dim f As Form1 = Site.Form()
        f.表示非表示ToolStripMenuItem.PerformClick()
        Assert.False(Visible(f, False))
        GetType(NotifyIcon).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.NotifyIcon1, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
        Assert.True(Visible(f, True))
        f.表示非表示ToolStripMenuItem.PerformClick()
        Assert.False(Visible(f, False))
        f.表示非表示ToolStripMenuItem.PerformClick()
        Assert.True(Visible(f, True))
        f.WindowState = FormWindowState.Minimized
        Assert.False(Visible(f, False))
    End Sub

    ' Main runs as the program runs it; 終了 is chosen once Form1 has loaded and the external browser
    ' shows a page, which gWebClose's IE.Quit() clears. The tray icon must be hidden by then: on Mono
    ' a shown icon is taken out of the tray by its finalizer, after the display has closed.
    <Fact>
    Sub Exit_EndsMainDisposesTheFormAndQuitsTheExternalBrowser()
        Site.Start("")
        gfrm = Nothing
        Dim timer As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler timer.Tick, Sub()
                                   If gfrm IsNot Nothing AndAlso gfrm.Panel1.Enabled Then
                                       timer.Stop()
                                       modIE.IE.Navigate("http://www.downloads.example/cgi-bin/filedl/down.cgi")
                                       gfrm.終了ToolStripMenuItem.PerformClick()
                                   End If
                               End Sub
        modCommon.Main(New String() {})
        Assert.True(gfrm.IsDisposed)
        Assert.False(gfrm.NotifyIcon1.Visible)
        Assert.Null(modIE.IE.Document)
    End Sub
End Class
