''' <summary>
''' Builds the shared grid and adds, updates and reads its rows, matching rows by URL.
''' DataGridViewInit must run first, because every other method uses the grid it stores in
''' gmodDataGridView. CheckHeaderCount turns header titles into column indexes in gColCount1 to
''' gColCount6, and the add and read methods call it before touching cells.
''' </summary>
Module modDataGridView
Public gmodDataGridView As DataGridView
Public Const gGVTitleName1 As String = "名前"
Public Const gGVTitleName2 As String = "あいさつ"
Public Const gGVTitleName3 As String = "グループ"
Public Const gGVTitleName4 As String = "相手一言コメ"
Public Const gGVTitleName5 As String = "相手の挨拶"
Public Const gGVTitleName6 As String = "ＵＲＬ"

''' <summary>
''' Column indexes filled by CheckHeaderCount; all six are Integer.
''' </summary>
Public gColCount1, gColCount2, gColCount3, gColCount4, gColCount5, gColCount6 As Integer

Public gComboBoxCol1 As String = "通常挨拶"
Public gComboBoxCol2 As String = "無言あいさつ"
Public gComboBoxCol3 As String = "ウインクしない"
Public gComboBoxCol4 As String = "一覧で挨拶指定"

Public Sub DataGridViewInit(ByVal lomodDataGridView As DataGridView)
    gmodDataGridView = lomodDataGridView

    ' Clearing first lets the grid be initialised again without duplicate columns.
    gmodDataGridView.Columns.Clear()

    ' The resulting layout is: 0 name (visible, read-only), 1 greeting (hidden), 2 group combo, 3
    ' comment (hidden), 4 other side's greeting (hidden, read-only) and 5 URL (hidden, read-only).
    gmodDataGridView.Columns.Add("NAME", gGVTitleName1)
    gmodDataGridView.Columns(0).ReadOnly = True

    gmodDataGridView.Columns.Add("IGREETING", gGVTitleName2)
    gmodDataGridView.Columns(1).ReadOnly = False
    gmodDataGridView.Columns(1).Visible = False

    Dim gcombo1 As New DataGridViewComboBoxColumn
    gcombo1.Name = "GROUP"
    gcombo1.HeaderText = gGVTitleName3
    gcombo1.Items.Add(gComboBoxCol1)
    gcombo1.Items.Add(gComboBoxCol2)
    gcombo1.Items.Add(gComboBoxCol3)

    gmodDataGridView.Columns.Add(gcombo1)

    ' Lookups go by header text, so sharing the name "IGREETING" with column 1 does not affect
    ' them.
    gmodDataGridView.Columns.Add("IGREETING", gGVTitleName4)
    gmodDataGridView.Columns(3).ReadOnly = False
    gmodDataGridView.Columns(3).Visible = False

    gmodDataGridView.Columns.Add("YGREETING", gGVTitleName5)
    gmodDataGridView.Columns(4).ReadOnly = True
    gmodDataGridView.Columns(4).Visible = False

    gmodDataGridView.Columns.Add("URL", gGVTitleName6)
    gmodDataGridView.Columns(5).ReadOnly = True
    gmodDataGridView.Columns(5).Visible = False


    ' With no blank row for user input, Rows.Count - 1 is always the last data row.
    gmodDataGridView.AllowUserToAddRows = False

    gmodDataGridView.AllowUserToOrderColumns = True

End Sub

Public Sub DataGridViewDataInit()
    gmodDataGridView.Rows.Clear()
End Sub

'指定したデーターをseachURLを比較データーとして検索して追加する。
Public Sub DataGridViewDataadd(ByVal loName As String, ByVal loIGreeting As String, ByVal loYGreeting As String, ByVal loUrl As String, ByVal loProf As String, Optional ByVal loRepetition As Boolean = True)
    With gmodDataGridView
        '指定のURLのデーターがあるか検索する
        Dim gli1 As Integer
        ' With loRepetition True (the default), an existing row whose cell in column 5 equals
        ' loUrl makes the call return without adding. Column 5 is fixed here rather than read from
        ' gColCount6.
        If loRepetition = True Then
            For gli1 = 0 To gmodDataGridView.Rows.Count - 1
                If .Item(5, gli1).Value = loUrl Then
                    Exit Sub
                End If
            Next gli1
        End If

        gmodDataGridView.Rows.Add()
        Call modDataGridView.CheckHeaderCount()

        .Item(gColCount1, gmodDataGridView.Rows.Count - 1).Value = loName
        .Item(gColCount2, gmodDataGridView.Rows.Count - 1).Value = loIGreeting
        ' New rows start with the first group choice.
        .Item(gColCount3, gmodDataGridView.Rows.Count - 1).Value = gComboBoxCol1
        .Item(gColCount4, gmodDataGridView.Rows.Count - 1).Value = loProf
        .Item(gColCount5, gmodDataGridView.Rows.Count - 1).Value = loYGreeting
        .Item(gColCount6, gmodDataGridView.Rows.Count - 1).Value = loUrl
    End With

End Sub

'指定したタイトルの挨拶データーをported内のURLを比較データーとして検索して追加する。
Public Sub DataGridViewDataadd2(ByVal loTerText As String, ByVal loName As String, ByVal loUrl As String)
    Dim gli1 As Integer
    Dim gli2 As Object = ""
    Dim gli3 As Integer
    Dim gli4 As Object = ""
    Call modDataGridView.CheckHeaderCount()

    With gmodDataGridView
        'タイトル指定カラム取得
        For gli1 = 0 To .Columns.Count - 1
            Select Case .Columns(gli1).HeaderText
                Case gGVTitleName1
                    gli2 = gli1
                    Exit For
                Case gGVTitleName2
                    gli2 = gli1
                    Exit For
                Case gGVTitleName3
                    gli2 = gli1
                    Exit For
                Case gGVTitleName4
                    gli2 = gli1
                    Exit For
                Case gGVTitleName5
                    gli2 = gli1
                    Exit For
                Case gGVTitleName6
                    gli2 = gli1
                    Exit For
            End Select
        Next gli1

        'IDを検索
        For gli3 = 0 To .Rows.Count - 1
            ' The first row whose URL cell equals loUrl supplies the row index.
            Select Case .Item(gColCount6, gli3).Value
                Case loUrl
                    gli4 = gli3
                    Exit For
            End Select
        Next gli3

        ' gli2 and gli4 start as "", which CheckEmpty reports as empty, so a missing column or URL
        ' ends the call without writing.
        If modCommon.CheckEmpty(gli2) = True Then
            Exit Sub
        End If

        If modCommon.CheckEmpty(gli4) = True Then
            Exit Sub
        End If

        .Item(gli1, gli4).Value = loTerText
    End With
End Sub

Public Function ReadDataGridViewDataCol(ByVal intRow As Integer, ByVal intCol As Integer) As String
    Call modDataGridView.CheckHeaderCount()
    ' intCol and intRow are raw indexes; the refreshed gColCount values are not used here.
    ReadDataGridViewDataCol = gmodDataGridView.Item(intCol, intRow).Value
End Function

Sub CheckHeaderCount()
    Dim lin1 As Integer
    ' A later column with the same header overwrites the earlier index, and titles that are not
    ' found keep their previous values.
    For lin1 = 0 To gmodDataGridView.ColumnCount - 1
        Select Case gmodDataGridView.Columns(lin1).HeaderText
            Case gGVTitleName1
                gColCount1 = lin1
            Case gGVTitleName2
                gColCount2 = lin1
            Case gGVTitleName3
                gColCount3 = lin1
            Case gGVTitleName4
                gColCount4 = lin1
            Case gGVTitleName5
                gColCount5 = lin1
            Case gGVTitleName6
                gColCount6 = lin1
        End Select
    Next lin1
End Sub
End Module
