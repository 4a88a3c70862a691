''' <summary>
''' Drives one late-bound Internet Explorer automation object. gWebCreateIe creates it on first use
''' and sets its visibility, gWebNavigate loads a page while pumping messages, and gWebClose quits
''' and releases it. Navigation needs the object to have been created first.
''' </summary>
Module modIE
    ''' <summary>
    ''' Late-bound COM object, created once and reused by later calls until gWebClose releases it.
    ''' </summary>
    Public IE As Object
    Public f = Nothing

    Sub gWebCreateIe(Optional ByVal IE_Visible_Mode As Boolean = True)
        If IE Is Nothing Then
            IE = CreateObject("InternetExplorer.Application")
        End If

        IE.Visible = IE_Visible_Mode
    End Sub

    Sub gWebNavigate(ByVal openURL As String)
        Dim gdtmStartTime As Date = Now() '開始時間を取得
        Dim timeout As Integer = 5
        IE.Navigate(openURL)
        Do While IE.Busy
            System.Windows.Forms.Application.DoEvents()
        Loop
        Do While IE.ReadyState <> Windows.Forms.WebBrowserReadyState.Complete
            System.Windows.Forms.Application.DoEvents()
        Loop

        ' After loading, this waits until 5 seconds have passed since the call began; a page
        ' taking 2 seconds waits 3 more, while one taking 7 waits no longer.
        While DateAdd(DateInterval.Second, timeout, gdtmStartTime) >= Now()
            System.Windows.Forms.Application.DoEvents()
        End While
    End Sub

    Public Sub gWebClose()
        If f IsNot Nothing Then
            System.Runtime.InteropServices.Marshal.ReleaseComObject(f)
        End If

        If IE IsNot Nothing Then
            IE.Quit()
            System.Runtime.InteropServices.Marshal.ReleaseComObject(IE)
            ' Clearing the reference lets gWebCreateIe create a fresh object later.
            IE = Nothing
        End If
    End Sub

End Module
