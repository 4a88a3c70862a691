''' <summary>
''' Looks up pairs in the shared gAccount table. Row 1 holds keys and row 2 holds the matching
''' values, and lookups scan columns 1 to 100. When a key repeats, the last match wins.
''' </summary>
Module ModAccount
    ' ComboBoxのIDを取得する
    ' item：設定されたComboBoxname。
    Public gAccount(2, 100) As String

    Public Function gGetcomboIDLst(ByVal objComboBox) As String
        Dim item As MyComboBoxItem = _
            DirectCast(objComboBox.SelectedItem, MyComboBoxItem)

        gGetcomboIDLst = item.Id
    End Function

    Public Function gSerchtAccount(ByVal loTergetAcc As String) As String
        gSerchtAccount = ""

        Dim gli As Integer
        For gli = 1 To UBound(gAccount, 2)
            If gAccount(1, gli) = loTergetAcc Then
                gSerchtAccount = gAccount(2, gli)
            End If
        Next
    End Function

    Public Function gSerchtAccountID(ByVal loTergetAcc As String) As String
        gSerchtAccountID = ""
        ' An empty key returns "" at once, while gSerchtAccount would still scan the table.
        If loTergetAcc = "" Then Exit Function

        Dim gli As Integer
        For gli = 1 To UBound(gAccount, 2)
            If gAccount(1, gli) = loTergetAcc Then
                ' The column index is returned as text, e.g. a match in column 3 gives "3".
                gSerchtAccountID = gli
            End If
        Next
    End Function
End Module
