Public Class Form1Tests
    <Fact>
    Sub Form1_LoadsItsFourResources()
        Dim f As New Form1
        Assert.NotNull(f.cmd開始ボタン1.Image)
        Assert.NotNull(f.cmd開始ボタン2.Image)
        Assert.NotNull(f.PictureBox1.Image)
        Assert.NotNull(f.NotifyIcon1.Icon)
    End Sub
End Class
