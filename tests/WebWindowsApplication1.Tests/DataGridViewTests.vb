Public Class DataGridViewTests
    ' DataGridViewDataadd2 writes into the first column with a known title, in the row whose URL
    ' matches, and leaves the grid alone when no row has that URL.
    <Fact>
    Sub Dataadd2_WritesTheTextIntoTheRowWithThatUrl()
        modDataGridView.DataGridViewInit(New DataGridView)
        modDataGridView.DataGridViewDataadd("太郎", "", "", "http://gifts.example/1", "")
        modDataGridView.DataGridViewDataadd("森", "", "", "http://gifts.example/2", "")
        modDataGridView.DataGridViewDataadd2("済", "", "http://gifts.example/2")
        modDataGridView.DataGridViewDataadd2("無", "", "http://gifts.example/3")
        Assert.Equal("太郎", modDataGridView.ReadDataGridViewDataCol(0, 0))
        Assert.Equal("済", modDataGridView.ReadDataGridViewDataCol(1, 0))
    End Sub
End Class
